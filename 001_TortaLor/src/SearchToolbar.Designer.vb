<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchToolbar
    Inherits BandObjectLib.BandObject

    'BandObject 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchToolbar))
    Me.SugestTimer = New System.Timers.Timer
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
    Me.SearchButton = New System.Windows.Forms.Button
    Me.PictureBox2 = New System.Windows.Forms.PictureBox
    Me.LogoButton = New System.Windows.Forms.PictureBox
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.SearchComboBox = New System.Windows.Forms.ComboBox
    Me.AdLabel = New System.Windows.Forms.Label
    Me.PictureBox3 = New System.Windows.Forms.PictureBox
    CType(Me.SugestTimer, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SplitContainer1.Panel1.SuspendLayout()
    Me.SplitContainer1.Panel2.SuspendLayout()
    Me.SplitContainer1.SuspendLayout()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LogoButton, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'SugestTimer
    '
    Me.SugestTimer.Enabled = True
    Me.SugestTimer.Interval = 10
    Me.SugestTimer.SynchronizingObject = Me
    '
    'SplitContainer1
    '
    Me.SplitContainer1.BackgroundImage = My.Resources.Resources.未标题_1
    resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
    Me.SplitContainer1.Name = "SplitContainer1"
    '
    'SplitContainer1.Panel1
    '
    Me.SplitContainer1.Panel1.Controls.Add(Me.SearchButton)
    Me.SplitContainer1.Panel1.Controls.Add(Me.PictureBox2)
    Me.SplitContainer1.Panel1.Controls.Add(Me.LogoButton)
    Me.SplitContainer1.Panel1.Controls.Add(Me.PictureBox1)
    Me.SplitContainer1.Panel1.Controls.Add(Me.SearchComboBox)
    '
    'SplitContainer1.Panel2
    '
    Me.SplitContainer1.Panel2.Controls.Add(Me.AdLabel)
    Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox3)
    Me.ToolTip1.SetToolTip(Me.SplitContainer1, resources.GetString("SplitContainer1.ToolTip"))
    '
    'SearchButton
    '
    Me.SearchButton.BackColor = System.Drawing.SystemColors.InactiveBorder
    resources.ApplyResources(Me.SearchButton, "SearchButton")
    Me.SearchButton.FlatAppearance.BorderSize = 0
    Me.SearchButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.SearchButton.Name = "SearchButton"
    Me.ToolTip1.SetToolTip(Me.SearchButton, resources.GetString("SearchButton.ToolTip"))
    Me.SearchButton.UseVisualStyleBackColor = False
    '
    'PictureBox2
    '
    resources.ApplyResources(Me.PictureBox2, "PictureBox2")
    Me.PictureBox2.Name = "PictureBox2"
    Me.PictureBox2.TabStop = False
    '
    'LogoButton
    '
    resources.ApplyResources(Me.LogoButton, "LogoButton")
    Me.LogoButton.Name = "LogoButton"
    Me.LogoButton.TabStop = False
    Me.ToolTip1.SetToolTip(Me.LogoButton, resources.GetString("LogoButton.ToolTip"))
    '
    'PictureBox1
    '
    resources.ApplyResources(Me.PictureBox1, "PictureBox1")
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.TabStop = False
    '
    'SearchComboBox
    '
    resources.ApplyResources(Me.SearchComboBox, "SearchComboBox")
    Me.SearchComboBox.FormattingEnabled = True
    Me.SearchComboBox.Name = "SearchComboBox"
    Me.ToolTip1.SetToolTip(Me.SearchComboBox, resources.GetString("SearchComboBox.ToolTip"))
    '
    'AdLabel
    '
    resources.ApplyResources(Me.AdLabel, "AdLabel")
    Me.AdLabel.Name = "AdLabel"
    '
    'PictureBox3
    '
    resources.ApplyResources(Me.PictureBox3, "PictureBox3")
    Me.PictureBox3.Name = "PictureBox3"
    Me.PictureBox3.TabStop = False
    '
    'SearchToolbar
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.Controls.Add(Me.SplitContainer1)
    Me.MinSize = New System.Drawing.Size(624, 31)
    Me.Name = "SearchToolbar"
    resources.ApplyResources(Me, "$this")
    CType(Me.SugestTimer, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer1.Panel1.ResumeLayout(False)
    Me.SplitContainer1.Panel2.ResumeLayout(False)
    Me.SplitContainer1.Panel2.PerformLayout()
    Me.SplitContainer1.ResumeLayout(False)
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LogoButton, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

End Sub
    Friend WithEvents SugestTimer As System.Timers.Timer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SearchComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents LogoButton As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents AdLabel As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgDownload
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgDownload))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lb_name = New System.Windows.Forms.Label()
        Me.lb_from = New System.Windows.Forms.Label()
        Me.lb_size = New System.Windows.Forms.Label()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.bt_save = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DuplicateListBox = New System.Windows.Forms.ListBox()
        Me.DownloadFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.DuplicateGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SaveGroupBox = New System.Windows.Forms.GroupBox()
        Me.AdPanel = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BgCheckDup = New System.ComponentModel.BackgroundWorker()
        Me.BgBeforeDownload = New System.ComponentModel.BackgroundWorker()
        Me.DownloadFlowLayoutPanel.SuspendLayout()
        Me.DuplicateGroupBox.SuspendLayout()
        Me.SaveGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lb_name
        '
        resources.ApplyResources(Me.lb_name, "lb_name")
        Me.lb_name.Name = "lb_name"
        '
        'lb_from
        '
        resources.ApplyResources(Me.lb_from, "lb_from")
        Me.lb_from.Name = "lb_from"
        '
        'lb_size
        '
        resources.ApplyResources(Me.lb_size, "lb_size")
        Me.lb_size.Name = "lb_size"
        '
        'OpenButton
        '
        resources.ApplyResources(Me.OpenButton, "OpenButton")
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'bt_save
        '
        resources.ApplyResources(Me.bt_save, "bt_save")
        Me.bt_save.Name = "bt_save"
        Me.bt_save.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CancelButton, "CancelButton")
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'DuplicateListBox
        '
        resources.ApplyResources(Me.DuplicateListBox, "DuplicateListBox")
        Me.DuplicateListBox.FormattingEnabled = True
        Me.DuplicateListBox.Name = "DuplicateListBox"
        '
        'DownloadFlowLayoutPanel
        '
        Me.DownloadFlowLayoutPanel.Controls.Add(Me.DuplicateGroupBox)
        Me.DownloadFlowLayoutPanel.Controls.Add(Me.SaveGroupBox)
        Me.DownloadFlowLayoutPanel.Controls.Add(Me.AdPanel)
        resources.ApplyResources(Me.DownloadFlowLayoutPanel, "DownloadFlowLayoutPanel")
        Me.DownloadFlowLayoutPanel.Name = "DownloadFlowLayoutPanel"
        '
        'DuplicateGroupBox
        '
        Me.DuplicateGroupBox.Controls.Add(Me.Label5)
        Me.DuplicateGroupBox.Controls.Add(Me.Label6)
        Me.DuplicateGroupBox.Controls.Add(Me.DuplicateListBox)
        Me.DuplicateGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.DuplicateGroupBox, "DuplicateGroupBox")
        Me.DuplicateGroupBox.Name = "DuplicateGroupBox"
        Me.DuplicateGroupBox.TabStop = False
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Name = "Label5"
        '
        'SaveGroupBox
        '
        Me.SaveGroupBox.Controls.Add(Me.Label1)
        Me.SaveGroupBox.Controls.Add(Me.Label2)
        Me.SaveGroupBox.Controls.Add(Me.lb_from)
        Me.SaveGroupBox.Controls.Add(Me.CancelButton)
        Me.SaveGroupBox.Controls.Add(Me.lb_size)
        Me.SaveGroupBox.Controls.Add(Me.Label3)
        Me.SaveGroupBox.Controls.Add(Me.lb_name)
        Me.SaveGroupBox.Controls.Add(Me.bt_save)
        Me.SaveGroupBox.Controls.Add(Me.OpenButton)
        Me.SaveGroupBox.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.SaveGroupBox, "SaveGroupBox")
        Me.SaveGroupBox.Name = "SaveGroupBox"
        Me.SaveGroupBox.TabStop = False
        '
        'AdPanel
        '
        resources.ApplyResources(Me.AdPanel, "AdPanel")
        Me.AdPanel.Name = "AdPanel"
        '
        'BgCheckDup
        '
        Me.BgCheckDup.WorkerReportsProgress = True
        Me.BgCheckDup.WorkerSupportsCancellation = True
        '
        'BgBeforeDownload
        '
        Me.BgBeforeDownload.WorkerSupportsCancellation = True
        '
        'DlgDownload
        '
        Me.AcceptButton = Me.OpenButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DownloadFlowLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "DlgDownload"
        Me.TopMost = True
        Me.DownloadFlowLayoutPanel.ResumeLayout(False)
        Me.DuplicateGroupBox.ResumeLayout(False)
        Me.DuplicateGroupBox.PerformLayout()
        Me.SaveGroupBox.ResumeLayout(False)
        Me.SaveGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lb_name As System.Windows.Forms.Label
    Friend WithEvents lb_from As System.Windows.Forms.Label
    Friend WithEvents lb_size As System.Windows.Forms.Label
    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents bt_save As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents DuplicateListBox As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DownloadFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents SaveGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DuplicateGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BgCheckDup As System.ComponentModel.BackgroundWorker
    Friend WithEvents AdPanel As System.Windows.Forms.Panel
    Friend WithEvents BgBeforeDownload As System.ComponentModel.BackgroundWorker

End Class

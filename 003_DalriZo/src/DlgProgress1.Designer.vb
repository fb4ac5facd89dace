<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgProgress1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgProgress1))
        Me.proBar = New System.Windows.Forms.ProgressBar
        Me.bt_open = New System.Windows.Forms.Button
        Me.bt_cancle = New System.Windows.Forms.Button
        Me.bt_openFolder = New System.Windows.Forms.Button
        Me.lb_from = New System.Windows.Forms.Label
        Me.lb_to = New System.Windows.Forms.Label
        Me.lb_complete = New System.Windows.Forms.Label
        Me.lb_TimeLeft = New System.Windows.Forms.Label
        Me.lb_speed = New System.Windows.Forms.Label
        Me.AdPanel = New System.Windows.Forms.Panel
        Me.AdLabel = New System.Windows.Forms.Label
        Me.AdPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'proBar
        '
        resources.ApplyResources(Me.proBar, "proBar")
        Me.proBar.Name = "proBar"
        '
        'bt_open
        '
        resources.ApplyResources(Me.bt_open, "bt_open")
        Me.bt_open.Name = "bt_open"
        Me.bt_open.UseVisualStyleBackColor = True
        '
        'bt_cancle
        '
        resources.ApplyResources(Me.bt_cancle, "bt_cancle")
        Me.bt_cancle.Name = "bt_cancle"
        Me.bt_cancle.UseVisualStyleBackColor = True
        '
        'bt_openFolder
        '
        resources.ApplyResources(Me.bt_openFolder, "bt_openFolder")
        Me.bt_openFolder.Name = "bt_openFolder"
        Me.bt_openFolder.UseVisualStyleBackColor = True
        '
        'lb_from
        '
        resources.ApplyResources(Me.lb_from, "lb_from")
        Me.lb_from.Name = "lb_from"
        '
        'lb_to
        '
        resources.ApplyResources(Me.lb_to, "lb_to")
        Me.lb_to.Name = "lb_to"
        '
        'lb_complete
        '
        resources.ApplyResources(Me.lb_complete, "lb_complete")
        Me.lb_complete.ForeColor = System.Drawing.Color.Black
        Me.lb_complete.Name = "lb_complete"
        '
        'lb_TimeLeft
        '
        resources.ApplyResources(Me.lb_TimeLeft, "lb_TimeLeft")
        Me.lb_TimeLeft.Name = "lb_TimeLeft"
        '
        'lb_speed
        '
        resources.ApplyResources(Me.lb_speed, "lb_speed")
        Me.lb_speed.Name = "lb_speed"
        '
        'AdPanel
        '
        Me.AdPanel.Controls.Add(Me.AdLabel)
        resources.ApplyResources(Me.AdPanel, "AdPanel")
        Me.AdPanel.Name = "AdPanel"
        '
        'AdLabel
        '
        resources.ApplyResources(Me.AdLabel, "AdLabel")
        Me.AdLabel.Name = "AdLabel"
        '
        'DlgProgress1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AdPanel)
        Me.Controls.Add(Me.lb_speed)
        Me.Controls.Add(Me.lb_TimeLeft)
        Me.Controls.Add(Me.lb_complete)
        Me.Controls.Add(Me.lb_to)
        Me.Controls.Add(Me.lb_from)
        Me.Controls.Add(Me.bt_openFolder)
        Me.Controls.Add(Me.bt_cancle)
        Me.Controls.Add(Me.bt_open)
        Me.Controls.Add(Me.proBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "DlgProgress1"
        Me.AdPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents proBar As System.Windows.Forms.ProgressBar
    Friend WithEvents bt_open As System.Windows.Forms.Button
    Friend WithEvents bt_cancle As System.Windows.Forms.Button
    Friend WithEvents bt_openFolder As System.Windows.Forms.Button
    Friend WithEvents lb_from As System.Windows.Forms.Label
    Friend WithEvents lb_to As System.Windows.Forms.Label
    Friend WithEvents lb_complete As System.Windows.Forms.Label
    Friend WithEvents lb_TimeLeft As System.Windows.Forms.Label
    Friend WithEvents lb_speed As System.Windows.Forms.Label
    Friend WithEvents AdPanel As System.Windows.Forms.Panel
    Friend WithEvents AdLabel As System.Windows.Forms.Label
End Class

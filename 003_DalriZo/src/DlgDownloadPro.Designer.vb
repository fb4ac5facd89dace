<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DlgDownloadPro
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgDownloadPro))
        Me.BgGetAd = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SpeedTimer = New System.Timers.Timer()
        Me.MainFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.MainStatusPanel = New System.Windows.Forms.Panel()
        Me.stopButton = New System.Windows.Forms.Button()
        Me.ExpandThreadsButton = New System.Windows.Forms.Button()
        Me.lb_complete = New System.Windows.Forms.Label()
        Me.lb_from = New System.Windows.Forms.Label()
        Me.proBar = New System.Windows.Forms.ProgressBar()
        Me.MutiThreadPanel = New System.Windows.Forms.Panel()
        Me.MutiThreadsFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ActionPanel = New System.Windows.Forms.Panel()
        Me.UpgradeLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.NConLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.bt_open = New System.Windows.Forms.Button()
        Me.bt_cancle = New System.Windows.Forms.Button()
        Me.lb_speed = New System.Windows.Forms.Label()
        Me.bt_openFolder = New System.Windows.Forms.Button()
        Me.lb_TimeLeft = New System.Windows.Forms.Label()
        Me.lb_to = New System.Windows.Forms.Label()
        Me.AdPanel = New System.Windows.Forms.Panel()
        CType(Me.SpeedTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainFlowLayoutPanel.SuspendLayout()
        Me.MainStatusPanel.SuspendLayout()
        Me.MutiThreadPanel.SuspendLayout()
        Me.ActionPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SpeedTimer
        '
        Me.SpeedTimer.Enabled = True
        Me.SpeedTimer.Interval = 1000R
        Me.SpeedTimer.SynchronizingObject = Me
        '
        'MainFlowLayoutPanel
        '
        Me.MainFlowLayoutPanel.Controls.Add(Me.MainStatusPanel)
        Me.MainFlowLayoutPanel.Controls.Add(Me.MutiThreadPanel)
        Me.MainFlowLayoutPanel.Controls.Add(Me.ActionPanel)
        Me.MainFlowLayoutPanel.Controls.Add(Me.AdPanel)
        resources.ApplyResources(Me.MainFlowLayoutPanel, "MainFlowLayoutPanel")
        Me.MainFlowLayoutPanel.Name = "MainFlowLayoutPanel"
        '
        'MainStatusPanel
        '
        Me.MainStatusPanel.Controls.Add(Me.stopButton)
        Me.MainStatusPanel.Controls.Add(Me.ExpandThreadsButton)
        Me.MainStatusPanel.Controls.Add(Me.lb_complete)
        Me.MainStatusPanel.Controls.Add(Me.lb_from)
        Me.MainStatusPanel.Controls.Add(Me.proBar)
        resources.ApplyResources(Me.MainStatusPanel, "MainStatusPanel")
        Me.MainStatusPanel.Name = "MainStatusPanel"
        '
        'stopButton
        '
        Me.stopButton.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.stopButton, "stopButton")
        Me.stopButton.Image = Global.DalriZo.My.Resources.Resources.stop3
        Me.stopButton.Name = "stopButton"
        Me.stopButton.UseVisualStyleBackColor = True
        '
        'ExpandThreadsButton
        '
        Me.ExpandThreadsButton.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.ExpandThreadsButton, "ExpandThreadsButton")
        Me.ExpandThreadsButton.Image = Global.DalriZo.My.Resources.Resources.expand3
        Me.ExpandThreadsButton.Name = "ExpandThreadsButton"
        Me.ExpandThreadsButton.UseVisualStyleBackColor = True
        '
        'lb_complete
        '
        resources.ApplyResources(Me.lb_complete, "lb_complete")
        Me.lb_complete.ForeColor = System.Drawing.Color.Black
        Me.lb_complete.Name = "lb_complete"
        '
        'lb_from
        '
        resources.ApplyResources(Me.lb_from, "lb_from")
        Me.lb_from.Name = "lb_from"
        '
        'proBar
        '
        resources.ApplyResources(Me.proBar, "proBar")
        Me.proBar.Name = "proBar"
        '
        'MutiThreadPanel
        '
        Me.MutiThreadPanel.BackColor = System.Drawing.SystemColors.Control
        Me.MutiThreadPanel.Controls.Add(Me.MutiThreadsFlowLayoutPanel)
        resources.ApplyResources(Me.MutiThreadPanel, "MutiThreadPanel")
        Me.MutiThreadPanel.Name = "MutiThreadPanel"
        '
        'MutiThreadsFlowLayoutPanel
        '
        Me.MutiThreadsFlowLayoutPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.MutiThreadsFlowLayoutPanel, "MutiThreadsFlowLayoutPanel")
        Me.MutiThreadsFlowLayoutPanel.Name = "MutiThreadsFlowLayoutPanel"
        '
        'ActionPanel
        '
        Me.ActionPanel.Controls.Add(Me.UpgradeLinkLabel)
        Me.ActionPanel.Controls.Add(Me.NConLinkLabel)
        Me.ActionPanel.Controls.Add(Me.bt_open)
        Me.ActionPanel.Controls.Add(Me.bt_cancle)
        Me.ActionPanel.Controls.Add(Me.lb_speed)
        Me.ActionPanel.Controls.Add(Me.bt_openFolder)
        Me.ActionPanel.Controls.Add(Me.lb_TimeLeft)
        Me.ActionPanel.Controls.Add(Me.lb_to)
        resources.ApplyResources(Me.ActionPanel, "ActionPanel")
        Me.ActionPanel.Name = "ActionPanel"
        '
        'UpgradeLinkLabel
        '
        resources.ApplyResources(Me.UpgradeLinkLabel, "UpgradeLinkLabel")
        Me.UpgradeLinkLabel.Name = "UpgradeLinkLabel"
        Me.UpgradeLinkLabel.TabStop = True
        '
        'NConLinkLabel
        '
        resources.ApplyResources(Me.NConLinkLabel, "NConLinkLabel")
        Me.NConLinkLabel.Name = "NConLinkLabel"
        Me.NConLinkLabel.TabStop = True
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
        'lb_speed
        '
        resources.ApplyResources(Me.lb_speed, "lb_speed")
        Me.lb_speed.Name = "lb_speed"
        '
        'bt_openFolder
        '
        resources.ApplyResources(Me.bt_openFolder, "bt_openFolder")
        Me.bt_openFolder.Name = "bt_openFolder"
        Me.bt_openFolder.UseVisualStyleBackColor = True
        '
        'lb_TimeLeft
        '
        resources.ApplyResources(Me.lb_TimeLeft, "lb_TimeLeft")
        Me.lb_TimeLeft.Name = "lb_TimeLeft"
        '
        'lb_to
        '
        resources.ApplyResources(Me.lb_to, "lb_to")
        Me.lb_to.Name = "lb_to"
        '
        'AdPanel
        '
        resources.ApplyResources(Me.AdPanel, "AdPanel")
        Me.AdPanel.Name = "AdPanel"
        '
        'DlgDownloadPro
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainFlowLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "DlgDownloadPro"
        CType(Me.SpeedTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainFlowLayoutPanel.ResumeLayout(False)
        Me.MainStatusPanel.ResumeLayout(False)
        Me.MainStatusPanel.PerformLayout()
        Me.MutiThreadPanel.ResumeLayout(False)
        Me.ActionPanel.ResumeLayout(False)
        Me.ActionPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BgGetAd As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SpeedTimer As System.Timers.Timer
    Friend WithEvents MainFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents MainStatusPanel As System.Windows.Forms.Panel
    Friend WithEvents ExpandThreadsButton As System.Windows.Forms.Button
    Friend WithEvents lb_complete As System.Windows.Forms.Label
    Friend WithEvents lb_from As System.Windows.Forms.Label
    Friend WithEvents proBar As System.Windows.Forms.ProgressBar
    Friend WithEvents MutiThreadPanel As System.Windows.Forms.Panel
    Friend WithEvents ActionPanel As System.Windows.Forms.Panel
    Friend WithEvents bt_open As System.Windows.Forms.Button
    Friend WithEvents bt_cancle As System.Windows.Forms.Button
    Friend WithEvents bt_openFolder As System.Windows.Forms.Button
    Friend WithEvents lb_TimeLeft As System.Windows.Forms.Label
    Friend WithEvents lb_to As System.Windows.Forms.Label
    Friend WithEvents AdPanel As System.Windows.Forms.Panel
    Friend WithEvents MutiThreadsFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents stopButton As System.Windows.Forms.Button
    Friend WithEvents UpgradeLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents NConLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents lb_speed As System.Windows.Forms.Label
End Class

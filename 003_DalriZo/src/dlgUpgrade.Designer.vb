<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgUpgrade
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblInfo = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.lnkBuy = New System.Windows.Forms.LinkLabel
        Me.btnUpgrade = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(330, 40)
        Me.lblInfo.Text = "Enter the Enterprise upgrade code you received when you bought the upgrade:"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(12, 52)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(330, 20)
        Me.txtCode.TabIndex = 0
        '
        'lnkBuy
        '
        Me.lnkBuy.AutoSize = True
        Me.lnkBuy.Location = New System.Drawing.Point(12, 86)
        Me.lnkBuy.Name = "lnkBuy"
        Me.lnkBuy.TabIndex = 3
        Me.lnkBuy.TabStop = True
        Me.lnkBuy.Text = "Buy the upgrade"
        '
        'btnUpgrade
        '
        Me.btnUpgrade.Location = New System.Drawing.Point(176, 82)
        Me.btnUpgrade.Name = "btnUpgrade"
        Me.btnUpgrade.Size = New System.Drawing.Size(80, 25)
        Me.btnUpgrade.TabIndex = 1
        Me.btnUpgrade.Text = "&Upgrade"
        Me.btnUpgrade.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(262, 82)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dlgUpgrade
        '
        Me.AcceptButton = Me.btnUpgrade
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(354, 119)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.lnkBuy)
        Me.Controls.Add(Me.btnUpgrade)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgUpgrade"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Upgrade to Enterprise"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents lnkBuy As System.Windows.Forms.LinkLabel
    Friend WithEvents btnUpgrade As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class

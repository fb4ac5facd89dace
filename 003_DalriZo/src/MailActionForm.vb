''' <summary>
''' Move or copy of marked Outlook mails (mail mode; its search is never started in this
''' version, so the form only names the action and closes).
''' </summary>
Public Class MailActionForm
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal move As Boolean)
        Dim info As New Label
        Dim btnClose As New Button
        info.SetBounds(12, 12, 300, 40)
        info.Text = "Marked Outlook mails are " & IIf(move, "moved", "copied") & " by Outlook."
        btnClose.SetBounds(232, 60, 80, 25)
        btnClose.Text = My.Resources.DialogMessage.BT_Close
        btnClose.DialogResult = DialogResult.Cancel
        Me.Controls.Add(info)
        Me.Controls.Add(btnClose)
        Me.CancelButton = btnClose
        Me.ClientSize = New Size(324, 97)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.Text = IIf(move, "Move mails", "Copy mails")
    End Sub
End Class

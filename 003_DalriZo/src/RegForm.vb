''' <summary>
''' Registration: the user's name and code go to the licence check; only an accepted code closes
''' the dialog with OK. As a reminder (at exit of the free edition) it says why it is shown.
''' </summary>
Public Class RegForm

    Public Sub New(ByVal reminder As Boolean)
        InitializeComponent()
        If reminder Then
            lblInfo.Text = My.Resources.DialogMessage.RG_Reminder
            btnCancel.Text = My.Resources.DialogMessage.RG_Later
        End If
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        If New CRegCode().Register(txtName.Text, txtCode.Text) Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox(My.Resources.DialogMessage.RG_Refused, MsgBoxStyle.Exclamation)
            txtCode.Focus()
        End If
    End Sub

    Private Sub btnBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuy.Click
        RegHelper.BuyOnline()
    End Sub
End Class

Imports DalriZo.com.respread.service

''' <summary>
''' Newsletter: the address is added to the DalriZo list of the newsletter service (the service
''' sends the confirmation mail, double opt-in). OK once the address is on the list.
''' </summary>
Public Class SubscriptionForm

    Private Const LIST_NAME As String = "DalriZo"
    Private Const LIST_PASSWORD As String = ""

    Private Sub btnSubscribe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubscribe.Click
        Dim email As String = txtEmail.Text.Trim
        If Not System.Text.RegularExpressions.Regex.IsMatch(email, "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then
            MsgBox(My.Resources.DialogMessage.SB_InvalidEmail, MsgBoxStyle.Exclamation)
            txtEmail.Focus()
            Return
        End If
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim service As New SpreadWebService
            If service.addSubscriberByEmail(My.Resources.Resources.IDR_EMAIL, LIST_PASSWORD, email, LIST_NAME, DoubleOptIn.True) Then
                MsgBox(String.Format(My.Resources.DialogMessage.SB_Subscribed, email), MsgBoxStyle.Information)
            Else
                MsgBox(String.Format(My.Resources.DialogMessage.SB_AlreadySubscribed, email), MsgBoxStyle.Information)
            End If
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            MsgBox(String.Format(My.Resources.DialogMessage.SB_Failed, ex.Message), MsgBoxStyle.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class

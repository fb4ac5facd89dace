''' <summary>
''' Upgrade to the Enterprise edition: the upgrade code goes to the licence check with the
''' registered name; only an accepted code closes the dialog with OK.
''' </summary>
Public Class dlgUpgrade

    Private Sub btnUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpgrade.Click
        Dim licence As New CRegCode
        If licence.Register(licence.UserName, txtCode.Text) Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox(My.Resources.DialogMessage.RG_Refused, MsgBoxStyle.Exclamation)
            txtCode.Focus()
        End If
    End Sub

    Private Sub lnkBuy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBuy.LinkClicked
        RegHelper.BuyOnline()
    End Sub
End Class

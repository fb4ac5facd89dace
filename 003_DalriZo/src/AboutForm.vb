''' <summary>
''' About box: product, version, copyright, the edition this copy runs as and the web site.
''' </summary>
Public Class AboutForm

    Private Sub AboutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            Me.Text = "About " & .ProductName
            lblProduct.Text = .ProductName
            lblVersion.Text = "Version " & .Version.ToString
            lblCopyright.Text = .Copyright
        End With
        ' A new CRegCode reads the stored user name from the registry when it is constructed, so
        ' the name shown is whatever is stored at the moment the dialog loads.
        If RegCodeHelper.isRegistered() Then
            lblEdition.Text = RegHelper.GetEdition().ToString & " edition, registered to " & New CRegCode().UserName
        Else
            lblEdition.Text = "Free edition (unregistered)"
        End If
        lnkHome.Text = My.Resources.Resources.IDR_HOMEPAGE
    End Sub

    Private Sub lnkHome_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHome.LinkClicked
        ' The label text is both the address shown and the address opened.
        modHelp.OpenDocument(lnkHome.Text)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class

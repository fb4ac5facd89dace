Public Class DlgAddDownloadUrl

    ''' <summary>
    ''' Takes the trimmed text from the box, opens a DlgDownload for that text with "=0" appended,
    ''' titles it from the address, shows it and then closes this dialog.
    ''' </summary>
    Private Sub bt_download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_download.Click
        Dim sUrl As String = tb_url.Text.ToString.Trim

        Dim dlg As New DlgDownload(sUrl + "=0")

        Dim sFileName As String = System.Web.HttpUtility.UrlDecode(sUrl.Substring(sUrl.LastIndexOf("/") + 1))
        ' Any query string is cut off for the title, so the example above becomes "my file.zip".
        If sFileName.Contains("?") Then
            dlg.Text = My.Resources.DialogMessage.LB_Downloading & " " & sFileName.Substring(0, sFileName.IndexOf("?"))

        Else
            dlg.Text = My.Resources.DialogMessage.LB_Downloading & " " & sFileName
        End If
        ' Show is not modal, so this dialog closes straight away while the download dialog stays
        ' open on its own.
        dlg.Show()

        Me.Close()
    End Sub

    'Get Url file size
    Private Shared Function GetUrlFileSize(ByVal url As String) As Long
        ' Returns the response's ContentLength, or -1 when any step throws; ContentLength itself
        ' is also -1 when the server sends no length, so -1 alone cannot tell the two cases apart.
        Try
            Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
            Dim response As System.Net.HttpWebResponse = CType(request.GetResponse, System.Net.HttpWebResponse)
            Dim len As Long = response.ContentLength
            response.Close()
            Return len
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Sends one request with redirects turned off and returns the Location header made absolute;
    ''' with no Location it returns the input URL.
    ''' </summary>
    Public Function GetRealUrl(ByVal url As String) As String
        Try
            Dim requestUri As New Uri(url)
            Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(requestUri), System.Net.HttpWebRequest)
            request.AllowAutoRedirect = False
            Dim newUrl As String = String.Empty
            ' If the request or the header handling throws here, the failure is logged and the
            ' caller gets the input URL, as the outer catch gives it for an invalid address.
            Try
                Dim response As System.Net.HttpWebResponse = CType(request.GetResponse, System.Net.HttpWebResponse)
                newUrl = response.Headers("Location")
                response.Close()
                If newUrl Is Nothing Or newUrl = "" Then
                    Return url
                End If
                If Not newUrl.StartsWith("http://") AndAlso Not newUrl.StartsWith("https://") Then
                    Console.WriteLine("Yes")
                    ' A relative Location is resolved against the requested address and its scheme.
                    newUrl = New Uri(requestUri, newUrl).AbsoluteUri
                End If
            Catch ex As Exception
                toolbarAppLogHelper.LogText(ex.ToString)
                newUrl = url
            End Try
            Return newUrl
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return url
        End Try
    End Function

End Class

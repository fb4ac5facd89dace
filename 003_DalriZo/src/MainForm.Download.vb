Partial Public Class MainForm

    ''' <summary>
    ''' Sent by the toolbar's download manager with a COPYDATASTRUCT whose lpData is "url=size".
    ''' </summary>
    Private Const WM_COPYDATA As Integer = &H4A

    ''' <summary>
    ''' Receives downloads handed over from Internet Explorer and opens the pre-download dialog for
    ''' them, as DlgAddDownloadUrl does for a typed address.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_COPYDATA Then
            Try
                Dim data As COPYDATASTRUCT = CType(m.GetLParam(GetType(COPYDATASTRUCT)), COPYDATASTRUCT)
                Dim dlg As New DlgDownload(data.lpData)
                Dim sFileName As String = System.Web.HttpUtility.UrlDecode(dlg.url.Substring(dlg.url.LastIndexOf("/") + 1))
                dlg.Text = My.Resources.DialogMessage.LB_Downloading & " " & sFileName.Split("?"c)(0)
                dlg.Show()
                m.Result = New IntPtr(1)
            Catch ex As Exception
                toolbarAppLogHelper.LogText("In WndProc: " & ex.ToString)
            End Try
            Return
        End If
        MyBase.WndProc(m)
    End Sub

End Class

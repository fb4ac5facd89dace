' Shows a file-transfer dialog that acts on the file whose path is in fileFullName: open it,
' reveal it in Explorer, or cancel. The cancel button's caption decides what a click does. A
' confirmed cancel stores stCancel in the public status field before the form closes.
Imports System.IO
Imports System.Media
Imports System.Drawing.Imaging
Public Class DlgDownloadPro1
#Region " Member Variables "
    ''' <summary>
    ''' Path of the file the buttons act on. It starts empty, so the caller must set it before the
    ''' open buttons can do anything useful.
    ''' </summary>
    Public fileFullName As String
#End Region
    Public Enum enumStatusType
        stStop
        stCancel
        stContinue
        stStart
    End Enum
    Public status As enumStatusType

    Public Sub New()
        Try
            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            fileFullName = ""
            ' stStop is the starting state, and in this form only a confirmed cancel changes it.
            status = enumStatusType.stStop
        Catch ex As Exception
            toolbarAppLogHelper.LogText("In New Function: " & ex.ToString)
        End Try
    End Sub

    Private Sub bt_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_cancle.Click
        Try
            ' The caption selects the action. The localized cancel text asks for confirmation, the
            ' literal "Continue" does nothing, and the localized close text closes without
            ' changing status.
            If bt_cancle.Text = My.Resources.DialogMessage.BT_Cancel Then
                Dim Result = MessageBox.Show(My.Resources.DialogMessage.DO_Cancle, "Cancel", MessageBoxButtons.YesNo)
                If Result = DialogResult.Yes Then
                    Me.status = DlgDownloadPro1.enumStatusType.stCancel
                    Me.Close()
                Else
                    Return
                End If
            ElseIf bt_cancle.Text = "Continue" Then
                Return
            ElseIf bt_cancle.Text = My.Resources.DialogMessage.BT_Close Then
                Me.Close()
            End If
        Catch ex As Exception
            toolbarAppLogHelper.LogText("In bt_cancel_Click Function: " & ex.ToString)
        End Try
    End Sub

    Private Sub bt_openFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_openFolder.Click
        Try
            Dim strFolder As String = GetFileFolder(fileFullName)
            ' With /select, Explorer opens the parent folder and highlights the file. If the file
            ' is missing, /e opens the folder from GetFileFolder instead.
            If File.Exists(fileFullName) Then
                Shell("explorer.exe /select, """ & fileFullName & """", AppWinStyle.NormalFocus)
            Else
                Shell("explorer.exe /e, """ & strFolder & """", AppWinStyle.NormalFocus)
            End If

            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub bt_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_open.Click
        Try
            Process.Start(fileFullName)
            Me.Close()
        Catch ex As Exception
            toolbarAppLogHelper.LogText("In bt_open_Click Function: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the text before the last backslash, so "C:\dl\a.zip" gives "C:\dl". With no backslash
    ''' it keeps up to the last colon, so "C:a.zip" gives "C:". With neither, the result is empty.
    ''' </summary>
    Public Function GetFileFolder(ByVal fileFullPath As String) As String
        Try
            Dim str As String = ""
            If fileFullPath.Contains("\") Then
                str = fileFullPath.Substring(0, fileFullPath.LastIndexOf("\"))
            Else
                str = fileFullPath.Substring(0, fileFullPath.LastIndexOf(":") + 1)
            End If
            Return str
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class

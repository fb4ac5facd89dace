''' <summary>
''' Reports an unexpected error: it is written to the application log and shown to the user with
''' the caller's note (or the error's own message when the note is empty).
''' </summary>
Public Class ExpHelper

    Public Shared Sub ErrorReport(ByVal ex As Exception, ByVal message As String)
        toolbarAppLogHelper.LogException(ex, message)
        If message = "" Then
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Else
            MsgBox(message & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
        End If
    End Sub
End Class

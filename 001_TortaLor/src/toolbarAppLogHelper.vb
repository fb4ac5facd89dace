' Static logging for the toolbar. Exceptions go to the application log and are counted, free text
' is appended to a file under the user's roaming application data folder, and the application log
' file can be opened in its associated program.
Imports System.IO

Public Class toolbarAppLogHelper
    Private Shared NumOfError As Integer
    Shared ReadOnly Property GetNumOfError As Integer
        Get
            Return toolbarAppLogHelper.NumOfError
        End Get
    End Property
    Shared Sub LogException(ByVal ex As System.Exception, Optional ByVal Itemname As String = "")

        Try
            My.Application.Log.WriteException(ex, TraceEventType.Error, ex.StackTrace.ToString & _
                ControlChars.NewLine & IIf(Itemname = "", "", "in item " & Itemname))
        Catch exp As Exception
            Debug.Print(exp.Message)
        End Try

        ' The counter rises even when writing the log entry failed.
        toolbarAppLogHelper.NumOfError += 1
    End Sub
    Shared Sub LogText(ByVal Ex As String)


        Dim path As String
        ' Any failure here, such as a missing folder, is swallowed, so this method never throws to
        ' its caller.
        Try
            path = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DaldeNix Ltd\DalriZo 2011\" & "DalriZo-toolbar.log"
            File.AppendAllText(path, DateTime.Now & ":" & Environment.NewLine & Ex & Environment.NewLine & Environment.NewLine)
        Catch exception As Exception
        End Try
    End Sub
    Shared Sub OpenLogFile()
        Try
            Process.Start(My.Application.Log.DefaultFileLogWriter.FullLogFileName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
End Class

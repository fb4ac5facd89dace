''' <summary>
''' Every method swallows its own errors, so logging never throws to the caller.
''' </summary>
Public Class toolbarAppLogHelper

    Private Shared NumOfError As Integer

    Public Shared ReadOnly Property GetNumOfError() As Integer
        Get
            Return NumOfError
        End Get
    End Property

    'write log to the application log
    Public Shared Sub LogException(ByVal ex As Exception, Optional ByVal Itemname As String = "")
        Try
            My.Application.Log.WriteException(ex, TraceEventType.Error, ex.StackTrace.ToString + vbNewLine & IIf(Itemname = "", "", "in item " + Itemname))
        Catch ex2 As Exception
        End Try

        ' Counts every LogException call, even when the write failed. LogText is not counted.
        NumOfError += 1

    End Sub
    ''' <summary>
    ''' Write log to text file
    ''' </summary>
    ''' <param name="Ex">ToString</param>
    Public Shared Sub LogText(ByVal Ex As String)
        Try

            System.IO.File.AppendAllText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Contoso Apps\DalriZo 2011\DalriZo-toolbar.log", DateTime.Now + "(V" + My.Application.Info.Version.ToString + "):" & Environment.NewLine & Ex & Environment.NewLine & Environment.NewLine)

        Catch ex2 As Exception
        End Try
    End Sub
    'Show log file in default text editor
    Public Shared Sub OpenLogFile()
        Try
            ' Opens the My.Application log, not the DalriZo-toolbar.log file that LogText writes.
            System.Diagnostics.Process.Start(My.Application.Log.DefaultFileLogWriter.FullLogFileName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

End Class

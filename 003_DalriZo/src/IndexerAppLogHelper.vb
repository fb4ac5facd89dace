Imports System.IO
Module IndexerAppLogHelper

    Public Sub LogText(ByVal textInfo As String)
        Dim strFileName As String

        ' Creates the log file in the install folder (the program's own folder) on first use, then
        ' appends one timestamped line per call. The scan and the watchers log from several
        ' threads, so one call writes at a time.
        strFileName = Path.Combine(Application.StartupPath, "log_IndexerService.txt")

        SyncLock GetType(IndexerAppLogHelper)
            If Not File.Exists(strFileName) Then
                File.CreateText(strFileName).Close()
            End If

            Using sw As StreamWriter = New StreamWriter(strFileName, True)
                sw.WriteLine(Date.Now() + ": " + textInfo)
                sw.Close()
            End Using
        End SyncLock
    End Sub

End Module

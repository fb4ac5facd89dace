Imports System.IO
Module IndexerAppLogHelper

    Public Sub LogText(ByVal textInfo As String)
        Dim strFileName As String

        ' Creates the log file in the install folder on first use, then appends one timestamped
        ' line per call.
        strFileName = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Fabrikam DalriZo 2011 Home Beta\log_IndexerService.txt"

        If Not File.Exists(strFileName) Then
            File.CreateText(strFileName).Close()
        End If

        Using sw As StreamWriter = New StreamWriter(strFileName, True)
            sw.WriteLine(Date.Now() + ": " + textInfo)
            sw.Close()
        End Using
    End Sub

End Module

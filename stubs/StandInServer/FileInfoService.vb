' Stand-in for the file-info web service (prineRo.Service: GetFileInfoByUrl, UpLoadHash).
' UpLoadHash keeps the hash and size DalriZo sends for a download URL, in fileinfo.txt beside the
' program; GetFileInfoByUrl answers "name,hash,date,size" from what was kept, or "" when nothing is.
Public Class FileInfoService
    Inherits SoapService

    Private ReadOnly storeFile As String = System.IO.Path.Combine(DataFolder, "fileinfo.txt")

    Public Overrides ReadOnly Property Path As String
        Get
            Return "/prineRo/Service.asmx"
        End Get
    End Property

    Public Overrides Sub Invoke(ByVal operation As String, ByVal request As XmlElement, ByVal result As XmlWriter)
        Dim url As String = Arg(request, "url")
        SyncLock Me
            Select Case operation
                Case "UpLoadHash"
                    Dim name As String = Uri.UnescapeDataString(url.Substring(url.LastIndexOf("/") + 1).Split("?"c)(0)).Replace(",", "_")
                    Dim line As String = String.Join(vbTab, url, name, Arg(request, "hash"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), CLng(Arg(request, "size")))
                    File.AppendAllText(storeFile, line & vbLf)
                Case "GetFileInfoByUrl"
                    Dim found As String = ""
                    If File.Exists(storeFile) Then
                        For Each line As String In File.ReadAllLines(storeFile)
                            Dim fields() As String = line.Split(vbTab(0))
                            If fields(0) = url Then found = String.Join(",", fields, 1, 4)
                        Next
                    End If
                    WriteResult(result, operation, found)
                Case Else
                    Throw New NotSupportedException("Unknown operation " & operation)
            End Select
        End SyncLock
    End Sub
End Class

' Downloads files over HTTP, either as byte ranges written into one shared local file or through a
' confirmation dialog that falls back to the Windows shell downloader. Download first asks
' GetLength for the size. It sends URLs containing "?" or "&", and unknown sizes, straight to
' DownloadByIE. Otherwise it fetches a hash through GetFileInfoByUrl, lists local indexed files
' with that hash from the database, fills the dialog's labels and shows it modally. StartDownload
' runs DownloadFileBlock on its own thread, which writes one range at the offset held in position
' and advances that field as bytes arrive. Failures are logged through toolbarAppLogHelper.LogText
' and are not rethrown.
Imports System.IO
Imports System.Threading
Imports System.Net

Public Class DownloadThread

    ''' <summary>
    ''' Connection string for the .sdf database under the roaming application-data folder, used by
    ''' both table adapters in Download.
    ''' </summary>
    Public dbPathString = "Data Source = " + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Reasonable Software House Ltd\DalriZo 2011\DalriZo.sdf;Max Database Size = 2048"

    Public url As String
    Public position As Long 'Start position of the chunk to be downloaded
    Public blockLength As Long 'the length of the chunk to be downloaded
    ''' <summary>
    ''' The shell export takes a zero-terminated UTF-16 string, passed here as an array of 16-bit
    ''' values that DownloadByIE builds.
    ''' </summary>
    Private Declare Function DoFileDownload Lib "shdocvw.dll" (ByVal lpszFile As Short()) As Long
    Public fileName As String 'Local file name
    Public blockCount As Integer
    Public leaveLength As Long
    ''' <summary>
    ''' This constructor leaves leaveLength at 0; only the five-argument overload sets it.
    ''' </summary>
    Public Sub New(ByVal urlString As String, ByVal postionLong As Long, ByVal blockLengthLong As Long, ByVal fileNameString As String)
        url = urlString
        position = postionLong
        blockLength = blockLengthLong
        fileName = fileNameString
    End Sub
    Public Sub New(ByVal urlString As String, ByVal postionLong As Long, ByVal blockLengthLong As Long, ByVal leaveLengthLong As Long, ByVal fileNameString As String)
        url = urlString
        position = postionLong
        blockLength = blockLengthLong
        leaveLength = leaveLengthLong
        fileName = fileNameString
    End Sub
    ''' <summary>
    ''' Returns as soon as the thread starts and keeps no reference to it, so callers cannot wait
    ''' for the block to finish. The thread uses the culture named in My.Settings.Language.
    ''' </summary>
    Public Function StartDownload()
        Dim thread As New Thread(AddressOf Me.DownloadFileBlock)

        thread.SetApartmentState(ApartmentState.STA)
        thread.CurrentUICulture = New Globalization.CultureInfo(My.Settings.Language)
        thread.Start()
    End Function


    ''' <summary>
    ''' Download the specific byte area of the file online according to the 
    ''' position the blockLength
    ''' </summary>
    Public Sub DownloadFileBlock()
        Thread.Sleep(5000)

        Dim readCount As Integer = 0 'Already readcount

        Dim blockBytes() As Byte 'Startdate

        Dim fs As FileStream
        Dim networkStream As Stream = Nothing

        Try
            '3.1, create the httprquest
            Dim request As HttpWebRequest = DirectCast(HttpWebRequest.Create(url), HttpWebRequest)
            ' The range end is inclusive, so position 1000 with blockLength 500 asks for bytes
            ' 1000-1499; the offsets are 64-bit, so blocks past 2 GB are asked for too.
            request.AddRange(position, position + blockLength - 1)
            request.ReadWriteTimeout = 300000
            '3.2, get the responseStream
            Dim response As HttpWebResponse = DirectCast(request.GetResponse, HttpWebResponse)
            ' Takes the range start from Content-Range: "bytes 1000-1499/5000" becomes
            ' "1000-1499/5000", then "1000", then 1000. Without the header, for example when the
            ' server ignores the range and answers with the whole file, the start is 0.
            Dim tempStr As String = response.Headers("Content-Range")
            Dim startPosition As Long
            If tempStr IsNot Nothing Then
                tempStr = tempStr.Replace("bytes ", "")
                tempStr = tempStr.Substring(0, tempStr.IndexOf("-"))
                startPosition = Convert.ToInt64(tempStr)
            Else
                startPosition = 0
            End If
            networkStream = response.GetResponseStream

            Dim nContentLength As Integer
            nContentLength = 0

            '4,Output to the file
            blockBytes = New Byte(blockLength - 1) {}

            Dim rc As Integer = 0
            Dim readLen As Integer = 0
            ' OpenOrCreate with FileShare.ReadWrite lets several block threads hold the same file
            ' open without truncating it, each seeking to its own offset.
            fs = New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            fs.Position = position
            Do
                ' Each read asks only for the room left in the block, so no more than blockLength
                ' bytes are taken. Once the buffer is full the count asked is 0, Read returns 0
                ' and the loop ends even if the server has more to send.
                rc = networkStream.Read(blockBytes, readLen, blockLength - readLen)
                If rc > 0 Then
                    ' Only the bytes just read are copied out and written. With a block at 1000
                    ' and reads of 300 then 200, position goes to 1300 then 1500, and readLen
                    ' reaches 500.
                    Dim nBuffer(rc - 1) As Byte
                    Buffer.BlockCopy(blockBytes, readLen, nBuffer, 0, nBuffer.Length)
                    fs.Write(nBuffer, 0, nBuffer.Length)
                    position = position + rc
                    readLen += nBuffer.Length
                End If
            Loop Until rc = 0

            networkStream.Close()
            fs.Close()
        Catch ex As Exception
            ' A network or file error ends this block only; its streams are closed.
            toolbarAppLogHelper.LogText(ex.ToString)
            If networkStream IsNot Nothing Then networkStream.Close()
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub

    Public Sub Download()

        Try
            Dim url2 As String
            Dim dlsize As Long

            ' GetLength gives 0 on any failure and -1 when the server sends no length.
            dlsize = GetLength(url)

            ' Links with query characters, and sizes of 0 (including any GetLength failure) or -1
            ' (no length sent), go to the browser's downloader.
            If url.Contains("?") Or url.Contains("&") Or dlsize <= 0 Then
                DownloadByIE(url)
                Return
            End If

            Dim DownloadForm As New DlgDownload(url)

            'Starting get the local file clone information, Clone Details fuction has been added from 2.9.10
            Dim dnTableAdapter As New DalriZo.ToolbarDataSetTableAdapters.IndexerFilesTableAdapter
            dnTableAdapter.ConnectionString = dbPathString

            ' Returns Nothing if the service call throws. The Hash access below then fails, and
            ' the Catch sends the URL to the browser downloader.
            Dim FileInfo As CFileInfo = GetFileInfoByUrl(url)

            If FileInfo.Hash IsNot "" Then
                ' Local indexed files whose stored hash equals the trimmed remote hash count as
                ' duplicates.
                Dim dntable As ToolbarDataSet.IndexerFilesDataTable = dnTableAdapter.GetDataByHash(FileInfo.Hash.Trim)

                'Continute get detail information
                Dim IndexerFoldersTableAdapter As New ToolbarDataSetTableAdapters.IndexerFoldersTableAdapter
                IndexerFoldersTableAdapter.ConnectionString = dbPathString

                Dim dtFolder As ToolbarDataSet.IndexerFoldersDataTable
                Dim strFolderPath As String = ""

                Dim strFilePath As String

                ' Any match shows the duplicate list at a height of 340; no match or no hash gives
                ' the compact 160 height.
                If dntable.Count > 0 Then
                    DownloadForm.ClientSize = New System.Drawing.Size(435, 340)
                    DownloadForm.DuplicateGroupBox.Visible = True

                    For Each _row As ToolbarDataSet.IndexerFilesRow In dntable
                        dtFolder = IndexerFoldersTableAdapter.GetDataByFolderID(_row.FolderID)

                        ' Only the folder's first row is used. A backslash is added only when the
                        ' path lacks one, so "C:\Data" and "C:\Data\" both give "C:\Data\a.zip".
                        strFolderPath = dtFolder.Rows(0).Item("FolderPath").ToString.Trim
                        strFilePath = ""

                        If strFolderPath.LastIndexOf("\") = strFolderPath.Length - 1 Then
                            strFilePath = strFolderPath & _row.FileName
                        Else
                            strFilePath = strFolderPath + "\" & _row.FileName
                        End If

                        DownloadForm.DuplicateListBox.Items.Add(strFilePath)
                    Next
                Else

                    DownloadForm.DuplicateGroupBox.Visible = False
                    DownloadForm.ClientSize = New System.Drawing.Size(435, 160)
                End If
            Else

                DownloadForm.DuplicateGroupBox.Visible = False
                DownloadForm.ClientSize = New System.Drawing.Size(435, 160)
            End If

            url2 = url.Substring(url.IndexOf("//") + 2)
            DownloadForm.lb_name.Text = url.Substring(url.LastIndexOf("/") + 1)
            DownloadForm.lb_from.Text = url2.Substring(0, url2.IndexOf("/"))

            DownloadForm.fromSite = url
            DownloadForm.fileSize = dlsize

            ' Uses floating division. 5,242,880 bytes is 5120 KB, which is not below 1024, so the
            ' label reads "5.00 MB"; anything under 1 MB is shown in KB.
            If dlsize / 1024 < 1024 Then
                DownloadForm.lb_size.Text = Format((dlsize / 1024), "0.00") + " KB"
            Else
                If dlsize / 1024 / 1024 < 1024 Then
                    DownloadForm.lb_size.Text = Format((dlsize / 1024 / 1024), "0.00") + " MB"
                Else
                    DownloadForm.lb_size.Text = Format((dlsize / 1024 / 1024 / 1024), "0.00") + " GB"
                End If
            End If


            DownloadForm.fileSizeFormat = DownloadForm.lb_size.Text

            DownloadForm.StartPosition = FormStartPosition.CenterScreen
            ' Modal, so Download does not return until the dialog closes.
            DownloadForm.ShowDialog()

            'End of Form

        Catch ex As Exception
            ' Any failure while preparing the dialog hands the URL to the browser downloader
            ' instead.
            toolbarAppLogHelper.LogText(ex.ToString + vbNewLine)
            DownloadByIE(url)
        End Try
    End Sub

    

    Public Sub DownloadByIE(ByVal sDownload)
        Try
            ' VB sizes the array Length + 1, leaving the last slot for the terminating zero.
            ' sDownload is untyped, so Length and Chars are resolved at run time.
            Dim s(sDownload.Length) As Short
            For iIndex As Integer = 0 To sDownload.Length - 1
                s(iIndex) = AscW(sDownload.Chars(iIndex))
            Next
            s(sDownload.Length) = 0
            DoFileDownload(s)
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends a plain request and reads only the Content-Length header, closing the response without
    ''' reading the body.
    ''' </summary>
    Private Shared Function GetLength(ByVal url As String) As Long

        Dim dlsize As Long

        Dim response As HttpWebResponse
        Dim request As HttpWebRequest

        Try
            request = DirectCast(HttpWebRequest.Create(url), HttpWebRequest)
            response = DirectCast(request.GetResponse, HttpWebResponse)
            dlsize = response.ContentLength

         
            response.Close()
            Return dlsize

        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)

            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Clone details extractor from web server
    ''' </summary>
    Public Function GetFileInfoByUrl(ByVal Url As String) As CFileInfo
        Try
            Dim webserver As New prineRo.Service
            Dim fileInfo As New CFileInfo()
            ' The service reply is comma-separated: field 0 is the name, 1 the hash and 3 the
            ' size, and field 2 is skipped. An empty reply, or one containing "Exception:", is
            ' logged, and the new CFileInfo is returned with none of these fields set.
            Dim tmpStr As String = webserver.GetFileInfoByUrl(Url)
            If tmpStr <> "" Then
                If Not tmpStr.Contains("Exception:") Then
                    Dim strs As String() = tmpStr.Split(",")
                    fileInfo.Name = strs(0).Trim
                    fileInfo.Hash = strs(1).Trim
                    fileInfo.Size = strs(3)
                Else
                    toolbarAppLogHelper.LogText(tmpStr)
                End If
            Else
                toolbarAppLogHelper.LogText(tmpStr)
            End If
            Return fileInfo
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return Nothing
        End Try
    End Function
 
End Class

Imports System.Web
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Collections.Specialized
Imports DalriZo.ToolbarDataSetTableAdapters

''' <summary>
''' Dialog shown before a download. It reads the size from the URL argument, lists indexed copies
''' with the same hash through BgCheckDup, and asks the server for the size through BgBeforeDownload
''' when it is unknown. It then hands the file to DlgDownloadPro to save or open.
''' </summary>
Public Class DlgDownload

#Region "VarDef"
    ''' <summary>
    ''' Represents the file url which we download.
    ''' </summary>
    ''' <remarks>need to decode it.</remarks>
    Public url As String

    ''' <summary>
    ''' Represents the connection string of the local database.
    ''' </summary>
    Public dbPathString As String = "Data Source = " + Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Reasonable Software House Ltd\DalriZo 2011\DalriZo.sdf;Max Database Size = 2048"

    ''' <summary>
    ''' Which is the file size we plan to download.
    ''' </summary>
    Public fileSize As Long

    ''' <summary>
    ''' Which is the url site we plan to download.
    ''' </summary>
    Public fromSite As String

    ''' <summary>
    ''' The file size format
    ''' </summary>
    Public fileSizeFormat As String

    Public mDuplicatePath As New StringCollection

    ''' <summary>
    ''' Sent only by the HTTP request in GetLength.
    ''' </summary>
    Public UserAgent As String = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; SV1; .NET CLR 2.0.50727)"

    Private Declare Function FlashWindow Lib "user32" (ByVal hWnd As Long, ByVal bInvert As Boolean) As Long
    ''' <summary>
    ''' Takes a zero-terminated UTF-16 character array, which DownloadByIE builds.
    ''' </summary>
    Private Declare Function DoFileDownload Lib "shdocvw.dll" (ByVal lpszFile() As Short) As Long

    ''' <summary>
    ''' Placed inside AdPanel by InitControls. Its OnPanelResize event changes this form's height.
    ''' </summary>
    Public mAdPanel As AdPanel = New AdPanel

#End Region

#Region "StructDef"
    Structure valueCollection
        ''' <summary>
        ''' the url string
        ''' </summary>
        Dim urlstring As String

        ''' <summary>
        ''' the part which we need to download
        ''' </summary>
        Dim postionLong As String

        ''' <summary>
        ''' the block number
        ''' </summary>
        Dim blockNum As Integer

        ''' <summary>
        ''' the part size
        ''' </summary>
        Dim blockLengthLong As Long

        ''' <summary>
        ''' the part size we hava downloaded
        ''' </summary>
        Dim leaveLengthLong As Long

        ''' <summary>
        ''' the file name
        ''' </summary>
        Dim fileNameString As String

        ''' <summary>
        ''' the main progress bar
        ''' </summary>
        Dim MainProBar As ProgressBar

        ''' <summary>
        ''' the thread progress bar
        ''' </summary>
        Dim threadProBar As ProgressBar

        ''' <summary>
        ''' the got size label
        ''' </summary>
        Dim gotSizeLabel As Label

        ''' <summary>
        ''' the status label
        ''' </summary>
        Dim statusLabel As Label
    End Structure
#End Region


    ''' <summary>
    ''' Initializes a new instance of the <see cref="DlgDownload" /> class.
    ''' </summary>
    ''' <param name="urlString">The URL string.</param>
    Public Sub New(ByVal urlString As String)
        Try

            InitializeComponent()
            ' Must follow InitializeComponent, because AdPanel has to exist before mAdPanel is
            ' added to it.
            InitControls()
            Try

                ' The string is converted to Long implicitly, so a tail that is not a number
                ' throws and is caught below.
                Me.fileSize = urlString.Substring(urlString.LastIndexOf("=") + 1)

            Catch ex As Exception
                ' Zero means the size is unknown. The Load handler then shows DL_Unknown and
                ' starts BgBeforeDownload to ask the server.
                Me.fileSize = 0
            End Try
            ' With no "=" in the argument, LastIndexOf gives -1 and this Substring throws, so url
            ' stays Nothing and the error is only logged.
            Me.url = urlString.Substring(0, urlString.LastIndexOf("="))

        Catch ex As Exception
            LogText("In New Function:" + ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Initializes the controls.
    ''' </summary>
    Private Sub InitControls()
        Me.AdPanel.Controls.Add(mAdPanel)

        AddHandler mAdPanel.OnPanelResize, AddressOf OnPanelResize
    End Sub

    ''' <summary>
    ''' Determines whether the specified URL is redirect URL.
    ''' </summary>
    ''' <param name="url">The URL.</param>
    ''' <returns>
    ''' <c>true</c> if the specified URL is a redirect URL; otherwise, <c>false</c>.
    ''' </returns>
    Public Function IsRedirectUrl(ByVal url As String) As Boolean
        Try
            ' This limit is process-wide and applies to every later request, not only this one.
            System.Net.ServicePointManager.DefaultConnectionLimit = 100

            Dim u As Uri = New Uri(url)
            Dim req As HttpWebRequest = CType(HttpWebRequest.Create(u), HttpWebRequest)
            ' Redirects are not followed, so the server's Location header can be read from the
            ' response.
            req.AllowAutoRedirect = False

            Dim realUrl As String = String.Empty
            Dim res As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)

            realUrl = res.Headers("Location")
            res.Close()

            If Not IsNothing(realUrl) Or Not realUrl = "" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any failure, network errors included, gives False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gets the real URL.
    ''' </summary>
    ''' <param name="url">The URL.</param>
    Public Function GetRealUrl(ByVal url As String) As String
        System.Net.ServicePointManager.DefaultConnectionLimit = 100

        Dim u As Uri = New Uri(url)
        Dim req As HttpWebRequest = CType(HttpWebRequest.Create(u), HttpWebRequest)
        req.AllowAutoRedirect = False

        Dim realUrl As String = String.Empty
        ' If the request fails, the failure is logged and the caller gets the input url.
        Try
            Dim res As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            realUrl = res.Headers("Location")
            res.Close()

            If IsNothing(realUrl) Or realUrl = "" Then
                Return url
            Else
                If Not realUrl.StartsWith("http://") AndAlso Not realUrl.StartsWith("https://") Then
                    Console.WriteLine("Yes")
                    ' A relative Location is resolved against the requested address and its scheme.
                    realUrl = New Uri(u, realUrl).AbsoluteUri
                End If
            End If
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            realUrl = url
        End Try
        Return realUrl
    End Function

    ''' <summary>
    ''' Gets the size of the download file.
    ''' </summary>
    ''' <param name="url">The URL.</param>
    Private Shared Function GetDownloadFileSize(ByVal url As String) As Long
        Try
            Dim downloadSize As Long

            ' URLs with "?" or "&" are not requested and give -1. ContentLength is also -1 when
            ' the server sends no length.
            If url.Contains("?") Or url.Contains("&") Then
                Return -1
            End If

            Dim request As WebRequest = WebRequest.Create(url)
            Dim response As WebResponse = request.GetResponse()
            downloadSize = response.ContentLength

            response.Close()

            Return downloadSize
        Catch ex As Exception
            LogText(ex.ToString)

            Return -1
        End Try
    End Function

#Region "Button"
    ''' <summary>
    ''' Handles the Click event of the bt_save control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub bt_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_save.Click
        Try
            Dim saveFileDialog As New SaveFileDialog
            saveFileDialog.Title = My.Resources.DialogMessage.DL_SaveDialog
            ' The suggested name is the decoded last path segment. Unlike lb_name, any query
            ' string is kept.
            saveFileDialog.FileName = HttpUtility.UrlDecode(url.Substring(url.LastIndexOf("/") + 1))
            Dim fileType As String = GetFileType(saveFileDialog.FileName)
            If fileType <> "" Then
                ' For "zip" the matching type is listed first, followed by the all-files entry.
                saveFileDialog.Filter = fileType.ToUpper + " " + My.Resources.DialogMessage.MS_File + " |*." + fileType + "|" + My.Resources.DialogMessage.MS_AllFile + " (*.*)|*.*"
            Else
                saveFileDialog.Filter = My.Resources.DialogMessage.MS_AllFile + " (*.*)|*.*"
            End If
            Dim fileName As String = ""

            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                fileName = saveFileDialog.FileName

                ' The form is hidden, not closed, until the progress dialog has started and the
                ' workers are cancelled.
                Me.Visible = False
                Dim p As New DlgDownloadPro(DlgDownloadPro.enumAction.save)
                InitDlgPro(fileName, p)
                p.Show()
                p.Refresh()
                p.startDownload()

                'Cancel the Backgroundworker CheckDuplicateDownload,sometime this thread is too slow.
                If BgCheckDup.IsBusy Then
                    ' DoWork never checks CancellationPending, so this does not stop the lookup.
                    ' It only makes RunWorkerCompleted skip its updates to the closed form.
                    BgCheckDup.CancelAsync()
                End If

                If BgBeforeDownload.IsBusy Then
                    BgBeforeDownload.CancelAsync()
                End If

                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("Error" + vbNewLine + ex.ToString)
            LogText("In bt_save_Click Function:" + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Gets the type of the file.
    ''' </summary>
    ''' <param name="fileName">Name of the file.</param>
    Public Function GetFileType(ByVal fileName As String) As String
        Dim extension As String = Path.GetExtension(fileName)

        ' ".zip" gives "zip", and a name without an extension gives "".
        Return extension.Trim.Substring(extension.LastIndexOf(".") + 1)
    End Function

    ''' <summary>
    ''' Gets the size of the file size format.
    ''' </summary>
    ''' <param name="fileSize">Size of the file.</param>
    Public Function GetFileSizeFormat(ByVal fileSize As Long) As String
        ' Units switch at 615 of the smaller unit: 500,000 bytes gives "488.28 KB", 1,048,576
        ' gives "1.00 MB", and 734,003,200 gives "0.68 GB".
        If (fileSize / 1024) < 615 Then
            Return Format(CDbl(fileSize / 1024), "0.00") & " KB"
        ElseIf (fileSize / 1024 / 1024) < 615 And (fileSize / 1024) >= 615 Then
            Return Format(CDbl(fileSize / 1024 / 1024), "0.00") & " MB"
        Else
            Return Format(CDbl(fileSize / 1024 / 1024 / 1024), "0.00") & " GB"
        End If
    End Function

    ''' <summary>
    ''' Gets the time format.
    ''' </summary>
    ''' <param name="Seconds">The seconds.</param>
    Public Function GetTimeFormat(ByVal Seconds As Long) As String
        ' Negative values also take this branch. 3725 gives 1 hour 2 minutes 5 seconds.
        If (Seconds < 60) Then
            Return Seconds & My.Resources.DialogMessage.MS_Second
        ElseIf (60 <= Seconds And Seconds < 3600) Then
            Return (Seconds \ 60) & " " & My.Resources.DialogMessage.MS_Minute & " " & Seconds Mod 60 & " " & My.Resources.DialogMessage.MS_Second
        ElseIf Seconds >= 3600 Then
            Return (Seconds \ 3600) & " " & My.Resources.DialogMessage.MS_Hour & " " & ((Seconds Mod 3600) \ 60) & " " & My.Resources.DialogMessage.MS_Minute & " " & Seconds Mod 3600 Mod 60 & " " & My.Resources.DialogMessage.MS_Second
        End If
    End Function

    ''' <summary>
    ''' Determines whether [is file exits] [the specified URL].
    ''' </summary>
    ''' <param name="folderID">The folder ID.</param>
    ''' <param name="fileName">Name of the file.</param>
    ''' <returns>
    ''' <c>true</c> if [is file exits] [the specified URL]; otherwise, <c>false</c>.
    ''' </returns>
    Public Function IsFileExists(ByVal folderID As Long, ByVal fileName As String) As Boolean
        Try
            Dim indexerFileTableAdapter As New IndexerFilesTableAdapter
            indexerFileTableAdapter.ConnectionString = dbPathString
            Dim dataTableIndexerFile As ToolbarDataSet.IndexerFilesDataTable = indexerFileTableAdapter.GetDataByPath(fileName, folderID)

            ' Any database error returns False, the same as no match.
            If dataTableIndexerFile.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogText("In IsFileExists Function: " + ex.ToString + vbNewLine)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gets the file info by URL.
    ''' </summary>
    ''' <param name="Url">The URL.</param>
    Public Function GetFileInfoByUrl(ByVal Url As String) As CFileInfo
        Try
            Dim mService As New prineRo.Service
            Dim mFileInfo As New CFileInfo()
            Dim mFileInfoString As String

            mFileInfoString = mService.GetFileInfoByUrl(Url)

            If mFileInfoString <> "" Then
                Dim mFileInfoVarArray As String()

                ' The service replies "name,hash,date,size". An empty reply returns a CFileInfo
                ' with nothing set. A reply that has fewer than four fields or fails to parse
                ' returns Nothing.
                mFileInfoVarArray = mFileInfoString.Split(",")

                mFileInfo.Name = mFileInfoVarArray(0).Trim
                mFileInfo.Hash = mFileInfoVarArray(1).Trim
                mFileInfo.lastModDate = CDate(mFileInfoVarArray(2))
                mFileInfo.Size = CLng(mFileInfoVarArray(3))
            End If

            Return mFileInfo
        Catch ex As Exception
            LogText("In GetFileInfoByUrl Function: " + ex.ToString + vbNewLine)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Handles the Click event of the bt_cancel control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub bt_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles the Click event of the bt_open control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub bt_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        Try
            Dim sTempFolderPath As String = Path.GetTempPath().TrimEnd(Path.DirectorySeparatorChar)
            Dim leafName As String = Path.GetFileName(url.Substring(url.LastIndexOf("/") + 1))
            If leafName = "." OrElse leafName = ".." Then
                Throw New ArgumentException("Invalid file name in download URL: " + url)
            End If
            Dim fileName As String = sTempFolderPath + Path.DirectorySeparatorChar + leafName

            Me.Visible = False
            Dim p As New DlgDownloadPro(DlgDownloadPro.enumAction.open)
            InitDlgPro(fileName, p)
            p.Show()
            p.Refresh()
            p.startDownload()

            'Cancel the Backgroundworker CheckDuplicateDownload,sometime this thread is too slow.
            If BgCheckDup.IsBusy Then
                BgCheckDup.CancelAsync()
            End If

            If BgBeforeDownload.IsBusy Then
                BgBeforeDownload.CancelAsync()
            End If

            Me.Close()
        Catch ex As Exception
            LogText("In bt_open_Click Function:" + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hands this download to the progress dialog: its url, size and target file, the from and
    ''' to lines, a title with the file's name, and the cancel caption its cancel button expects.
    ''' </summary>
    Public Sub InitDlgPro(ByVal fileName As String, ByVal p As DlgDownloadPro)
        p.url = url
        p.fileSize = fileSize
        p.fileFullName = fileName
        p.lb_from.Text = My.Resources.DownloadDialogMessage.LB_From & " " & url
        p.lb_to.Text = My.Resources.DownloadDialogMessage.LB_To & " " & fileName
        p.Text = My.Resources.DialogMessage.LB_Downloading & " " & Path.GetFileName(fileName)
        p.bt_cancle.Text = My.Resources.DialogMessage.BT_Cancel
    End Sub

    ''' <summary>
    ''' Handles the MouseMove event of the DuplicateListBox control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.MouseEventArgs" /> instance containing the event data.</param>
    Private Sub DuplicateListBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DuplicateListBox.MouseMove
        Try
            If e.Button = (System.Windows.Forms.MouseButtons.None) Then
                Dim x As Long
                Dim y As Long
                Dim CurIndex As Long

                'Save x and the CUrsorPositon
                x = e.X
                y = e.Y

                With DuplicateListBox

                    'Get the Index of the item the mouse is pointing at:
                    CurIndex = CLng((((y - (DuplicateListBox.ItemHeight / 2)) / DuplicateListBox.ItemHeight) + DuplicateListBox.TopIndex))

                    If CurIndex >= 0 And CurIndex < (DuplicateListBox.Items.Count) Then
                        Me.ToolTip1.SetToolTip(DuplicateListBox, DuplicateListBox.Items(CurIndex))
                    Else
                        ' An empty string removes the tooltip when the cursor is below the last
                        ' item.
                        Me.ToolTip1.SetToolTip(DuplicateListBox, "")
                    End If
                End With
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Handles the DoubleClick event of the DuplicateListBox control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub DuplicateListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DuplicateListBox.DoubleClick
        Try
            Dim fileName As String = DuplicateListBox.SelectedItem.ToString()
            Dim filefolder As String = GetFileFolder(fileName)

            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
                ' Off Windows the copy's folder is opened with the desktop's opener.
                OpenDocument(filefolder)
            ElseIf File.Exists(fileName) Then
                ' Double quotes are removed so the path stays one quoted argument. /select
                ' highlights the file; if the file no longer exists, its folder is opened instead.
                Shell("explorer.exe /select, """ & fileName.Replace("""", "") & """", AppWinStyle.NormalFocus)
            Else
                Shell("explorer.exe /e, """ & filefolder.Replace("""", "") & """", AppWinStyle.NormalFocus)
            End If

        Catch ex As Exception
            LogText("In DuplicateListBox_DoubleClick Function: " + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Gets the file folder.
    ''' </summary>
    ''' <param name="fileFullPath">The file full path.</param>
    Public Function GetFileFolder(ByVal fileFullPath As String) As String
        Try
            Dim fileFolder As String = ""
            If fileFullPath.Contains(Path.DirectorySeparatorChar) Then
                fileFolder = fileFullPath.Substring(0, fileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
            Else
                ' "C:\a\b.zip" gives "C:\a", "C:b.zip" gives "C:", and a name with neither separator
                ' nor ":" gives "".
                fileFolder = fileFullPath.Substring(0, fileFullPath.LastIndexOf(":") + 1)
            End If

            Return fileFolder
        Catch
            Return ""
        End Try
    End Function

    Public Shared Function GetDBPath() As String
        Try
            Dim pathfile As String
            Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).Trim + "\Internet Explorer"
            pathfile = folder + "\DalriZoDatabasePath.txt"

            Dim myreader As StreamReader = New StreamReader(pathfile, System.Text.Encoding.GetEncoding("GB2312"))
            Dim DBPath As String = myreader.ReadToEnd().ToString
            myreader.Close()

            Return DBPath.Trim
        Catch ex As Exception
            ' After logging, the function falls through and returns Nothing.
            LogText(ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Handles the DoWork event of the BgCheckDup control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.ComponentModel.DoWorkEventArgs" /> instance containing the event data.</param>
    Private Sub BgCheckDup_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgCheckDup.DoWork
        CheckDuplicateDownload()
    End Sub

    ''' <summary>
    ''' Checks whether is Duplicate Download.
    ''' </summary>
    Public Sub CheckDuplicateDownload()
        Try
            Dim indexerFilesTableAdapter As New IndexerFilesTableAdapter
            indexerFilesTableAdapter.ConnectionString = dbPathString
            Dim mFileInfo As New CFileInfo
            Dim dataTableIndexerFile As ToolbarDataSet.IndexerFilesDataTable

            ' If GetFileInfoByUrl returns Nothing, the next line throws; the Catch logs it and no
            ' copies are listed.
            mFileInfo = GetFileInfoByUrl(url)
            If mFileInfo.Hash IsNot "" Then
                dataTableIndexerFile = indexerFilesTableAdapter.GetDataByHash(mFileInfo.Hash.Trim)

                Dim indexerFoldersTableAdapter As New IndexerFoldersTableAdapter
                indexerFoldersTableAdapter.ConnectionString = dbPathString
                Dim folderPath As String
                Dim dataTableIndexerFolder As ToolbarDataSet.IndexerFoldersDataTable
                Dim fileFullPath As String

                Dim filePath As String = ""
                If dataTableIndexerFile.Count > 0 Then
                    For Each indexerFilesRow As ToolbarDataSet.IndexerFilesRow In dataTableIndexerFile
                        dataTableIndexerFolder = indexerFoldersTableAdapter.GetDataByFolderID(indexerFilesRow.FolderID)
                        ' Each indexed file needs a row for its FolderID. A missing row throws,
                        ' ends the loop through the Catch, and keeps only the paths added so far.
                        folderPath = dataTableIndexerFolder.Rows(0)("FolderPath").ToString.Trim

                        fileFullPath = ""
                        ' Joins folder and file with exactly one directory separator, so "C:\Dl\" and
                        ' "C:\Dl" both give "C:\Dl\a.zip". An empty folder path also takes this
                        ' branch, since -1 equals Length - 1, leaving the bare file name.
                        If folderPath.LastIndexOf(Path.DirectorySeparatorChar) = folderPath.Length - 1 Then
                            fileFullPath = folderPath + indexerFilesRow.FileName
                        Else
                            fileFullPath = folderPath + Path.DirectorySeparatorChar + indexerFilesRow.FileName
                        End If

                        ' Filled on the worker thread and read only in RunWorkerCompleted, after
                        ' the worker has finished.
                        mDuplicatePath.Add(fileFullPath)
                    Next
                End If
            End If
        Catch ex As Exception
            LogText(ex.ToString + vbNewLine)
        End Try
    End Sub

    Public Sub DownloadByIE(ByVal sDownload)
        Try

            Dim chars() As Short
            ' ReDim chars(n) makes n + 1 elements, and the last holds the terminating zero, so
            ' "ab" becomes {97, 98, 0}.
            ReDim chars(CInt(sDownload.Length))
            Dim i As Integer
            For i = 0 To sDownload.Length - 1
                chars(i) = AscW(sDownload.Chars(i))
            Next
            chars(sDownload.Length) = &H0
            DoFileDownload(chars)

        Catch ex As Exception
            LogText(ex.ToString)
        End Try
    End Sub

    Public Function GetLength(ByVal url As String) As Long
        Try
            If (ServicePointManager.DefaultConnectionLimit < 10) Then

                ServicePointManager.DefaultConnectionLimit = 100
            End If

            Dim _Length As Long = 0

            Dim _Uri As Uri = New Uri(url)

            '查看“访问协议”头部，如果为FTP使用下面的获取大小方法

            Select Case _Uri.Scheme
                Case "ftp"
                    Dim _Request As FtpWebRequest = WebRequest.Create(url)
                    _Request.Method = "SIZE"
                    Dim _Response As FtpWebResponse = _Request.GetResponse

                    ' For FTP the length comes from the SIZE command. Uri.Scheme is always lower
                    ' case, so "ftp" matches however the URL spells it.
                    _Length = _Response.ContentLength
                    _Response.Close()
                    _Request.Abort()
                Case Else
                    Dim _Request As HttpWebRequest = WebRequest.Create(url)
                    _Request.Proxy = Nothing
                    _Request.Method = "GET"
                    _Request.UserAgent = UserAgent
                    ' A full GET is sent, but the response is closed and the request aborted right
                    ' after the headers, so the body is not read. No proxy is used, so system
                    ' proxy settings are bypassed.
                    Dim _Response As HttpWebResponse = _Request.GetResponse

                    '获得大小
                    _Length = _Response.ContentLength
                    _Response.Close()
                    _Request.Abort()
            End Select

            ' An HTTP server that sends no Content-Length yields -1 here, and any exception yields
            ' 0.
            Return _Length
        Catch ex As Exception
            LogText(ex.ToString)
            Return 0
        End Try
    End Function

    Private Sub BgCheckDup_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgCheckDup.RunWorkerCompleted
        Try
            ' Set when the dialog was left through Save or Open. The form is then gone, so nothing
            ' is shown.
            If BgCheckDup.CancellationPending Then
            Else

                DuplicateListBox.Items.Remove(My.Resources.DialogMessage.LB_FindDownloadDup)
                If mDuplicatePath.Count > 0 Then
                    For i As Integer = 0 To mDuplicatePath.Count - 1
                        DuplicateListBox.Items.Add(mDuplicatePath.Item(i))
                    Next
                Else

                    ' When no copies are found, the group box is hidden and the form shrinks by
                    ' its height plus 2 pixels.
                    DuplicateGroupBox.Visible = False
                    Me.ClientSize = New System.Drawing.Size(Me.ClientRectangle.Width, Me.ClientRectangle.Height - DuplicateGroupBox.Height - 2)
                    Me.Refresh()
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub DlgDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Placeholder shown while BgCheckDup runs. Its RunWorkerCompleted removes it by the
            ' same text.
            DuplicateListBox.Items.Add(My.Resources.DialogMessage.LB_FindDownloadDup)

            Dim fromstr As String = url.Substring(url.IndexOf("//") + 2)
            Dim namestr As String = HttpUtility.UrlDecode(url.Substring(url.LastIndexOf("/") + 1))

            If namestr.Contains("?") Then
                ' "f%20a.zip?x=1" is decoded to "f a.zip?x=1" and shown as "f a.zip".
                lb_name.Text = namestr.Substring(0, namestr.IndexOf("?"))
            Else
                lb_name.Text = namestr
            End If

            lb_from.Text = fromstr.Substring(0, fromstr.IndexOf("/"))
            Me.Refresh()

            If fileSize = 0 Then
                lb_size.Text = My.Resources.DialogMessage.DL_Unknown

                BgBeforeDownload.RunWorkerAsync()

            Else
                lb_size.Text = GetFileSizeFormat(fileSize)
            End If


            BgCheckDup.RunWorkerAsync()

        Catch ex As Exception
            LogText(ex.ToString)
        End Try
    End Sub


#End Region

#Region "Control Event Handler"
    ''' <summary>
    ''' Changes the form height by the panel height plus 5 pixels. Collapse and expand must
    ''' alternate, or the form shrinks or grows twice.
    ''' </summary>
    Public Sub OnPanelResize(ByVal expand As Boolean)
        If Not expand Then
            Me.ClientSize = New System.Drawing.Size(Me.ClientRectangle.Width, Me.ClientRectangle.Height - Me.AdPanel.Height - 5)
            Me.Refresh()
        Else
            Me.ClientSize = New System.Drawing.Size(Me.ClientRectangle.Width, Me.ClientRectangle.Height + Me.AdPanel.Height + 5)
            Me.Refresh()
        End If
    End Sub

    Private Sub BgBeforeDownload_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgBeforeDownload.DoWork
        ' Written on the worker thread and read on the UI thread only in RunWorkerCompleted.
        fileSize = GetLength(url)

    End Sub

    Private Sub BgBeforeDownload_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgBeforeDownload.RunWorkerCompleted
        Try
            If BgBeforeDownload.CancellationPending Then
            Else
                Dim fromstr As String = url.Substring(url.IndexOf("//") + 2)
                Dim namestr As String = HttpUtility.UrlDecode(url.Substring(url.LastIndexOf("/") + 1))

                If namestr.Contains("?") Then
                    lb_name.Text = namestr.Substring(0, namestr.IndexOf("?"))
                Else
                    lb_name.Text = namestr
                End If

                ' Zero or -1 from GetLength leaves the DL_Unknown text set in Load.
                If fileSize > 0 Then
                    lb_size.Text = GetFileSizeFormat(fileSize)
                End If

                lb_from.Text = fromstr.Substring(0, fromstr.IndexOf("/"))

                Me.Refresh()
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region


End Class

' Downloads one URL into a local file over several parallel byte-range connections and shows
' per-block and overall progress in a dialog. startDownload sizes the file with GetLength, probes
' whether the server answers a range request, splits the file into blocks and starts
' DownloadFileBlock for each on a thread-pool thread; every worker writes at its own offset in the
' same file and reports progress through OnUIThread. Pausing sets status, so each worker stores
' its unread range as a row in statusTable, and ContinueDownload later starts DownloadFileBlock2
' on each saved row. A block whose request fails is queued by index and restarted through
' RestartThread when another worker ends. When finishedThreadNum reaches threadCount the file is
' either opened or its hash and index data are recorded by updateIndexerFiles.
Imports System.IO
Imports System.Net

Public Class DlgDownloadPro

    ''' <summary>
    ''' Destination path; every worker opens it with shared read/write access and writes only its
    ''' own byte range.
    ''' </summary>
    Public fileFullName As String
    ''' <summary>
    ''' Shared between the UI and the workers: each worker reads it after every chunk and leaves its
    ''' loop on stStop or stCancel.
    ''' </summary>
    Public status As enumStatusType = enumStatusType.stStop
    Public url As String
    ''' <summary>
    ''' Zero means the size is not yet known, in which case startDownload asks GetLength;
    ''' RestartThread recomputes the block layout from this value.
    ''' </summary>
    Public fileSize As Long
    ''' <summary>
    ''' open makes the finished download open the file and close the dialog; save shows the size and
    ''' time summary instead.
    ''' </summary>
    Public action As enumAction = enumAction.save
    Public UserAgent As String = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; SV1; .NET CLR 2.0.50727)"
    ''' <summary>
    ''' Connection string for the local database file under the user's application-data folder, used
    ''' by the table adapters.
    ''' </summary>
    Public dbPathString As String = "Data Source = " & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Reasonable Software House Ltd\DalriZo 2011\DalriZo.sdf;Max Database Size = 2048"
    Public downloadFileDeleted As Boolean = False
    ''' <summary>
    ''' Number of blocks that must report done before the download counts as finished: read from
    ''' settings, forced to 1 when ranges are not used, and replaced by the saved row count on
    ''' resume.
    ''' </summary>
    Public threadCount As Integer = 0
    ''' <summary>
    ''' Incremented only inside OnUIThread work, so concurrent workers update it one at a time on
    ''' the dialog's thread.
    ''' </summary>
    Public finishedThreadNum As Integer = 0
    ''' <summary>
    ''' Block indices whose first request failed, held first-in first-out with no duplicates until a
    ''' finishing worker restarts one.
    ''' </summary>
    Public unStartThreadList As New ArrayList

    ''' <summary>
    ''' One row per unread range, with absolute start and inclusive end offsets plus the block's
    ''' full length, written when workers stop on a pause.
    ''' </summary>
    Public statusTable As DataTable
    Public mAdPanel As New DalriZo.AdPanel

    ''' <summary>
    ''' The last five samples of proBar.Value, newest in currentSize1, shifted on each SpeedTimer
    ''' tick.
    ''' </summary>
    Private currentSize1 As Long
    Private currentSize2 As Long
    Private currentSize3 As Long
    Private currentSize4 As Long
    Private currentSize5 As Long

    Private speed As Long

    ''' <summary>
    ''' Set in the constructor, so the reported total time runs from when the dialog was built.
    ''' </summary>
    Private startDownloadTime As DateTime
    Private endDownloadTime As DateTime
    ''' <summary>
    ''' Builds the dialog for one download; any exception during setup is logged and the form is
    ''' still returned with whatever state was set before the failure.
    ''' </summary>
    Public Sub New(ByVal actionEnum As enumAction)

        ' This call is required by the Windows Form Designer.
        Try
            InitializeComponent()

            InitControls()


            fileFullName = ""
            status = enumStatusType.stStop
            startDownloadTime = DateTime.Now
            action = actionEnum

            InitStatusTable()

            ' Starting block count comes from the per-file connection setting; startDownload may
            ' lower it to 1.
            threadCount = My.Settings.MaxConPerFile


        Catch ex As Exception
            toolbarAppLogHelper.LogText("In New Function: " & ex.ToString)
        End Try

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Hosts the ad panel inside the AdPanel container and resizes the dialog whenever that panel
    ''' reports it has expanded or collapsed.
    ''' </summary>
    Private Sub InitControls()
        'Put AdPanel control into form
        AdPanel.Controls.Add(mAdPanel)
        AddHandler mAdPanel.OnPanelResize, AddressOf OnPanelResize
    End Sub

    ''' <summary>
    ''' 获取文件长度
    ''' </summary>
    ''' <param name="url"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLength(ByVal url As String) As Long
        ' Returns the remote size in bytes, or 0 when anything fails, which startDownload treats
        ' as "cannot download".
        Try
            ' Client apps allow only a few connections per host by default, so the limit is raised
            ' to let parallel block requests run at once.
            If (System.Net.ServicePointManager.DefaultConnectionLimit < 10) Then
                System.Net.ServicePointManager.DefaultConnectionLimit = 100
            End If

            Dim uri As Uri = New Uri(url)
            Select Case uri.Scheme
                Case "ftp"
                    Dim req As FtpWebRequest = WebRequest.Create(url)
                    ' Asks the FTP server for the size; ContentLength of this response carries the
                    ' answer.
                    req.Method = WebRequestMethods.Ftp.GetFileSize
                    Dim resp As FtpWebResponse = req.GetResponse()
                    Dim fileSize As Long = resp.ContentLength
                    resp.Close()
                    req.Abort()
                    Return fileSize
                Case Else
                    Dim request As HttpWebRequest = WebRequest.Create(url)
                    request.Proxy = Nothing
                    request.Method = "GET"
                    request.UserAgent = UserAgent
                    ' Only the response headers are used; the response is closed right after, so
                    ' the body is not read. ContentLength is -1 when the server sends no length.
                    Dim response As HttpWebResponse = request.GetResponse
                    Dim fileSize As Long = response.ContentLength
                    response.Close()
                    request.Abort()
                    Return fileSize
            End Select
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString())
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Recreates statusTable empty with three Int32 columns, so every saved offset must fit in 32
    ''' bits.
    ''' </summary>
    Public Sub InitStatusTable()
        Dim colStart As System.Data.DataColumn
        Dim colEnd As System.Data.DataColumn
        Dim colLength As System.Data.DataColumn

        statusTable = New DataTable("statusTable")

        colStart = New System.Data.DataColumn("start", Type.GetType("System.Int32"))
        statusTable.Columns.Add(colStart)

        colEnd = New System.Data.DataColumn("end", Type.GetType("System.Int32"))
        statusTable.Columns.Add(colEnd)

        colLength = New System.Data.DataColumn("length", Type.GetType("System.Int32"))
        statusTable.Columns.Add(colLength)
    End Sub

    ''' <summary>
    ''' Appends one paused range; called from workers through OnUIThread so rows are added on the
    ''' dialog's thread.
    ''' </summary>
    Public Function addNewRowToStatusTable(ByVal startInt As Integer, ByVal endInt As Integer, ByVal blockLength As Integer)
        Dim newRow As DataRow
        newRow = statusTable.NewRow

        newRow("start") = startInt
        newRow("end") = endInt
        newRow("length") = blockLength
        statusTable.Rows.Add(newRow)

    End Function

    ''' <summary>
    ''' Runs on the caller's thread: finds the size, picks single or multi-block mode, builds one
    ''' progress row per block and starts every block asynchronously without waiting for them.
    ''' </summary>
    Public Sub startDownload()
        Try
            Dim bProgress As Boolean

            status = enumStatusType.stStart

            If (System.Net.ServicePointManager.DefaultConnectionLimit <= 2) Then
                System.Net.ServicePointManager.DefaultConnectionLimit = 100
            End If

            Dim startTime As DateTime = DateTime.Now

            Dim indexerfilesTableAdapter As New ToolbarDataSetTableAdapters.IndexerFilesTableAdapter
            indexerfilesTableAdapter.ConnectionString = dbPathString

            Dim indexerFoldersTableAdapter As New ToolbarDataSetTableAdapters.IndexerFoldersTableAdapter
            indexerFoldersTableAdapter.ConnectionString = dbPathString

            Dim mWebService As New prineRo.Service

            Dim fileName As String = ""
            Dim folder As String = ""
            fileName = fileFullName.Substring(fileFullName.LastIndexOf("\") + 1)
            folder = GetFileFolder(fileFullName)

            ' A caller may preset fileSize to skip the size query; a result of 0 shows a message,
            ' closes the dialog and stops here.
            If (fileSize = 0) Then
                fileSize = GetLength(url)
                Select Case fileSize
                    Case 0
                        MessageBox.Show(My.Resources.DialogMessage.MF_CannotDownload, My.Resources.DialogMessage.NF_NotifyBalloonTipTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                        Return
                End Select
            End If
            Dim wUri As New Uri(url)
            ' For ftp addresses a second size query is sent and its response closed unread; HTTP
            ' addresses skip this.
            Select Case wUri.Scheme
                Case "ftp"
                    Dim ftpRequest = DirectCast(WebRequest.Create(url), FtpWebRequest)
                    ftpRequest.Method = WebRequestMethods.Ftp.GetFileSize
                    Dim ftpResponse As FtpWebResponse = ftpRequest.GetResponse()
                    ftpResponse.Close()
                    ftpRequest.Abort()
            End Select

            ' An FTP address has no ranges to ask for, so it is fetched in one block.
            Dim req As HttpWebRequest = TryCast(WebRequest.Create(url), System.Net.HttpWebRequest)
            ' Asks for bytes 0 to 1 only; a 206 Partial Content reply shows the server honours
            ' ranges. TryCast gives Nothing for FTP, so bProgress stays False there.
            If (fileSize > 0) AndAlso req IsNot Nothing Then
                req.AddRange(0, 1)
                req.KeepAlive = True
                req.Method = "GET"
                req.UserAgent = UserAgent
                Dim resp As System.Net.HttpWebResponse = req.GetResponse
                bProgress = ((resp.StatusCode = HttpStatusCode.PartialContent))
                resp.Close()
            End If
            ' Releases the probe request whether or not it was sent.
            If req IsNot Nothing Then req.Abort()


            'If support progress show and filesize is bigger than 0.5MB
            Dim length As Long = fileSize
            Dim postion As DateTime = DateTime.Now
            Dim startTimeTemp As DateTime = DateTime.Now
            ' Several blocks are used only when ranges work and the file exceeds 524,288 bytes;
            ' otherwise one block covers the whole file.
            If (bProgress And fileSize > (1024 * 512)) Then

            Else
                threadCount = 1
            End If
            ' Base block size is size/threads minus one, rounded: 1,000,000 bytes over 4 threads
            ' gives 249,999; with one thread the block is the whole file.
            Dim blockLength As Long = CType((length / threadCount - 1), Long)
            If (threadCount = 1) Then
                blockLength = length
            End If

            Dim startPosition As Long = 0

            ' One row of a size label, a progress bar and a status label per block; the arrays are
            ' shared with every worker, which indexes them by block number.
            Dim gotSizeLabel(threadCount - 1) As Label
            Dim StatusLable(threadCount - 1) As Label
            Dim threadProBar(threadCount - 1) As ProgressBar
            Dim mFlowLayoutPanel(threadCount - 1) As FlowLayoutPanel
            For i As Integer = 0 To threadProBar.Length - 1
                mFlowLayoutPanel(i) = New FlowLayoutPanel
                mFlowLayoutPanel(i).FlowDirection = FlowDirection.LeftToRight
                mFlowLayoutPanel(i).ClientSize = New Size(MutiThreadsFlowLayoutPanel.Width, 19)
                mFlowLayoutPanel(i).Padding = New Padding(1)
                mFlowLayoutPanel(i).Margin = New Padding(0)

                gotSizeLabel(i) = New Label
                gotSizeLabel(i).Parent = mFlowLayoutPanel(i)
                gotSizeLabel(i).Margin = New Padding(0)
                gotSizeLabel(i).AutoSize = False
                gotSizeLabel(i).Height = 15
                gotSizeLabel(i).Width = 60

                StatusLable(i) = New Label
                StatusLable(i).Parent = mFlowLayoutPanel(i)
                StatusLable(i).Margin = New Padding(0)
                StatusLable(i).AutoSize = False
                StatusLable(i).Height = 15
                StatusLable(i).Width = 50

                threadProBar(i) = New ProgressBar
                threadProBar(i).Parent = mFlowLayoutPanel(i)
                threadProBar(i).Margin = New Padding(0)
                threadProBar(i).Height = 15
                threadProBar(i).Width = 200

                mFlowLayoutPanel(i).Controls.Add(gotSizeLabel(i))
                mFlowLayoutPanel(i).Controls.Add(threadProBar(i))
                mFlowLayoutPanel(i).Controls.Add(StatusLable(i))
            Next
            ' Each row is 19 pixels high, so both panels grow by threadCount times 19.
            MutiThreadPanel.ClientSize = New Size(MutiThreadsFlowLayoutPanel.Width, MutiThreadsFlowLayoutPanel.Height + (threadCount * 19))
            MutiThreadsFlowLayoutPanel.ClientSize = New Size(MutiThreadsFlowLayoutPanel.Width, MutiThreadsFlowLayoutPanel.Height + (threadCount * 19))
            MutiThreadsFlowLayoutPanel.Controls.AddRange(mFlowLayoutPanel)
            Me.Refresh()

            ' The overall bar counts bytes, so its maximum is the file size and each worker adds
            ' its chunk lengths.
            proBar.Maximum = length

            ' Turns off the WinForms cross-thread access check for all controls.
            CheckForIllegalCrossThreadCalls = False

            ' The remainder goes to block 0: 1,000,000 Mod 249,999 is 4, so block 0 is 250,003
            ' bytes and 749,997 bytes remain for the loop.
            Dim leaveLength As Long = length Mod blockLength
            blockLength = blockLength + leaveLength
            length = length - blockLength
            Dim asyncWork1 As New DownloadFileBlockDelegate(AddressOf DownloadFileBlock)
            ' Block 0 starts at offset 0; the callback and state arguments are Nothing, so
            ' completion is seen only through the worker's own bookkeeping.
            asyncWork1.BeginInvoke(url, startPosition, 0, blockLength, length, fileFullName, proBar, threadProBar, gotSizeLabel, StatusLable, Nothing, Nothing)

            startPosition = startPosition + blockLength
            ' Later blocks use the base size again, e.g. 249,999.
            blockLength = blockLength - leaveLength
            Dim blockIndex As Integer = 1
            ' Continuing the example, blocks 1 to 3 start at 250,003, 500,002 and 750,001, and the
            ' remaining count falls from 749,997 to 0 exactly.
            While (length > 0)

                Dim asyncWork As New DownloadFileBlockDelegate(AddressOf DownloadFileBlock)
                asyncWork.BeginInvoke(url, startPosition, blockIndex, blockLength, length, fileFullName, proBar, threadProBar, gotSizeLabel, StatusLable, Nothing, Nothing)

                blockIndex = blockIndex + 1
                startPosition = startPosition + blockLength
                length = length - blockLength
            End While
        Catch ex As Exception
            toolbarAppLogHelper.LogText("In DownloadFile Function: " & ex.ToString & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the same layout as startDownload from fileSize and threadCount, then starts only
    ''' block threadNum: with 1,000,000 bytes and 4 threads, block 2 starts at 249,999 × 1 + 250,003
    ''' = 500,002.
    ''' </summary>
    Public Function RestartThread(ByVal threadNum As Integer, ByVal threadProBar() As ProgressBar, ByVal gotSizeLabel() As Label, ByVal statusLabel() As Label)
        Dim blockLength As Long = CType((fileSize / threadCount - 1), Long)
        If (threadCount = 1) Then
            blockLength = fileSize
        End If

        Dim startPosition As Long = 0
        Dim length As Long = fileSize
        Dim leaveLength As Long = fileSize Mod blockLength
        Dim firstBlockLength As Long = blockLength + leaveLength
        length = length - firstBlockLength

        If threadNum = 0 Then
            Dim asyncWork As New DownloadFileBlockDelegate(AddressOf DownloadFileBlock)
            asyncWork.BeginInvoke(url, 0, threadNum, firstBlockLength, length, fileFullName, proBar, threadProBar, gotSizeLabel, statusLabel, Nothing, Nothing)

        Else

            startPosition = blockLength * (threadNum - 1) + firstBlockLength
            length = length - ((threadNum - 1) * blockLength)

            Dim asyncWork As New DownloadFileBlockDelegate(AddressOf DownloadFileBlock)
            asyncWork.BeginInvoke(url, startPosition, threadNum, blockLength, length, fileFullName, proBar, threadProBar, gotSizeLabel, statusLabel, Nothing, Nothing)

        End If

    End Function
    ''' <summary>
    ''' 获取更新文件
    ''' </summary>
    ''' <param name="urlString"></param>
    ''' <param name="postionLong"></param>
    ''' <param name="blockLengthLong"></param>
    ''' <param name="fileNameString"></param>
    ''' <remarks></remarks>
    Public Delegate Sub DownloadFileBlockDelegate(ByVal urlString As String, ByVal postionLong As Long, ByVal blockNum As Integer, ByVal blockLengthLong As Long, ByVal leaveLengthLong As Long, ByVal fileNameString As String, ByVal MainProBar As ProgressBar, ByVal threadProBar() As ProgressBar, ByVal gotSizeLabel() As Label, ByVal statusLabel() As Label)

    ''' <summary>
    ''' Worker for one block: requests its range, reads it into a block-sized buffer, writes each
    ''' piece to the file at the block's offset and updates the shared progress controls until the
    ''' stream ends or a pause or cancel is seen.
    ''' </summary>
    Public Sub DownloadFileBlock(ByVal urlString As String, ByVal postionLong As Long, ByVal blockNum As Integer, ByVal blockLengthLong As Long, ByVal leaveLengthLong As Long, ByVal fileNameString As String, ByVal MainProBar As ProgressBar, ByVal threadProBar() As ProgressBar, ByVal gotSizeLabel() As Label, ByVal statusLabel() As Label)
        Try
            Dim url As String = urlString
            Dim postion As Long = postionLong
            Dim blockLength As Long = blockLengthLong
            Dim fileName As String = fileNameString

            ' Each block's own bar counts bytes of that block only.
            OnUIThread(Sub() threadProBar(blockNum).Maximum = blockLength)
            Dim Request As System.Net.WebRequest
            Request = WebRequest.Create(url)
            Dim start As Long = postion
            ' Range end is inclusive: a block at 0 with length 1,000 asks for bytes 0 to 999.
            Dim _end As Long = postion + blockLength - 1
            SetRange(Request, start, _end)
            Dim Response As System.Net.WebResponse
            Try
                ' A failed request queues this block for restart by a later-finishing worker and
                ' ends this worker without counting it as done.
                Response = Request.GetResponse
            Catch ex As Exception
                'Restart thread

                AddUnstartTheadToList(blockNum)
                Request.Abort()
                Return
            End Try


            ' Keeps the first number of the header: "bytes 100-199/1000" becomes "100", so
            ' totalSize is 100.
            Dim contentRange As String = Response.Headers("Content-Range")
            Dim totalSize As Long = 0
            If contentRange IsNot Nothing Then
                contentRange = contentRange.Replace("bytes ", "")
                contentRange = contentRange.Substring(0, contentRange.IndexOf("-"))
                totalSize = Convert.ToInt64(contentRange)
            End If

            Dim Stream As System.IO.Stream

            Stream = Response.GetResponseStream()

            Dim bytesRead As Int32 = 0
            ' Reads fill the buffer from offset p onward and never ask for more than blockLength -
            ' p, so a block stops after its own length even when the stream could run on.
            Dim blockBuffer As Byte() = New Byte(blockLength - 1) {}

            Dim p As Integer = 0

            ' FileShare.ReadWrite lets every worker hold the same file open at once; Position
            ' places this block's writes at its offset.
            Dim outFile As FileStream = New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            outFile.Position = postion
            Do
                bytesRead = Stream.Read(blockBuffer, p, blockLength - p)
                ' In a Do ... Loop Until, Continue Do jumps to the Until test, which then ends the
                ' loop because bytesRead is zero or less.
                If bytesRead <= 0 Then
                    Continue Do
                End If

                Dim chunk() As Byte = New Byte(bytesRead - 1) {}
                Buffer.BlockCopy(blockBuffer, p, chunk, 0, chunk.Length)
                outFile.Write(chunk, 0, chunk.Length)
                postion = postion + bytesRead

                p = p + chunk.Length

                ' Both bars are clamped to their maximum so rounding or extra bytes never push
                ' Value past Maximum, which would throw.
                OnUIThread(Sub()
                    If MainProBar.Value + chunk.Length > MainProBar.Maximum Then
                        MainProBar.Value = MainProBar.Maximum
                    Else
                        MainProBar.Value += chunk.Length

                    End If

                    If (threadProBar(blockNum).Value + chunk.Length > threadProBar(blockNum).Maximum) Or (MainProBar.Value + chunk.Length >= MainProBar.Maximum) Then
                        threadProBar(blockNum).Value = threadProBar(blockNum).Maximum
                    Else
                        threadProBar(blockNum).Value += chunk.Length
                    End If

                    gotSizeLabel(blockNum).Text = GetFileSizeFormat(threadProBar(blockNum).Value).ToString
                End Sub)

                ' On pause or cancel the unread part is saved: a block 0 to 999 stopped at offset
                ' 400 adds the row (400, 999, 1000).
                If status = enumStatusType.stCancel Or status = enumStatusType.stStop Then
                    '如果保存断点信息
                    If postion < _end Then
                        '添加新行
                        OnUIThread(Sub() addNewRowToStatusTable(postion, _end, blockLength))

                    End If
                    Exit Do
                End If
            Loop Until bytesRead <= 0
            Stream.Close()
            outFile.Close()

            Request.Abort()
            Response.Close()

            OnUIThread(Sub()
                ' Only a block read to its end is done; one left on a pause may end after Continue.
                If status = enumStatusType.stStart AndAlso bytesRead <= 0 Then
                    statusLabel(blockNum).Text = My.Resources.DialogMessage.MF_Done

                    ' A worker counts as finished only here, so threadCount must equal the number
                    ' of workers that will read to their end.
                    finishedThreadNum = finishedThreadNum + 1

                    If finishedThreadNum = threadCount Then
                        If action = enumAction.open Then
                            OpenDocument(fileFullName)
                            Me.Close()
                        Else
                            SpeedTimer.Enabled = False

                            endDownloadTime = DateTime.Now
                            Dim totalCostTime = (endDownloadTime - startDownloadTime).TotalSeconds()


                            ' Average speed is size over total seconds: 10,485,760 bytes in 20
                            ' seconds shows as 512.00 KB per second.
                            lb_TimeLeft.Text = String.Format(My.Resources.DialogMessage.LB_Downloaded, GetFileSizeFormat(proBar.Maximum), GetTimeFormat(totalCostTime))
                            lb_speed.Text = String.Format(My.Resources.DialogMessage.LB_Speed, GetFileSizeFormat(proBar.Maximum / (totalCostTime))) & "/" & My.Resources.DialogMessage.MS_Second

                            bt_open.Enabled = True
                            bt_openFolder.Enabled = True
                            bt_cancle.Text = My.Resources.DialogMessage.BT_Close

                            ' Records the finished file in the local index and sends its hash;
                            ' runs on the dialog's thread inside this callback.
                            updateIndexerFiles()

                        End If
                    End If
                End If
            End Sub)

            ' After a cancel, the worker tries to delete the partial file; a failure to delete is
            ' ignored.
            If (status = enumStatusType.stCancel) Then
                Try
                    'Delete download file
                    If (Not status) Then
                        System.IO.File.Delete(fileNameString)
                        downloadFileDeleted = True
                    End If
                Catch ex As Exception

                End Try

            End If


            ' Each worker that ends, whatever its outcome, takes at most one queued block and
            ' restarts it if the download is still running.
            Dim indexOfThread = GetUnstartThread()
            If (indexOfThread >= 0) And (status = enumStatusType.stStart) Then
                RestartThread(indexOfThread, threadProBar, gotSizeLabel, statusLabel)
            End If

        Catch ex As Exception
            toolbarAppLogHelper.LogText("In DownloadFile Function: " & ex.ToString & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Asks an HTTP request for bytes start to _end; an FTP request, which has no ranges, starts at
    ''' start and the block reads only its own length.
    ''' </summary>
    Private Sub SetRange(ByVal request As WebRequest, ByVal start As Long, ByVal _end As Long)
        If TypeOf request Is FtpWebRequest Then
            CType(request, FtpWebRequest).ContentOffset = start
        Else
            CType(request, HttpWebRequest).AddRange(start, _end)
            CType(request, HttpWebRequest).UserAgent = UserAgent
        End If
    End Sub

    ''' <summary>
    ''' Runs a change of the dialog's controls or shared state on the dialog's own thread, which
    ''' the block workers need under Mono's X11 driver; once the dialog is gone it is dropped.
    ''' </summary>
    Private Sub OnUIThread(ByVal work As MethodInvoker)
        If Me.IsDisposed Then Return
        Try
            ' Invoke blocks the worker until the dialog's thread has run the work; a dialog
            ' disposed between the check and the call ends in the swallowed exception.
            If Me.InvokeRequired Then Me.Invoke(work) Else work()
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ''' <summary>
    ''' Returns and removes the oldest queued block index, or -1 when the queue is empty.
    ''' </summary>
    Public Function GetUnstartThread() As Integer
        If (unStartThreadList.Count > 0) Then
            GetUnstartThread = unStartThreadList(0)
            unStartThreadList.RemoveAt(0)
        Else
            GetUnstartThread = -1
        End If

    End Function
    ''' <summary>
    ''' A block already queued is not added again.
    ''' </summary>
    Public Function AddUnstartTheadToList(ByVal threadNum As Integer)
        If Not unStartThreadList.Contains(threadNum) Then
            unStartThreadList.Add(threadNum)
        End If
    End Function

    ''' <summary>
    ''' The button's caption selects its role: Cancel asks for confirmation, and Close just closes
    ''' the finished dialog.
    ''' </summary>
    Private Sub bt_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_cancle.Click
        Try

            If (bt_cancle.Text = My.Resources.DialogMessage.BT_Cancel) Then
                Dim dr = MessageBox.Show(My.Resources.DialogMessage.DO_Cancle, "Cancel", MessageBoxButtons.YesNo)
                If dr = Windows.Forms.DialogResult.Yes Then
                    ' A paused download has no block worker left to remove the partial file.
                    If status = enumStatusType.stStop Then System.IO.File.Delete(fileFullName)
                    ' Workers see stCancel after their next chunk, save their range and delete the
                    ' file; FormClosing then skips its prompt because status is no longer stStart.
                    status = enumStatusType.stCancel
                    Me.Close()
                Else
                End If
            ElseIf (bt_cancle.Text = "Continue") Then

            ElseIf (bt_cancle.Text = My.Resources.DialogMessage.BT_Close) Then
                Me.Close()
            End If
        Catch ex As Exception
            toolbarAppLogHelper.LogText("In bt_cancel_Click Function: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Off Windows the folder is opened through OpenDocument; on Windows Explorer selects the file
    ''' if it exists, or else opens its folder. Quote characters are removed so the path stays
    ''' inside one quoted argument.
    ''' </summary>
    Private Sub bt_openFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_openFolder.Click
        Try
            Dim folder As String = GetFileFolder(fileFullName)

            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
                OpenDocument(folder)
            ElseIf (System.IO.File.Exists(fileFullName)) Then
                Shell("explorer.exe /select,""" & fileFullName.Replace("""", "") & """", AppWinStyle.NormalFocus)

            Else
                Shell("explorer.exe /e,""" & folder.Replace("""", "") & """", AppWinStyle.NormalFocus)
            End If

            Me.Close()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub bt_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_open.Click
        Try
            OpenDocument(fileFullName)
            Me.Close()
        Catch ex As Exception
            toolbarAppLogHelper.LogText("In bt_open_Click Function: " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the part before the last separator: "C:\dl\a.zip" gives "C:\dl" on Windows; with no
    ''' separator "C:a.zip" gives "C:", a name with no colon gives "", and any exception also gives
    ''' "".
    ''' </summary>
    Function GetFileFolder(ByVal fileFullPath As String) As String
        Try
            Dim _path As String = ""
            If fileFullPath.Contains(Path.DirectorySeparatorChar) Then
                _path = fileFullPath.Substring(0, fileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
            Else
                _path = fileFullPath.Substring(0, fileFullPath.LastIndexOf(":") + 1)
            End If

            Return _path
        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Hides or shows the ad panel and shrinks or grows the dialog and main panel by the panel's
    ''' height.
    ''' </summary>
    Sub OnPanelResize(ByVal expand As Boolean)
        If expand = False Then
            AdPanel.Visible = False
            AdPanel.Enabled = False
            Me.ClientSize = New Size(Me.ClientRectangle.Width, Me.ClientRectangle.Height - AdPanel.Height)
            MainFlowLayoutPanel.ClientSize = New Size(MainFlowLayoutPanel.Width, MainFlowLayoutPanel.Height - AdPanel.Height)
            Me.Refresh()
        Else
            AdPanel.Visible = True
            AdPanel.Enabled = True
            Me.ClientSize = New Size(Me.ClientRectangle.Width, Me.ClientRectangle.Height + AdPanel.Height)
            MainFlowLayoutPanel.ClientSize = New Size(MainFlowLayoutPanel.Width, MainFlowLayoutPanel.Height + AdPanel.Height)
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Grows or shrinks the dialog and main panel by dx and dy; the thread-row panel uses this when
    ''' it is toggled.
    ''' </summary>
    Sub OnPanelResize(ByVal expand As Boolean, ByVal dx As Integer, ByVal dy As Integer)
        If expand = False Then
            Me.ClientSize = New Size(Me.ClientRectangle.Width - dx, Me.ClientRectangle.Height - dy)
            MainFlowLayoutPanel.ClientSize = New Size(MainFlowLayoutPanel.Width - dx, MainFlowLayoutPanel.Height - dy)
            Me.Refresh()
        Else
            Me.ClientSize = New Size(Me.ClientRectangle.Width + dx, Me.ClientRectangle.Height + dy)
            MainFlowLayoutPanel.ClientSize = New Size(MainFlowLayoutPanel.Width + dx, MainFlowLayoutPanel.Height + dy)
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Estimates speed and remaining time from progress samples; stops updating once the download
    ''' is cancelled.
    ''' </summary>
    Private Sub SpeedTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles SpeedTimer.Elapsed
        If status <> enumStatusType.stCancel Then

            currentSize5 = currentSize4
            currentSize4 = currentSize3
            currentSize3 = currentSize2
            currentSize2 = currentSize1
            currentSize1 = proBar.Value

            ' The terms telescope to (newest minus oldest) / 4: samples 5000, 4000, 3000, 2000,
            ' 1000 give 1000 bytes per timer interval.
            speed = (currentSize1 - currentSize2 + (currentSize2 - currentSize3) + (currentSize3 - currentSize4) + (currentSize4 - currentSize5)) / 4

            If (speed > 0) Then
                Dim strspeed = GetFileSizeFormat(speed)

                ' Remaining bytes over speed: 9,000 left at 1,000 per interval gives 9.
                lb_TimeLeft.Text = String.Format(My.Resources.DialogMessage.LB_TimeLeft, GetTimeFormat((proBar.Maximum - proBar.Value) / speed), GetFileSizeFormat(proBar.Value), GetFileSizeFormat(proBar.Maximum))
                lb_speed.Text = String.Format(My.Resources.DialogMessage.LB_Speed, strspeed) & "/" & My.Resources.DialogMessage.MS_Second
            End If

        End If
    End Sub

    ''' <summary>
    ''' MD5 of the file's bytes as lowercase hex without dashes ("AB-CD" becomes "abcd"); returns
    ''' Nothing and logs on any error.
    ''' </summary>
    Public Function ComputeHash(ByVal fileFullName As String) As String
        Try
            Dim myStreamReader As StreamReader = New StreamReader(fileFullName)

            Dim myMD5CryptoServiceProvider As New System.Security.Cryptography.MD5CryptoServiceProvider
            Dim hash As String = ""
            hash = BitConverter.ToString(myMD5CryptoServiceProvider.ComputeHash(myStreamReader.BaseStream))
            myStreamReader.Close()

            Return hash.Replace("-", "").ToLower
        Catch ex As Exception
            toolbarAppLogHelper.LogText("In ComputeHash Function:" & vbCrLf & ex.ToString)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Finds or creates the folder row, hashes the file, reads its file-system index numbers,
    ''' inserts or updates the file row unless the file sits directly in the temp folder, then sends
    ''' URL, hash and size to the web service.
    ''' </summary>
    Public Sub updateIndexerFiles()
        Try
            Dim dbPathString As String = "Data Source = " & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Reasonable Software House Ltd\DalriZo 2011\DalriZo.sdf;Max Database Size = 2048"

            Dim indexerFoldersTableAdapter As New ToolbarDataSetTableAdapters.IndexerFoldersTableAdapter
            indexerFoldersTableAdapter.ConnectionString = dbPathString

            '更新目录
            Dim fileName As String = ""
            Dim folder As String = ""
            fileName = fileFullName.Substring(fileFullName.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            folder = GetFileFolder(fileFullName)

            Dim sqlCmd As New CToolbarSqlCmd
            sqlCmd.Open()

            ' Folder match uses the trimmed path; when none exists, a new folder row is added and
            ' its ID used.
            Dim folderTable As ToolbarDataSet.IndexerFoldersDataTable = indexerFoldersTableAdapter.GetDataByFolderPath(folder.Trim)
            Dim folderID As Long
            If folderTable.Count > 0 Then
                folderID = CLng(folderTable.Rows(0)("FolderID"))
            Else
                folderID = sqlCmd.AddIndexerFolderDirect(folder.Trim)
            End If

            Dim _orgMD5 As String = ComputeHash(fileFullName)

            Dim fileInfo As New IO.FileInfo(fileFullName)

            Dim nIndexLow As Long = 0
            Dim nIndexHigh As Long = 0
            Dim nNumOfLinks As Integer = 0
            Dim nDriveSN As Integer = 0

            NTFSFileHelper.GetFileUniqueIndex(fileFullName, nIndexHigh, nIndexLow, nNumOfLinks, nDriveSN)

            ' Joins the two 32-bit halves: high 1 and low 5 give 4,294,967,301.
            Dim iNTFSIndex As Int64 = (nIndexHigh << 32) + nIndexLow

            Dim CloneDB As New IndexerDB(False)

            ' Files saved straight into the temp folder are not written to the index, but their
            ' hash is still sent below.
            If (fileFullName.Substring(0, fileFullName.LastIndexOf(Path.DirectorySeparatorChar)).Equals(Path.GetTempPath().TrimEnd(Path.DirectorySeparatorChar))) Then

            Else
                If IsFileExists(folderID, fileName.Trim) Then
                    '存在则更新
                    sqlCmd.UpdateIndexerFileHashDirect(fileFullName, fileInfo.Length, DateTime.Now, _orgMD5, nNumOfLinks, nDriveSN, iNTFSIndex, 0, 0)
                Else
                    '不存在则插入

                    sqlCmd.AddIndexerFileHashDirect(fileFullName, fileInfo.Length, DateTime.Now, _orgMD5, nNumOfLinks, nDriveSN, iNTFSIndex, nIndexHigh, nIndexLow)
                End If
            End If

            sqlCmd.Close()

            Dim wWebService As New prineRo.Service
            ' Sends the hash even when the index write was skipped; an error here is logged like
            ' the others.
            wWebService.UpLoadHash(url, _orgMD5, fileSize)
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' True when a file row with this name exists under folderID; any error returns False, so the
    ''' caller then inserts.
    ''' </summary>
    Public Function IsFileExists(ByVal folderID As Long, ByVal fileName As String) As Boolean
        Try
            Dim dbPathString As String = "Data Source = " & Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Reasonable Software House Ltd\DalriZo 2011\DalriZo.sdf;Max Database Size = 2048"

            Dim indexerfilesTableAdapter2 As New ToolbarDataSetTableAdapters.IndexerFilesTableAdapter
            indexerfilesTableAdapter2.ConnectionString = dbPathString

            Dim metadata = indexerfilesTableAdapter2.GetDataByPath(fileName, folderID)
            If metadata.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            toolbarAppLogHelper.LogText("In IsFileExists Function: " & ex.ToString & vbCrLf)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Switches unit at 615 of the smaller one: 614,400 bytes is "600.00 KB", 716,800 bytes is
    ''' "0.68 MB", and 615 MB or more is shown in GB.
    ''' </summary>
    Public Function GetFileSizeFormat(ByVal fileSize As Long) As String
        Dim strFileSize As String

        If ((fileSize / 1024) < 615) Then
            strFileSize = Format(fileSize / 1024, "0.00") & " KB"
        ElseIf ((fileSize / 1024) / 1024) < 615 And (fileSize / 1024) >= 615 Then
            strFileSize = Format(fileSize / 1024 / 1024, "0.00") & " MB"
        Else
            strFileSize = Format(fileSize / 1024 / 1024 / 1024, "0.00") & " GB"
        End If

        Return strFileSize
    End Function

    ''' <summary>
    ''' Splits whole seconds into hours, minutes and seconds: 3,725 gives 1 hour 2 minutes 5
    ''' seconds; anything under 60, including negatives, is shown as seconds only.
    ''' </summary>
    Public Function GetTimeFormat(ByVal Seconds As Long) As String
        If Seconds < 60 Then
            Return Seconds & My.Resources.DialogMessage.MS_Second
        ElseIf ((Seconds >= 60) And (Seconds < 3600)) Then
            Return Seconds \ 60 & " " & My.Resources.DialogMessage.MS_Minute & " " & Seconds Mod 60 & " " & My.Resources.DialogMessage.MS_Second
        ElseIf (Seconds >= 3600) Then
            Return Seconds \ 3600 & " " & My.Resources.DialogMessage.MS_Hour & " " & (Seconds Mod 3600) \ 60 & " " & My.Resources.DialogMessage.MS_Minute & " " & (Seconds Mod 3600) Mod 60 & " " & My.Resources.DialogMessage.MS_Second
        End If
    End Function

    ''' <summary>
    ''' Toggles the per-block rows and resizes the dialog by the panel's height in the matching
    ''' direction.
    ''' </summary>
    Private Sub ExpandThreadsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpandThreadsButton.Click
        If MutiThreadPanel.Enabled = True Then
            MutiThreadPanel.Enabled = False
            MutiThreadPanel.Visible = False

            ExpandThreadsButton.Image = My.Resources.expand3

            OnPanelResize(False, 0, MutiThreadPanel.Height)

        Else
            MutiThreadPanel.Enabled = True
            MutiThreadPanel.Visible = True

            ExpandThreadsButton.Image = My.Resources.unexpand3

            OnPanelResize(True, 0, MutiThreadPanel.Height)

        End If
    End Sub

    ''' <summary>
    ''' Only an unfinished running download asks for confirmation; a Yes pauses the workers so each
    ''' saves its range before the dialog goes away.
    ''' </summary>
    Private Sub DlgDownloadPro_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If status <> enumStatusType.stStart OrElse finishedThreadNum = threadCount Then Return
        Dim dr = MessageBox.Show(My.Resources.DialogMessage.DO_Cancle, "Cancel", MessageBoxButtons.YesNo)
        If dr = Windows.Forms.DialogResult.Yes Then
            status = enumStatusType.stStop
            e.Cancel = False
        Else
            e.Cancel = True

        End If
    End Sub

    Public Enum enumStatusType
        stStop = 0
        stCancel = 1
        stContinue = 2
        stStart = 3
    End Enum

    Public Enum enumAction
        save = 0
        open = 1
    End Enum

    ''' <summary>
    ''' When paused, resumes from the saved ranges; when running, confirms a pause and swaps the
    ''' button image.
    ''' </summary>
    Private Sub stopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stopButton.Click
        If (status = enumStatusType.stStop) Then
            ContinueDownload()
            stopButton.Image = My.Resources.stop3
            status = enumStatusType.stStart
        ElseIf (status = enumStatusType.stStart) Then
            ' The table is emptied before the prompt, so after a pause it holds only the ranges
            ' this pause records.
            statusTable.Rows.Clear()
            Dim dr = MessageBox.Show(My.Resources.DialogMessage.DO_Cancle, "Cancel", MessageBoxButtons.YesNo)
            If dr = Windows.Forms.DialogResult.Yes Then
                status = enumStatusType.stStop
                stopButton.Image = My.Resources.start3
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the progress rows for the saved ranges and starts one DownloadFileBlock2 worker per
    ''' row; threadCount becomes the row count, so finishing all saved ranges completes the
    ''' download.
    ''' </summary>
    Public Function ContinueDownload()
        threadCount = statusTable.Rows.Count
        finishedThreadNum = 0

        MutiThreadsFlowLayoutPanel.Controls.Clear()

        Dim gotSizeLabel(threadCount - 1) As Label
        Dim StatusLable(threadCount - 1) As Label
        Dim threadProBar(threadCount - 1) As ProgressBar
        Dim mFlowLayoutPanel(threadCount - 1) As FlowLayoutPanel
        For i As Integer = 0 To threadProBar.Length - 1
            mFlowLayoutPanel(i) = New FlowLayoutPanel
            mFlowLayoutPanel(i).FlowDirection = FlowDirection.LeftToRight
            mFlowLayoutPanel(i).ClientSize = New Size(MutiThreadsFlowLayoutPanel.Width, 19)
            mFlowLayoutPanel(i).Padding = New Padding(1)
            mFlowLayoutPanel(i).Margin = New Padding(0)

            gotSizeLabel(i) = New Label
            gotSizeLabel(i).Parent = mFlowLayoutPanel(i)
            gotSizeLabel(i).Margin = New Padding(0)
            gotSizeLabel(i).AutoSize = False
            gotSizeLabel(i).Height = 15
            gotSizeLabel(i).Width = 60

            StatusLable(i) = New Label
            StatusLable(i).Parent = mFlowLayoutPanel(i)
            StatusLable(i).Margin = New Padding(0)
            StatusLable(i).AutoSize = False
            StatusLable(i).Height = 15
            StatusLable(i).Width = 50

            threadProBar(i) = New ProgressBar
            threadProBar(i).Parent = mFlowLayoutPanel(i)
            threadProBar(i).Margin = New Padding(0)
            threadProBar(i).Height = 15
            threadProBar(i).Width = 200

            mFlowLayoutPanel(i).Controls.Add(gotSizeLabel(i))
            mFlowLayoutPanel(i).Controls.Add(threadProBar(i))
            mFlowLayoutPanel(i).Controls.Add(StatusLable(i))
        Next

        MutiThreadsFlowLayoutPanel.Controls.AddRange(mFlowLayoutPanel)
        Me.Refresh()

        CheckForIllegalCrossThreadCalls = False

        Dim blockIndex As Integer = 0
        ' Rows are numbered in table order, and that number indexes the new progress controls.
        For Each dr As DataRow In statusTable.Rows

            Dim startPoint As Long = Convert.ToInt32(dr("start"))
            Dim endPoint As Long = Convert.ToInt32(dr("end"))
            Dim blockLength As Long = Convert.ToInt32(dr("length"))


            Dim DownloadFileBlock2Delegate = New DownloadFileBlockDelegate2(AddressOf DownloadFileBlock2)
            DownloadFileBlock2Delegate.BeginInvoke(url, startPoint, endPoint, blockLength, blockIndex, fileFullName, proBar, threadProBar, gotSizeLabel, StatusLable, Nothing, Nothing)


            blockIndex = blockIndex + 1
        Next
    End Function

    Public Delegate Sub DownloadFileBlockDelegate2(ByVal urlString As String, ByVal startPoint As Long, ByVal endPoint As Long, ByVal blockLengthLong As Long, ByVal blockNum As Integer, ByVal fileNameString As String, ByVal MainProBar As ProgressBar, ByVal threadProBar() As ProgressBar, ByVal gotSizeLabel() As Label, ByVal statusLabel() As Label)

    ''' <summary>
    ''' Resumes one saved range from startPoint to endPoint; otherwise it works like
    ''' DownloadFileBlock.
    ''' </summary>
    Public Sub DownloadFileBlock2(ByVal urlString As String, ByVal startPoint As Long, ByVal endPoint As Long, ByVal blockLengthLong As Long, ByVal blockNum As Integer, ByVal fileNameString As String, ByVal MainProBar As ProgressBar, ByVal threadProBar() As ProgressBar, ByVal gotSizeLabel() As Label, ByVal statusLabel() As Label)
        Try
            Dim url As String = urlString
            Dim postion As Long = startPoint
            Dim blockLength As Long = blockLengthLong
            Dim fileName As String = fileNameString

            OnUIThread(Sub()
                threadProBar(blockNum).Maximum = blockLength
                ' Shows the part already fetched: block length 1,000 with a saved range 400 to 999
                ' gives 1,000 - 599 - 1 = 400.
                threadProBar(blockNum).Value = blockLength - (endPoint - startPoint) - 1
            End Sub)

            Dim Request As System.Net.WebRequest
            Request = WebRequest.Create(url)
            Dim start As Long = startPoint
            Dim _end As Long = endPoint
            SetRange(Request, start, _end)
            Dim Response As System.Net.WebResponse
            ' A failed request here is caught by the outer handler and logged; the block is not
            ' queued for restart.
            Response = Request.GetResponse
            Dim contentRange As String = Response.Headers("Content-Range")
            Dim totalSize As Long = 0
            If contentRange IsNot Nothing Then
                contentRange = contentRange.Replace("bytes ", "")
                contentRange = contentRange.Substring(0, contentRange.IndexOf("-"))
                totalSize = Convert.ToInt64(contentRange)
            End If

            Dim Stream As System.IO.Stream

            Stream = Response.GetResponseStream()

            Dim bytesRead As Int32 = 0
            Dim blockBuffer As Byte() = New Byte(blockLength - 1) {}

            Dim p As Integer = 0

            Dim outFile As FileStream = New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            outFile.Position = postion
            Do
                bytesRead = Stream.Read(blockBuffer, p, blockLength - p)
                If bytesRead <= 0 Then
                    Continue Do
                End If

                Dim chunk() As Byte = New Byte(bytesRead - 1) {}
                Buffer.BlockCopy(blockBuffer, p, chunk, 0, chunk.Length)
                outFile.Write(chunk, 0, chunk.Length)
                postion = postion + bytesRead

                p = p + chunk.Length

                OnUIThread(Sub()
                    If MainProBar.Value + chunk.Length > MainProBar.Maximum Then
                        MainProBar.Value = MainProBar.Maximum
                    Else
                        MainProBar.Value += chunk.Length

                    End If

                    If (threadProBar(blockNum).Value + chunk.Length > threadProBar(blockNum).Maximum) Or (MainProBar.Value + chunk.Length >= MainProBar.Maximum) Then
                        threadProBar(blockNum).Value = threadProBar(blockNum).Maximum
                    Else
                        threadProBar(blockNum).Value += chunk.Length
                    End If

                    gotSizeLabel(blockNum).Text = GetFileSizeFormat(threadProBar(blockNum).Value).ToString
                End Sub)

                ' Unlike DownloadFileBlock, the remaining range is saved on every pause, even when
                ' the end offset has been reached.
                If status = enumStatusType.stCancel Or status = enumStatusType.stStop Then
                    '添加新行
                    OnUIThread(Sub() addNewRowToStatusTable(postion, _end, blockLength))
                    Exit Do
                End If
            Loop Until bytesRead <= 0
            Stream.Close()
            outFile.Close()

            Request.Abort()
            Response.Close()

            OnUIThread(Sub()
                ' Only a block read to its end is done; one left on a pause may end after Continue.
                If status = enumStatusType.stStart AndAlso bytesRead <= 0 Then
                    statusLabel(blockNum).Text = My.Resources.DialogMessage.MF_Done

                    finishedThreadNum = finishedThreadNum + 1

                    If finishedThreadNum = threadCount Then
                        If action = enumAction.open Then
                            OpenDocument(fileFullName)
                            Me.Close()
                        Else
                            SpeedTimer.Enabled = False

                            endDownloadTime = DateTime.Now
                            Dim totalCostTime = (endDownloadTime - startDownloadTime).TotalSeconds()

                            lb_TimeLeft.Text = String.Format(My.Resources.DialogMessage.LB_Downloaded, GetFileSizeFormat(proBar.Maximum), GetTimeFormat(totalCostTime))
                            lb_speed.Text = String.Format(My.Resources.DialogMessage.LB_Speed, GetFileSizeFormat(proBar.Maximum / (totalCostTime))) & "/" & My.Resources.DialogMessage.MS_Second

                            bt_open.Enabled = True
                            bt_openFolder.Enabled = True
                            bt_cancle.Text = My.Resources.DialogMessage.BT_Close

                            updateIndexerFiles()

                        End If
                    End If
                End If
            End Sub)

            If (status = enumStatusType.stCancel) Then
                Try
                    'Delete download file
                    If (Not status) Then
                        System.IO.File.Delete(fileNameString)
                        downloadFileDeleted = True
                    End If
                Catch ex As Exception

                End Try

            End If


            ' Restarts a queued block using the startDownload layout, not the saved range layout.
            Dim indexOfThread = GetUnstartThread()
            If (indexOfThread >= 0) And (status = enumStatusType.stStart) Then
                RestartThread(indexOfThread, threadProBar, gotSizeLabel, statusLabel)
            End If

        Catch ex As Exception
            toolbarAppLogHelper.LogText("In DownloadFile Function: " & ex.ToString & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the options dialog with the indexed file count and indexing state.
    ''' </summary>
    Private Sub NConLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles NConLinkLabel.LinkClicked
        Dim dlg As New DlgOption(gSearchDB.GetTotalNumFromIndexerfiles(), gSearchDB.indexerCompeleted)

        dlg.ShowDialog()
    End Sub

    Private Sub UpgradeLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles UpgradeLinkLabel.LinkClicked
        OpenDocument("http://www.vendor.example/buy.aspx?speedup=1")
    End Sub

    ''' <summary>
    ''' Hides the upgrade link for registered copies and fills the connections label from the same
    ''' setting the constructor reads.
    ''' </summary>
    Private Sub DlgDownloadPro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If RegCodeHelper.isRegistered() Then
            UpgradeLinkLabel.Visible = False
        End If

        NConLinkLabel.Text = String.Format(My.Resources.DialogMessage.DL_NConnections, My.Settings.MaxConPerFile)
    End Sub
End Class

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Threading
Imports Xunit

''' <summary>
''' Downloads (D18-D20) and the receiving side of downloads handed over from Internet Explorer
''' (T9), against a local HTTP server that honours ranges (or not), a local FTP server and the
''' stand-in file-info service.
''' </summary>
Public Class DownloadTests
    Implements IDisposable

    Private ReadOnly web As New HttpListener
    Private ReadOnly soap As StandInServer.SoapServer
    ''' <summary>
    ''' 1536 * 1024 = 1,572,864 bytes, which is 96 chunks of 16384 for Answer. Every test compares
    ''' what was saved against these bytes.
    ''' </summary>
    Private ReadOnly body(1536 * 1024 - 1) As Byte
    Private ReadOnly url As String
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "ddown-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' When False, Answer ignores any Range header and sends the whole body with status 200.
    ''' </summary>
    Private honourRanges As Boolean = True
    ''' <summary>
    ''' Milliseconds Answer sleeps after each 16 KB chunk. At 50, one of four blocks (24 chunks)
    ''' takes more than a second, which leaves time to pause or cancel mid-download.
    ''' </summary>
    Private chunkDelay As Integer = 0
    ''' <summary>
    ''' Written from several request threads at once, so Answer raises it only with
    ''' Interlocked.Increment.
    ''' </summary>
    Private blockGets As Integer

    Public Sub New()
        ' A fresh random body for each test instance, so a leftover file or index entry from
        ' another run cannot match by chance.
        Call New Random().NextBytes(body)
        Directory.CreateDirectory(folder)
        Dim soapPort As Integer = FreePort()
        soap = New StandInServer.SoapServer(soapPort)
        soap.Start()
        DalriZo.My.MySettings.Default("DalriZo_prineRo_Service") = "http://127.0.0.1:" & soapPort & "/prineRo/Service.asmx"
        ' Four connections per file is what D20 counts in blockGets and what Pause waits for in
        ' status rows plus finished blocks.
        DalriZo.My.MySettings.Default.MaxConPerFile = 4
        Dim port As Integer = FreePort()
        ' The %20 and the port make a distinct file name with a space once decoded. For example,
        ' port 50123 gives the name "file 50123.bin", which D18 compares with the name label.
        url = "http://127.0.0.1:" & port & "/files/file%20" & port & ".bin"
        web.Prefixes.Add("http://127.0.0.1:" & port & "/")
        web.Start()
        ' A background thread, so a Listen loop still blocked in GetContext does not keep the test
        ' process alive.
        Call New Thread(AddressOf Listen) With {.IsBackground = True}.Start()
        ' The database in the data folder, as MainForm prepares it at start.
        TestDatabase.Prepare()
        Dim db As New DalriZo.IndexerDB(False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUI(Sub()
                 ' ToArray copies the list first, because disposing a form removes it from
                 ' Application.OpenForms while the loop runs.
                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                     f.Dispose()
                 Next
             End Sub)
        web.Close()
        soap.Stop()
        Try
            ' A file still held open makes the delete throw IOException. That exception is ignored
            ' so that cleanup does not fail the test.
            Directory.Delete(folder, True)
        Catch ex As IOException
        End Try
    End Sub

    <Fact> Public Sub D18_AddDownloadUrl_OpensPreDownloadDialog_WhichAsksTheSize()
        OnUI(Sub()
                 Dim add As New DalriZo.DlgAddDownloadUrl
                 add.Show()
                 add.tb_url.Text = url
                 add.bt_download.PerformClick()
                 Dim dlg As DalriZo.DlgDownload = Application.OpenForms.OfType(Of DalriZo.DlgDownload).Single
                 Assert.Equal(url, dlg.url)
                 ' The size arrives from the server after the dialog opens, so the label is polled
                 ' until it shows body.Length in the dialog's own format.
                 WaitFor(Function() dlg.lb_size.Text = dlg.GetFileSizeFormat(body.Length))
                 Assert.Equal(Uri.UnescapeDataString(url.Substring(url.LastIndexOf("/") + 1)), dlg.lb_name.Text)
             End Sub)
    End Sub

    <Fact> Public Sub D19_PreDownloadDialog_ListsTheIndexedCopy_OfTheHashTheServiceKnows()
        OnUI(Sub()
                 Dim copy As String = Path.Combine(folder, "copy.bin")
                 File.WriteAllBytes(copy, body)
                 Dim sqlCmd As New DalriZo.CToolbarSqlCmd
                 sqlCmd.Open()
                 ' Indexes the copy under the same lowercase MD5 hex that HashOf gives. This
                 ' matches the hash uploaded to the service on the next line, so the service's
                 ' answer for url leads the dialog to this indexed copy.
                 Dim id As Long = sqlCmd.AddIndexerFileHashDirect(copy, body.Length, Now, HashOf(body))
                 sqlCmd.Close()
                 Call New DalriZo.prineRo.Service().UpLoadHash(url, HashOf(body), body.Length)
                 ' The dialog takes "url=size" in one string, the same form that T9 sends in
                 ' lpData.
                 Dim dlg As New DalriZo.DlgDownload(url & "=" & body.Length)
                 dlg.Show()
                 WaitFor(Function() dlg.DuplicateListBox.Items.Contains(copy))
                 Dim files As New DalriZo.ToolbarDataSetTableAdapters.IndexerFilesTableAdapter With {.ConnectionString = dlg.dbPathString}
                 Assert.Equal(id, files.GetDataByHash(HashOf(body))(0).FileID)
             End Sub)
    End Sub

    <Fact> Public Sub D20_Save_DownloadsInSeveralBlocks_RecordsFileAndHash()
        OnUI(Sub()
                 Dim target As String = Path.Combine(folder, "saved.bin")
                 Dim p As DalriZo.DlgDownloadPro = StartDownload(target)
                 WaitFor(Function() p.bt_open.Enabled AndAlso p.bt_openFolder.Enabled)
                 ' Each of the four connections makes one ranged request for its block. Ranges of
                 ' one or two bytes are not counted by Answer.
                 Assert.Equal(4, blockGets)
                 Assert.Equal(body, File.ReadAllBytes(target))
                 Dim files As New DalriZo.ToolbarDataSetTableAdapters.IndexerFilesTableAdapter
                 files.ConnectionString = p.dbPathString
                 Assert.Equal("saved.bin", files.GetDataByHash(HashOf(body))(0).FileName)
                 Assert.Contains(HashOf(body), New DalriZo.prineRo.Service().GetFileInfoByUrl(url))
             End Sub)
    End Sub

    <Fact> Public Sub D20_Save_OverFtp_InOneBlock()
        OnUI(Sub()
                 ' Port 0 lets the system pick a free port, which is then read from LocalEndpoint
                 ' for the ftp URL.
                 Dim ftp As New TcpListener(IPAddress.Loopback, 0)
                 ftp.Start()
                 Call New Thread(Sub() ServeFtp(ftp)) With {.IsBackground = True}.Start()
                 Dim target As String = Path.Combine(folder, "ftp.bin")
                 Dim p As DalriZo.DlgDownloadPro = StartDownload(target, "ftp://127.0.0.1:" & CType(ftp.LocalEndpoint, IPEndPoint).Port & "/files/ftp.bin")
                 WaitFor(Function() p.bt_open.Enabled, 60)
                 Assert.Equal(body, File.ReadAllBytes(target))
                 ftp.Stop()
             End Sub)
    End Sub

    <Fact> Public Sub T9_WmCopyData_OpensPreDownloadDialog_WithUrlAndSize()
        OnUI(Sub()
                 Using main As New DalriZo.MainForm
                     Dim data As New DalriZo.MainForm.COPYDATASTRUCT With {.lpData = url & "=1234"}
                     Dim ptr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(data))
                     Marshal.StructureToPtr(data, ptr, False)
                     ' &H4A is WM_COPYDATA. Its LParam points at the marshalled structure that
                     ' carries "url=1234".
                     Dim args() As Object = {Message.Create(main.Handle, &H4A, IntPtr.Zero, ptr)}
                     ' WndProc is protected, so it is called through reflection with the message
                     ' built above.
                     GetType(DalriZo.MainForm).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, args)
                     ' Frees what StructureToPtr allocated for the structure's reference fields
                     ' before the block itself is freed.
                     Marshal.DestroyStructure(ptr, GetType(DalriZo.MainForm.COPYDATASTRUCT))
                     Marshal.FreeHGlobal(ptr)
                     Dim dlg As DalriZo.DlgDownload = Application.OpenForms.OfType(Of DalriZo.DlgDownload).Single
                     Assert.Equal(url, dlg.url)
                     Assert.Equal(1234, dlg.fileSize)
                 End Using
             End Sub)
    End Sub

    <Fact> Public Sub ServerWithoutRanges_DownloadsInOneConnection()
        OnUI(Sub()
                 honourRanges = False
                 Dim target As String = Path.Combine(folder, "whole.bin")
                 Dim p As DalriZo.DlgDownloadPro = StartDownload(target)
                 WaitFor(Function() p.bt_open.Enabled)
                 ' Without ranges the download falls back to a single connection, so only one
                 ' block control appears in the panel.
                 Assert.Equal(1, p.MutiThreadsFlowLayoutPanel.Controls.Count)
                 Assert.Equal(body, File.ReadAllBytes(target))
             End Sub)
    End Sub

    <Fact> Public Sub PauseAndContinue_GiveTheSameFile_CancelRemovesThePartialFile_RunningOrPaused()
        OnUI(Sub()
                 chunkDelay = 50
                 Dim target As String = Path.Combine(folder, "paused.bin")
                 Dim p As DalriZo.DlgDownloadPro = StartDownload(target)
                 ' Waits until some bytes have arrived, so the pause hits a download that has
                 ' started.
                 WaitFor(Function() p.proBar.Value > 0)
                 Pause(p)
                 ' A paused download keeps a row for each unfinished block in statusTable.
                 Assert.True(p.statusTable.Rows.Count > 0)
                 ' The same button continues the download after the pause. The file must then
                 ' still equal body byte for byte.
                 p.stopButton.PerformClick()
                 WaitFor(Function() p.bt_open.Enabled, 60)
                 Assert.Equal(body, File.ReadAllBytes(target))

                 For Each pauseFirst As Boolean In {False, True}
                     Dim target2 As String = Path.Combine(folder, "cancelled-" & pauseFirst & ".bin")
                     p = StartDownload(target2)
                     WaitFor(Function() p.proBar.Value > 0)
                     If pauseFirst Then Pause(p)
                     AnswerYes(Sub() p.bt_cancle.PerformClick())
                     ' For a paused download the time limit is 0: WaitFor checks only once, so the
                     ' partial file must already be gone when the cancel click returns. A running
                     ' download gets 20 seconds.
                     WaitFor(Function() Not File.Exists(target2), If(pauseFirst, 0, 20))
                 Next
             End Sub)
    End Sub

    ''' <summary>Pauses and waits until every block not done has kept where it stopped.</summary>
    Private Shared Sub Pause(ByVal p As DalriZo.DlgDownloadPro)
        ' The pause asks for confirmation, which AnswerYes answers.
        AnswerYes(Sub() p.stopButton.PerformClick())
        ' The sum reaches 4, MaxConPerFile, once every block has either finished or recorded where
        ' it stopped.
        WaitFor(Function() p.statusTable.Rows.Count + p.finishedThreadNum = 4, 60)
    End Sub

    Private Function StartDownload(ByVal target As String, Optional ByVal from As String = Nothing) As DalriZo.DlgDownloadPro
        ' from replaces url only for the FTP test. The size is always body.Length.
        Dim dlg As New DalriZo.DlgDownload(If(from, url) & "=" & body.Length)
        Dim p As New DalriZo.DlgDownloadPro(DalriZo.DlgDownloadPro.enumAction.save)
        dlg.InitDlgPro(target, p)
        p.Show()
        p.startDownload()
        Return p
    End Function

    ''' <summary>Serves body, or the asked range of it when ranges are honoured, in 16 KB chunks.</summary>
    Private Sub Listen()
        While web.IsListening
            Try
                ' Each request gets its own thread, so the four block requests of one download are
                ' served at the same time. The loop ends once the listener no longer listens.
                Call New Thread(AddressOf Answer) With {.IsBackground = True}.Start(web.GetContext())
            Catch ex As HttpListenerException
            End Try
        End While
    End Sub

    Private Sub Answer(ByVal context As Object)
        Dim c As HttpListenerContext = CType(context, HttpListenerContext)
        Dim first As Long = 0, last As Long = body.Length - 1
        Dim range As String = c.Request.Headers("Range")
        If honourRanges AndAlso range IsNot Nothing Then
            ' "bytes=393216-786431" gives first 393216 and last 786431: 393216 bytes sent as 24
            ' chunks with status 206. "bytes=100-" leaves ends(1) empty, so last stays at the
            ' body's end.
            Dim ends() As String = range.Replace("bytes=", "").Split("-"c)
            first = CLng(ends(0))
            ' An asked end past the body is cut to the body's last byte.
            If ends(1) <> "" Then last = Math.Min(CLng(ends(1)), last)
            c.Response.StatusCode = 206
            c.Response.AddHeader("Content-Range", "bytes " & first & "-" & last & "/" & body.Length)
            ' last - first > 1 means at least three bytes, so short probe ranges are not counted
            ' as blocks.
            If last - first > 1 Then Interlocked.Increment(blockGets)
        End If
        c.Response.ContentLength64 = last - first + 1
        Try
            For i As Long = first To last Step 16384
                ' The final chunk may be shorter. For example, with i = last - 99 it writes the
                ' remaining 100 bytes.
                c.Response.OutputStream.Write(body, CInt(i), CInt(Math.Min(16384, last - i + 1)))
                Thread.Sleep(chunkDelay)
            Next
            c.Response.Close()
        Catch
        End Try
    End Sub

    ''' <summary>Serves body over FTP in passive mode, from the offset a REST asks for.</summary>
    Private Sub ServeFtp(ByVal control As TcpListener)
        Try
            While True
                ' Stopping the control listener makes AcceptTcpClient throw SocketException, which
                ' ends this loop.
                Dim client As TcpClient = control.AcceptTcpClient()
                Call New Thread(Sub() FtpSession(client)) With {.IsBackground = True}.Start()
            End While
        Catch ex As SocketException
        End Try
    End Sub

    Private Sub FtpSession(ByVal client As TcpClient)
        Using client
            Dim r As New StreamReader(client.GetStream())
            Dim w As New StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim data As TcpListener = Nothing, offset As Integer = 0
            w.WriteLine("220 ready")
            Dim line As String = r.ReadLine()
            While line IsNot Nothing
                Select Case line.Split(" "c)(0).ToUpper
                    Case "USER" : w.WriteLine("331 password")
                    Case "PASS" : w.WriteLine("230 in")
                    Case "PWD" : w.WriteLine("257 ""/""")
                    Case "CWD" : w.WriteLine("250 ok")
                    Case "SIZE" : w.WriteLine("213 " & body.Length)
                    ' Takes the number after "REST ". This offset is kept for the session's next
                    ' RETR, which resumes from it.
                    Case "REST" : offset = CInt(line.Substring(5)) : w.WriteLine("350 ok")
                    Case "PASV"
                        data = New TcpListener(IPAddress.Loopback, 0)
                        data.Start()
                        Dim port As Integer = CType(data.LocalEndpoint, IPEndPoint).Port
                        ' The port is sent as two bytes, high then low. For example, 50000 gives
                        ' 195,80, since 195 * 256 + 80 = 50000.
                        w.WriteLine("227 Passive (127,0,0,1," & (port \ 256) & "," & (port Mod 256) & ")")
                    Case "RETR"
                        w.WriteLine("150 sending")
                        ' Waits for the client to connect to the PASV port. Closing the data
                        ' connection at the end of Using marks the end of the file for the client.
                        Using d As TcpClient = data.AcceptTcpClient()
                            d.GetStream().Write(body, offset, body.Length - offset)
                        End Using
                        data.Stop()
                        w.WriteLine("226 done")
                    ' Any other command, such as TYPE, gets 200 so the client goes on.
                    Case Else : w.WriteLine("200 ok")
                End Select
                line = r.ReadLine()
            End While
        End Using
    End Sub

    ''' <summary>Runs action and answers Yes to the message box it shows.</summary>
    Private Shared Sub AnswerYes(ByVal action As Action)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        ' A WinForms timer ticks on the UI thread, and it keeps ticking while the modal form runs
        ' its own message loop. Each tick answers Yes to every modal form in OpenForms.
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToArray
                                   f.DialogResult = DialogResult.Yes
                               Next
                           End Sub
        t.Start()
        ' If action shows no modal form, it simply returns and the timer is disposed unused.
        action()
        t.Dispose()
    End Sub

    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < until
            ' The tests run on the UI thread, so DoEvents is what lets the forms' timers, events
            ' and callbacks progress while waiting.
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        ' The condition is checked once more after the loop, so a timeout fails the test instead
        ' of returning silently.
        Assert.True(condition())
    End Sub

    Private Shared Function HashOf(ByVal data() As Byte) As String
        ' Lowercase hex with no dashes, 32 characters: the form in which the tests look up and
        ' upload hashes.
        Return BitConverter.ToString(MD5.Create().ComputeHash(data)).Replace("-", "").ToLower
    End Function

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        ' The system assigns a free loopback port to port 0. The listener is stopped so the caller
        ' can bind that port itself.
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function
End Class

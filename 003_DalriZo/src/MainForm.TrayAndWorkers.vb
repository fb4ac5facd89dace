' Code for the main window's tray icon, menus and background work. It switches the current user's
' Internet Explorer "DownloadUI" registry value between two class IDs and keeps the tray menu text
' and icon in step with it. It also runs the indexer engine and the instant search on two
' BackgroundWorkers. The one-shot UpdateTimer starts the indexer, and NotifyTimer keeps re-reading
' both the registry value and the worker state. Exiting saves unsaved results or shows the
' registration dialog before the process is ended outright.
#Region "Imports"

Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports System.Data.SqlServerCe
Imports System.Xml.XPath
Imports System.IO.File
Imports System.Threading.Thread
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Security.Principal
#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Private mMainSearchPanel As SearchPanel
    ''' <summary>
    ''' Target passed to SaveAs when the user chooses to keep unsaved results on exit.
    ''' </summary>
    Private SavePath As String
    ''' <summary>
    ''' Filled by GetIndexerData from the instant-search worker with the value that
    ''' gSearchDB.GetDataFromIndexer returns.
    ''' </summary>
    Public m_allDuplicates As Long
    ''' <summary>
    ''' Copied from the engine in BgWorkerIndexer_RunWorkerCompleted, so it only changes after the
    ''' indexer worker ends.
    ''' </summary>
    Public mIndexerCompleted As Boolean
    ''' <summary>
    ''' Set by InstantSearchCancelButton_Click and read in BgInstantSearch_RunWorkerCompleted to
    ''' skip showing results; nothing here sets it back to False.
    ''' </summary>
    Public mInstantSearchCancel As Boolean
    ''' <summary>
    ''' Value written to "DownloadUI" for the "on" state; every status check compares the registry
    ''' value against this constant after trimming.
    ''' </summary>
    Private Const DOWNLOADCLSID As String = "{9BE66CC0-1DD1-11B2-8617-E3A3ED26E3B0}"
    ''' <summary>
    ''' Value written to "DownloadUI" for the "off" state; reads treat anything other than
    ''' DOWNLOADCLSID as off, not just this value.
    ''' </summary>
    Private Const UNDOWNLOADCLSID As String = "{802F530B-A8F6-4631-AE49-6BACAAC6373E}"
    ''' <summary>
    ''' Shared with the worker thread: DoWork runs its OnStart, while the menu handler reads
    ''' mIndexerStatus and calls OnStop from the UI thread.
    ''' </summary>
    Public gIndexer As IndexerEngine

    Friend WithEvents StatusMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MainBgWork As System.ComponentModel.BackgroundWorker

#Region "Handlers"
    'open file
    Private Sub OnOpen(ByVal Path As String, ByVal Filename As String)
        Try
            ' Path.Combine returns Filename alone when Filename is already rooted.
            Dim Filepath As String = IO.Path.Combine(Path, Filename)
            ' A missing file is skipped without any message; only exceptions from the open itself
            ' reach the catch.
            If File.Exists(Filepath) Then
                modHelp.OpenDocument(Filepath)
            End If

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    'open e-mail from Outlook by EntryID
    Private Sub OnOpenMail(ByVal EntryID As String)
        Try
            Dim LocalOL As OLHelper

            LocalOL = New OLHelper
            LocalOL.OpenEmail(EntryID)

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub OnColumnSort(ByVal ColumnName As String)
        Try

            ' The sort column is stored on the shared result set first, so the redraw that follows
            ' picks up the new order.
            MainLib.gSearchDB.SortColumn = ColumnName
            pnlResult.ShowResult(MainLib.gSearchDB, True)

        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "Error sorting.")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Both upgrade menu items share this handler; the upgrade menu is hidden only when the dialog
    ''' returns OK.
    ''' </summary>
    Private Sub UpgradeToEnterpriseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpgradeToEnterpriseToolStripMenuItem1.Click, UpgradeToEnterpriseToolStripMenuItem.Click
        Dim oDlg As dlgUpgrade
        oDlg = New dlgUpgrade
        If oDlg.ShowDialog() = DialogResult.OK Then
            UpgradeToolStripMenuItem.Visible = False
        End If

    End Sub

    Private Sub ToolStripStatusLabelVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        modHelp.OpenDocument(My.Resources.Lnk_DalriZoVersion)
    End Sub

    Private Sub GetDalriZoHomeFreeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetDalriZoHomeFreeToolStripMenuItem.Click
        NavigateURL("http://www.trialpay.com/stores/samplevendor/dalrizo?tid=YOUR_TRIALPAY_TID", Me.Handle.ToInt32)
    End Sub

    ''' <summary>
    ''' Declared as a Function, but it returns nothing and is used only for its side effects on the
    ''' menu text.
    ''' </summary>
    Private Function LoadLanguage()

        Dim machineLanguage As String
        ' Temporarily points the resource culture at the installed OS UI culture, so MF_Language
        ' is read in the machine's language instead of the user's chosen one.
        My.Resources.DialogMessage.Culture = My.Computer.Info.InstalledUICulture

        machineLanguage = My.Resources.DialogMessage.MF_Language
        'load language from current os into option menu
        If OptionToolStripMenuItem.Text.IndexOf(machineLanguage) < 0 Then
            OptionToolStripMenuItem.Text = OptionToolStripMenuItem.Text & "(" & My.Resources.DialogMessage.MF_Language & ")"
        End If


        ' Restores the resource culture to the thread's UI culture, so later resource lookups are
        ' not left in the OS language.
        My.Resources.DialogMessage.Culture = System.Threading.Thread.CurrentThread.CurrentUICulture
    End Function

    Private Sub UpdateTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateTimer.Tick
        ' Disabling first makes the tick a one-time startup step.
        UpdateTimer.Enabled = False
        ' The culture is set from My.Settings.Language before the other steps, so any resource
        ' text they show uses the chosen language.
        System.Threading.Thread.CurrentThread.CurrentUICulture = _
            New System.Globalization.CultureInfo(My.Settings.Language)

        InitReg()
        CheckUpdate(True)

        TrySubcribe()


        ' RunWorkerAsync throws InvalidOperationException if the worker is already busy; at this
        ' point nothing here has started it yet.
        BgWorkerIndexer.RunWorkerAsync()

    End Sub


    Private Sub MarkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkToolStripMenuItem.Click
        pnlResult.EndEdit()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        Dim MsgInfo As String = ""

        ' Or evaluates both IsBusy checks, and either busy worker adds the "still scanning"
        ' warning ahead of the usual exit tip.
        If MainBgWork.IsBusy Or BgWorkerIndexer.IsBusy Then
            MsgInfo = My.Resources.DialogMessage.MM_ScanningStillExit
            MsgInfo = MsgInfo & ControlChars.NewLine & My.Resources.DialogMessage.MM_ExitDalriZoTip
        Else
            MsgInfo = My.Resources.DialogMessage.MM_ExitDalriZoTip
        End If

        If MsgBox(MsgInfo, MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            DalriZoNotifier.Visible = False
            If Not MainLib.gSearchDB Is Nothing AndAlso MainLib.gSearchDB.IsDirty Then
                Dim mDlg As QuitForm = New QuitForm
                If mDlg.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                    If SaveAs(SavePath) = Windows.Forms.DialogResult.OK Then
                        DalriZoNotifier.Visible = False
                        Me.Dispose()
                        Application.Exit()
                        ' Environment.Exit ends the process immediately, so a still-running worker
                        ' thread cannot keep it alive after Application.Exit.
                        System.Environment.Exit(0)
                    Else
                        ' A cancelled or failed save keeps the program and the unsaved results.
                        DalriZoNotifier.Visible = True
                        Return
                    End If
                Else
                    DalriZoNotifier.Visible = False
                    Me.Dispose()
                    Application.Exit()
                    System.Environment.Exit(0)
                End If
            ElseIf My.Settings.Edition = "F" Or Not RegCodeHelper.isRegistered() Then
                Dim crc As CRegCode
                crc = New CRegCode
                If Not crc.isRegistered() Then
                    Dim dlgReg As RegForm
                    dlgReg = New RegForm(True)
                    dlgReg.ShowDialog()
                End If
            End If
            DalriZoNotifier.Visible = False
            ' This is reached only when there were no unsaved results to ask about.
            RegHelper.SendRegInfo()
            Me.Dispose()
            Application.Exit()
            System.Environment.Exit(0)
        End If
    End Sub

    Private Sub DalriZoNotifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DalriZoNotifier.MouseClick
        ' NotifyIcon raises MouseClick with MouseEventArgs, so the cast yields the button. Only a left
        ' click restores the window.
        Dim mouseEvent As Windows.Forms.MouseEventArgs = e

        If mouseEvent.Button = MouseButtons.Left Then
            Me.ShowInTaskbar = True
            Me.Show()
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub

    Private Sub OpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpToolStripMenuItem.Click
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
    End Sub

    Private Sub DownloadByDalriZoOnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadByDalriZoOnToolStripMenuItem.Click
        Try
            ' The menu text itself is the on/off state: it is compared, trimmed, with the two
            ' resource strings, and text matching neither leaves everything unchanged.
            If DownloadByDalriZoOnToolStripMenuItem.Text.ToString.Trim = My.Resources.DialogMessage.NF_DownloadOFF.Trim Then
                ' The text and icon change only after the registry write returns True.
                If Not SetDownloadStatus(True) Then Return
                DownloadByDalriZoOnToolStripMenuItem.Text = My.Resources.DialogMessage.NF_DownloadON.Trim
                DalriZoNotifier.Icon = My.Resources.downloadOn
            ElseIf DownloadByDalriZoOnToolStripMenuItem.Text.ToString.Trim = My.Resources.DialogMessage.NF_DownloadON.Trim Then
                If Not SetDownloadStatus(False) Then Return
                DownloadByDalriZoOnToolStripMenuItem.Text = My.Resources.DialogMessage.NF_DownloadOFF.Trim
                DalriZoNotifier.Icon = My.Resources.dalrizo
            End If
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Returns True once the value is written, and Nothing when it is not: when the key is missing,
    ''' OpenSubKey returns Nothing and the resulting exception is logged.
    ''' </summary>
    Public Function SetDownloadStatus(ByVal downloadStatus As Boolean)
        Try
            ' The key is opened writable because SetValue fails on a read-only key.
            Dim DownloadKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\\Microsoft\\Internet Explorer", True)
            If Not downloadStatus Then
                DownloadKey.SetValue("DownloadUI", UNDOWNLOADCLSID)
            Else
                DownloadKey.SetValue("DownloadUI", DOWNLOADCLSID)
            End If
            DownloadKey.Close()
            Return True
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The check uses the current process token, so an administrator running without elevation
    ''' under UAC gets False.
    ''' </summary>
    Friend Shared Function IsAdmin() As Boolean
        Dim User As WindowsIdentity = WindowsIdentity.GetCurrent()
        Dim principal As WindowsPrincipal = New WindowsPrincipal(User)
        Return principal.IsInRole(WindowsBuiltInRole.Administrator)
    End Function


    ''' <summary>
    ''' Opens or creates the current user's Run key and stores a quoted executable path followed by
    ''' the arguments "null" and "/startup". Any failure is swallowed, and the function returns
    ''' Nothing either way.
    ''' </summary>
    Private Function SetStartUp()
        Try
            Dim Key As RegistryKey
            Dim startPath As String
            startPath = Application.ExecutablePath
            Key = Registry.CurrentUser
            Dim StartUpKey As RegistryKey = Key.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            StartUpKey.SetValue("Reasonable DalriZo", """" + startPath + """" + " " + "null" + " " + "/startup")
            StartUpKey.Close()
            Key.Close()
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Forces the "on" class ID into the registry, then reads it back. The menu text therefore
    ''' shows what was actually stored, not what was requested.
    ''' </summary>
    Private Function SetDefaultDownload()
        Try
            Dim DownloadKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\\Microsoft\\Internet Explorer", True)
            DownloadKey.SetValue("DownloadUI", DOWNLOADCLSID)
            ' GetValue returns Object; the assignment converts it to String, and a missing value
            ' leaves Nothing, which makes Trim throw into the logging catch.
            Dim downloadStatus As String = DownloadKey.GetValue("DownloadUI")
            If downloadStatus.Trim() = DOWNLOADCLSID.Trim() Then
                DownloadByDalriZoOnToolStripMenuItem.Text = My.Resources.DialogMessage.NF_DownloadON.Trim

            Else
                DownloadByDalriZoOnToolStripMenuItem.Text = My.Resources.DialogMessage.NF_DownloadOFF.Trim
            End If
            DownloadKey.Close()
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Polled from NotifyTimer. If the key or value is missing, the call fails and the empty catch
    ''' leaves the menu text and icon as they were.
    ''' </summary>
    Private Sub CheckDownloadStatus()
        Try
            Dim DownloadKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\\Microsoft\\Internet Explorer", True)

            If DownloadKey.GetValue("DownloadUI").trim = DOWNLOADCLSID.Trim Then
                DownloadByDalriZoOnToolStripMenuItem.Text = My.Resources.DialogMessage.NF_DownloadON.Trim
                DalriZoNotifier.Icon = My.Resources.downloadOn
            Else
                DownloadByDalriZoOnToolStripMenuItem.Text = My.Resources.DialogMessage.NF_DownloadOFF.Trim
                DalriZoNotifier.Icon = My.Resources.dalrizo
            End If
            DownloadKey.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Indexer state is judged only by the worker's IsBusy, not by the engine's own status field.
    ''' </summary>
    Private Sub CheckIndexerStatus()
        If BgWorkerIndexer.IsBusy = True Then
            DalriZoIndexerToolStripMenuItem.Text = My.Resources.DialogMessage.NF_IndexerON
            IndexerStatus2.Image = My.Resources.search4doc
        Else

            DalriZoIndexerToolStripMenuItem.Text = My.Resources.DialogMessage.NF_IndexerOFF
            ' The status label is reset only in the idle branch; while busy, its text comes from
            ' ProgressChanged.
            IndexerStatus.Text = My.Resources.DialogMessage.LB_Ready
            IndexerStatus2.Image = My.Resources._stop
        End If
    End Sub

    Private Sub DalriZoIndexerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DalriZoIndexerToolStripMenuItem.Click

        ' Running: OnStop pauses the scan. Pausing: the scan is resumed once the worker has
        ' ended. Any other state is left alone.
        If gIndexer.mIndexerStatus = IndexerEngine.enumIndexerStatus.stRunning Then
            gIndexer.OnStop()
            DalriZoIndexerToolStripMenuItem.Text = My.Resources.DialogMessage.NF_IndexerOFF
        ElseIf gIndexer.mIndexerStatus = IndexerEngine.enumIndexerStatus.stPausing And BgWorkerIndexer.IsBusy = False Then
            ' The IsBusy test keeps RunWorkerAsync from being called on a worker that is still
            ' winding down.
            BgWorkerIndexer.RunWorkerAsync()
            DalriZoIndexerToolStripMenuItem.Text = My.Resources.DialogMessage.NF_IndexerON
        End If

    End Sub

    Private Sub NotifyTimer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles NotifyTimer.Elapsed
        CheckDownloadStatus()
        CheckIndexerStatus()
    End Sub

    Private Sub pnlResult_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlResult.Load

    End Sub

    ''' <summary>
    ''' Reads the indexer database file under the roaming AppData folder. It adds up the sizes of
    ''' all hash groups with more than one row. For example, hashes with 3, 2 and 1 files give rows
    ''' 2 and 3, so the result is 5. Every copy is counted, including the first file in each group.
    ''' </summary>
    Public Function GetDupelicateTotalByMD5() As Integer

        Dim dalriZoDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Reasonable Software House Ltd"
        Dim connStr As String

        connStr = "Data Source = " + dalriZoDataPath + "\DalriZoIndexer.sdf" + ";" + "Max Database Size = 2048"

        'set search string 
        Dim sSQL As String
        Dim sqlCeCon As New SqlCeConnection(connStr)
        sqlCeCon.Open()
        Dim dupeTotal As Integer = 0
        Dim sqlCeCmd As New SqlCeCommand
        Dim sqlCeDr As SqlCeDataReader

        ' ORDER BY does not change the sum; HAVING drops hashes that occur only once.
        sSQL = "SELECT count(*) as num FROM Files group by hash  having count(*)>1 order by num"

        sqlCeCmd.Connection = sqlCeCon
        sqlCeCmd.CommandText = sSQL

        sqlCeDr = sqlCeCmd.ExecuteReader
        While sqlCeDr.Read
            dupeTotal = dupeTotal + sqlCeDr("num")
        End While

        sqlCeDr.Close()
        sqlCeCon.Close()

        Return dupeTotal
    End Function
    ''' <summary>
    ''' Runs on the BgInstantSearch thread; the worker is passed on so the search database code can
    ''' report progress or see a cancel.
    ''' </summary>
    Public Sub GetIndexerData(ByVal worker As System.ComponentModel.BackgroundWorker)
        m_allDuplicates = MainLib.gSearchDB.GetDataFromIndexer(worker)

    End Sub

    Private Sub BgWorkerIndexer_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgWorkerIndexer.DoWork

        Dim worker As ComponentModel.BackgroundWorker = sender
        ' Runs the engine on the worker thread; reports it makes through this worker are raised as
        ' ProgressChanged on the UI thread.
        gIndexer.OnStart(worker)
    End Sub

    Private Sub BgWorkerIndexer_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BgWorkerIndexer.ProgressChanged
        Try

            ' Only reports that carry a UserState change the status text; the percentage is
            ' ignored.
            If Not e.UserState Is Nothing Then
                IndexerStatus.Text = e.UserState
            End If

        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "Error reporting search progress")
        End Try
    End Sub

    Private Sub IndexerStatus2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles IndexerStatus2.MouseHover
        Me.Cursor = Cursors.Hand
        IndexerStatus2.ToolTipText = My.Resources.DialogMessage.NF_IndexerStatusOn
    End Sub

    Private Sub IndexerStatus2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexerStatus2.Click
        If BgWorkerIndexer.IsBusy Then

            If MsgBox(My.Resources.DialogMessage.NF_IndexerStatusPause, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                ' CancelAsync only sets the cancel request. The worker stays busy until the
                ' engine's OnStart returns, so only the icon and text change right away.
                BgWorkerIndexer.CancelAsync()
                IndexerStatus2.Image = My.Resources._stop
                IndexerStatus2.ToolTipText = My.Resources.DialogMessage.NF_IndexerStatusOff
                IndexerStatus.Text = My.Resources.DialogMessage.LB_Ready
            End If
        ElseIf BgWorkerIndexer.IsBusy = False Then
            ' This branch runs whenever the worker is idle, so the indexer starts again from the
            ' status-bar icon.
            BgWorkerIndexer.RunWorkerAsync()
            IndexerStatus2.Image = My.Resources.search4doc
            IndexerStatus2.ToolTipText = My.Resources.DialogMessage.NF_IndexerStatusOn
        End If
    End Sub

    Private Sub IndexerStatus2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IndexerStatus2.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BgWorkerIndexer_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgWorkerIndexer.RunWorkerCompleted
        ' RunWorkerCompleted fires after a normal end, a cancel or an exception alike, so the
        ' flags are taken from the engine, which sets its own only when all phases have run.
        mIndexerCompleted = gIndexer.mIndexerComplete
        MainLib.gSearchDB.indexerCompeleted = gIndexer.mIndexerComplete
    End Sub

    Private Sub BgInstantSearch_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgInstantSearch.DoWork
        Dim worker As ComponentModel.BackgroundWorker = sender
        GetIndexerData(worker)
    End Sub

    Private Sub BgInstantSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgInstantSearch.RunWorkerCompleted

        If Not mInstantSearchCancel Then

            ' A new SearchDB(False) is used for the count and display, not MainLib.gSearchDB.
            Dim tempDB As SearchDB = New SearchDB(False)
            Dim totalScheduledFiles As Object
            Dim strSQLScheduleFile As String = "Select count(*) from files"
            totalScheduledFiles = tempDB.ExecuteScalar(strSQLScheduleFile)
            Dim totalFiles As Long
            Try
                ' A DBNull count and any conversion error both count as zero files, which shows
                ' the "ready" text instead of results.
                If (totalScheduledFiles Is DBNull.Value) Then
                    totalFiles = 0
                Else
                    totalFiles = System.Convert.ToInt64(totalScheduledFiles)
                End If
            Catch ex As Exception
                totalFiles = 0
            End Try

            If totalFiles > 0 Then
                pnlResult.ShowResult(tempDB, True)
                Dim dupe As Long = tempDB.GetUIResultCount(SearchDB.ResultType.AnyDuplicates)
                Dim totalGroup As Long = tempDB.GetDupeGroupCount()
                ' The group count is subtracted from the duplicate count. For example, 5
                ' duplicates in 2 groups gives 3, one fewer per group.
                StatusMsg.Text = String.Format(My.Resources.DialogMessage.LB_InstantResult, dupe - totalGroup)

            Else
                StatusMsg.Text = My.Resources.DialogMessage.LB_Ready
            End If

        Else
            StatusMsg.Text = My.Resources.DialogMessage.LB_Ready
        End If

        ' This runs in every case, so a cancelled search also restores the search button.
        InstantSearchCancelButton.Visible = False
        mMainSearchPanel.btnSearch.Enabled = True


    End Sub

    Private Sub CheckDefaultDownloadTimer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles CheckDefaultDownloadTimer.Elapsed
        Try
            ' Disabled first, so the prompt appears at most once per enabling of the timer.
            CheckDefaultDownloadTimer.Enabled = False
            Dim DownloadKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\\Microsoft\\Internet Explorer", True)

            ' Asks only when the stored value differs from the "on" class ID; a missing value
            ' throws and is ignored by the catch.
            If DownloadKey.GetValue("DownloadUI").trim <> DOWNLOADCLSID.Trim Then
                If MsgBox(My.Resources.DialogMessage.MS_CheckDefaultDownload, MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    DownloadKey.SetValue("DownloadUI", DOWNLOADCLSID)
                    DownloadByDalriZoOnToolStripMenuItem.Text = My.Resources.DialogMessage.NF_DownloadON.Trim

                End If
            End If

            DownloadKey.Close()
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub MoreSettingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oP As DlgDalriZoOption
        oP = New DlgDalriZoOption
        oP.ShowDialog()
    End Sub

    Private Sub MoreSettingToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oP As DlgDalriZoOption
        oP = New DlgDalriZoOption
        oP.ShowDialog()
    End Sub

    Private Sub InstantSearchCancelButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles InstantSearchCancelButton.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub InstantSearchCancelButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles InstantSearchCancelButton.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub InstantSearchCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstantSearchCancelButton.Click
        If MsgBox(My.Resources.DialogMessage.DC_Cancel, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            ' CancelAsync only requests a stop. The flag set next makes the completion handler
            ' show "ready" instead of results, whatever the worker managed to return.
            BgInstantSearch.CancelAsync()
            mInstantSearchCancel = True
            StatusMsg.Text = My.Resources.DialogMessage.MF_Canceling
            InstantSearchCancelButton.Enabled = False
            InstantSearchCancelButton.Visible = False
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Fields follow the Win32 COPYDATASTRUCT order: a pointer-sized tag, a byte count and the data
    ''' pointer.
    ''' </summary>
    Public Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        ''' <summary>
        ''' Marshalled as a null-terminated ANSI string pointer, so cbData should count those ANSI
        ''' bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPStr)> Public lpData As String
    End Structure

End Class

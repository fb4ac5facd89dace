' Drives the main window's menus and tray icon on the UI thread through OnUI, with the program's
' two service URLs pointed at a local SOAP server on a port picked by briefly binding a loopback
' listener. A shell script named xdg-open is put first on PATH, so links the program opens are
' appended to a log that Opened reads back. A 100 ms timer finds each newly visible dialog,
' records its message text or type name in seen, and hands it to the answer delegate, which each
' test replaces to fill in and close the dialogs it expects. Quit and Exit end the process, so
' they run in a separate driver program whose output lists the dialogs it met. Dispose closes
' every form and restores PATH and versions.xml.
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Microsoft.Win32
Imports DalriZo
Imports Msg = DalriZo.My.Resources.DialogMessage

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Statistics and options, help, licence, quit and tray (D12-D16) through the main window as the
''' program joins it. The stand-in server answers on a free port; links reach a stand-in xdg-open
''' that writes them down; a timer answers each dialog that opens (answer) and notes its text.
''' </summary>
Public Class HelpTests
    Implements IDisposable

    ''' <summary>
    ''' The DownloadUI value under this key is what D16 sets to DownloadOff and then expects the
    ''' program to turn into DownloadOn, through the tray item and through its check timer.
    ''' </summary>
    Private Const IEKey As String = "Software\\Microsoft\\Internet Explorer"
    ''' <summary>
    ''' Compared only as opaque strings against what the program writes into DownloadUI.
    ''' </summary>
    Private Const DownloadOn As String = "{9BE66CC0-1DD1-11B2-8617-E3A3ED26E3B0}"
    Private Const DownloadOff As String = "{802F530B-A8F6-4631-AE49-6BACAAC6373E}"

    ''' <summary>
    ''' A per-instance folder with a 32-hex-digit unique name holds the xdg-open script, its log
    ''' named "opened" and D15's session files; Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly temp As String = Path.Combine(Path.GetTempPath(), "dclasses-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Kept so Dispose can remove the script's folder from PATH again.
    ''' </summary>
    Private ReadOnly savedPath As String = Environment.GetEnvironmentVariable("PATH")
    Private ReadOnly versions As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "versions.xml")
    ''' <summary>
    ''' Read at construction, so the update test can overwrite versions.xml and Dispose can write
    ''' the original text back; construction throws if the file is missing.
    ''' </summary>
    Private ReadOnly savedVersions As String = File.ReadAllText(versions)
    Private ReadOnly settings As DalriZo.My.MySettings = DalriZo.My.MySettings.Default
    Private ReadOnly server As StandInServer.SoapServer
    Private main As MainForm
    Private ReadOnly seen As New List(Of String)
    Private ReadOnly answered As New List(Of Form)
    Private WithEvents answering As New Timer With {.Interval = 100}
    ''' <summary>
    ''' The default answer sets DialogResult.No, which ends a modally shown dialog. xUnit builds a
    ''' new instance for each test, so a test that swaps this delegate changes it only for itself.
    ''' </summary>
    Private answer As Action(Of Form) = Sub(d) d.DialogResult = DialogResult.No

    Public Sub New()
        ' Forms already open when this instance starts count as answered, so the timer never
        ' records or answers them.
        answered.AddRange(Application.OpenForms.Cast(Of Form))
        Directory.CreateDirectory(temp)
        Dim opener As String = Path.Combine(temp, "xdg-open")
        ' The script appends its first argument as one line to the log; lines are joined with vbLf
        ' so sh reads the shebang line.
        File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Path.Combine(temp, "opened") & """" & vbLf)
        ' WaitForExit makes sure the execute bit is set before anything can launch the script.
        Process.Start("chmod", "+x """ & opener & """").WaitForExit()
        ' With ':' as separator and temp first, a lookup of xdg-open by name finds this script
        ' before any other on PATH.
        Environment.SetEnvironmentVariable("PATH", temp & ":" & savedPath)
        ' Binding port 0 lets the system choose a free port; the listener stops at once so the
        ' server can bind that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        server = New StandInServer.SoapServer(port)
        server.Start()
        ' Both web-service settings point at the same local port with different paths; they change
        ' in memory only and are not saved here.
        settings("DalriZo_DalriZoService_Service") = "http://127.0.0.1:" & port & "/DalriZoService/Service.asmx"
        settings("DalriZo4_com_respread_service_Spread_x0020_Web_x0020_Service") = "http://127.0.0.1:" & port & "/spread/service.asmx"
        TestDatabase.Prepare()
        OnUI(Sub()
                 main = New MainForm
                 Registry.CurrentUser.CreateSubKey(IEKey).Close()
                 main.Show()
                 ' The main window's startup turns UpdateTimer on; the wait pumps messages for up
                 ' to 20 s until it does, and both timers are then switched off so neither fires
                 ' during a test. D16 re-enables the download check on purpose.
                 WaitFor(Function() main.UpdateTimer.Enabled)
                 main.UpdateTimer.Enabled = False
                 main.CheckDefaultDownloadTimer.Enabled = False
                 answering.Start()
             End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUI(Sub()
                 answering.Stop()
                 ' ToArray copies OpenForms first, because disposing a form removes it from that
                 ' collection during the loop.
                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                     f.Dispose()
                 Next
             End Sub)
        server.Stop()
        ' Undoes the update test's writes to versions.xml.
        File.WriteAllText(versions, savedVersions)
        Environment.SetEnvironmentVariable("PATH", savedPath)
        Directory.Delete(temp, True)
    End Sub

    Private Sub answering_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles answering.Tick
        For Each d As Form In Application.OpenForms.Cast(Of Form).ToArray
            ' Skips the main window, the guide dialog (whose lines RunQuitDriver drops as well),
            ' forms already handled and hidden ones, so each dialog is recorded and answered once,
            ' in the order it became visible.
            If d Is main OrElse TypeOf d Is DlgGuidSetting OrElse answered.Contains(d) OrElse Not d.Visible Then Continue For
            answered.Add(d)
            ' Dialogs whose type declares a private msgbox_text field are recorded by that text
            ' and all others by type name, which is why expected seen lists mix Msg strings with
            ' names such as "AboutForm".
            Dim text As FieldInfo = d.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            seen.Add(If(text Is Nothing, d.GetType().Name, CStr(text.GetValue(d))))
            ' BeginInvoke queues the answer on the dialog's message loop, so it runs after this
            ' tick returns, inside the dialog's own modal loop.
            d.BeginInvoke(New Action(Sub() answer(d)))
        Next
    End Sub

    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        ' Polls every 20 ms for up to 20 s, pumping messages with DoEvents so timers and dialogs
        ' keep running on the UI thread; a condition still false at the end fails the test through
        ' the assert.
        Dim until As Date = Now.AddSeconds(20)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>What the stand-in xdg-open was given, once count links have arrived.</summary>
    Private Function Opened(ByVal count As Integer) As String()
        Dim log As String = Path.Combine(temp, "opened")
        ' Waits until the log has at least count lines, one per link; it returns every line, which
        ' may be more than count.
        WaitFor(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length >= count)
        Return File.ReadAllLines(log)
    End Function

    <Fact> Public Sub D12_Statistics_Options_AndPreviewWholeGroupToggle()
        OnUI(Sub()
                 Dim figures As New Dictionary(Of String, String)
                 Dim connections As Integer = settings.MaxConPerFile
                 Dim preview As Boolean = settings.PreviewWholeGroup
                 ' Each menu click below returns only after its dialog has been answered, so
                 ' figures is filled before the asserts run. The statistics dialog copies each
                 ' row's label and second column into figures and closes; any other dialog is cast
                 ' to the options dialog, which gets 7 connections and OK.
                 answer = Sub(d)
                              If TypeOf d Is DlgStat Then
                                  For Each item As ListViewItem In CType(d, DlgStat).lvStat.Items
                                      figures(item.Text) = item.SubItems(1).Text
                                  Next
                                  d.Close()
                              Else
                                  CType(d, DlgOption).nudConnections.Value = 7
                                  CType(d, DlgOption).btnOK.PerformClick()
                              End If
                          End Sub
                 main.StatisticsToolStripMenuItem.PerformClick()
                 main.OptionToolStripMenuItem.PerformClick()
                 ' This item has no dialog; each click flips PreviewWholeGroup and the item's
                 ' check mark.
                 main.TSMIPreviewWhole.PerformClick()

                 ' Figures are compared as text with the database's own counts, looked up by the
                 ' row labels.
                 Assert.Equal(MainLib.gSearchDB.GetTotalFilesNum().ToString, figures("Indexed files"))
                 Assert.Equal(MainLib.gSearchDB.GetDupeGroupCount().ToString, figures("Duplicate groups"))
                 Assert.Equal(7, settings.MaxConPerFile)
                 Assert.Equal(Not preview, settings.PreviewWholeGroup)
                 Assert.Equal(settings.PreviewWholeGroup, main.TSMIPreviewWhole.Checked)
                 ' Settings outlast this test, so the original connection count and preview flag
                 ' are written back and saved.
                 settings.MaxConPerFile = connections
                 settings.PreviewWholeGroup = preview
                 settings.Save()
             End Sub)
    End Sub

    <Fact> Public Sub D13_HelpMenu_OpensHelpTopicLinksAndDialogs()
        OnUI(Sub()
                 ' The upgrade dialog gets a code and its Upgrade button is clicked, which shows
                 ' the refusal message the timer records and closes next; every dialog is then
                 ' closed.
                 answer = Sub(d)
                              If TypeOf d Is dlgUpgrade Then
                                  CType(d, dlgUpgrade).txtCode.Text = "ENT-0000-1111"
                                  CType(d, dlgUpgrade).btnUpgrade.PerformClick()
                              End If
                              d.Close()
                          End Sub
                 main.ContentAndIndexToolStripMenuItem.PerformClick()
                 main.OnlineSupportForumToolStripMenuItem.PerformClick()
                 main.DalriZoWebSiteHttpDalriZonetToolStripMenuItem.PerformClick()
                 main.EmailDalriZocsCyriliocomToolStripMenuItem.PerformClick()
                 main.TipsToolStripMenuItem.PerformClick()
                 main.UpgradeToEnterpriseToolStripMenuItem.PerformClick()
                 main.AboutDalriZoToolStripMenuItem.PerformClick()
                 ' The About form is recorded only once the timer has seen it visible, so the test
                 ' waits for it before reading the links.
                 WaitFor(Function() seen.Contains("AboutForm"))

                 ' Help contents, support forum, web site and e-mail each hand one link to
                 ' xdg-open, four in all.
                 Dim links() As String = Opened(4)
                 Dim page As String = Path.Combine(Application.StartupPath, "DalriZoHelp", "quickstart.htm")
                 ' The help page shipped next to the test assembly must hold the quick-start text
                 ' the help link points at.
                 Assert.Contains("Quick start", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DalriZoHelp", "quickstart.htm")))
                 ' The mailto prefix and subject are stripped from the e-mail link, and both lists
                 ' are sorted, since the order links reach the log is not checked.
                 Assert.Equal({DalriZo.My.Resources.IDR_EMAIL, DalriZo.My.Resources.IDR_HOMEPAGE, DalriZo.My.Resources.IDR_SUPPORT_FORUM, page}.OrderBy(Function(l) l), _
                              links.Select(Function(l) l.Replace("mailto:", "").Replace("?subject=DalriZo feedback", "")).OrderBy(Function(l) l))
                 ' The tip form, the upgrade dialog, the refusal it shows and About, in the order
                 ' of the clicks.
                 Assert.Equal({"frmTip", "dlgUpgrade", Msg.RG_Refused, "AboutForm"}, seen)
             End Sub)
    End Sub

    <Fact> Public Sub D14_Register_IsRefused_EditionStaysFree_BuyPagesOpen()
        OnUI(Sub()
                 ' A made-up name and code are typed into the registration form and Register is
                 ' clicked; the refusal message that follows is closed like any other dialog.
                 answer = Sub(d)
                              If TypeOf d Is RegForm Then
                                  CType(d, RegForm).txtName.Text = "Jane Doe"
                                  CType(d, RegForm).txtCode.Text = "AAAA-BBBB-CCCC-DDDD"
                                  CType(d, RegForm).btnRegister.PerformClick()
                              End If
                              d.Close()
                          End Sub
                 main.RegisterToolStripMenuItem.PerformClick()
                 main.BuyNowToolStripMenuItem1.PerformClick()
                 main.GetDalriZoHomeFreeToolStripMenuItem.PerformClick()

                 Assert.Equal({"RegForm", Msg.RG_Refused}, seen)
                 ' Registration writes nothing that makes the program count as registered.
                 Assert.False(RegCodeHelper.isRegistered())
                 ' Nor does a name and code left in the registry.
                 Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(CRegCode.REG_KEY)
                 ' Name and code written straight into the registry must not count either; both
                 ' values are removed again before the edition checks.
                 key.SetValue("RegName", "Jane Doe")
                 key.SetValue("RegCode", "1234-5678-9ABC-DEF0")
                 Assert.False(RegCodeHelper.isRegistered())
                 key.DeleteValue("RegName")
                 key.DeleteValue("RegCode")
                 Assert.Equal(RegHelper.FinalEdition.Free, RegHelper.GetEdition())
                 ' A free edition shows Buy Now and hides Upgrade.
                 Assert.True(main.BuyNowToolStripMenuItem.Available)
                 Assert.False(main.UpgradeToolStripMenuItem.Available)
                 ' The two buy items open two pages: one is matched exactly and the other by its
                 ' prefix.
                 Dim pages() As String = Opened(2)
                 Assert.Contains("http://www.vendor.example/buy.aspx", pages)
                 Assert.Contains(pages, Function(p) p.StartsWith("http://www.trialpay.com/"))
             End Sub)
    End Sub

    ''' <summary>Quit and Exit end the process, so they run in the driver program DalriZoDriver.exe.</summary>
    <Fact> Public Sub D15_Quit_SavesUnsavedResults_Exit_RemindsToRegister()
        Dim session As String = Path.Combine(temp, "quit.sdf")
        Dim quit() As String = RunQuitDriver("quit """ & session & """")
        Assert.Equal({"MessageBoxForm: " & Msg.MM_ExitDalriZoTip, "QuitForm: Quit DalriZo"}, quit)
        Assert.True(New FileInfo(session).Length > 0)
        ' "exit" shows the exit tip, then the registration reminder instead of the quit form.
        Assert.Equal({"MessageBoxForm: " & Msg.MM_ExitDalriZoTip, "RegForm: Register DalriZo"}, RunQuitDriver("exit"))
        ' A save that fails (its folder is a file) keeps the program and the results, from both.
        Dim failing As String = Path.Combine(session, "quit.sdf")
        Assert.Contains("QuitForm: Quit DalriZo", RunQuitDriver("quit """ & failing & """", 3))
        Assert.Contains("QuitForm: Quit DalriZo", RunQuitDriver("exit """ & failing & """", 3))
    End Sub

    Private Function RunQuitDriver(ByVal args As String, Optional ByVal exitCode As Integer = 0) As String()
        ' The driver runs under mono in its own process, with standard output redirected and no
        ' shell.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DalriZoDriver.exe") & """ " & args)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        Using driver As Process = Process.Start(start)
            ' All output is read before WaitForExit, so a full pipe cannot keep the driver from
            ' exiting; empty lines are dropped.
            Dim lines() As String = driver.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.True(driver.WaitForExit(60000))
            Assert.Equal(exitCode, driver.ExitCode)
            ' The guide dialog's lines are dropped, as the answering timer skips that dialog.
            Return lines.Where(Function(l) Not l.StartsWith("DlgGuidSetting")).ToArray
        End Using
    End Function

    <Fact> Public Sub D16_Tray_RestoresWindow_SwitchesDownloadHandling_OffersItOnce()
        OnUI(Sub()
                 ' The original DownloadUI value, which may be Nothing, is restored at the end.
                 Dim saved As Object = DownloadUI()
                 main.ShowInTaskbar = False
                 main.WindowState = FormWindowState.Minimized
                 main.Hide()
                 ' NotifyIcon has no public way to raise a click, so reflection calls its
                 ' protected OnMouseClick with a one-click MouseEventArgs for the given button.
                 Dim click As Action(Of MouseButtons) = Sub(b) GetType(NotifyIcon).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main.DalriZoNotifier, {New MouseEventArgs(b, 1, 0, 0, 0)})
                 ' A right click must leave the window hidden; a left click must show it, back in
                 ' the taskbar, at normal size.
                 click(MouseButtons.Right)
                 Assert.False(main.Visible)
                 click(MouseButtons.Left)
                 Assert.True(main.Visible)
                 Assert.True(main.ShowInTaskbar)
                 Assert.Equal(FormWindowState.Normal, main.WindowState)
                 ' After two seconds of pumped messages, UpdateTimer must still be off, so
                 ' restoring the window does not restart it.
                 Dim settle As Date = Now.AddSeconds(2)
                 WaitFor(Function() Now > settle)
                 Assert.False(main.UpdateTimer.Enabled)
                 ' The tray menu's Op item also shows a hidden window.
                 main.Hide()
                 main.OpToolStripMenuItem.PerformClick()
                 Assert.True(main.Visible)

                 DownloadUI(DownloadOff)
                 ' The item's text follows the registry value only once the program has read it
                 ' again, so the test waits for the OFF text.
                 WaitFor(Function() main.DownloadByDalriZoOnToolStripMenuItem.Text = Msg.NF_DownloadOFF.Trim)
                 ' Clicking the item in the OFF state writes DownloadOn and switches its text to
                 ' ON.
                 main.DownloadByDalriZoOnToolStripMenuItem.PerformClick()
                 Assert.Equal(DownloadOn, DownloadUI())
                 Assert.Equal(Msg.NF_DownloadON.Trim, main.DownloadByDalriZoOnToolStripMenuItem.Text)

                 DownloadUI(DownloadOff)
                 ' With the value OFF and the answer Yes, the check timer must offer the switch
                 ' once, write DownloadOn and turn itself off; seen holds only that offer, since
                 ' nothing earlier in this test opened a dialog.
                 answer = Sub(d) d.DialogResult = DialogResult.Yes
                 main.CheckDefaultDownloadTimer.Enabled = True
                 WaitFor(Function() DownloadOn.Equals(DownloadUI()))
                 Assert.Equal({Msg.MS_CheckDefaultDownload}, seen)
                 Assert.False(main.CheckDefaultDownloadTimer.Enabled)
                 ' Restores the saved value, or OFF when there was none.
                 DownloadUI(If(saved, DownloadOff))
             End Sub)
    End Sub

    ''' <summary>IE's DownloadUI value, through a key of its own (under Mono, closing one key of a
    ''' path leaves the other open keys of that path without values).</summary>
    Private Shared Function DownloadUI(Optional ByVal value As String = Nothing) As Object
        ' CreateSubKey opens the key, creating it if needed; a given value is written first, and
        ' the read-back returns Nothing when the value is unset.
        Dim ie As RegistryKey = Registry.CurrentUser.CreateSubKey(IEKey)
        If value IsNot Nothing Then ie.SetValue("DownloadUI", value)
        Return ie.GetValue("DownloadUI")
    End Function

    <Fact> Public Sub Update_NewerVersionIsOffered_EvenSilently_SameVersionIsUpToDate()
        OnUI(Sub()
                 ' The main window's assembly version is the installed version that both messages
                 ' quote.
                 Dim mine As String = GetType(MainForm).Assembly.GetName().Version.ToString
                 File.WriteAllText(versions, "<versions><latest>9.1.0.0</latest></versions>")
                 main.CheckUpdate(True)
                 ' The answer comes later, so the test waits for the count of recorded dialogs.
                 WaitFor(Function() seen.Count = 1)
                 ' The same version checked from the menu gives the up-to-date message.
                 File.WriteAllText(versions, "<versions><latest>" & mine & "</latest></versions>")
                 main.CheckUpdatesToolStripMenuItem.PerformClick()
                 WaitFor(Function() seen.Count = 2)
                 Assert.Equal({String.Format(Msg.UP_NewVersion, "9.1.0.0", mine), String.Format(Msg.UP_UpToDate, mine)}, seen)
             End Sub)
    End Sub

    <Fact> Public Sub Newsletter_OfferedOnceAtStart_StoredOnce()
        OnUI(Sub()
                 ' A unique address, so its count in the store file below concerns this run only.
                 Dim email As String = Guid.NewGuid.ToString("N") & "@example.org"
                 ' Removing the flag, without an error if it is missing, lets the first
                 ' TrySubcribe offer the form; the second call must offer nothing.
                 Registry.CurrentUser.CreateSubKey(CRegCode.REG_KEY).DeleteValue("SubscriptionOffered", False)
                 answer = Sub(d)
                              If TypeOf d Is SubscriptionForm Then
                                  CType(d, SubscriptionForm).txtEmail.Text = email
                                  CType(d, SubscriptionForm).btnSubscribe.PerformClick()
                              Else
                                  d.DialogResult = DialogResult.OK
                              End If
                          End Sub
                 main.TrySubcribe()
                 main.TrySubcribe()
                 ' The menu item offers the form again, and the server answers that the address is
                 ' already subscribed.
                 main.SubcribeDalriZoToolStripMenuItem.PerformClick()

                 Assert.Equal({"SubscriptionForm", String.Format(Msg.SB_Subscribed, email), "SubscriptionForm", String.Format(Msg.SB_AlreadySubscribed, email)}, seen)
                 ' Splitting on the address gives one more piece than its number of occurrences,
                 ' so 1 means it was stored exactly once.
                 Assert.Equal(1, File.ReadAllText(StandInServer.NewsletterService.StoreFile).Split({email}, StringSplitOptions.None).Length - 1)
             End Sub)
    End Sub

End Class

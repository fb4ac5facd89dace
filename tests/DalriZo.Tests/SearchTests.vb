' Drives the main window through search, marking, file actions, sessions, export, history and the
' toolbar. Each test starts from Seed, which indexes seven one-letter files in a fresh temp tree
' and returns its "in" folder as the search root. RunUI builds the form on the shared UI thread
' with a PumpContext installed, so worker posts queue up until Search drains them while it waits.
' A dialog is answered by arming WhenOpen before the command that opens it; a timer tick then
' finds the new form inside the dialog's own loop. Programs the form launches are seen through a
' script put first on PATH, whose log Opened reads once the UI work ends.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Xml.Linq
Imports DalriZo

''' <summary>
''' Search, results, marks, actions, sessions, export, history and the toolbar (D4-D11, D17) on an
''' index seeded with two groups of equal files (A: a1, a2, sub/a3; B: b1, b2), one unique file and
''' one copy of A outside the searched folder. The free edition, as the program ships.
''' </summary>
Public Class SearchTests

    Private Shared Function Seed() As String
        ' Overwrites the data file with the template each time, so no index rows or marks carry
        ' over from an earlier test.
        TestDatabase.Prepare(True)
        gSearchDB = New SearchDB(False)
        ' An eight-hex-digit random folder keeps each test's files apart.
        Dim root As String = Path.Combine(Path.GetTempPath, "dz" & Guid.NewGuid.ToString("N").Substring(0, 8))
        ' Each entry is "relative path|content"; files with equal content get equal hashes and so
        ' form a group.
        Dim files As String() = {"in/a1.txt|A", "in/a2.txt|A", "in/sub/a3.txt|A", "in/b1.dat|B", "in/b2.dat|B", "in/u.txt|U", "out/a4.txt|A"}
        For Each spec As String In files
            Dim full As String = Path.Combine(root, spec.Split("|"c)(0))
            Directory.CreateDirectory(Path.GetDirectoryName(full))
            File.WriteAllText(full, spec.Split("|"c)(1))
            ' Indexed directly with size 1 (each content is one character), a fixed date and a
            ' hash of the real contents, so no indexer run is needed.
            gSearchDB.AddIndexerFileHashDirect(full, 1, New Date(2011, 1, 1), gSearchDB.ComputeHash(full))
        Next
        ' out/a4.txt stays in the index but lies outside this root, so group A shows a1, a2 and
        ' a3, and group B shows b1 and b2: five rows in two groups, with u.txt unique.
        Return Path.Combine(root, "in")
    End Function

    ''' <summary>
    ''' A stand-in xdg-open, first on the PATH, that writes each link it is given to the file returned.
    ''' </summary>
    Private Shared Function FakeOpener(ByVal root As String) As String
        Dim log As String = Path.Combine(root, "opened.txt")
        ' The script appends its first argument as one line to opened.txt, so every link or path
        ' it is handed can be read back later.
        File.WriteAllText(Path.Combine(root, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & log & "'" & vbLf)
        ' Waits for chmod so the script is executable before any command can launch it.
        Process.Start("chmod", "+x """ & Path.Combine(root, "xdg-open") & """").WaitForExit()
        ' Prepended with the Unix ':' separator so this folder is searched first; the change is
        ' not undone and lasts for the rest of the process.
        Environment.SetEnvironmentVariable("PATH", root & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return log
    End Function

    ''' <summary>
    ''' Launched processes write their lines asynchronously, so this polls up to 100 times at 50 ms
    ''' (about 5 s) until at least count lines exist.
    ''' </summary>
    Private Shared Function Opened(ByVal log As String, ByVal count As Integer) As String()
        For i As Integer = 1 To 100
            If File.Exists(log) AndAlso File.ReadAllLines(log).Length >= count Then Exit For
            Thread.Sleep(50)
        Next
        ' Returns whatever is there after the wait; if the script never ran, the file is missing
        ' and ReadAllLines throws.
        Return File.ReadAllLines(log)
    End Function

    ''' <summary>
    ''' Hands what the background workers post back (progress, completion) to the test's UI thread,
    ''' which runs it while it waits.
    ''' </summary>
    Private Class PumpContext
        Inherits SynchronizationContext
        ''' <summary>
        ''' A concurrent queue, because Post is called from worker threads while the UI thread
        ''' dequeues.
        ''' </summary>
        Public ReadOnly Posted As New Collections.Concurrent.ConcurrentQueue(Of Action)
        ''' <summary>
        ''' Only queues the callback; nothing runs until Search's loop dequeues it on the UI thread.
        ''' </summary>
        Public Overrides Sub Post(ByVal d As SendOrPostCallback, ByVal state As Object)
            Posted.Enqueue(Sub() d(state))
        End Sub
    End Class

    ''' <summary>
    ''' Runs the body on the UI thread, on a main window whose search side is joined (not shown).
    ''' </summary>
    Private Shared Sub RunUI(ByVal body As Action(Of MainForm))
        OnUI(Sub()
                 Dim previous As SynchronizationContext = SynchronizationContext.Current
                 Try
                     ' Without this, creating the form's first control would replace the
                     ' PumpContext with a Windows Forms context.
                     WindowsFormsSynchronizationContext.AutoInstall = False
                     ' Installed before MainForm exists, so the workers the form starts capture
                     ' this context and post to its queue.
                     SynchronizationContext.SetSynchronizationContext(New PumpContext)
                     Using f As New MainForm
                         ' Both timers are stopped so their ticks cannot interleave with the
                         ' test's own steps.
                         f.NotifyTimer.Enabled = False
                         f.CheckDefaultDownloadTimer.Enabled = False
                         f.InitSearchSide()
                         body(f)
                     End Using
                 Finally
                     WindowsFormsSynchronizationContext.AutoInstall = True
                     SynchronizationContext.SetSynchronizationContext(previous)
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' Depth-first over the control tree; returns the first SearchPanel in control order, or
    ''' Nothing.
    ''' </summary>
    Private Shared Function Panel(ByVal parent As Control) As SearchPanel
        For Each c As Control In parent.Controls
            If TypeOf c Is SearchPanel Then Return c
            Dim found As SearchPanel = Panel(c)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Function Grid(ByVal f As MainForm) As DataGridView
        Return f.pnlResult.DuplicateResultGrid.ResultGrid
    End Function

    ''' <summary>
    ''' Search for the seeded folder (by default from the Search menu) and wait for BgInstantSearch to end.
    ''' </summary>
    Private Shared Sub Search(ByVal f As MainForm, ByVal root As String, Optional ByVal cancel As Boolean = False, Optional ByVal start As Action = Nothing)
        ' The folder is set through the combo's text, as a user would type it.
        Panel(f).cboFolders.Text = root
        ' The start action lets a test begin the search some other way, such as a toolbar button.
        If start Is Nothing Then f.SearchToolStripMenuItem.PerformClick() Else start()
        If cancel Then
            ' Armed before Cancel is clicked, because the confirmation box blocks until it is
            ' answered.
            Answer("Yes")
            f.InstantSearchCancelButton.PerformClick()
        End If
        Dim posted As Action = Nothing
        ' Waits on both the worker and the search button, so the loop does not stop before the
        ' form is back at rest.
        Do While f.BgInstantSearch.IsBusy OrElse Not Panel(f).btnSearch.Enabled
            Application.DoEvents()
            ' Runs one queued completion per turn and sleeps 10 ms when none is waiting; the cast
            ' holds only inside RunUI, where a PumpContext is current.
            If CType(SynchronizationContext.Current, PumpContext).Posted.TryDequeue(posted) Then posted() Else Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Runs answer once on the next dialog that opens (message boxes and file dialogs included).
    ''' </summary>
    Private Shared Sub WhenOpen(ByVal answer As Action(Of Form))
        ' A snapshot of the forms already open, so only a form opened afterwards counts as the
        ' dialog.
        Dim before As Form() = Application.OpenForms.Cast(Of Form).ToArray
        ' A Windows Forms timer ticks on the UI thread even while a modal dialog runs its own
        ' message loop, which is how the answer reaches a dialog opened by a blocking call.
        Dim timer As New System.Windows.Forms.Timer
        timer.Interval = 100
        AddHandler timer.Tick, Sub()
                                   For Each d As Form In Application.OpenForms.Cast(Of Form).ToArray
                                       ' Visible is required so a form that exists but is not yet
                                       ' shown is passed over.
                                       If d.Visible AndAlso Not before.Contains(d) Then
                                           ' Stopped before answering so the answer is given once.
                                           timer.Stop()
                                           answer(d)
                                           Exit Sub
                                       End If
                                   Next
                               End Sub
        ' Must be armed before the command that opens the dialog, since that command does not
        ' return until the dialog closes.
        timer.Start()
    End Sub

    ''' <summary>
    ''' Clicks the button with this text (without its "&amp;") on the next dialog that opens.
    ''' </summary>
    Private Shared Sub Answer(ByVal buttonText As String)
        WhenOpen(Sub(d) Press(d, buttonText))
    End Sub

    Private Shared Function Press(ByVal parent As Control, ByVal buttonText As String) As Boolean
        For Each c As Control In parent.Controls
            ' Ampersands are removed, so "&Yes" matches "Yes"; the search is depth-first and the
            ' first match wins.
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = buttonText Then
                CType(c, Button).PerformClick()
                Return True
            End If
            If Press(c, buttonText) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Answers the next smart-marker dialog with this pattern.
    ''' </summary>
    Private Shared Sub AnswerPattern(ByVal pattern As String)
        WhenOpen(Sub(d)
                     ' Single throws unless the dialog holds exactly one ComboBox among its direct
                     ' children.
                     d.Controls.OfType(Of ComboBox).Single.Text = pattern
                     Press(d, "OK")
                 End Sub)
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with this file and filter, as a user types and picks them.
    ''' </summary>
    Private Shared Sub SaveFileAs(ByVal dialog As FileDialog, ByVal file As String, Optional ByVal filterIndex As Integer = 1)
        ' Set on the dialog object before it opens, so it shows prefilled and Save accepts them;
        ' filterIndex counts from 1.
        dialog.FileName = file
        dialog.FilterIndex = filterIndex
        Answer("Save")
    End Sub

    ''' <summary>
    ''' Ticks a row's mark as a click on its check box does (the grid's content click; no edit is
    ''' ended afterwards).
    ''' </summary>
    Private Shared Sub Tick(ByVal f As MainForm, ByVal fileName As String)
        Dim g As DataGridView = Grid(f)
        ' Single requires the file name to be unique among the result rows.
        Dim cell As DataGridViewCell = g.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("FileName").Value) = fileName).Cells("Marked")
        g.CurrentCell = cell
        ' Calls the grid's protected OnCellContentClick through reflection, so the form's
        ' CellContentClick handlers run as they would for a mouse click.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, New Object() {New DataGridViewCellEventArgs(cell.ColumnIndex, cell.RowIndex)})
    End Sub

    Private Shared Sub SelectRows(ByVal f As MainForm, ByVal ParamArray names As String())
        ' Each row ends up selected exactly when its name is listed; a name with no row selects
        ' nothing.
        Grid(f).ClearSelection()
        For Each r As DataGridViewRow In Grid(f).Rows
            r.Selected = names.Contains(CStr(r.Cells("FileName").Value))
        Next
    End Sub

    Private Shared Function Marked(ByVal f As MainForm) As Integer
        ' Counts marks in the database rather than in the grid.
        Return CInt(gSearchDB.GetNumberOfMarkedFile)
    End Function

    <Fact>
    Public Sub D4_SearchShowsTheGroupsOfTheSearchedFolderAndTheCount()
        Dim root As String = Seed()
        RunUI(Sub(f)
                  Search(f, root)
                  ' Five rows: a1, a2, a3, b1 and b2; u.txt has no equal and a4.txt lies outside
                  ' the root.
                  Assert.Equal(5, Grid(f).RowCount)
                  Assert.Equal(2L, gSearchDB.GetDupeGroupCount)
                  Assert.Equal(String.Format(Global.DalriZo.My.Resources.DialogMessage.LB_InstantResult, 3), f.StatusMsg.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub TheCancelLabelStopsTheSearch()
        Dim root As String = Seed()
        RunUI(Sub(f)
                  ' The cancel confirmation is answered Yes, so the grid must stay empty and the
                  ' status returns to ready.
                  Search(f, root, True)
                  Assert.Equal(0, Grid(f).RowCount)
                  Assert.Equal(Global.DalriZo.My.Resources.DialogMessage.LB_Ready, f.StatusMsg.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub SearchKeepsTheFileTypesAndTheMp3Option()
        Dim root As String = Seed()
        gSearchDB.SrchArg.Folders.Add(root)
        gSearchDB.SrchArg.FileTypes.Add("*.DAT")
        ' Only the root folder and *.DAT are set, so b1.dat and b2.dat are the two rows counted.
        Assert.Equal(2L, gSearchDB.GetDataFromIndexer(Nothing))
        gSearchDB.SrchArg.mMP3Arg.Valid = True
        ' Enabling the MP3 option on the same arguments brings the count from two to zero.
        Assert.Equal(0L, gSearchDB.GetDataFromIndexer(Nothing))
    End Sub

    <Fact>
    Public Sub SmartMarkerMarksThePathsThatFitThePatternAndKeepsIt()
        Dim root As String = Seed()
        RunUI(Sub(f)
                  Search(f, root)
                  ' Each pattern goes through its own dialog; the first, in upper case with
                  ' backslashes, is expected to match sub/a3.txt.
                  For Each pattern As String In {"*\SUB\*", "b1.dat"}
                      AnswerPattern(pattern)
                      f.SmartMarkerToolStripMenuItem.PerformClick()
                  Next
                  Assert.Equal(2, Marked(f))
                  Assert.Equal({"a3.txt", "b1.dat"}, gSearchDB.GetMarkedFiles.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("FileName"))).OrderBy(Function(n) n))
              End Sub)
        ' Reload rereads the saved settings, so the check sees the persisted history, with the
        ' latest pattern first.
        Global.DalriZo.My.Settings.Reload()
        Assert.Equal("b1.dat", Global.DalriZo.My.Settings.SmartMarkerHistory(0))
    End Sub

    <Fact>
    Public Sub D5_NewSearchClearsTheResults()
        Dim root As String = Seed()
        RunUI(Sub(f)
                  Search(f, root)
                  f.NewSearchToolStripMenuItem.PerformClick()
                  Assert.Equal(0, Grid(f).RowCount)
                  ' Checks the database as well as the grid, so the results are gone and not
                  ' merely hidden.
                  Assert.Equal(0L, gSearchDB.GetUIResultCount(SearchDB.ResultType.AnyDuplicates))
              End Sub)
    End Sub

    <Fact>
    Public Sub D6_DoubleClickOpensTheFileOpenFolderItsFolderOpenWithEditorNotepadAndHeadersSort()
        Dim root As String = Seed()
        Dim log As String = FakeOpener(root)
        ' A second script, named notepad.exe, logs "notepad", its argument count and its first
        ' argument.
        File.WriteAllText(Path.Combine(root, "notepad.exe"), "#!/bin/sh" & vbLf & "echo ""notepad $# $1"" >> '" & log & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(root, "notepad.exe") & """").WaitForExit()
        ' windir is set to the folder holding that script; the last assertion expects one of its
        ' log lines.
        Environment.SetEnvironmentVariable("windir", root)
        Dim edited As String = Nothing
        RunUI(Sub(f)
                  Search(f, root)
                  Dim g As DataGridView = Grid(f)
                  Dim column As Integer = g.Columns("FolderPath").Index
                  ' A header click through the protected handler sorts by FolderPath; root/sub
                  ' sorts after root, so a3.txt ends up at row 4.
                  GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, _
                      New Object() {New DataGridViewCellMouseEventArgs(column, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
                  Assert.Equal("a3.txt", g.Rows(4).Cells("FileName").Value)
                  ' The log is expected to name b1.dat, the file at row 2 after the sort.
                  GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, New Object() {New DataGridViewCellEventArgs(column, 2)})
                  g.ClearSelection()
                  g.Rows(0).Selected = True
                  ' Open Folder on row 0 is expected to log the root folder itself.
                  f.OpenFolderToolStripMenuItem.PerformClick()
                  ' Row 0 sits directly in root, so its full path is root joined with its name.
                  edited = Path.Combine(root, CStr(g.Rows(0).Cells("FileName").Value))
                  f.OpenWithdefaultEditorToolStripMenuItem.PerformClick()
              End Sub)
        ' Waits for all three launches: the file, the folder and the editor.
        Dim lines As String() = Opened(log, 3)
        Assert.Contains(Path.Combine(root, "b1.dat"), lines)
        Assert.Contains(root, lines)
        Assert.Contains("notepad 1 " & edited, lines)
    End Sub

    <Fact>
    Public Sub D7_MarkCommandsMarkWhatTheirNamesSay_AllExceptOneOffersTheOrderPage()
        Dim root As String = Seed()
        Dim log As String = FakeOpener(root)
        RunUI(Sub(f)
                  Search(f, root)
                  ' Yes is armed for the box that All Except One opens, and the mark count stays
                  ' zero.
                  Answer("Yes")
                  f.AllExceptOneToolStripMenuItem.PerformClick()
                  Assert.Equal(0, Marked(f))
                  SelectRows(f, "a1.txt")
                  f.SelectedToolStripMenuItem.PerformClick()
                  Assert.Equal(1, Marked(f))
                  ' Afterwards both groups must hold at least one mark.
                  f.UnmarkedGroupsToolStripMenuItem.PerformClick()
                  Assert.Equal(2L, gSearchDB.ExecuteScalar("Select count(distinct DupeGroupID) from Files where Marked=1"))
                  f.InvertToolStripMenuItem.PerformClick()
                  ' Invert over the five rows must leave three, so two were marked before it.
                  Assert.Equal(3, Marked(f))
                  f.ClearToolStripMenuItem.PerformClick()
                  Assert.Equal(0, Marked(f))
                  ' Tick changes the mark straight away, and the result caption reflects it.
                  Tick(f, "b1.dat")
                  Assert.Equal(1, Marked(f))
                  Assert.EndsWith("1 marked", f.pnlResult.CaptionText)
              End Sub)
        ' The only launch is the order page the Yes answer opens.
        Assert.Equal({"http://www.vendor.example/buy.aspx"}, Opened(log, 1))
    End Sub

    <Fact>
    Public Sub D8_MoveAndCopySendTheMarkedFiles()
        Dim root As String = Seed()
        Dim target As String = Path.Combine(root, "..", "moved")
        ' Arms the next FileActionForm with the chosen folder and presses OK.
        Dim folder As Action(Of String) = Sub(chosen) WhenOpen(Sub(d)
                                                                  CType(d, FileActionForm).txtFolder.Text = chosen
                                                                  CType(d, FileActionForm).btnOK.PerformClick()
                                                              End Sub)
        RunUI(Sub(f)
                  Search(f, root)
                  SelectRows(f, "a2.txt")
                  f.SelectedToolStripMenuItem.PerformClick()
                  folder(target)
                  f.MoveToolStripMenuItem.PerformClick()
                  Assert.False(File.Exists(Path.Combine(root, "a2.txt")))
                  Assert.Equal("A", File.ReadAllText(Path.Combine(target, "a2.txt")))
                  ' The marked row's folder must now be the target; GetFullPath collapses the ".."
                  ' in target so the paths compare.
                  Assert.Equal(Path.GetFullPath(target), Path.GetFullPath(gSearchDB.GetMarkedFiles.Rows(0)("FolderPath")))
                  SelectRows(f, "a3.txt", "b2.dat")
                  f.SelectedToolStripMenuItem.PerformClick()
                  folder(target & "2")
                  f.CopyToolStripMenuItem.PerformClick()
                  ' Marks accumulate: a2.txt from the move plus a3.txt and b2.dat give three
                  ' copied files.
                  Assert.Equal(3, Directory.GetFiles(target & "2").Length)
              End Sub)
    End Sub

    <Fact>
    Public Sub D9_ASavedSessionLoadsWithItsGroupsAndMarks_TheLastOneIsKept()
        Dim root As String = Seed()
        Dim session As String = Path.Combine(root, "s.sdf")
        RunUI(Sub(f)
                  Search(f, root)
                  SelectRows(f, "b2.dat")
                  f.SelectedToolStripMenuItem.PerformClick()
                  ' One mark from the menu and one from a tick make two, and the session counts as
                  ' changed.
                  Tick(f, "a1.txt")
                  Assert.True(gSearchDB.IsDirty)
                  SaveFileAs(f.SaveSearchDialog, session)
                  f.SaveSearchSessionAsToolStripMenuItem.PerformClick()
                  ' Moving the current cell off the ticked Marked cell ends that cell's edit
                  ' before the saved state is checked.
                  Grid(f).CurrentCell = Grid(f).Rows(0).Cells("FileName")
                  Assert.False(gSearchDB.IsDirty)
                  Global.DalriZo.My.Settings.Reload()
                  Assert.Equal(session, Global.DalriZo.My.Settings.LastSession)
                  f.NewSearchToolStripMenuItem.PerformClick()
                  ' New Search empties the results first, so the five rows and two marks can only
                  ' come from the saved session.
                  f.LoadLastSessionToolStripMenuItem.PerformClick()
                  Assert.Equal(5, Grid(f).RowCount)
                  Assert.Equal(2, Marked(f))
              End Sub)
    End Sub

    <Fact>
    Public Sub D10_ExportWritesTheResultRowsInTheChosenFormat()
        Dim root As String = Seed()
        Dim export As String = Path.Combine(root, "export")
        RunUI(Sub(f)
                  Search(f, root)
                  For Each type As String In {".csv", ".xls", ".xml"}
                      ' The filter alternates description and pattern, so a pattern's position
                      ' divided by 2 plus 1 gives the 1-based index: in
                      ' "CSV|*.csv|Excel|*.xls|XML|*.xml", "*.xls" is at 3, so 3 \ 2 + 1 = 2.
                      SaveFileAs(f.dlgExport, export & type, f.dlgExport.Filter.Split("|"c).ToList.IndexOf("*" & type) \ 2 + 1)
                      f.ExportToolStripMenuItem.PerformClick()
                  Next
              End Sub)
        Dim csv As String() = File.ReadAllLines(export & ".csv")
        Assert.Equal("DupeGroupID,FileName,FolderPath,FileSize,ModDate,Marked,Hash", csv(0))
        ' A header plus the five result rows.
        Assert.Equal(6, csv.Length)
        ' Every field is quoted; the "1" after the folder is FileSize.
        Assert.Contains(csv, Function(l) l.StartsWith("""") AndAlso l.Contains(",""b1.dat"",""" & root & """,""1"","))
        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim book As XDocument = XDocument.Load(export & ".xls")
        Assert.Equal(ss + "Workbook", book.Root.Name)
        ' Each Row becomes an array of its cell values; row 0 is the header, with FileName in its
        ' second cell.
        Dim rows = book.Descendants(ss + "Row").Select(Function(r) r.Elements(ss + "Cell").Select(Function(c) c.Value).ToArray).ToArray
        Assert.Equal(6, rows.Length)
        Assert.Equal("FileName", rows(0)(1))
        Assert.Contains(rows, Function(r) r(1) = "a3.txt" AndAlso r(2) = Path.Combine(root, "sub"))
        Dim xml As XDocument = XDocument.Load(export & ".xml")
        Assert.Equal("DalriZoResult", xml.Root.Name.LocalName)
        ' Names are sorted first, so the check does not depend on export order.
        Assert.Equal({"a1.txt", "a2.txt", "a3.txt", "b1.dat", "b2.dat"}, xml.Root.Elements("File").Select(Function(e) e.Element("FileName").Value).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub D11_ClearHistoryEmptiesTheListsAndThePanel()
        Dim root As String = Seed()
        RunUI(Sub(f)
                  Search(f, root)
                  ' Gives the marker history one entry so clearing has something to remove.
                  Global.DalriZo.My.Settings.SmartMarkerHistory = New Collections.Specialized.StringCollection
                  Global.DalriZo.My.Settings.SmartMarkerHistory.Add("*.tmp")
                  Panel(f).RefreshHistory()
                  ' The folder list already holds entries after the search, so its later emptiness
                  ' comes from the clear.
                  Assert.NotEqual(0, Panel(f).cboFolders.Items.Count)
                  f.ClearHistoryToolStripMenuItem.PerformClick()
                  Assert.Equal(0, Panel(f).cboFolders.Items.Count)
              End Sub)
        ' Reload proves that both lists were emptied in the saved settings and not only on screen.
        Global.DalriZo.My.Settings.Reload()
        Assert.Equal(0, Global.DalriZo.My.Settings.PathListHistory.Count)
        Assert.Equal(0, Global.DalriZo.My.Settings.SmartMarkerHistory.Count)
    End Sub

    <Fact>
    Public Sub D17_ToolbarButtonsReachTheirJobs()
        Dim root As String = Seed()
        Dim log As String = FakeOpener(root)
        Dim export As String = Path.Combine(root, "export.csv")
        RunUI(Sub(f)
                  ' Toolbar clicks go through the protected OnButtonClick, as a click on that
                  ' button would.
                  Dim button As Action(Of ToolBarButton) = Sub(b) GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.tlbMain, New Object() {New ToolBarButtonClickEventArgs(b)})
                  Search(f, root, start:=Sub() button(f.ToolBarButton2))
                  Assert.Equal(5, Grid(f).RowCount)
                  AnswerPattern("b2.dat")
                  button(f.TBtnMark)
                  Assert.Equal(1, Marked(f))
                  ' Yes is armed for the box that TBtnSS opens.
                  Answer("Yes")
                  button(f.TBtnSS)
                  SaveFileAs(f.dlgExport, export)
                  button(f.TBtnExport)
                  button(f.TBtnDownload)
                  ' This dialog opens without blocking, so it is found among the open forms,
                  ' checked and closed directly.
                  Dim download As DlgAddDownloadUrl = Application.OpenForms.OfType(Of DlgAddDownloadUrl).Single
                  Assert.True(download.Visible)
                  download.Close()
                  button(f.TBtnVersion)
              End Sub)
        File.AppendAllText(Path.Combine(root, "b1.dat"), "+")
        ' Text appended to b1.dat must show in b2.dat, so after TBtnSS the two names refer to the
        ' same content.
        Assert.Equal("B+", File.ReadAllText(Path.Combine(root, "b2.dat")))
        Assert.Equal(6, File.ReadAllLines(export).Length)
        ' The version button's link must be the only launch.
        Assert.Equal({Global.DalriZo.My.Resources.Lnk_DalriZoVersion}, Opened(log, 1))
    End Sub

End Class

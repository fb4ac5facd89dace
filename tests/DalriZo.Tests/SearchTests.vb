Imports System.IO
Imports System.Threading
Imports DalriZo

''' <summary>
''' Search, results, marks, actions, sessions, export and history (D4-D11) on an index seeded with
''' two groups of equal files (A: a1, a2, sub/a3; B: b1, b2), one unique file and one copy of A
''' outside the searched folder.
''' </summary>
Public Class SearchTests

    Private Shared Function Seed() As String
        TestDatabase.Prepare(True)
        gSearchDB = New SearchDB(False)
        Dim root As String = Path.Combine(Path.GetTempPath, "dz" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Dim files As String() = {"in/a1.txt|A", "in/a2.txt|A", "in/sub/a3.txt|A", "in/b1.dat|B", "in/b2.dat|B", "in/u.txt|U", "out/a4.txt|A"}
        For Each spec As String In files
            Dim full As String = Path.Combine(root, spec.Split("|"c)(0))
            Directory.CreateDirectory(Path.GetDirectoryName(full))
            File.WriteAllText(full, spec.Split("|"c)(1))
            Dim folder As String = Path.GetDirectoryName(full)
            gSearchDB.ExecuteQuery("Insert into IndexerFolders(MachineID, FolderPath) Select 0, '" & folder & "' where not exists (Select 1 from IndexerFolders where FolderPath='" & folder & "')")
            gSearchDB.ExecuteQuery(String.Format("Insert into IndexerFiles(FileName, FolderID, FileSize, ModDate, Hash, ComputeHashStatus) Select '{0}', FolderID, 1, '2011-01-01', '{1}', 1 from IndexerFolders where FolderPath='{2}'", _
                                                 Path.GetFileName(full), gSearchDB.ComputeHash(full), folder))
        Next
        Return Path.Combine(root, "in")
    End Function

    ''' <summary>
    ''' Hands what the background workers post back (progress, completion) to the test's UI thread,
    ''' which runs it while it waits.
    ''' </summary>
    Private Class PumpContext
        Inherits SynchronizationContext
        Public ReadOnly Posted As New Collections.Concurrent.ConcurrentQueue(Of Action)
        Public Overrides Sub Post(ByVal d As SendOrPostCallback, ByVal state As Object)
            Posted.Enqueue(Sub() d(state))
        End Sub
    End Class

    ''' <summary>
    ''' One UI thread for these tests that keeps its message loop running: Mono sends every Windows
    ''' Forms post of the process to the thread that made the first control.
    ''' </summary>
    Private Shared mUI As Control

    ''' <summary>
    ''' Runs the body on the UI thread, on a main window whose search side is joined (not shown).
    ''' </summary>
    Private Shared Sub RunUI(ByVal body As Action(Of MainForm))
        If mUI Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    mUI = New Control
                                    mUI.CreateControl()
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.IsBackground = True
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        mUI.Invoke(New MethodInvoker(Sub()
                                         Dim previous As SynchronizationContext = SynchronizationContext.Current
                                         Try
                                             WindowsFormsSynchronizationContext.AutoInstall = False
                                             SynchronizationContext.SetSynchronizationContext(New PumpContext)
                                             Using f As New MainForm
                                                 f.NotifyTimer.Enabled = False
                                                 f.CheckDefaultDownloadTimer.Enabled = False
                                                 f.InitSearchSide()
                                                 body(f)
                                             End Using
                                         Catch ex As Exception
                                             failure = ex
                                         Finally
                                             WindowsFormsSynchronizationContext.AutoInstall = True
                                             SynchronizationContext.SetSynchronizationContext(previous)
                                         End Try
                                     End Sub))
        If failure IsNot Nothing Then Throw New Exception(failure.ToString)
    End Sub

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
    ''' Search for the seeded folder from the Search menu and wait for BgInstantSearch to end.
    ''' </summary>
    Private Shared Sub Search(ByVal f As MainForm, ByVal root As String, Optional ByVal cancel As Boolean = False)
        Panel(f).cboFolders.Text = root
        f.SearchToolStripMenuItem.PerformClick()
        If cancel Then
            Answer("Yes")
            f.InstantSearchCancelButton.PerformClick()
        End If
        Dim posted As Action = Nothing
        Do While f.BgInstantSearch.IsBusy OrElse Not Panel(f).btnSearch.Enabled
            Application.DoEvents()
            If CType(SynchronizationContext.Current, PumpContext).Posted.TryDequeue(posted) Then posted() Else Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Clicks the button with this text on the next message box that opens.
    ''' </summary>
    Private Shared Sub Answer(ByVal buttonText As String)
        Dim timer As New System.Windows.Forms.Timer
        timer.Interval = 100
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms
                                       For Each c As Control In form.Controls
                                           If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = buttonText Then
                                               timer.Stop()
                                               CType(c, Button).PerformClick()
                                               Exit Sub
                                           End If
                                       Next
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function Marked(ByVal f As MainForm) As Integer
        Return CInt(gSearchDB.GetNumberOfMarkedFile)
    End Function

    <Fact>
    Public Sub D4_SearchShowsTheGroupsOfTheSearchedFolderAndTheCount()
        Dim root As String = Seed()
        RunUI(Sub(f)
                  Search(f, root)
                  Assert.Equal(5, Grid(f).RowCount)
                  Assert.Equal(2L, gSearchDB.GetDupeGroupCount)
                  Assert.Equal(String.Format(Global.DalriZo.My.Resources.DialogMessage.LB_InstantResult, 3), f.StatusMsg.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub TheCancelLabelStopsTheSearch()
        Dim root As String = Seed()
        RunUI(Sub(f)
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
        Assert.Equal(2L, gSearchDB.GetDataFromIndexer(Nothing))
        gSearchDB.SrchArg.mMP3Arg.Valid = True
        Assert.Equal(0L, gSearchDB.GetDataFromIndexer(Nothing))
    End Sub

    <Fact>
    Public Sub SmartMarkerMarksThePathsThatFitThePattern()
        Dim root As String = Seed()
        gSearchDB.SrchArg.Folders.Add(root)
        gSearchDB.GetDataFromIndexer(Nothing)
        Assert.Equal(1, gSearchDB.MarkByPattern("*\SUB\*"))
        Assert.Equal(1, gSearchDB.MarkByPattern("b1.dat"))
        Assert.Equal(2L, gSearchDB.GetNumberOfMarkedFile)
    End Sub

    <Fact>
    Public Sub D5_NewSearchClearsTheResults()
        Dim root As String = Seed()
        RunUI(Sub(f)
                  Search(f, root)
                  f.NewSearchToolStripMenuItem.PerformClick()
                  Assert.Equal(0, Grid(f).RowCount)
                  Assert.Equal(0L, gSearchDB.GetUIResultCount(SearchDB.ResultType.AnyDuplicates))
              End Sub)
    End Sub

    <Fact>
    Public Sub D6_DoubleClickOpensTheFileOpenFolderItsFolderOpenWithEditorNotepadAndHeadersSort()
        Dim root As String = Seed()
        Dim opened As String = Path.Combine(root, "opened.txt")
        File.WriteAllText(Path.Combine(root, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & opened & "'" & vbLf)
        File.WriteAllText(Path.Combine(root, "notepad.exe"), "#!/bin/sh" & vbLf & "echo ""notepad $# $1"" >> '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(root, "xdg-open") & """ """ & Path.Combine(root, "notepad.exe") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", root & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("windir", root)
        Dim edited As String = Nothing
        RunUI(Sub(f)
                  Search(f, root)
                  Dim g As DataGridView = Grid(f)
                  Dim column As Integer = g.Columns("FolderPath").Index
                  GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, _
                      New Object() {New DataGridViewCellMouseEventArgs(column, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
                  Assert.Equal("a3.txt", g.Rows(4).Cells("FileName").Value)
                  GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, New Object() {New DataGridViewCellEventArgs(column, 2)})
                  g.ClearSelection()
                  g.Rows(0).Selected = True
                  f.OpenFolderToolStripMenuItem.PerformClick()
                  edited = Path.Combine(root, CStr(g.Rows(0).Cells("FileName").Value))
                  f.OpenWithdefaultEditorToolStripMenuItem.PerformClick()
              End Sub)
        For i As Integer = 1 To 100
            If File.Exists(opened) AndAlso File.ReadAllLines(opened).Length >= 3 Then Exit For
            Thread.Sleep(50)
        Next
        Dim lines As String() = File.ReadAllLines(opened)
        Assert.Contains(Path.Combine(root, "b1.dat"), lines)
        Assert.Contains(root, lines)
        Assert.Contains("notepad 1 " & edited, lines)
    End Sub

    <Fact>
    Public Sub D7_MarkCommandsMarkWhatTheirNamesSay()
        Dim root As String = Seed()
        Global.DalriZo.My.Settings.Item("Edition") = "H"
        RunUI(Sub(f)
                  Search(f, root)
                  f.AllExceptOneToolStripMenuItem.PerformClick()
                  Assert.Equal(3, Marked(f))
                  Assert.Equal(2L, gSearchDB.ExecuteScalar("Select count(distinct DupeGroupID) from Files where Marked=0"))
                  f.InvertToolStripMenuItem.PerformClick()
                  Assert.Equal(2, Marked(f))
                  f.ClearToolStripMenuItem.PerformClick()
                  Assert.Equal(0, Marked(f))
                  Grid(f).ClearSelection()
                  Grid(f).Rows(0).Selected = True
                  f.SelectedToolStripMenuItem.PerformClick()
                  Assert.Equal(1, Marked(f))
                  f.UnmarkedGroupsToolStripMenuItem.PerformClick()
                  Assert.Equal(2, Marked(f))
                  Grid(f).Rows(1).Cells("Marked").Value = True
                  Assert.Equal(3, Marked(f))
              End Sub)
    End Sub

    <Fact>
    Public Sub AllExceptOneInTheFreeEditionOnlyOffersTheOrderPage()
        Dim root As String = Seed()
        Global.DalriZo.My.Settings.Item("Edition") = "F"
        RunUI(Sub(f)
                  Search(f, root)
                  Answer("No")
                  f.AllExceptOneToolStripMenuItem.PerformClick()
                  Assert.Equal(0, Marked(f))
              End Sub)
    End Sub

    <Fact>
    Public Sub D8_MoveSendsTheMarkedFilesAndSaveSpaceLinksThem()
        Dim root As String = Seed()
        Dim target As String = Path.Combine(root, "..", "moved")
        RunUI(Sub(f)
                  Search(f, root)
                  gSearchDB.MarkSelected(True, New String() {CStr(Grid(f).Rows(1).Cells("FileID").Value)})
                  Dim form As New FileActionForm(FileActionForm.enumOpType.OpTypeMove, gSearchDB)
                  form.txtFolder.Text = target
                  form.Show()
                  form.btnOK.PerformClick()
                  Assert.Equal(DialogResult.Yes, form.DialogResult)
                  Assert.False(File.Exists(Path.Combine(root, "a2.txt")))
                  Assert.Equal("A", File.ReadAllText(Path.Combine(target, "a2.txt")))
                  Assert.Equal(Path.GetFullPath(target), Path.GetFullPath(gSearchDB.GetMarkedFiles.Rows(0)("FolderPath")))
                  gSearchDB.MarkAllExceptOne()
                  Dim copy As New FileActionForm(FileActionForm.enumOpType.OpTypeCopy, gSearchDB)
                  copy.txtFolder.Text = target & "2"
                  copy.Show()
                  copy.btnOK.PerformClick()
                  Assert.Equal(3, Directory.GetFiles(target & "2").Length)
                  Answer("Yes")
                  f.SaveSpaceToolStripMenuItem.PerformClick()
              End Sub)
        File.AppendAllText(Path.Combine(root, "b1.dat"), "+")
        Assert.Equal("B+", File.ReadAllText(Path.Combine(root, "b2.dat")))
    End Sub

    <Fact>
    Public Sub D9_ASavedSessionLoadsWithItsGroupsAndMarks()
        Dim root As String = Seed()
        Dim session As String = Path.Combine(root, "s.dzs")
        RunUI(Sub(f)
                  Search(f, root)
                  gSearchDB.MarkAllExceptOne()
                  Assert.True(gSearchDB.IsDirty)
                  Assert.Equal(DialogResult.OK, f.SaveAs(session))
                  Assert.False(gSearchDB.IsDirty)
                  f.NewSearchToolStripMenuItem.PerformClick()
                  f.LoadLastSessionToolStripMenuItem.PerformClick()
                  Assert.Equal(5, Grid(f).RowCount)
                  Assert.Equal(3, Marked(f))
              End Sub)
    End Sub

    <Fact>
    Public Sub D10_EachExportTypeListsEveryResultRow()
        Dim root As String = Seed()
        RunUI(Sub(f) Search(f, root))
        For Each type As ExportHelper.EnumExportType In [Enum].GetValues(GetType(ExportHelper.EnumExportType))
            Dim file As String = Path.Combine(root, "export" & CInt(type))
            ExportHelper.Export(file, type)
            Dim text As String = IO.File.ReadAllText(file)
            For Each name As String In New String() {"a1.txt", "a2.txt", "a3.txt", "b1.dat", "b2.dat"}
                Assert.Contains(name, text)
            Next
        Next
    End Sub

    <Fact>
    Public Sub D11_ClearHistoryEmptiesTheListsAndThePanel()
        Dim root As String = Seed()
        RunUI(Sub(f)
                  Search(f, root)
                  Global.DalriZo.My.Settings.SmartMarkerHistory = New Collections.Specialized.StringCollection
                  Global.DalriZo.My.Settings.SmartMarkerHistory.Add("*.tmp")
                  Panel(f).RefreshHistory()
                  Assert.NotEqual(0, Panel(f).cboFolders.Items.Count)
                  f.ClearHistoryToolStripMenuItem.PerformClick()
                  Assert.Equal(0, Panel(f).cboFolders.Items.Count)
                  Assert.Equal(0, Global.DalriZo.My.Settings.SmartMarkerHistory.Count)
              End Sub)
    End Sub

End Class

' Menu and button handlers for the main window. They save and load the search session database,
' export, quit, open or inspect the files or mail items selected in the result grid, mark rows,
' move or copy marked items, and open help, web and registration dialogs. Most actions branch on
' gSearchDB.SrchArg.mEmailArg.Valid: in that mode they read mail item identifiers from the grid,
' and otherwise they read the folder and file name columns. Marking commands change marks in
' gSearchDB and then ask pnlResult to redraw. The DropDownOpening handlers recompute which items
' are enabled each time a menu opens, and SaveAs is shared by the save items and the quit path,
' which acts on its returned DialogResult and on gSearchDB.IsDirty.
Imports System.IO
Imports DalriZo.MainLib
Imports DalriZo.SearchDB
Imports System.Runtime.InteropServices


Partial Public Class MainForm
    Inherits Form

    Private Sub LoadSearchSessionToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LoadSearchSessionToolStripMenuItem.Click
        Try
            ' Cancelling the dialog leaves the current session untouched; any failure inside
            ' LoadSession is caught below and reported instead of reaching the caller.
            If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            Dim sPath As String = OpenFileDialog.FileName
            LoadSession(sPath, False)
        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "Error loading session.")
        End Try
    End Sub

    Private Sub SaveSearchSessionToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SaveSearchSessionToolStripMenuItem.Click
        ' SavePath is empty until a session has been saved with a chosen name, so the first plain
        ' save falls through to the dialog inside SaveAs just like Save As.
        SaveAs(SavePath)
    End Sub

    Private Sub SaveSearchSessionAsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SaveSearchSessionAsToolStripMenuItem.Click
        SaveAs()
    End Sub

    ''' <summary>
    ''' Returns OK after a save, Cancel when the dialog is dismissed, and the default value None
    ''' when an exception is caught, because the Catch block returns nothing; callers treat anything
    ''' but OK as not saved.
    ''' </summary>
    Public Function SaveAs(Optional ByVal Filename As String = "") As DialogResult
        Try

            ' The dialog is created once and reused, so later saves open in the folder the user
            ' last chose rather than in My Documents again.
            If SaveSearchDialog Is Nothing Then
                SaveSearchDialog = New SaveFileDialog
                SaveSearchDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If

            ' An explicit file name skips the dialog and also leaves SavePath as it was; only a
            ' name picked in the dialog becomes the new SavePath.
            If Filename = "" Then
                If SaveSearchDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return DialogResult.Cancel
                Filename = SaveSearchDialog.FileName
                SavePath = Filename
            End If

            StatusMsg.Text = My.Resources.DialogMessage.MS_Saving
            Dim sCurrentDB As String = SearchDB.GetDBPath & "\" & SearchDB.GetDBName
            ' The session is the live database file itself, so saving means copying it; when the
            ' target is that same file (compared case-insensitively, e.g. "C:\A\s.db" and
            ' "c:\a\S.DB"), there is nothing to copy and the file is already current.
            If sCurrentDB.ToLower <> Filename.ToLower Then
                My.Computer.FileSystem.CopyFile((SearchDB.GetDBPath & "\" & SearchDB.GetDBName), Filename, True)
            End If
            StatusMsg.Text = My.Resources.DialogMessage.MS_Saved
            ' Clearing IsDirty after the copy is what stops the quit handler from asking to save
            ' again; LastSession is persisted immediately so it survives a crash.
            gSearchDB.IsDirty = False
            My.Settings.LastSession = Filename
            My.Settings.Save()
            Return DialogResult.OK
        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "Error saving session.")
        End Try

    End Function


    Private Sub ExportToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExportToolStripMenuItem.Click
        If (dlgExport.ShowDialog = Windows.Forms.DialogResult.OK) Then
            ' FilterIndex is 1-based while the export type enum is taken as 0-based, so the first
            ' filter in the dialog maps to enum value 0, the second to 1, and so on; the filter
            ' order must match the enum order.
            ExportHelper.Export(dlgExport.FileName, CType(dlgExport.FilterIndex - 1, ExportHelper.EnumExportType))
        End If
    End Sub

    Private Sub ClearHistoryToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClearHistoryToolStripMenuItem.Click
        Try
            With My.Settings
                ' Each history collection is checked for Nothing because a settings collection
                ' that was never filled can be unset; Save then writes the cleared lists at once.
                If Not .PathListHistory Is Nothing Then .PathListHistory.Clear()
                If Not .FileTypeHistory Is Nothing Then .FileTypeHistory.Clear()
                If Not .SmartMarkerHistory Is Nothing Then .SmartMarkerHistory.Clear()
                .Save()
            End With

            ' The search panel keeps its own copy of the history in its drop-down lists, so it
            ' must be told to reload after the settings are cleared.
            mMainSearchPanel.RefreshHistory()
        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "Error clearing history.")
        End Try
    End Sub


    Private Sub QuitToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles QuitToolStripMenuItem.Click

        Dim msgInfo As String = ""

        ' The extra warning is shown when either background worker is still running; exiting below
        ' ends the process regardless of their state.
        If (MainBgWork.IsBusy = True Or BgWorkerIndexer.IsBusy = True) Then
            msgInfo = My.Resources.DialogMessage.MM_ScanningStillExit
            msgInfo &= vbCrLf & My.Resources.DialogMessage.MM_ExitDalriZoTip
        Else
            msgInfo = My.Resources.DialogMessage.MM_ExitDalriZoTip
        End If

        If MsgBox(msgInfo, MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then

            ' The notification icon is hidden before any further dialogs so it does not linger in
            ' the tray if the process ends through Environment.Exit.
            DalriZoNotifier.Visible = False


            If Not gSearchDB Is Nothing AndAlso gSearchDB.IsDirty = True Then
                Dim dlg As New QuitForm
                Dim r As DialogResult
                ' Answering anything but Yes in QuitForm means discard, so r is set to OK and the
                ' program exits without saving; only a Yes followed by a cancelled or failed
                ' SaveAs keeps it running.
                If dlg.ShowDialog = DialogResult.Yes Then r = SaveAs(SavePath) Else r = DialogResult.OK
                If r = DialogResult.OK Then
                    'Try and end the application
                    DalriZoNotifier.Visible = False
                    ' Dispose, Application.Exit and Environment.Exit(0) are called in turn so the
                    ' process ends even while other forms or worker threads are still alive; this
                    ' path returns before the SendRegInfo call further down.
                    Me.Dispose()
                    Application.Exit()
                    Environment.Exit(0)
                Else
                    ' A cancelled or failed save keeps the program and the unsaved results.
                    DalriZoNotifier.Visible = True
                    Return
                End If
            ElseIf My.Settings.Edition = "F" Or RegCodeHelper.isRegistered = False Then
                Dim fd As New CRegCode
                If Not fd.isRegistered Then
                    Dim dlgreg As New RegForm(True)
                    dlgreg.ShowDialog()
                End If
            End If
            DalriZoNotifier.Visible = False
            RegHelper.SendRegInfo()
            Me.Dispose()
            Application.Exit()
            Environment.Exit(0)
        End If
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Try
            Dim filepath As String
            If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count > 0 Then

                'Ask confirmation if the seleted rows is too many
                If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count >= 8 Then
                    Dim r As MsgBoxResult = MsgBox(String.Format(My.Resources.DialogMessage.MF_OpenManyFiles, pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                    If r = MsgBoxResult.No Then Exit Sub
                End If

                For Each r As DataGridViewRow In pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows
                    ' In mail mode each row carries a mail item identifier in the EntryID column,
                    ' and a new OLHelper is created per row to open that item.
                    If gSearchDB.SrchArg.mEmailArg.Valid Then
                        Dim mailitemid As String = CStr(r.Cells("EntryID").Value)
                        Dim oh As OLHelper = New OLHelper()
                        oh.OpenEmail(mailitemid)
                    Else
                        filepath = System.IO.Path.Combine(CType(r.Cells("FolderPath").Value, String), CType(r.Cells("FileName").Value, String))
                        ' Rows whose file no longer exists on disk, for example after a move, are
                        ' skipped silently. An exception in any row ends the loop, and the
                        ' remaining rows are not opened.
                        If (System.IO.File.Exists(filepath)) Then
                            modHelp.OpenDocument(filepath)
                        End If
                    End If

                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub OpenWithdefaultEditorToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OpenWithdefaultEditorToolStripMenuItem.Click
        Try
            Dim filepath, notepadpath As String
            If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count > 0 Then

                'Ask confirmation if the seleted rows is too many
                If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count >= 8 Then
                    Dim r As MsgBoxResult = MsgBox(String.Format(My.Resources.DialogMessage.MF_OpenManyFiles, pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                    If r = MsgBoxResult.No Then Exit Sub
                End If

                For Each r As DataGridViewRow In pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows
                    If gSearchDB.SrchArg.mEmailArg.Valid Then
                        Dim mailitemid As String = CStr(r.Cells("EntryID").Value)
                        Dim oh As OLHelper = New OLHelper()
                        oh.OpenEmail(mailitemid)
                    Else
                        ' The editor is always notepad.exe from the Windows directory rather than
                        ' the file's associated program.
                        notepadpath = System.IO.Path.Combine(System.Environment.GetEnvironmentVariable("windir"), "notepad.exe")
                        filepath = System.IO.Path.Combine(CType(r.Cells("FolderPath").Value, String), CType(r.Cells("FileName").Value, String))
                        If (System.IO.File.Exists(filepath)) Then
                            ' The path is wrapped in quotes so a path containing spaces reaches
                            ' the editor as one argument.
                            System.Diagnostics.Process.Start(notepadpath, " """ & filepath & """")
                        End If
                    End If

                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub OpenFolderToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OpenFolderToolStripMenuItem.Click
        Try
            Dim folderpath As String
            If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count > 0 Then

                'Ask confirmation if the seleted rows is too many
                If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count >= 8 Then
                    Dim r As MsgBoxResult = MsgBox(String.Format(My.Resources.DialogMessage.MF_OpenManyFiles, pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                    If r = MsgBoxResult.No Then Exit Sub
                End If

                For Each r As DataGridViewRow In pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows
                    If gSearchDB.SrchArg.mEmailArg.Valid Then
                        ' Mail rows open their containing mail folder, read from the MailFolder
                        ' column, rather than the item itself.
                        Dim mailfolder As String = CStr(r.Cells("MailFolder").Value)
                        Dim oh As OLHelper = New OLHelper()
                        oh.OpenFolder(mailfolder)
                    Else
                        folderpath = CType(r.Cells("FolderPath").Value, String)
                        ' Nothing is checked here before starting the folder. If the opener
                        ' throws, the Catch shows the message and the remaining selected rows are
                        ' not opened.
                        modHelp.OpenDocument(folderpath)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub FilePropertiesToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FilePropertiesToolStripMenuItem.Click
        Try
            Dim filename As String
            If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count > 0 Then

                'Ask confirmation if the seleted rows is too many
                If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count >= 8 Then
                    Dim r As MsgBoxResult = MsgBox(String.Format(My.Resources.DialogMessage.MF_OpenManyFiles, pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                    If r = MsgBoxResult.No Then Exit Sub
                End If

                ' No mail branch exists here; every row is treated as a file path built from
                ' FolderPath and FileName, and missing files are skipped.
                For Each r As DataGridViewRow In pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows
                    filename = System.IO.Path.Combine(CType(r.Cells("FolderPath").Value, String), CType(r.Cells("FileName").Value, String))
                    If (System.IO.File.Exists(filename)) Then
                        PropPage.ShowProperties(0, filename)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub SmartMarkerToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SmartMarkerToolStripMenuItem.Click
        DoSmartMarker()
    End Sub

    Private Sub AllExceptOneToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllExceptOneToolStripMenuItem.Click
        ' The Edition value "F" without registration blocks this marking command and offers the
        ' purchase page instead; answering Yes opens it.
        If My.Settings.Edition = "F" And RegCodeHelper.isRegistered = False Then
            Dim SPmsg As String = My.Resources.DialogMessage.FreeEd_Limit_SmartMarker & vbCrLf & My.Resources.DialogMessage.SP_VisitOrderPage & vbCrLf & My.Resources.DialogMessage.Common_Help
            If MsgBox(SPmsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxHelp, My.Resources.DialogMessage.SP_NetworkPathNotAllowed) = MsgBoxResult.Yes Then
                'Visit DalriZo web page to buy
                RegHelper.BuyOnline()
            End If
        Else

            StatusMsg.Text = My.Resources.DialogMessage.MF_WaitWhileMarking
            ' Refresh repaints the status text now, because the marking below runs on the UI
            ' thread and the window would not redraw until it finished.
            Me.Refresh()
            If (gSearchDB.SrchArg.mEmailArg.Valid) Then
                gSearchDB.MarkAllMailExceptOne()
            Else
                gSearchDB.MarkAllExceptOne()
            End If

            ' The whole result view is redrawn from gSearchDB because the marking can change rows
            ' in every group, not just the visible ones.
            pnlResult.RefreshResult(gSearchDB, False, Nothing, True)
            StatusMsg.Text = My.Resources.DialogMessage.MF_Done
        End If
    End Sub

    Private Sub UnmarkedGroupsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UnmarkedGroupsToolStripMenuItem.Click
        StatusMsg.Text = My.Resources.DialogMessage.MF_WaitWhileMarking
        Me.Refresh()

        If (gSearchDB.SrchArg.mEmailArg.Valid) Then
            gSearchDB.MarkAllUnSelectedMailGroups()
        Else
            gSearchDB.MarkAllUnSelectedGroups()
        End If
        pnlResult.RefreshResult(gSearchDB, False, Nothing, True)

        StatusMsg.Text = My.Resources.DialogMessage.MF_Done
    End Sub

    Private Sub SelectedToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SelectedToolStripMenuItem.Click
        StatusMsg.Text = My.Resources.DialogMessage.MF_WaitWhileMarking
        Me.Refresh()
        ' Two counters are declared because each branch fills its own array; each array is sized
        ' exactly to the selection count, so the index ends at that count.
        Dim i, ctFiles As Integer

        Try
            If (gSearchDB.SrchArg.mEmailArg.Valid) Then
                If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count > 0 Then
                    Dim sFiles(pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count - 1) As String
                    For Each r As DataGridViewRow In pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows
                        ' Mail rows are identified by EntryId and file rows by FileId; the
                        ' database marks by these identifiers, not by grid position.
                        sFiles(i) = CStr(r.Cells("EntryId").Value)
                        i = i + 1
                    Next
                    gSearchDB.MarkSelectedMail(True, sFiles)
                    ' The mail branch only updates the marked display, while the file branch also
                    ' redraws the results first.
                    pnlResult.UpdateMarked()
                End If
            Else
                If pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count > 0 Then
                    Dim sFiles(pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count - 1) As String
                    For Each r As DataGridViewRow In pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows
                        sFiles(ctFiles) = CStr(r.Cells("FileId").Value)
                        ctFiles = ctFiles + 1
                    Next
                    gSearchDB.MarkSelected(True, sFiles)
                    pnlResult.RefreshResult(gSearchDB, False, Nothing, False)
                    pnlResult.UpdateMarked()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Done is shown even after a caught error, so the status bar alone does not tell whether
        ' marking succeeded.
        StatusMsg.Text = My.Resources.DialogMessage.MF_Done
    End Sub

    Private Sub InvertToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InvertToolStripMenuItem.Click

        StatusMsg.Text = My.Resources.DialogMessage.MF_WaitWhileMarking
        Me.Refresh()

        ' Invert and clear act on every row in gSearchDB, not just the selection, so both are
        ' followed by a full redraw.
        gSearchDB.InvertMarks()
        pnlResult.RefreshResult(gSearchDB, False, Nothing, True)

        StatusMsg.Text = My.Resources.DialogMessage.MF_Done
    End Sub

    Private Sub ClearToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClearToolStripMenuItem.Click

        StatusMsg.Text = My.Resources.DialogMessage.MF_WaitWhileMarking
        Me.Refresh()

        gSearchDB.ClearMarks()
        pnlResult.RefreshResult(gSearchDB, False, Nothing, True)

        StatusMsg.Text = My.Resources.DialogMessage.MF_Done
    End Sub

    Private Sub SaveSpaceToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SaveSpaceToolStripMenuItem.Click
        DoSaveSpace()
    End Sub

    Private Sub MoveToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MoveToolStripMenuItem.Click
        ' Mail items are handled by their own action form, and the result view is not refreshed
        ' afterwards in that branch.
        If (gSearchDB.SrchArg.mEmailArg.Valid) Then
            Dim fd As New MailActionForm(True)
            fd.ShowDialog()
        Else

            Dim dlg As New FileActionForm(FileActionForm.enumOpType.OpTypeMove, gSearchDB)
            ' The grid is refreshed only when the action form returns Yes; any other result leaves
            ' the current view as it is.
            If dlg.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                pnlResult.RefreshResult(gSearchDB, True, Nothing, True)
            End If
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' Copy has no mail branch and always uses the file action form; a Yes result refreshes the
        ' results.
        Dim dlg As New FileActionForm(FileActionForm.enumOpType.OpTypeCopy, gSearchDB)
        If dlg.ShowDialog = Windows.Forms.DialogResult.Yes Then
            pnlResult.RefreshResult(gSearchDB, True, Nothing, False)
        End If
    End Sub

    Private Sub ContentAndIndexToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ContentAndIndexToolStripMenuItem.Click
        Dim hwndCaller As IntPtr = IntPtr.Zero
        ' The "::/" syntax selects the quickstart topic inside the compiled help file that sits
        ' next to the executable; IntPtr.Zero means the help window has no owner.
        Dim sHelpFile As String = Application.StartupPath & "\DalriZo.chm::/quickstart.htm"
        modHelp.HTMLHelp_BaseCall(hwndCaller, sHelpFile, 0, 0)
    End Sub

    Private Sub OnlineSupportForumToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OnlineSupportForumToolStripMenuItem.Click
        Try
            ' Navigation errors are shown in a message box and do not escape the handler.
            NavigateURL(My.Resources.Resources.IDR_SUPPORT_FORUM, Me.Handle.ToInt32)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub DalriZoWebSiteHttpDalriZonetToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DalriZoWebSiteHttpDalriZonetToolStripMenuItem.Click
        Try
            NavigateURL(My.Resources.Resources.IDR_HOMEPAGE, Me.Handle.ToInt32)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub EmailDalriZocsCyriliocomToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EmailDalriZocsCyriliocomToolStripMenuItem.Click
        Try
            ' The address from resources becomes a mailto link with a fixed subject, so the
            ' default mail program opens a new message.
            NavigateURL("mailto:" & My.Resources.Resources.IDR_EMAIL & "?subject=DalriZo feedback", Me.Handle.ToInt32)
        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "")
        End Try
    End Sub

    Private Sub TipsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TipsToolStripMenuItem.Click
        Dim Dialog As New frmTip()
        Dialog.ShowDialog()
    End Sub

    Private Sub CheckUpdatesToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckUpdatesToolStripMenuItem.Click
        ChkUpdate()
    End Sub

    Private Sub AboutDalriZoToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AboutDalriZoToolStripMenuItem.Click
        Dim fd As New AboutForm
        ' Show rather than ShowDialog leaves the About window modeless, so the main window stays
        ' usable while it is open.
        fd.Show()
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        Dim fd As New RegForm(False)
        Dim ret As DialogResult = fd.ShowDialog
        ' After the registration dialog, Buy Now stays visible unless it returned OK, and Upgrade
        ' appears only for an OK result with the Home edition; because VB's And does not
        ' short-circuit, GetEdition is called in either case.
        BuyNowToolStripMenuItem.Visible = (ret <> DialogResult.OK)
        UpgradeToolStripMenuItem.Visible = (ret = DialogResult.OK And RegHelper.GetEdition = RegHelper.FinalEdition.Home)
    End Sub

    Private Sub BuyNowToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BuyNowToolStripMenuItem1.Click
        RegHelper.BuyOnline()
    End Sub

    Private Sub MarkToolStripMenuItem_DropDownOpening(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MarkToolStripMenuItem.DropDownOpening
        Try
            Dim bHasAutoMark As Boolean
            ' Menu states are recomputed each time the menu opens, so they always match the
            ' current grid and search settings without being updated elsewhere.
            Dim bHasResult As Boolean = (pnlResult.DuplicateResultGrid.ResultGrid.RowCount > 0)

            If gSearchDB Is Nothing Then
                bHasAutoMark = False
            Else
                With gSearchDB
                    ' Group-based marking needs a criterion that forms groups of duplicates, and
                    ' is disabled for unique-file searches; for example, SameFileSize on with
                    ' UniqueFiles off enables it, while UniqueFiles on disables it whatever else
                    ' is set.
                    bHasAutoMark = (.SrchArg.SameFileContent Or .SrchArg.SameModDate Or .SrchArg.SameFileExt _
                                    Or .SrchArg.SameFileName Or .SrchArg.SameFileSize Or .SrchArg.mMP3Arg.Valid) _
                                   And Not (.SrchArg.UniqueFiles)
                End With
            End If

            SmartMarkerToolStripMenuItem.Enabled = bHasResult
            ClearToolStripMenuItem.Enabled = bHasResult
            SelectedToolStripMenuItem.Enabled = bHasResult
            InvertToolStripMenuItem.Enabled = bHasResult

            ' The two group-based items need both rows in the grid and a grouping criterion, while
            ' the other items need only rows.
            AllExceptOneToolStripMenuItem.Enabled = (bHasResult And bHasAutoMark)
            UnmarkedGroupsToolStripMenuItem.Enabled = (bHasResult And bHasAutoMark)

        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "")
        End Try
    End Sub

    Private Sub ActionToolStripMenuItem_DropDownOpening(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ActionToolStripMenuItem.DropDownOpening
        Try
            ' Ending any edit in progress in the result panel first lets a mark just toggled in
            ' the grid be counted by GetNumberOfMarkedFile below.
            pnlResult.EndEdit()

            Dim bEnabled As Boolean

            If gSearchDB Is Nothing Then
                bEnabled = False
            Else
                ' Move, Copy and Save Space stay disabled until at least one file is marked and
                ' the grid has rows.
                bEnabled = (gSearchDB.GetNumberOfMarkedFile > 0 And pnlResult.DuplicateResultGrid.ResultGrid.RowCount > 0)
            End If

            MoveToolStripMenuItem.Enabled = bEnabled
            CopyToolStripMenuItem.Enabled = bEnabled
            SaveSpaceToolStripMenuItem.Enabled = bEnabled
        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "")
        End Try
    End Sub

    Private Sub DefinereportToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DefinereportToolStripMenuItem.Click
        ' The search button is disabled before defining a search so a new search cannot start
        ' while the definition is open; it is not re-enabled here.
        mMainSearchPanel.btnSearch.Enabled = False
        OnDefine(mMainSearchPanel.DuplicateMp3Button.Checked, mMainSearchPanel.GetSuggestedSearchTemplate)
    End Sub

    Private Sub ReviewToolStripMenuItem_DropDownOpening(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ReviewToolStripMenuItem.DropDownOpening
        ' Every review action works on the selected rows, so with no selection all four items are
        ' disabled.
        Dim bEnabled As Boolean = (pnlResult.DuplicateResultGrid.ResultGrid.SelectedRows.Count > 0)

        OpenToolStripMenuItem.Enabled = bEnabled
        OpenFolderToolStripMenuItem.Enabled = bEnabled
        OpenWithdefaultEditorToolStripMenuItem.Enabled = bEnabled
        FilePropertiesToolStripMenuItem.Enabled = bEnabled
    End Sub

    Private Sub SubcribeDalriZoToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SubcribeDalriZoToolStripMenuItem.Click
        Dim DlgSubscription As New SubscriptionForm
        DlgSubscription.ShowDialog()
    End Sub


    Private Sub StatisticsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles StatisticsToolStripMenuItem.Click
        Dim dlg As New DlgStat
        dlg.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        ' Unlike the Quit menu item, this only calls Application.Exit, with no save prompt and no
        ' forced process exit.
        Application.Exit()
    End Sub

    Private Sub OptionToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionToolStripMenuItem.Click
        ' The options dialog receives the indexer's file count and whether indexing has finished,
        ' taken at the moment it opens.
        Dim fd As New DlgOption(gSearchDB.GetTotalNumFromIndexerfiles, mIndexerCompleted)
        fd.ShowDialog()
    End Sub

    Sub OnPanelResize(ByVal expand As Boolean)
        Dim nWidth As Integer
        Dim nTmp As Integer
        Dim nTPP As Integer
        If Not expand Then
            ' Widths are given in twips and converted to pixels with integer division; at the
            ' usual 15 twips per pixel, 330 gives 22 pixels for the collapsed panel.
            nWidth = 330
            nTPP = CInt(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX())
            nTmp = nWidth \ nTPP
            pnlSearch.Width = nTmp
            mMainSearchPanel.Width = nTmp

        Else
            ' With the same 15 twips per pixel, 4710 twips gives 314 pixels for the expanded
            ' panel; the search panel and its container get the same width.
            nWidth = 4710
            nTPP = CInt(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX())
            nTmp = nWidth \ nTPP
            pnlSearch.Width = nTmp
            mMainSearchPanel.Width = nTmp
        End If
    End Sub

    Private Sub TSMIPreviewWhole_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TSMIPreviewWhole.Click
        ' The preview setting is toggled and saved at once, so it persists even if the program is
        ' closed without saving the session.
        My.Settings.PreviewWholeGroup = Not My.Settings.PreviewWholeGroup
        My.Settings.Save()
    End Sub

    Private Sub Button1_Click_2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub
End Class

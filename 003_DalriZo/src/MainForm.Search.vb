Imports System.IO

''' <summary>
''' The search side of the main window: the search panel and its joining to the result panel, the
''' search (OnDefine starts BgInstantSearch), New search, sessions, the smart marker and Save space.
''' </summary>
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the search panel into pnlSearch and joins the panels' events; makes gSearchDB when the
    ''' start has not made it yet. Runs once; later calls do nothing.
    ''' </summary>
    Friend Sub InitSearchSide()
        If gSearchDB Is Nothing Then gSearchDB = New SearchDB(False)
        If mMainSearchPanel IsNot Nothing Then Exit Sub
        mMainSearchPanel = New SearchPanel
        mMainSearchPanel.Dock = DockStyle.Fill
        pnlSearch.Controls.Add(mMainSearchPanel)
        AddHandler mMainSearchPanel.btnSearch.Click, AddressOf DefinereportToolStripMenuItem_Click
        AddHandler mMainSearchPanel.OnPanelResize, AddressOf OnPanelResize
        AddHandler pnlResult.OnOpen, AddressOf OnOpen
        AddHandler pnlResult.OnOpenMail, AddressOf OnOpenMail
        AddHandler pnlResult.OnColumnSort, AddressOf OnColumnSort
        pnlResult.DuplicateResultGrid.ResultGrid.ContextMenuStrip = CMSResult
    End Sub

    Private Sub pnlResult_LoadSearchSide(ByVal sender As Object, ByVal e As EventArgs) Handles pnlResult.Load
        InitSearchSide()
    End Sub

    ''' <summary>
    ''' Starts the instant search (BgInstantSearch) for the panel's choices; the caller has disabled
    ''' the Search button, which BgInstantSearch_RunWorkerCompleted enables again.
    ''' </summary>
    Friend Sub OnDefine(ByVal mp3 As Boolean, ByVal template As SearchEngine.SearchArgs)
        If BgInstantSearch.IsBusy Then Exit Sub
        template.mMP3Arg.Valid = mp3
        gSearchDB.SrchArg = template
        mMainSearchPanel.RefreshHistory()
        mInstantSearchCancel = False
        pnlResult.ClearResult()
        StatusProgress.Value = 0
        InstantSearchCancelButton.Enabled = True
        InstantSearchCancelButton.Visible = True
        BgInstantSearch.RunWorkerAsync()
    End Sub

    Private Sub BgInstantSearch_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BgInstantSearch.ProgressChanged
        StatusProgress.Value = Math.Max(0, Math.Min(100, e.ProgressPercentage))
    End Sub

    Private Sub SearchToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SearchToolStripMenuItem.Click
        DefinereportToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub NewSearchToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewSearchToolStripMenuItem.Click
        If BgInstantSearch.IsBusy Then Exit Sub
        gSearchDB.ClearResults()
        pnlResult.ClearResult()
        StatusProgress.Value = 0
        StatusMsg.Text = My.Resources.DialogMessage.LB_Ready
    End Sub

#Region "Sessions"

    ''' <summary>
    ''' Loads a saved session (from the menu, Load last session, or the command line when
    ''' fromStartup is True) and shows its groups and marks; Save then writes back to that file.
    ''' </summary>
    Friend Sub LoadSession(ByVal sPath As String, ByVal fromStartup As Boolean)
        If Not File.Exists(sPath) Then
            If Not fromStartup Then MsgBox(sPath, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        InitSearchSide()
        gSearchDB.LoadSessionFile(sPath)
        SavePath = sPath
        My.Settings.LastSession = sPath
        My.Settings.Save()
        pnlResult.ShowResult(gSearchDB, True)
        StatusMsg.Text = String.Format(My.Resources.DialogMessage.LB_InstantResult, gSearchDB.GetUIResultCount(SearchDB.ResultType.AnyDuplicates) - gSearchDB.GetDupeGroupCount())
    End Sub

    Private Sub LoadLastSessionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LoadLastSessionToolStripMenuItem.Click
        Try
            If My.Settings.LastSession <> "" Then LoadSession(My.Settings.LastSession, False)
        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "Error loading session.")
        End Try
    End Sub

#End Region

#Region "Marks and actions"

    ''' <summary>
    ''' Asks for a pattern (the drop-down offers SmartMarkerHistory), keeps it at the top of the
    ''' history and marks the files whose path fits it.
    ''' </summary>
    Friend Sub DoSmartMarker()
        pnlResult.EndEdit()
        If pnlResult.DuplicateResultGrid.ResultGrid.RowCount = 0 Then Exit Sub
        If My.Settings.SmartMarkerHistory Is Nothing Then My.Settings.SmartMarkerHistory = New Specialized.StringCollection
        Dim pattern As String = AskPattern(My.Settings.SmartMarkerHistory)
        If pattern = "" Then Exit Sub
        SearchPanel.Remember(My.Settings.SmartMarkerHistory, pattern)
        My.Settings.Save()
        StatusMsg.Text = My.Resources.DialogMessage.MF_WaitWhileMarking
        Me.Refresh()
        gSearchDB.MarkByPattern(pattern)
        pnlResult.RefreshResult(gSearchDB, False, Nothing, True)
        StatusMsg.Text = My.Resources.DialogMessage.MF_Done
    End Sub

    Private Function AskPattern(ByVal history As Specialized.StringCollection) As String
        Using dlg As New Form
            Dim l As New Label, box As New ComboBox, ok As New Button, cancel As New Button
            dlg.Text = SmartMarkerToolStripMenuItem.Text.Replace("&", "")
            dlg.FormBorderStyle = FormBorderStyle.FixedDialog
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.ClientSize = New Size(360, 90)
            l.SetBounds(10, 8, 340, 18)
            l.Text = "Mark the files whose path fits (e.g. *\backup\* or *.tmp):"
            box.SetBounds(10, 28, 340, 21)
            For Each s As String In history
                box.Items.Add(s)
            Next
            ok.SetBounds(194, 58, 75, 25)
            ok.Text = "OK"
            ok.DialogResult = DialogResult.OK
            cancel.SetBounds(275, 58, 75, 25)
            cancel.Text = My.Resources.DialogMessage.BT_Cancel
            cancel.DialogResult = DialogResult.Cancel
            dlg.Controls.AddRange(New Control() {l, box, ok, cancel})
            dlg.AcceptButton = ok
            dlg.ActiveControl = box
            dlg.CancelButton = cancel
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return ""
            Return box.Text.Trim
        End Using
    End Function

    ''' <summary>
    ''' Replaces each marked file by a hard link to the kept (unmarked) copy of its group, after
    ''' asking; groups with every file marked are left alone.
    ''' </summary>
    Friend Sub DoSaveSpace()
        pnlResult.EndEdit()
        Dim pairs As DataTable = gSearchDB.GetMarkedWithKept()
        If pairs.Rows.Count = 0 Then Exit Sub
        If MsgBox(String.Format("Replace {0} marked file(s) by hard links to the kept copy of their group?", pairs.Rows.Count), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim done As Integer = 0
        For Each row As DataRow In pairs.Rows
            Try
                If File.Exists(CStr(row("KeptPath"))) AndAlso File.Exists(CStr(row("MarkedPath"))) Then
                    NTFSFileHelper.HardLinkReplace(CStr(row("KeptPath")), CStr(row("MarkedPath")))
                    done += 1
                End If
            Catch ex As Exception
                ExpHelper.ErrorReport(ex, "Error saving space: " & CStr(row("MarkedPath")))
            End Try
        Next
        pnlResult.RefreshResult(gSearchDB, False, Nothing, True)
        StatusMsg.Text = My.Resources.DialogMessage.MF_Done & " (" & done & ")"
    End Sub

#End Region

End Class

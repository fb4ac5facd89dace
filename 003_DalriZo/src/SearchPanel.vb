''' <summary>
''' The search panel at the left of the main window: the folders and file types to look in (each
''' list remembered in PathListHistory / FileTypeHistory), the MP3 option and the Search button.
''' The arrow button folds the panel (OnPanelResize).
''' </summary>
Public Class SearchPanel
    Inherits UserControl

    Public Event OnPanelResize(ByVal expand As Boolean)

    Public WithEvents btnSearch As New Button
    Public DuplicateMp3Button As New CheckBox
    Public cboFolders As New ComboBox
    Public cboFileTypes As New ComboBox
    Private WithEvents btnBrowse As New Button
    Private WithEvents btnExpand As New Button
    Private mExpanded As Boolean = True
    Private mBody As New Panel

    Public Sub New()
        btnExpand.Dock = DockStyle.Top
        btnExpand.Height = 22
        btnExpand.Image = My.Resources.unexpand3
        btnExpand.FlatStyle = FlatStyle.Flat
        btnExpand.Text = "<<"
        btnExpand.TextImageRelation = TextImageRelation.ImageBeforeText
        mBody.Dock = DockStyle.Fill
        ' The width the controls below are laid out for; their anchors keep these margins.
        mBody.Width = 280
        Dim y As Integer = 8
        AddLabel("Folders to search (separate with ;)", y)
        cboFolders.SetBounds(8, y + 18, 200, 21)
        btnBrowse.SetBounds(212, y + 17, 60, 23)
        btnBrowse.Text = "Browse..."
        AddLabel("File types (e.g. *.jpg;*.doc, empty = all)", y + 50)
        cboFileTypes.SetBounds(8, y + 68, 264, 21)
        DuplicateMp3Button.SetBounds(8, y + 100, 264, 22)
        DuplicateMp3Button.Text = "Duplicate MP3 files only"
        btnSearch.SetBounds(8, y + 132, 100, 28)
        btnSearch.Text = "Search"
        cboFolders.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        btnBrowse.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cboFileTypes.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        mBody.Controls.AddRange(New Control() {cboFolders, btnBrowse, cboFileTypes, DuplicateMp3Button, btnSearch})
        Controls.Add(mBody)
        Controls.Add(btnExpand)
        RefreshHistory()
    End Sub

    Private Sub AddLabel(ByVal text As String, ByVal y As Integer)
        Dim l As New Label
        l.SetBounds(8, y, 264, 16)
        l.Text = text
        mBody.Controls.Add(l)
    End Sub

    ''' <summary>
    ''' Reloads both drop-down lists from the settings (after a search and after Clear history).
    ''' </summary>
    Public Sub RefreshHistory()
        FillFrom(cboFolders, My.Settings.PathListHistory)
        FillFrom(cboFileTypes, My.Settings.FileTypeHistory)
    End Sub

    Private Shared Sub FillFrom(ByVal box As ComboBox, ByVal history As Specialized.StringCollection)
        box.Items.Clear()
        If history Is Nothing Then Exit Sub
        For Each s As String In history
            box.Items.Add(s)
        Next
    End Sub

    ''' <summary>
    ''' The search the panel describes: its folders and file types (MP3 files only with the MP3
    ''' option). Non-empty entries go to the top of their history list.
    ''' </summary>
    Public Function GetSuggestedSearchTemplate() As SearchEngine.SearchArgs
        Dim args As New SearchEngine.SearchArgs
        args.mMP3Arg.Valid = DuplicateMp3Button.Checked
        args.Folders.AddRange(SplitList(cboFolders.Text))
        args.FileTypes.AddRange(SplitList(cboFileTypes.Text))
        If My.Settings.PathListHistory Is Nothing Then My.Settings.PathListHistory = New Specialized.StringCollection
        If My.Settings.FileTypeHistory Is Nothing Then My.Settings.FileTypeHistory = New Specialized.StringCollection
        Remember(My.Settings.PathListHistory, cboFolders.Text.Trim)
        Remember(My.Settings.FileTypeHistory, cboFileTypes.Text.Trim)
        My.Settings.Save()
        Return args
    End Function

    Friend Shared Sub Remember(ByVal history As Specialized.StringCollection, ByVal entry As String)
        If entry = "" Then Exit Sub
        history.Remove(entry)
        history.Insert(0, entry)
    End Sub

    Private Shared Function SplitList(ByVal text As String) As List(Of String)
        Dim items As New List(Of String)
        For Each s As String In text.Split(";"c)
            If s.Trim <> "" Then items.Add(s.Trim)
        Next
        Return items
    End Function

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Dim dlg As New FolderBrowserDialog
        If dlg.ShowDialog = DialogResult.OK Then
            cboFolders.Text = If(cboFolders.Text.Trim = "", "", cboFolders.Text.Trim.TrimEnd(";"c) & ";") & dlg.SelectedPath
        End If
    End Sub

    Private Sub btnExpand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExpand.Click
        mExpanded = Not mExpanded
        mBody.Visible = mExpanded
        btnExpand.Image = If(mExpanded, My.Resources.unexpand3, My.Resources.expand3)
        btnExpand.Text = If(mExpanded, "<<", ">>")
        RaiseEvent OnPanelResize(mExpanded)
    End Sub

End Class

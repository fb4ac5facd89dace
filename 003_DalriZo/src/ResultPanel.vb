Imports System.ComponentModel

''' <summary>
''' The grid of a search result: one row per file, the files of a group together and shaded
''' alike, a Marked check box per row. Double-clicking a row asks the main window to open it,
''' clicking a column header asks it to sort; ticking a mark writes it to the session database.
''' </summary>
Public Class ResultPanel
    Inherits UserControl

    Public Event OnOpen(ByVal Path As String, ByVal Filename As String)
    Public Event OnOpenMail(ByVal EntryID As String)
    Public Event OnColumnSort(ByVal ColumnName As String)

    Public DuplicateResultGrid As New DuplicateResultGrid
    Private mCaption As New Label
    Private mDB As SearchDB
    ''' <summary>
    ''' Set while the grid is filled, so the mark handler does not write back what was just read.
    ''' </summary>
    Private mLoading As Boolean

    Public Sub New()
        mCaption.Dock = DockStyle.Top
        mCaption.Height = 20
        mCaption.TextAlign = ContentAlignment.MiddleLeft
        DuplicateResultGrid.Dock = DockStyle.Fill
        Controls.Add(DuplicateResultGrid)
        Controls.Add(mCaption)
        Dim g As DataGridView = DuplicateResultGrid.ResultGrid
        AddHandler g.CellDoubleClick, AddressOf Grid_CellDoubleClick
        AddHandler g.ColumnHeaderMouseClick, AddressOf Grid_ColumnHeaderMouseClick
        AddHandler g.CurrentCellDirtyStateChanged, AddressOf Grid_CurrentCellDirtyStateChanged
        AddHandler g.CellContentClick, AddressOf Grid_CurrentCellDirtyStateChanged
        AddHandler g.CellValueChanged, AddressOf Grid_CellValueChanged
        AddHandler g.CellFormatting, AddressOf Grid_CellFormatting
    End Sub

    <DefaultValue("")> _
    Public Property CaptionText() As String
        Get
            Return mCaption.Text
        End Get
        Set(ByVal value As String)
            mCaption.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the grid from the session database. With reload False the first visible row and the
    ''' current row are kept.
    ''' </summary>
    Public Sub ShowResult(ByVal db As SearchDB, ByVal reload As Boolean)
        Dim g As DataGridView = DuplicateResultGrid.ResultGrid
        Dim firstRow As Integer = If(reload, 0, Math.Max(0, g.FirstDisplayedScrollingRowIndex))
        mDB = db
        mLoading = True
        Try
            Dim table As DataTable = db.GetResultTable()
            If table Is Nothing Then table = New DataTable
            For Each c As DataColumn In table.Columns
                c.ReadOnly = (c.ColumnName <> "Marked")
            Next
            g.DataSource = table
            For Each c As DataGridViewColumn In g.Columns
                c.SortMode = DataGridViewColumnSortMode.Programmatic
                c.ReadOnly = (c.DataPropertyName <> "Marked")
            Next
            If g.Columns.Contains("FileID") Then g.Columns("FileID").Visible = False
            If g.Columns.Contains("Hash") Then g.Columns("Hash").Visible = False
            Dim mail As Boolean = db.SrchArg IsNot Nothing AndAlso db.SrchArg.mEmailArg.Valid
            If g.Columns.Contains("EntryID") Then g.Columns("EntryID").Visible = mail
            If g.Columns.Contains("MailFolder") Then g.Columns("MailFolder").Visible = mail
            If g.Columns.Contains("Marked") Then g.Columns("Marked").DisplayIndex = 0
            g.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            If firstRow > 0 AndAlso firstRow < g.RowCount Then g.FirstDisplayedScrollingRowIndex = firstRow
        Finally
            mLoading = False
        End Try
        UpdateMarked()
    End Sub

    ''' <summary>
    ''' After marks or files changed in the database: reload the rows (reload also starts at the
    ''' top) and, with markedCount, the marked count in the caption.
    ''' </summary>
    Public Sub RefreshResult(ByVal db As SearchDB, ByVal reload As Boolean, ByVal filter As String, ByVal markedCount As Boolean)
        ShowResult(db, reload)
        If markedCount Then UpdateMarked()
    End Sub

    ''' <summary>
    ''' Shows the number of groups, files and marked files in the caption.
    ''' </summary>
    Public Sub UpdateMarked()
        If mDB Is Nothing Then Exit Sub
        CaptionText = String.Format("{0} groups, {1} files, {2} marked", mDB.GetDupeGroupCount, DuplicateResultGrid.ResultGrid.RowCount, mDB.GetNumberOfMarkedFile)
    End Sub

    ''' <summary>
    ''' Commits a mark being edited, so it reaches the database before a menu reads it.
    ''' </summary>
    Public Sub EndEdit()
        DuplicateResultGrid.ResultGrid.EndEdit()
    End Sub

    ''' <summary>
    ''' Empties the grid (New search).
    ''' </summary>
    Public Sub ClearResult()
        DuplicateResultGrid.ResultGrid.DataSource = Nothing
        CaptionText = ""
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 Then Exit Sub
        Dim row As DataGridViewRow = DuplicateResultGrid.ResultGrid.Rows(e.RowIndex)
        If mDB IsNot Nothing AndAlso mDB.SrchArg.mEmailArg.Valid Then
            RaiseEvent OnOpenMail(CStr(row.Cells("EntryID").Value))
        Else
            RaiseEvent OnOpen(CStr(row.Cells("FolderPath").Value), CStr(row.Cells("FileName").Value))
        End If
    End Sub

    Private Sub Grid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        RaiseEvent OnColumnSort(DuplicateResultGrid.ResultGrid.Columns(e.ColumnIndex).DataPropertyName)
    End Sub

    ''' <summary>
    ''' A tick is written at once, and once. Mono raises no dirty-state change for a check box, only
    ''' the content click, and there the cell does not report itself dirty. The edit is ended, not
    ''' only committed: an edit left open is committed again when the cell is left.
    ''' </summary>
    Private Sub Grid_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim g As DataGridView = DuplicateResultGrid.ResultGrid
        If TypeOf g.CurrentCell Is DataGridViewCheckBoxCell Then g.EndEdit()
    End Sub

    Private Sub Grid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If mLoading OrElse mDB Is Nothing OrElse e.RowIndex < 0 Then Exit Sub
        Dim g As DataGridView = DuplicateResultGrid.ResultGrid
        If g.Columns(e.ColumnIndex).DataPropertyName <> "Marked" Then Exit Sub
        Dim v As Object = g.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        gSearchDB.MarkSelected(Not IsDBNull(v) AndAlso CBool(v), New String() {CStr(g.Rows(e.RowIndex).Cells("FileID").Value)})
        UpdateMarked()
    End Sub

    ''' <summary>
    ''' Shades every other group, so the groups stand apart.
    ''' </summary>
    Private Sub Grid_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
        Dim g As DataGridView = DuplicateResultGrid.ResultGrid
        If e.RowIndex < 0 OrElse Not g.Columns.Contains("DupeGroupID") Then Exit Sub
        Dim id As Object = g.Rows(e.RowIndex).Cells("DupeGroupID").Value
        If Not IsDBNull(id) AndAlso id IsNot Nothing AndAlso CLng(id) Mod 2 = 0 Then e.CellStyle.BackColor = Color.AliceBlue
    End Sub

End Class

''' <summary>
''' Holds the result DataGridView (ResultGrid): whole-row selection of several rows, no user
''' row edits except the mark.
''' </summary>
Public Class DuplicateResultGrid
    Inherits UserControl

    Public ResultGrid As New DataGridView

    Public Sub New()
        ResultGrid.Dock = DockStyle.Fill
        ResultGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ResultGrid.MultiSelect = True
        ResultGrid.AllowUserToAddRows = False
        ResultGrid.AllowUserToDeleteRows = False
        ResultGrid.RowHeadersVisible = False
        ResultGrid.BackgroundColor = SystemColors.Window
        Controls.Add(ResultGrid)
    End Sub

End Class

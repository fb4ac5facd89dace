''' <summary>
''' Statistics: the figures of the index and of the current search results.
''' </summary>
Public Class DlgStat

    Private Sub DlgStat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim db As SearchDB = MainLib.gSearchDB
        ' With no search database, the list stays empty but the dialog still opens.
        If db Is Nothing Then Return
        AddFigure("Indexed folders", db.GetTotalFoldersNum())
        AddFigure("Indexed files", db.GetTotalFilesNum())
        AddFigure("Files with a content hash", db.ComputedTotalFilesNum())
        AddFigure("Indexing finished", IIf(db.indexerCompeleted, "Yes", "No"))
        AddFigure("Files in the results", db.GetUIResultCount(SearchDB.ResultType.AnyDuplicates))
        AddFigure("Duplicate groups", db.GetDupeGroupCount())
        AddFigure("Marked files", db.GetNumberOfMarkedFile())
    End Sub

    ''' <summary>
    ''' Each figure becomes one list row, with the name in the first column and value.ToString in a
    ''' subitem; value must not be Nothing.
    ''' </summary>
    Private Sub AddFigure(ByVal name As String, ByVal value As Object)
        lvStat.Items.Add(name).SubItems.Add(value.ToString)
    End Sub
End Class

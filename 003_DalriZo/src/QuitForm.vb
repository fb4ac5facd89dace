''' <summary>
''' Asked at exit when the search results are not saved: Yes saves them first, No quits without
''' saving.
''' </summary>
Public Class QuitForm
End Class

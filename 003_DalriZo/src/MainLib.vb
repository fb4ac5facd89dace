''' <summary>
''' Program-wide objects.
''' </summary>
Public Module MainLib

    ''' <summary>
    ''' The search session database: the last search's groups and marks (Files, Folders,
    ''' DupeGroups), read by the result grid, the mark and action menus and the dialogs.
    ''' </summary>
    Public gSearchDB As SearchDB

End Module

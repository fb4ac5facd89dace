''' <summary>
''' Names shared by the search side and the indexer: the indexer's four status flags, where a
''' result comes from, and the arguments of the last search (SearchArgs).
''' </summary>
Public Class SearchEngine

    ''' <summary>
    ''' The four flags of the IndexerStatus row, in the order IndexerEngine runs its phases.
    ''' </summary>
    Enum enumIndexerStatusType
        ScanFoldersStatus = 0
        ScanFilesStatus = 1
        ComputeHashStatus = 2
        ComputeNTFSStatus = 3
    End Enum

    ''' <summary>
    ''' Stored in Files.SourceType and Folders.SourceType. Only FileSystem rows are written by the
    ''' instant search; Outlook rows would carry Mail.
    ''' </summary>
    Enum enumSourceType
        FileSystem = 0
        Mail = 1
    End Enum

    ''' <summary>
    ''' An option that is either in use or not (e-mail search, MP3 search).
    ''' </summary>
    Public Class OptionArg
        Public Valid As Boolean
    End Class

    ''' <summary>
    ''' The arguments of the last search. The instant search compares file contents (the MD5
    ''' hash), so SameFileContent starts True; the other criteria are off.
    ''' </summary>
    Public Class SearchArgs
        Public mEmailArg As New OptionArg
        Public mMP3Arg As New OptionArg
        Public SameFileContent As Boolean = True
        Public SameModDate As Boolean
        Public SameFileExt As Boolean
        Public SameFileName As Boolean
        Public SameFileSize As Boolean
        Public UniqueFiles As Boolean
        ''' <summary>
        ''' Folders to search in (a file counts when its folder is one of these or lies below
        ''' one). Empty means every indexed folder.
        ''' </summary>
        Public Folders As New List(Of String)
        ''' <summary>
        ''' File name patterns such as "*.jpg" (VB Like, case-insensitive). Empty means all files.
        ''' </summary>
        Public FileTypes As New List(Of String)
    End Class

End Class

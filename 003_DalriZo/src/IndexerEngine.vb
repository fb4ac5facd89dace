Imports System.IO
Imports System.Threading
Imports System.ComponentModel
''' <summary>
''' Runs the background indexing pass and keeps the index current afterwards. OnStart builds the
''' exclusion lists, puts a FileSystemWatcher on every fixed drive and then runs StartIndexerScan on
''' the caller's BackgroundWorker. The watcher handlers and the scan phases share mIndexerDB and
''' both exclusion lists. Each handler passes a path through the same checks (excluded folder,
''' hidden, excluded extension, "~$" companion file, recycle bin) before it touches the database.
''' </summary>
Public Class IndexerEngine
    Private mIndexerDB As New IndexerDB(False)
    ''' <summary>
    ''' Folder paths that IndexerPathContain matches as case-insensitive substrings. Each
    ''' InitIndexerExcludeFolders call adds only the entries it does not hold yet.
    ''' </summary>
    Private mIndexerExclFolders As New Specialized.StringCollection
    ''' <summary>
    ''' Extensions held without the leading dot. IndexerFileTypeContain compares them exactly
    ''' (trimmed, case-insensitive) with the output of GetFileType, which also strips the dot.
    ''' </summary>
    Private mIndexerExclFileType As New Specialized.StringCollection
    ''' <summary>
    ''' Set to True by StartIndexerScan once the last phase call returns. Nothing in this class sets
    ''' it back to False.
    ''' </summary>
    Public mIndexerComplete As Boolean = False
    ''' <summary>
    ''' Starts as stPausing. OnStart switches it to stRunning and OnStop switches it back to
    ''' stPausing.
    ''' </summary>
    Public mIndexerStatus As enumIndexerStatus = enumIndexerStatus.stPausing
    Private IndexerExclFolders As String()
    ''' <summary>
    ''' The watchers made by the first OnStart and the worker of the running scan, which OnStop
    ''' cancels.
    ''' </summary>
    Private mWatchers As FileSystemWatcher()
    Private mWorker As BackgroundWorker
    Enum enumIndexerStatus
        stStop = 0
        stContinue = 1
        stStart = 2
        stRunning = 3
        stPausing = 4
        stCompleted = 5
    End Enum
    Enum enumIndexerStatusType
        ScanFoldersStatus = 0
        ScanFilesStatus = 1
        ComputeHashStatus = 2
        ComputeNTFSStatus = 3
    End Enum

    ''' <summary>
    ''' Collects the Windows folder and the Program Files folders to skip. For "C:\Program Files
    ''' (x86)", cutting after the last "s" gives "C:\Program Files", so both program folders are
    ''' excluded. For "C:\Program Files" the cut leaves the path unchanged and the entry is added
    ''' once. Folders that are empty here (Mono has no Windows or Program Files folder) are left
    ''' out, since an empty entry would match every path. Adding is the last step, so an exception
    ''' leaves the list unchanged and is only logged.
    ''' </summary>
    Public Sub InitIndexerExcludeFolders()
        Try
            Dim ProgramFilesFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            Dim WinSysPath As String
            Dim ProgramFilesFolder2 As String
            If ProgramFilesFolder.Contains("86") Then
                ProgramFilesFolder2 = ProgramFilesFolder.Substring(0, ProgramFilesFolder.LastIndexOf("s") + 1)
            Else
                ProgramFilesFolder2 = ProgramFilesFolder.Substring(0, ProgramFilesFolder.LastIndexOf("s") + 1)
            End If
            ' The windir environment variable holds the Windows folder, for example "C:\Windows".
            WinSysPath = System.Environment.GetEnvironmentVariable("windir")
            Dim dirArr As String() = New String() {WinSysPath, ProgramFilesFolder, ProgramFilesFolder2}
            If dirArr IsNot Nothing Then
                ' Only missing entries are added: a later call (each scan makes one) leaves the
                ' list that watcher events are reading unchanged.
                For Each s As String In Array.FindAll(dirArr, Function(d) Not String.IsNullOrEmpty(d))
                    If Not mIndexerExclFolders.Contains(s) Then mIndexerExclFolders.Add(s)
                Next
            End If
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the extension exclusion list. The entries carry no dot so they line up with
    ''' GetFileType, which returns "txt" for "a.txt".
    ''' </summary>
    Public Sub InitIndexerExcludeFileType()
        Try
            Dim ExclFilesArr As String() = New String() {"log", "txt", "dll", "nls", "bat", "dtd", "xml", "html", "ini", "dat", "bak", "mui", "ico", "bpc", "conf", "db", "pf", "xss", "xsc", "user", "xsd", "log1", "lnk", "db-journal", "tmp", "vb", "cs", "c++", "c", "resx", "vbproj", "gtmp", "resources", "config", "pdb", "htm", "chm", "cache", "manifest", "application", "cab", "sqlce"}
            If ExclFilesArr IsNot Nothing Then
                For Each s As String In ExclFilesArr
                    If Not mIndexerExclFileType.Contains(s) Then mIndexerExclFileType.Add(s)
                Next
            End If

        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Entry point on the worker thread. It sets stRunning, builds both exclusion lists and starts
    ''' the watchers, then runs the whole scan on this same thread. Watcher events can therefore
    ''' arrive on other threads while the scan is still writing through the same IndexerDB. Declared
    ''' without a type, it returns Object, which stays Nothing; any exception is logged.
    ''' </summary>
    Public Function OnStart(ByVal worker As BackgroundWorker)
        Try
            mIndexerStatus = enumIndexerStatus.stRunning
            mWorker = worker
            InitIndexerExcludeFolders()
            InitIndexerExcludeFileType()
            Dim driveNum As Integer = 0

            ' Counts the fixed drives other than the system drive. GetSystemDrivePath returns text
            ' such as "C:", and a drive whose name "C:\" without its separator equals that text is
            ' left out of the count.
            For Each d As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives
                If d.DriveType = IO.DriveType.Fixed = True And d.Name.TrimEnd(Path.DirectorySeparatorChar).Equals(GetSystemDrivePath, StringComparison.OrdinalIgnoreCase) = False Then
                    driveNum = (driveNum + 1)
                End If
            Next
            ' A VB array bound is the upper index, so this allocates driveNum + 1 slots. That is
            ' one per non-system fixed drive plus one, which equals the number of all fixed drives
            ' when the system drive is fixed, as the loop below watches every fixed drive. For
            ' example, fixed drives C: and D: give driveNum 1 and slots 0 and 1. The watchers are
            ' made once; a later start (resume) keeps the first set.
            Dim watchers(driveNum) As FileSystemWatcher
            Dim drvIndex As Integer = 0
            For Each d As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives

                If d.DriveType = IO.DriveType.Fixed = True And mWatchers Is Nothing Then
                    watchers(drvIndex) = New FileSystemWatcher()

                    watchers(drvIndex).Path = d.Name
                    watchers(drvIndex).IncludeSubdirectories = True
                    ' FileName reports files being created, deleted and renamed; LastWrite
                    ' reports content writes. Folder-name changes fall outside the filter.
                    watchers(drvIndex).NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite
                    ' Add event handlers.
                    AddHandler watchers(drvIndex).Changed, AddressOf OnChangedEvent
                    AddHandler watchers(drvIndex).Created, AddressOf OnCreatedEvent
                    AddHandler watchers(drvIndex).Deleted, AddressOf OnDeletedEvent
                    AddHandler watchers(drvIndex).Renamed, AddressOf OnRenamedEvent
                    ' Begin watching. A drive that cannot be watched (under Mono a watcher on "/"
                    ' fails on /proc) is logged and the scan still runs.
                    Try
                        watchers(drvIndex).EnableRaisingEvents = True
                    Catch ex As Exception
                        IndexerAppLogHelper.LogText(ex.ToString)
                    End Try
                    drvIndex = (drvIndex + 1)
                End If
            Next
            If mWatchers Is Nothing Then mWatchers = watchers
            ' The scan runs synchronously here, so OnStart returns only after every phase has
            ' returned. A cancelled scan leaves the indexer pausing, ready to be resumed.
            StartIndexerScan(worker)
            mIndexerStatus = If(mIndexerComplete, enumIndexerStatus.stCompleted, enumIndexerStatus.stPausing)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Refreshes the row of a file that is already indexed when the watcher reports a change. A
    ''' path not yet in the index is left alone here. Watcher events arrive on thread-pool threads,
    ''' so this handler can run alongside the scan and the other handlers.
    ''' </summary>
    Private Sub OnChangedEvent(ByVal [source] As Object, ByVal e As FileSystemEventArgs)
        Try
            ' Gives the parent folder, for example "c:\data\a.txt" becomes "c:\data". It is both
            ' the input to the exclusion test and the folder row added below when missing.
            Dim sFileFolder As String = GetFileFolder(e.FullPath)
            If Me.IndexerPathContain(mIndexerExclFolders, sFileFolder) = True Then
                Exit Sub
            End If
            Dim fAttr As New FileInfo(e.FullPath)
            If (fAttr.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden Then
                Exit Sub
            End If
            ' Polls every 500 ms while the file's attribute value is exactly Offline. If the file
            ' disappears meanwhile, GetAttributes throws FileNotFoundException, which the empty
            ' catch below swallows.
            Do While File.GetAttributes(e.FullPath) = FileAttributes.Offline
                System.Threading.Thread.Sleep(500)
            Loop
            Dim sFileType As String = GetFileType(GetFileName(e.FullPath))
            If IndexerFileTypeContain(mIndexerExclFileType, sFileType) = True Then
                Exit Sub
            End If
            If IsOfficeTempFile(e.FullPath) = True Then
                Exit Sub
            End If
            If IsRecycleFile(e.FullPath) = True Then
                Exit Sub
            End If
            ' Folder rows keep the path's case, the same form IndexerDirSearch writes; the
            ' existence test ignores case.
            If mIndexerDB.IsIndexerFolderExist(sFileFolder) = False Then
                mIndexerDB.AddIndexerFolderDirect(sFileFolder)
            End If
            If mIndexerDB.IsIndexerFileExist(e.FullPath) = True Then
                ' Waits half a second before the file is opened for hashing.
                Thread.Sleep(500)
                Dim sFileHash As String = mIndexerDB.ComputeHash(e.FullPath)
                Dim fInfo As New FileInfo(e.FullPath)
                Dim nIndexHigh, nIndexLow As Long
                Dim nNumOfLinks As Integer
                Dim nDriveSN As Integer
                NTFSFileHelper.GetIndexerFileUniqueIndex(e.FullPath, nIndexHigh, nIndexLow, nNumOfLinks, nDriveSN)
                ' Packs two values into one Long: nIndexHigh in the high 32 bits plus
                ' nIndexLow. For example, high part 1 and low part 5 give 4294967296 + 5 =
                ' 4294967301. The same packing is used in every handler and in
                ' ComputeIndexerNTFSIndexes.
                Dim iNTFSIndex As Long = (nIndexHigh << 32) + nIndexLow
                mIndexerDB.UpdateIndexerFileHashByPath(e.FullPath, fInfo.Length, fInfo.LastWriteTime, sFileHash, nNumOfLinks, nDriveSN, iNTFSIndex, 0, 0)
            End If


        Catch ex As UnauthorizedAccessException
        Catch ex As FileNotFoundException
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            ' Access-denied, missing-file and missing-folder errors are dropped silently by the
            ' empty catches above. Only other exceptions reach the log.
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Handles a new file with the same filters as OnChangedEvent. If the path is already indexed,
    ''' for example because the scan reached it first, its row is refreshed. Otherwise a full row is
    ''' added with size, last write time, hash and NTFS values computed on the spot.
    ''' </summary>
    Private Sub OnCreatedEvent(ByVal [source] As Object, ByVal e As FileSystemEventArgs)
        Try
            Dim sFileFolder As String = GetFileFolder(e.FullPath)
            If Me.IndexerPathContain(mIndexerExclFolders, sFileFolder) = True Then
                Exit Sub
            End If
            Dim fAttr As New FileInfo(e.FullPath)
            If (fAttr.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden Then
                Exit Sub
            End If
            Do While File.GetAttributes(e.FullPath) = FileAttributes.Offline
                System.Threading.Thread.Sleep(500)
            Loop
            Dim sFileType As String = GetFileType(GetFileName(e.FullPath))
            If IndexerFileTypeContain(mIndexerExclFileType, sFileType) = True Then
                Exit Sub
            End If
            If IsOfficeTempFile(e.FullPath) = True Then
                Exit Sub
            End If
            If IsRecycleFile(e.FullPath) = True Then
                Exit Sub
            End If
            If mIndexerDB.IsIndexerFolderExist(sFileFolder) = False Then
                mIndexerDB.AddIndexerFolderDirect(sFileFolder)
            End If
            If mIndexerDB.IsIndexerFileExist(e.FullPath) = True Then
                Thread.Sleep(500)
                Dim sFileHash As String = mIndexerDB.ComputeHash(e.FullPath)
                Dim fInfo As New FileInfo(e.FullPath)
                Dim nIndexHigh, nIndexLow As Long
                Dim nNumOfLinks As Integer
                Dim nDriveSN As Integer
                NTFSFileHelper.GetIndexerFileUniqueIndex(e.FullPath, nIndexHigh, nIndexLow, nNumOfLinks, nDriveSN)
                Dim iNTFSIndex As Long = (nIndexHigh << 32) + nIndexLow

                mIndexerDB.UpdateIndexerFileHashByPath(e.FullPath, fInfo.Length, fInfo.LastWriteTime, sFileHash, nNumOfLinks, nDriveSN, iNTFSIndex, 0, 0)
            Else
                Dim sFileHash As String = mIndexerDB.ComputeHash(e.FullPath)
                Dim fInfo As New FileInfo(e.FullPath)
                Dim iFolderId As Long
                Dim nIndexHigh, nIndexLow As Long
                Dim nNumOfLinks As Integer
                Dim nDriveSN As Integer
                NTFSFileHelper.GetIndexerFileUniqueIndex(e.FullPath, nIndexHigh, nIndexLow, nNumOfLinks, nDriveSN)
                Dim iNTFSIndex As Long = (nIndexHigh << 32) + nIndexLow
                mIndexerDB.AddIndexerFileHashDirect(e.FullPath, fInfo.Length, fInfo.LastWriteTime, sFileHash, nNumOfLinks, nDriveSN, iNTFSIndex, nIndexHigh, nIndexLow)
            End If

        Catch ex As UnauthorizedAccessException
        Catch ex As FileNotFoundException
            ' A file that is gone before it can be read is written to the console, not to the
            ' application log.
            Console.WriteLine(ex.ToString)
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the row of a deleted file. The file no longer exists, so there is no attribute wait
    ''' and no hashing. The filters still run on the path text, so excluded, "~$" and recycle-bin
    ''' paths never reach the delete.
    ''' </summary>
    Private Sub OnDeletedEvent(ByVal [source] As Object, ByVal e As FileSystemEventArgs)
        Try
            Dim sFileFolder As String = GetFileFolder(e.FullPath)
            If Me.IndexerPathContain(mIndexerExclFolders, sFileFolder) = True Then
                Exit Sub
            End If
            Dim fAttr As New FileInfo(e.FullPath)
            ' Only a file that is really gone goes on to the delete. A file at that path again
            ' (replaced by a hard link, as Save space does) keeps its row: Mono raises the
            ' watcher's events in no fixed order, so its Created event may have come first.
            If fAttr.Exists Then
                Exit Sub
            End If
            Dim sFileType As String = GetFileType(GetFileName(e.FullPath))
            If IndexerFileTypeContain(mIndexerExclFileType, sFileType) = True Then
                Exit Sub
            End If
            If IsOfficeTempFile(e.FullPath) = True Then
                Exit Sub
            End If
            If IsRecycleFile(e.FullPath) = True Then
                Exit Sub
            End If

            ' The row is found by the full path exactly as the watcher reports it.
            mIndexerDB.DeleteIndexerFile(e.FullPath)

        Catch ex As Security.SecurityException
        Catch ex As UnauthorizedAccessException
        Catch ex As FileNotFoundException
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Covers three cases. If the new path is already indexed, its row is refreshed. If only the
    ''' old path is indexed, UpdateIndexerFileHashRenamed moves that row from OldFullPath to
    ''' FullPath with fresh hash and NTFS values. If neither is indexed, the file is added as new.
    ''' All filters are tested on the new path only.
    ''' </summary>
    Private Sub OnRenamedEvent(ByVal [source] As Object, ByVal e As RenamedEventArgs)
        Try
            Dim sFileFolder As String = GetFileFolder(e.FullPath)
            If Me.IndexerPathContain(mIndexerExclFolders, sFileFolder) = True Then
                Exit Sub
            End If
            Dim fAttr As New FileInfo(e.FullPath)
            ' A file renamed out of the index (hidden, excluded type, recycle bin) loses its old row.
            If (fAttr.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden Then
                mIndexerDB.DeleteIndexerFile(e.OldFullPath)
                Exit Sub
            End If
            Do While File.GetAttributes(e.FullPath) = FileAttributes.Offline
                System.Threading.Thread.Sleep(500)
            Loop
            Dim sFileType As String = GetFileType(GetFileName(e.FullPath))
            If IndexerFileTypeContain(mIndexerExclFileType, sFileType) = True Then
                mIndexerDB.DeleteIndexerFile(e.OldFullPath)
                Exit Sub
            End If
            If IsOfficeTempFile(e.FullPath) = True Then
                Exit Sub
            End If
            If IsRecycleFile(e.FullPath) = True Then
                mIndexerDB.DeleteIndexerFile(e.OldFullPath)
                Exit Sub
            End If
            If mIndexerDB.IsIndexerFileExist(e.FullPath) = True Then

                Thread.Sleep(500)
                Dim sFileHash As String = mIndexerDB.ComputeHash(e.FullPath)
                Dim fInfo As New FileInfo(e.FullPath)
                Dim nIndexHigh, nIndexLow As Long
                Dim nNumOfLinks As Integer
                Dim nDriveSN As Integer
                NTFSFileHelper.GetIndexerFileUniqueIndex(e.FullPath, nIndexHigh, nIndexLow, nNumOfLinks, nDriveSN)
                Dim iNTFSIndex As Long = (nIndexHigh << 32) + nIndexLow
                mIndexerDB.UpdateIndexerFileHashByPath(e.FullPath, fInfo.Length, fInfo.LastWriteTime, sFileHash, nNumOfLinks, nDriveSN, iNTFSIndex, nIndexHigh, nIndexLow)
            Else
                If mIndexerDB.IsIndexerFileExist(e.OldFullPath) = True Then
                    ' Waits 50 ms before hashing the renamed file.
                    Thread.Sleep(50)
                    Dim sFileHash As String = mIndexerDB.ComputeHash(e.FullPath)
                    Dim fInfo As New FileInfo(e.FullPath)
                    Dim nIndexHigh, nIndexLow As Long
                    Dim nNumOfLinks As Integer
                    Dim nDriveSN As Integer
                    NTFSFileHelper.GetIndexerFileUniqueIndex(e.FullPath, nIndexHigh, nIndexLow, nNumOfLinks, nDriveSN)
                    Dim iNTFSIndex As Long = (nIndexHigh << 32) + nIndexLow
                    mIndexerDB.UpdateIndexerFileHashRenamed(e.OldFullPath, e.FullPath, fInfo.Length, fInfo.LastWriteTime, sFileHash, nNumOfLinks, nDriveSN, iNTFSIndex, nIndexHigh, nIndexLow)
                Else
                    Dim sFileHash As String = mIndexerDB.ComputeHash(e.FullPath)
                    Dim fInfo As New FileInfo(e.FullPath)
                    Dim nIndexHigh, nIndexLow As Long
                    Dim nNumOfLinks As Integer
                    Dim nDriveSN As Integer
                    NTFSFileHelper.GetIndexerFileUniqueIndex(e.FullPath, nIndexHigh, nIndexLow, nNumOfLinks, nDriveSN)
                    Dim iNTFSIndex As Long = (nIndexHigh << 32) + nIndexLow
                    mIndexerDB.AddIndexerFileHashDirect(e.FullPath, fInfo.Length, fInfo.LastWriteTime, sFileHash, nNumOfLinks, nDriveSN, iNTFSIndex, nIndexHigh, nIndexLow)
                End If
            End If
        Catch ex As UnauthorizedAccessException
        Catch ex As FileNotFoundException
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Pauses: sets mIndexerStatus and asks the running scan's worker to cancel, which every phase
    ''' polls. The watchers stay enabled.
    ''' </summary>
    Public Sub OnStop()
        mIndexerStatus = enumIndexerStatus.stPausing
        If mWorker IsNot Nothing AndAlso mWorker.IsBusy Then mWorker.CancelAsync()
    End Sub
    ''' <summary>
    ''' Runs four phases in order: folders, files, NTFS ids, then hashes. Each phase runs only while
    ''' its stored progress flag is False, so a restart resumes at the first phase not yet marked
    ''' done. The two scan phases rebuild their tables from empty; the two compute phases work in
    ''' batches over rows already present. Returns 0 on access-denied, missing-file or
    ''' missing-folder errors and Nothing otherwise.
    ''' </summary>
    Public Function StartIndexerScan(ByVal worker As BackgroundWorker)
        Try
            Dim sSql, sSqlAlter As String
            sSql = ""
            sSqlAlter = ""
            InitIndexerExcludeFolders()
            ' Before a fresh folder scan the table is emptied and FolderID rebuilt. The primary
            ' key is dropped first because a column covered by a constraint cannot be dropped. The
            ' column is then re-added as IDENTITY(1,1), so new folder IDs start again at 1, and
            ' the key is restored.
            If mIndexerDB.GetIndexerProgress(SearchEngine.enumIndexerStatusType.ScanFoldersStatus) = False And worker.CancellationPending = False Then
                sSql = "delete from indexerfolders"
                mIndexerDB.ExecuteQuery(sSql)
                mIndexerDB.FilesDS.Tables("IndexerFolders").Clear()
                sSqlAlter = "alter table indexerfolders drop constraint PK__IndexerFolders"
                mIndexerDB.ExecuteQuery(sSqlAlter)
                sSqlAlter = "Alter table indexerfolders Drop Column  FolderID"
                mIndexerDB.ExecuteQuery(sSqlAlter)
                sSqlAlter = "Alter table indexerfolders Add FolderID bigint IDENTITY(1,1)"
                mIndexerDB.ExecuteQuery(sSqlAlter)
                sSqlAlter = "alter table indexerfolders add constraint PK__IndexerFolders primary key(FolderID)"
                mIndexerDB.ExecuteQuery(sSqlAlter)
                ScanIndexerFolders(worker)
            End If
            ' The same reset is applied to indexerfiles and FileID before a fresh file scan.
            If mIndexerDB.GetIndexerProgress(SearchEngine.enumIndexerStatusType.ScanFilesStatus) = False And worker.CancellationPending = False Then
                sSql = "delete from indexerfiles"
                mIndexerDB.ExecuteQuery(sSql)
                mIndexerDB.FilesDS.Tables("IndexerFiles").Clear()
                sSqlAlter = "alter table indexerfiles drop constraint PK__IndexerFiles"
                mIndexerDB.ExecuteQuery(sSqlAlter)
                sSqlAlter = "Alter table indexerfiles Drop Column  fileid"
                mIndexerDB.ExecuteQuery(sSqlAlter)
                sSqlAlter = "Alter table indexerfiles Add FileID bigint IDENTITY(1,1)"
                mIndexerDB.ExecuteQuery(sSqlAlter)
                sSqlAlter = "alter table indexerfiles add constraint PK__IndexerFiles primary key(FileID)"
                mIndexerDB.ExecuteQuery(sSqlAlter)
                ScanIndexerFiles(worker)
            End If
            ' NTFS ids are computed before hashes. Both phases read the file rows written by
            ' ScanIndexerFiles.
            If mIndexerDB.GetIndexerProgress(SearchEngine.enumIndexerStatusType.ComputeNTFSStatus) = False And worker.CancellationPending = False Then
                ComputeIndexerNTFSIndexes(worker)
            End If
            If mIndexerDB.GetIndexerProgress(SearchEngine.enumIndexerStatusType.ComputeHashStatus) = False And worker.CancellationPending = False Then
                ComputeIndexerFilesHashes(worker)
            End If
            ' Set only after all four phase calls have returned and the scan was not cancelled.
            mIndexerComplete = (worker.CancellationPending = False)
        Catch ex As UnauthorizedAccessException
            Return 0
        Catch ex As FileNotFoundException
            Return 0
        Catch ex As DirectoryNotFoundException
            Return 0
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)

        End Try
    End Function
    ''' <summary>
    ''' Phase one records every folder on every fixed drive that is neither excluded nor hidden. The
    ''' progress flag is set only after the full walk. A cancelled walk leaves the flag False, so
    ''' the next StartIndexerScan empties the table and starts over.
    ''' </summary>
    Public Sub ScanIndexerFolders(ByVal worker As BackgroundWorker)
        Try
            ' Reports a fixed value of 10 with a resource message; the number does not track this
            ' phase's progress.
            worker.ReportProgress(10, My.Resources.DialogMessage.LB_ScanIndexerFolders)
            For Each d As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives
                If d.DriveType = IO.DriveType.Fixed Then
                    ' Drive roots are passed as named, such as "C:\". IsHiddenFolder never treats a
                    ' root as hidden, so every root is recorded.
                    Me.IndexerDirSearch(d.Name.Trim(), worker)
                    If worker.CancellationPending = True Then
                        Return
                    End If
                End If
            Next
            mIndexerDB.UpdateIndexerFolders()
            mIndexerDB.UpdateIndexerProgress(SearchEngine.enumIndexerStatusType.ScanFoldersStatus, True)
        Catch ex As UnauthorizedAccessException
        Catch ex As FileNotFoundException
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Depth-first recursion that records dir and then each subfolder. The exclusion test is a
    ''' substring match, so a folder under "c:\windows" is dropped with its whole subtree without
    ''' being listed. A hidden folder, a symbolic link and the root of another drive also drop
    ''' their subtree. If GetDirectories throws access-denied, dir has already been added but none
    ''' of its subfolders are visited.
    ''' </summary>
    Public Sub IndexerDirSearch(ByVal dir As String, ByVal worker As BackgroundWorker)
        Static driveRoots As String() = Array.ConvertAll(DriveInfo.GetDrives(), Function(v) v.Name)
        Try
            If IndexerPathContain(mIndexerExclFolders, dir) = True Then
                Exit Sub
            End If
            Dim adirInfo As New DirectoryInfo(dir)
            If Me.IsHiddenFolder(adirInfo) = True OrElse (adirInfo.Attributes And FileAttributes.ReparsePoint) = FileAttributes.ReparsePoint Then
                Exit Sub
            End If
            ' Each folder is added with 0 as its first argument and its path in its own case (the
            ' file system may be case-sensitive), the form the watcher handlers also look up.
            mIndexerDB.AddIndexerFolder(0, dir.ToString)
            For Each d As String In Directory.GetDirectories(dir)
                If Array.IndexOf(driveRoots, d) < 0 Then Me.IndexerDirSearch(d.Trim(), worker)
                ' Once cancellation is pending, each recursion level returns after its current
                ' child, so the whole call stack unwinds.
                If worker.CancellationPending = True Then
                    Return
                End If
            Next
        Catch ex As UnauthorizedAccessException
        Catch ex As FileNotFoundException
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Phase two lists the files directly inside each recorded folder and adds one row per
    ''' non-hidden file with name, folder ID, size and last write time. Hashes and NTFS ids are
    ''' filled in by the later phases. A failure at folder level, such as GetFiles being refused,
    ''' skips that folder; a failure at file level skips only that file.
    ''' </summary>
    Public Sub ScanIndexerFiles(ByVal worker As BackgroundWorker)
        Try
            worker.ReportProgress(10, My.Resources.DialogMessage.LB_ScanIndexerFiles)
            Dim pFoldersTable As DataTable = mIndexerDB.GetIndexerFolders()

            Dim lFolderID As Long = 0
            For i As Integer = 0 To pFoldersTable.Rows.Count - 1
                Dim row As DataRow = pFoldersTable.Rows(i)
                Dim sFullPath As String = CType(row("FolderPath"), String)
                ' folderID is the IDENTITY value given during the folder scan, which links each
                ' file row to its folder row.
                lFolderID = CType(row("folderID"), Long)
                Try
                    For Each f As String In Directory.GetFiles(sFullPath.ToString)
                        Try
                            Dim fInfo As New FileInfo(f)
                            If (fInfo.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden Then
                                Continue For
                            End If
                            ' The name is stored trimmed, in its own case. Later phases rebuild
                            ' the full path as the folder path, the separator and this name.
                            mIndexerDB.AddIndexerFile(fInfo.Name.Trim, lFolderID, fInfo.Length, fInfo.LastWriteTime)
                            If worker.CancellationPending = True Then
                                ' Cancelling here returns before UpdateIndexerFiles and before the
                                ' progress flag is set, so the next start empties indexerfiles and
                                ' scans again.
                                Return
                            End If
                        Catch ex As UnauthorizedAccessException
                        Catch ex As FileNotFoundException
                        Catch ex As DirectoryNotFoundException
                        Catch ex As Exception
                            IndexerAppLogHelper.LogText(ex.ToString)
                        End Try

                    Next
                Catch ex As UnauthorizedAccessException
                Catch ex As FileNotFoundException
                Catch ex As DirectoryNotFoundException
                Catch ex As Exception
                    IndexerAppLogHelper.LogText(ex.ToString)
                End Try
            Next
            mIndexerDB.UpdateIndexerFiles()
            mIndexerDB.UpdateIndexerProgress(SearchEngine.enumIndexerStatusType.ScanFilesStatus, True)

        Catch ex As UnauthorizedAccessException
        Catch ex As FileNotFoundException
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Phase three reads file rows in batches from GetThousandIndexerFiles, gets NTFS ids for each
    ''' and writes them row by row, then calls UpdateIndexerNTFSIndexes and pauses 10 seconds per
    ''' batch. The loop ends only when a batch comes back empty, so rows written in one pass must
    ''' stop being returned by that query. The count starts at ComputedNTFSFilesNum, so the
    ''' progress figure carries on across restarts.
    ''' </summary>
    Public Sub ComputeIndexerNTFSIndexes(ByVal worker As BackgroundWorker)
        Try
            Dim lTotalFiles As Long = mIndexerDB.GetTotalFilesNum()
            Dim lComputedFiles As Long = mIndexerDB.ComputedNTFSFilesNum


            Dim pIndexerFilesTable As DataTable = mIndexerDB.GetThousandIndexerFiles()
            While pIndexerFilesTable.Rows.Count > 0


                For i As Integer = 0 To pIndexerFilesTable.Rows.Count - 1
                    Dim row As DataRow = pIndexerFilesTable.Rows(i)
                    Dim lFileID As Long = CType(row("fileID"), Long)
                    Dim sFileName As String = CType(row("fileName"), String)
                    Dim soFolderPath As Object = row("folderPath")
                    Dim sFilePath As String
                    ' Rebuilds the full path, for example "c:\data" and "a.txt" give
                    ' "c:\data\a.txt" (with "/" under Mono).
                    sFilePath = soFolderPath.trim.ToString & Path.DirectorySeparatorChar & sFileName.Trim.ToString
                    Dim fInfo As New FileInfo(sFilePath)
                    Dim nIndexHigh, nIndexLow As Long
                    Dim nNumOfLinks As Integer
                    Dim nDriveSN As Integer
                    ' When IsNTFS is false, the four output values keep their default 0, so zero
                    ' ids and a packed value of 0 are stored for that row.
                    If NTFSFileHelper.IsNTFS(sFilePath) Then
                        NTFSFileHelper.GetIndexerFileUniqueIndex(sFilePath, nIndexHigh, nIndexLow, nNumOfLinks, nDriveSN)

                    End If

                    Dim iNTFSIndex As Long = (nIndexHigh << 32) + nIndexLow
                    mIndexerDB.UpdateIndexerNTFSIndex(lFileID, iNTFSIndex, nIndexHigh, nIndexLow, nNumOfLinks, nDriveSN)

                    lComputedFiles += 1
                    Dim iPercent As Integer
                    ' Dividing Long by Long gives a Double in VB, so nothing is truncated before
                    ' CInt rounds. For example, 250 of 1000 gives 25 and 2 of 3 gives 66.67, which
                    ' becomes 67. A count at or past the total shows 100.
                    If lComputedFiles < lTotalFiles Then
                        iPercent = CInt((lComputedFiles / lTotalFiles) * 100)
                    End If
                    If lComputedFiles >= lTotalFiles Then
                        iPercent = 100
                    End If

                    worker.ReportProgress(10, String.Format(My.Resources.DialogMessage.LB_ComputeIndexerNTFSIndexes, lComputedFiles, iPercent))
                    If worker.CancellationPending = True Then
                        Return
                    End If
                Next
                mIndexerDB.UpdateIndexerNTFSIndexes()
                ' Pauses 10 seconds after every batch, including the last one before the empty
                ' check.
                Thread.Sleep(10000)
                pIndexerFilesTable = mIndexerDB.GetThousandIndexerFiles
            End While

            mIndexerDB.UpdateIndexerProgress(SearchEngine.enumIndexerStatusType.ComputeNTFSStatus, True)
        Catch ex As UnauthorizedAccessException
        Catch ex As FileNotFoundException
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Phase four uses the same batch pattern with GetTopHundredIndexerFiles. It hashes each file,
    ''' writes the hash with UpdateIndexerFileHash and the flag 1, then calls
    ''' UpdateIndexerFilesHashes and pauses 10 seconds. A failing row is logged and the loop goes on
    ''' to the next row. The completion flag is set only after a batch comes back empty.
    ''' </summary>
    Public Sub ComputeIndexerFilesHashes(ByVal worker As BackgroundWorker)
        Try
            Dim pIndexerFilesTable As DataTable = mIndexerDB.GetTopHundredIndexerFiles()

            Dim lTotalFiles As Long = mIndexerDB.GetTotalFilesNum()
            Dim lComputedFiles As Long = mIndexerDB.ComputedTotalFilesNum


            While pIndexerFilesTable.Rows.Count > 0

                For i As Integer = 0 To pIndexerFilesTable.Rows.Count - 1
                    Try
                        Dim row As DataRow = pIndexerFilesTable.Rows(i)
                        Dim lFileID As Long = CType(row("fileID"), Long)
                        Dim sFileName As String = CType(row("fileName"), String)
                        Dim soFolderPath As Object = row("folderPath")
                        Dim sFilePath As String
                        sFilePath = soFolderPath.trim.ToString & Path.DirectorySeparatorChar & sFileName.Trim.ToString
                        Dim sFileHash As String = mIndexerDB.ComputeHash(sFilePath)
                        mIndexerDB.UpdateIndexerFileHash(lFileID, sFileHash, 1)
                        lComputedFiles += 1
                        ' The percentage is capped at 99 until the count exactly equals the total,
                        ' so 100 appears only for the last file. For example, 999 of 1000 gives
                        ' 99.9, CInt rounds it to 100 and the cap lowers it to 99.
                        Dim iPercent As Integer = CInt((lComputedFiles / lTotalFiles) * 100)
                        If iPercent > 99 Then
                            iPercent = 99
                        End If
                        If lComputedFiles = lTotalFiles Then
                            iPercent = 100
                        End If
                        worker.ReportProgress(10, String.Format(My.Resources.DialogMessage.LB_ComputeIndexerFilesHashes, lComputedFiles, iPercent))
                        If worker.CancellationPending = True Then
                            ' Cancelling returns without the batch update and without the
                            ' completion flag, so the next StartIndexerScan runs this phase again.
                            Return
                        End If
                    Catch ex As Exception
                        IndexerAppLogHelper.LogText(ex.ToString)

                    End Try
                Next
                mIndexerDB.UpdateIndexerFilesHashes()
                Thread.Sleep(10000)
                pIndexerFilesTable = mIndexerDB.GetTopHundredIndexerFiles
            End While
            mIndexerDB.UpdateIndexerProgress(SearchEngine.enumIndexerStatusType.ComputeHashStatus, True)
        Catch ex As UnauthorizedAccessException
        Catch ex As FileNotFoundException
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the extension without its dot: "report.docx" gives ".docx" and then "docx". With no
    ''' extension, GetExtension gives an empty string and LastIndexOf returns -1, so Substring(0)
    ''' returns an empty string.
    ''' </summary>
    Public Function GetFileType(ByVal fileName As String) As String
        Dim fileExtension As String = Path.GetExtension(fileName)
        Return fileExtension.Trim.Substring(fileExtension.LastIndexOf(".") + 1)
    End Function
    Public Function GetFileName(ByVal fileFullPath As String) As String
        ' Cuts after the last ":" and then after the last separator: "c:\data\a.txt" gives
        ' "\data\a.txt" and then "a.txt".
        Dim sFileName As String = fileFullPath.Trim.Substring(fileFullPath.Trim.LastIndexOf(":") + 1)
        Return sFileName.Trim.Substring(sFileName.Trim.LastIndexOf(Path.DirectorySeparatorChar) + 1)
    End Function
    ''' <summary>
    ''' Returns the text before the last separator ("\", "/" under Mono): "c:\data\a.txt" gives
    ''' "c:\data" and "c:\a.txt" gives "c:" with no trailing backslash. Without any separator it
    ''' keeps the text through the last ":", so "c:a.txt" gives "c:" and a name with no colon gives
    ''' an empty string.
    ''' </summary>
    Public Function GetFileFolder(ByVal fileFullPath As String) As String
        Dim sFileFolder As String = ""
        If fileFullPath.Contains(Path.DirectorySeparatorChar) = True Then
            sFileFolder = fileFullPath.Substring(0, fileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
        Else
            sFileFolder = fileFullPath.Substring(0, fileFullPath.LastIndexOf(":") + 1)
        End If
        Return sFileFolder
    End Function
    Public Function IsHiddenFolder(ByVal dirInfo As DirectoryInfo) As Boolean

        ' A FullName of three characters or fewer, such as the root "c:\", is never reported as
        ' hidden, so drive roots are walked even when they carry the Hidden attribute.
        If dirInfo.FullName.Length > 3 Then
            If (dirInfo.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden Then
                Return True
            End If
        End If
        Return False
    End Function
    Public Function IsHiddenFile(ByVal fileInfo As FileInfo) As Boolean


    End Function
    ''' <summary>
    ''' Returns True when the name starts with "~$" and the rest matches, case-insensitively, the
    ''' name of a file in the same folder. For example, "~$report.docx" next to "report.docx" is
    ''' True, while "~$notes.docx" with no "notes.docx" is False. Errors, such as an unreadable
    ''' folder, are logged and give False, so the file is then processed.
    ''' </summary>
    Public Function IsOfficeTempFile(ByVal fullPath As String) As Boolean
        Try
            Dim sfileName As String = fullPath.Substring(fullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            ' Contains together with IndexOf = 0 means "~$" must be the prefix; a "~$" later in
            ' the name does not count.
            If sfileName.Contains("~$") = True And sfileName.IndexOf("~$") = 0 Then
                Dim stempFileName As Object = sfileName.Substring(sfileName.IndexOf("~$") + "~$".Length)
                Dim sfolder = fullPath.Substring(0, fullPath.LastIndexOf(Path.DirectorySeparatorChar))

                For Each s As String In Directory.GetFiles(sfolder)
                    Dim sOriFileName As String = s.Substring(s.LastIndexOf(Path.DirectorySeparatorChar) + 1)


                    If stempFileName.Trim.ToLower.Equals(sOriFileName.Trim.ToLower) = True Then
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return False
        End Try
    End Function
    Public Function IsRecycleFile(ByVal fullPath As String) As Boolean
        ' A case-insensitive substring test, so "$recycle.bin" at any depth of the path counts.
        If fullPath.ToLower.Trim.Contains("$RECYCLE.BIN".ToLower().Trim) = True Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Both sides are trimmed and lowercased before an exact comparison. Any error is logged and
    ''' treated as no match, so the file goes on to be indexed.
    ''' </summary>
    Public Function IndexerFileTypeContain(ByVal StrColl As Specialized.StringCollection, ByVal fileType As String) As Boolean
        Try
            Dim strIterate As String
            Dim strEnum As Specialized.StringEnumerator
            strEnum = StrColl.GetEnumerator
            While strEnum.MoveNext
                strIterate = strEnum.Current
                If fileType.Trim.ToLower.Equals(strIterate.ToLower.Trim) Then
                    Return True
                End If
            End While
            Return False
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return False
        End Try
    End Function
    Public Function GetSystemDrivePath() As String
        ' Keeps the text before the first separator of the System folder, for example
        ' "C:\Windows\system32" gives "C:". Under Mono the System folder is "", which gives "",
        ' the root "/" without its separator.
        Dim sysdir As String = Environment.GetFolderPath(Environment.SpecialFolder.System)
        Dim sDrv As String = sysdir.Substring(0, Math.Max(sysdir.IndexOf(Path.DirectorySeparatorChar), 0))
        Return sDrv
    End Function
    ''' <summary>
    ''' A case-insensitive substring test rather than a prefix test, so "c:\windows" matches
    ''' "c:\windows\temp" and any path containing that text. Any error is logged and returns False,
    ''' so the path is not excluded.
    ''' </summary>
    Private Function IndexerPathContain(ByVal StrColl As Specialized.StringCollection, ByVal StrTarget As String) As Boolean
        Try
            Dim strIterate As String
            Dim strEnum As Specialized.StringEnumerator
            strEnum = StrColl.GetEnumerator
            While strEnum.MoveNext
                strIterate = strEnum.Current
                If StrTarget.ToLower.Contains(strIterate.ToLower()) Then
                    Return True
                End If
            End While
            Return False
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return False
        End Try
    End Function
End Class

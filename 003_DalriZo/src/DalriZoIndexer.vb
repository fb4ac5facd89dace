''' <summary>
''' Keeps a database index of the files on the fixed drives other than the system drive, storing
''' each file's size, write time, link count, volume serial, file index and content MD5, and groups
''' files that share a hash. OnStart builds one FileSystemWatcher per such drive, then runs three
''' resumable phases in order: a recursive scan that inserts folder and file rows, a hashing pass,
''' and a rebuild of the duplicate groups. A single status row, addressed by key 1, records which
''' phases have finished and the file being hashed, so a later start skips finished phases and
''' resumes hashing. The watcher handlers keep file rows current between scans. OnStop sets
''' mIndexerStatus to pausing, and the scan and hashing loops poll it so they exit early without
''' marking their phase done.
''' </summary>
Public Class DalriZoIndexer

#Region " Public member variables "
    ''' <summary>
    ''' Run state shared by OnStart, OnStop and the scan loops; the code here sets only stRunning
    ''' and stPausing, and the loops test only those two values.
    ''' </summary>
    Public Enum enumIndexerStatus
        stStop
        stContinue
        stStart
        stRunning
        stPausing
    End Enum
    ''' <summary>
    ''' Built when the instance is created by calling GetDBPath; every table adapter below is
    ''' pointed at this string before use, so the database location is decided here.
    ''' </summary>
    Public dbPathString As String = ("Data Source = " + GetDBPath() + ";Max Database Size = 3072")
#End Region

#Region " Private member variables "
    ''' <summary>
    ''' Path fragments that stop a DirSearch branch; PathContain matches them as case-insensitive
    ''' substrings, so an entry such as "c:" rules out every path containing it.
    ''' </summary>
    Private mExclFolders As New Specialized.StringCollection
    ''' <summary>
    ''' Filled by InitIncludeFolders with the user's desktop, documents, music and pictures folders;
    ''' the drive scan in this class walks whole drives and does not read it.
    ''' </summary>
    Private mIncludeFolders As New Specialized.StringCollection
    ''' <summary>
    ''' Bare extensions, without the dot, whose files every watcher handler ignores; compared by
    ''' FileTypeContain after trimming and lower-casing.
    ''' </summary>
    Private mExclFileType As New Specialized.StringCollection
    ''' <summary>
    ''' Holding the watchers in a field keeps them and their event subscriptions reachable for the
    ''' life of the indexer; Nothing until the first OnStart.
    ''' </summary>
    Private mWatchers() As System.IO.FileSystemWatcher
    ''' <summary>
    ''' Starts as stPausing; OnStart sets stRunning before any work, and ComputeAllHash does nothing
    ''' unless the value is stRunning.
    ''' </summary>
    Public mIndexerStatus As enumIndexerStatus = enumIndexerStatus.stPausing
#End Region

#Region " Constructor and Termination code "
    Public Sub New()
    End Sub
#End Region

#Region " Start and Stop Method for the Indexer "
    ''' <summary>
    ''' Does not return until all three phases of StartIndexerScan return or stop, because the phase
    ''' work runs on the calling thread; exceptions are logged, not raised.
    ''' </summary>
    Public Sub OnStart()

        Try

            mIndexerStatus = enumIndexerStatus.stRunning

            ' Appends the fixed extension list on every call, so repeated starts leave duplicates
            ' in mExclFileType; FileTypeContain returns on the first match, so duplicates only
            ' lengthen the search.
            InitExcludeFileType()

            ' First pass counts the drives that will get a watcher, using the same test as the
            ' second pass so the array is sized to match.
            Dim discCount As Integer = 0
            Dim diCheck As System.IO.DriveInfo
            For Each diCheck In System.IO.DriveInfo.GetDrives()
                ' DriveInfo.ToString gives the root, such as "c:\" after lower-casing, and
                ' GetSystemDrivePath gives "C:", lower-cased here to "c:", so the system drive
                ' passes Contains and is skipped.
                If diCheck.DriveType = IO.DriveType.Fixed And (Not diCheck.ToString.ToLower.Trim.Contains(GetSystemDrivePath.ToLower.Trim)) Then
                    discCount += 1
                End If
            Next
            ' Visual Basic arrays are declared by upper bound, so with two counted drives this
            ' array has three slots, indexes 0 to 2, and the last one stays Nothing.
            Dim fsw(discCount) As System.IO.FileSystemWatcher
            'define watching properties
            Dim i As Integer = 0
            Dim di As System.IO.DriveInfo
            For Each di In System.IO.DriveInfo.GetDrives()
                ' Because of the mWatchers test the loop creates nothing once watchers exist, so
                ' on a later start this new array only holds empty slots.
                If di.DriveType = IO.DriveType.Fixed And (Not di.ToString.ToLower.Trim.Contains(GetSystemDrivePath.ToLower.Trim)) And mWatchers Is Nothing Then
                    fsw(i) = New System.IO.FileSystemWatcher
                    ' The root is stored lower-cased, so event paths begin with a lower-case drive
                    ' letter.
                    fsw(i).Path = di.Name.ToLower
                    ' One watcher covers a whole drive tree, so every handler must cope with files
                    ' in any folder, including folders that have no row yet.
                    fsw(i).IncludeSubdirectories = True
                    ' LastWrite raises Changed when a file's content is written.
                    fsw(i).NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.LastWrite
                    ' Without a synchronizing object the watcher raises these on thread-pool
                    ' threads, so handlers can run at the same time as each other and as the scan;
                    ' each handler creates its own table adapters instead of sharing any.
                    AddHandler fsw(i).Changed, AddressOf OnChangedEvent
                    AddHandler fsw(i).Created, AddressOf OnCreatedEvent
                    AddHandler fsw(i).Deleted, AddressOf OnDeletedEvent
                    AddHandler fsw(i).Renamed, AddressOf OnRenamedEvent
                    ' Events can arrive from this point on, before StartIndexerScan clears and
                    ' rebuilds the tables when the scan phase is unfinished.
                    fsw(i).EnableRaisingEvents = True
                    i += 1
                End If
            Next
            ' The watchers are made once; a later start (resume) keeps the first set.
            If mWatchers Is Nothing Then mWatchers = fsw

            ' When OnStop flips the status, the phases return early and leave the status row to
            ' show which of them must run again.
            StartIndexerScan()
        Catch ex As Exception
            LogText("In OnStart Function: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Only changes the shared status; the loops notice it at their next check, which in ScanFiles
    ''' and ComputeAllHash comes after the current file. The watchers stay enabled, so file events
    ''' are still indexed while paused.
    ''' </summary>
    Public Sub OnStop()

        mIndexerStatus = enumIndexerStatus.stPausing

    End Sub

#End Region

#Region " OnChanged, OnCreated, OnDeleted, OnRenamed event - FileSystemWatcher "
    ''' <summary>
    ''' Refreshes the stored hash of a file that already has a row after its content changes; a
    ''' change to a file with no row is ignored, and new rows come only from the created and renamed
    ''' handlers.
    ''' </summary>
    Private Sub OnChangedEvent(ByVal source As Object, ByVal e As IO.FileSystemEventArgs)
        Try
            ' Waits in half-second steps while the attributes equal exactly Offline; Offline
            ' combined with any other attribute does not match and passes straight through. If the
            ' file is gone, GetAttributes throws and the handler ends in the Catch.
            Do While IO.File.GetAttributes(e.FullPath) = IO.FileAttributes.Offline
                System.Threading.Thread.Sleep(500)
            Loop

            ' For "c:\docs\a.TXT" GetFileName gives "a.TXT" and GetFileType gives "TXT", which the
            ' case-insensitive check matches against "txt", so the event is dropped.
            Dim FileType As String = GetFileType(GetFileName(e.FullPath))
            Dim FileFolder As String
            If (FileTypeContain(mExclFileType, FileType)) Then
                Exit Sub
            End If
            ' Drops Office lock files such as "~$report.docx", but only when "report.docx" sits
            ' beside them.
            If IsOfficeTempFile(e.FullPath) Then
                Exit Sub
            End If

            Dim FoldersTableAdapter As New IndexerDataSetTableAdapters.IndexerFoldersTableAdapter
            FoldersTableAdapter.ConnectionString = dbPathString
            Dim FilesTableAdapter As New IndexerDataSetTableAdapters.IndexerFilesTableAdapter
            FilesTableAdapter.ConnectionString = dbPathString


            ' The folder key is the path up to the last backslash, so "c:\docs\a.pdf" looks up
            ' "c:\docs" and a root file "c:\a.pdf" looks up "c:", the same form ScanFiles stores
            ' for drive roots.
            FileFolder = GetFileFolder(e.FullPath)

            Dim foldersDataTable As IndexerDataSet.IndexerFoldersDataTable = FoldersTableAdapter.GetDataByFolderPath(FileFolder.Trim)
            Dim folderID As Long
            ' Creating the folder row on demand gives a file in a directory the scan never reached
            ' a folder ID; when a path has several rows, Rows(0) is used.
            If foldersDataTable.Count > 0 Then
                folderID = foldersDataTable.Rows(0)("FolderID")
            Else
                ' The row just inserted is read back by its path, not as the highest FolderID,
                ' which a concurrent insert could have taken.
                FoldersTableAdapter.InsertFoldersData(0, FileFolder.Trim)
                folderID = FoldersTableAdapter.GetDataByFolderPath(FileFolder.Trim).Rows(0)("FolderID")
            End If

            If IsFileExists(folderID, GetFileName(e.FullPath)) Then
                ' Pauses half a second before reading the file; ComputeHash returns Nothing when
                ' the read fails, and that value is passed on to UpdateFileHash.
                System.Threading.Thread.Sleep(500)
                Dim fileHash As String = ComputeHash(e.FullPath)
                FilesTableAdapter.UpdateFileHash(fileHash, GetFileName(e.FullPath), folderID)
            End If

        Catch ex As Exception
            LogText("In OnChangedEvent Function: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Indexes a new file: if its name already has a row in the folder, only the hash is refreshed;
    ''' otherwise a full row is inserted with size, write time, link count, volume serial, file
    ''' index and hash.
    ''' </summary>
    Private Sub OnCreatedEvent(ByVal source As Object, ByVal e As IO.FileSystemEventArgs)
        Try

            Do While IO.File.GetAttributes(e.FullPath) = IO.FileAttributes.Offline
                System.Threading.Thread.Sleep(500)
            Loop


            Dim FileType As String = GetFileType(GetFileName(e.FullPath))
            If (FileTypeContain(mExclFileType, FileType)) Then
                Exit Sub
            End If
            If IsOfficeTempFile(e.FullPath) Then
                Exit Sub
            End If

            Dim FoldersTableAdapter As New IndexerDataSetTableAdapters.IndexerFoldersTableAdapter
            FoldersTableAdapter.ConnectionString = dbPathString
            Dim FilesTableAdapter As New IndexerDataSetTableAdapters.IndexerFilesTableAdapter
            FilesTableAdapter.ConnectionString = dbPathString

            Dim FileFolder As String = GetFileFolder(e.FullPath)

            Dim foldersDataTable As IndexerDataSet.IndexerFoldersDataTable = FoldersTableAdapter.GetDataByFolderPath(FileFolder.Trim)
            Dim folderID As Long
            If foldersDataTable.Count > 0 Then
                folderID = foldersDataTable.Rows(0)("FolderID")
            Else
                ' Same create-then-read-back-by-path step as in OnChangedEvent, so the folder ID
                ' comes from the row for this exact path.
                FoldersTableAdapter.InsertFoldersData(0, FileFolder.Trim)
                folderID = FoldersTableAdapter.GetDataByFolderPath(FileFolder.Trim).Rows(0)("FolderID")
            End If

            System.Threading.Thread.Sleep(500)
            ' The hash is taken before the existence check because both branches store it.
            Dim fileHash As String = ComputeHash(e.FullPath)

            If IsFileExists(folderID, GetFileName(e.FullPath)) Then
                FilesTableAdapter.UpdateFileHash(fileHash, GetFileName(e.FullPath), folderID)
            Else
                Dim fFileInfo As New IO.FileInfo(e.FullPath)
                Dim nNumberOfLinks As Integer
                Dim nDriveSN As Integer
                Dim nIndexHigh As Long
                Dim nIndexLow As Long
                ' The locals start at zero, so when GetFileUniqueIndex returns early on an access
                ' or I/O error, the row is inserted with index, link count and serial of 0. The
                ' Long locals go to Integer ByRef parameters, so VB copies them in and back out
                ' with conversion.
                GetFileUniqueIndex(e.FullPath, nIndexHigh, nIndexLow, nNumberOfLinks, nDriveSN)
                Dim FileName As String = fFileInfo.Name.Trim
                Dim FileFileSize As Long = fFileInfo.Length
                Dim FileLastModifytime As DateTime = fFileInfo.LastWriteTime
                Dim FileNumberOfLinks As Integer = nNumberOfLinks
                Dim FileDriveSN As Integer = nDriveSN
                ' Joins the two 32-bit halves into one 64-bit key. The mask undoes sign extension
                ' of the low half, so a low of -1 becomes 4294967295; with a high of 1 the result
                ' is 4294967296 + 4294967295 = 8589934591.
                Dim FileIndex As Long = (nIndexLow And &HFFFFFFFFL) + (nIndexHigh << 32)
                ' Each insert opens and closes its own CIndexerSqlCmd; reads go through the table
                ' adapters instead.
                Dim insertIndexerSqlCmd As New CIndexerSqlCmd
                insertIndexerSqlCmd.Open()
                insertIndexerSqlCmd.InsertFiles(FileName, folderID, FileFileSize, FileLastModifytime, FileNumberOfLinks, FileDriveSN, FileIndex, fileHash)
                insertIndexerSqlCmd.Close()
            End If

        Catch ex As Exception
            LogText("In OnCreatedEvent Function: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the row of a deleted file. Unlike the other handlers it never creates a folder row,
    ''' and it does nothing when the folder or the file has no row.
    ''' </summary>
    Private Sub OnDeletedEvent(ByVal source As Object, ByVal e As IO.FileSystemEventArgs)
        Try

            ' The file is normally gone, so Exists is checked first, and AndAlso keeps
            ' GetAttributes, which throws on a missing path, from being called.
            Do While IO.File.Exists(e.FullPath) AndAlso IO.File.GetAttributes(e.FullPath) = IO.FileAttributes.Offline
                System.Threading.Thread.Sleep(500)
            Loop


            ' The extension and lock-file filters still apply, so deleting an excluded file
            ' touches no row, and a deleted lock file is skipped while its document still exists
            ' beside it.
            Dim FileType As String = GetFileType(GetFileName(e.FullPath))
            If (FileTypeContain(mExclFileType, FileType)) Then
                Exit Sub
            End If
            If IsOfficeTempFile(e.FullPath) Then
                Exit Sub
            End If

            Dim FoldersTableAdapter As New IndexerDataSetTableAdapters.IndexerFoldersTableAdapter
            FoldersTableAdapter.ConnectionString = dbPathString
            Dim FilesTableAdapter As New IndexerDataSetTableAdapters.IndexerFilesTableAdapter
            FilesTableAdapter.ConnectionString = dbPathString
            Dim FileFolder As String = GetFileFolder(e.FullPath)

            Dim foldersDataTable As IndexerDataSet.IndexerFoldersDataTable = FoldersTableAdapter.GetDataByFolderPath(FileFolder.Trim)
            Dim folderID As Long
            If foldersDataTable.Count > 0 Then
                folderID = foldersDataTable.Rows(0)("FolderID")
                ' GetFileIDByPath takes the same name and folder ID pair that IsFileExists uses;
                ' only the first matching row is deleted.
                Dim filesDataTable As IndexerDataSet.IndexerFilesDataTable = FilesTableAdapter.GetFileIDByPath(GetFileName(e.FullPath), folderID)
                If (filesDataTable.Count > 0) Then
                    Dim fileID As Integer = filesDataTable.Rows(0)("FileID")
                    FilesTableAdapter.DeleteByFileID(fileID)
                End If
            End If

        Catch ex As Exception
            LogText("In OnDeletedEvent Function: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Decides by the state of the new path: if the new name already has a row, its hash is
    ''' refreshed; otherwise a row under the old name is renamed and rehashed; if neither exists, a
    ''' new row is inserted as in OnCreatedEvent.
    ''' </summary>
    Private Sub OnRenamedEvent(ByVal source As Object, ByVal e As IO.RenamedEventArgs)
        Try

            Do While IO.File.GetAttributes(e.FullPath) = IO.FileAttributes.Offline
                System.Threading.Thread.Sleep(500)
            Loop

            ' The filters look only at the new name, so renaming a file to an excluded extension
            ' leaves its old row in place, while renaming one from an excluded extension adds a
            ' row.
            Dim FileType As String = GetFileType(GetFileName(e.FullPath))

            If (FileTypeContain(mExclFileType, FileType)) Then
                Exit Sub
            End If

            If IsOfficeTempFile(e.FullPath) Then
                Exit Sub
            End If

            Dim FoldersTableAdapter As New IndexerDataSetTableAdapters.IndexerFoldersTableAdapter
            FoldersTableAdapter.ConnectionString = dbPathString
            Dim FilesTableAdapter As New IndexerDataSetTableAdapters.IndexerFilesTableAdapter
            FilesTableAdapter.ConnectionString = dbPathString


            ' Only the new path's folder is looked up, and the old name is searched under that
            ' same folder ID.
            Dim FileFolder As String = GetFileFolder(e.FullPath)

            Dim foldersDataTable As IndexerDataSet.IndexerFoldersDataTable = FoldersTableAdapter.GetDataByFolderPath(FileFolder.Trim)

            Dim folderID As Long
            If foldersDataTable.Count > 0 Then
                folderID = foldersDataTable.Rows(0)("FolderID")
            Else
                FoldersTableAdapter.InsertFoldersData(0, FileFolder.Trim)
                folderID = FoldersTableAdapter.GetDataByFolderPath(FileFolder.Trim).Rows(0)("FolderID")
            End If


            System.Threading.Thread.Sleep(500)
            Dim fileHash As String = ComputeHash(e.FullPath)

            If IsFileExists(folderID, GetFileName(e.FullPath)) Then
                FilesTableAdapter.UpdateFileHash(fileHash, GetFileName(e.FullPath), folderID)
            ElseIf IsFileExists(folderID, GetFileName(e.OldFullPath)) Then
                Dim filesDataTable As IndexerDataSet.IndexerFilesDataTable = FilesTableAdapter.GetFileIDByPath(GetFileName(e.OldFullPath), folderID)
                If filesDataTable.Count > 0 Then
                    Dim FileID As Integer = filesDataTable.Rows(0)("FileID")
                    FilesTableAdapter.UpdateFileNameAndHash(GetFileName(e.FullPath), fileHash, FileID)
                End If

            Else
                Dim fFileInfo As New IO.FileInfo(e.FullPath)
                Dim nNumberOfLinks As Integer
                Dim nDriveSN As Integer
                Dim nIndexHigh As Long
                Dim nIndexLow As Long
                GetFileUniqueIndex(e.FullPath, nIndexHigh, nIndexLow, nNumberOfLinks, nDriveSN)
                Dim FileName As String = fFileInfo.Name.Trim
                Dim FileFileSize As Long = fFileInfo.Length
                Dim FileLastModifytime As DateTime = fFileInfo.LastWriteTime
                Dim FileNumberOfLinks As Integer = nNumberOfLinks
                Dim FileDriveSN As Integer = nDriveSN
                Dim FileIndex As Long = (nIndexLow And &HFFFFFFFFL) + (nIndexHigh << 32)
                Dim insertIndexerSqlCmd As New CIndexerSqlCmd
                insertIndexerSqlCmd.Open()
                insertIndexerSqlCmd.InsertFiles(FileName, folderID, FileFileSize, FileLastModifytime, FileNumberOfLinks, FileDriveSN, FileIndex, fileHash)
                insertIndexerSqlCmd.Close()
            End If

        Catch ex As Exception
            LogText("In OnDeletedEvent Function: " & ex.ToString)
        End Try

    End Sub

#End Region

#Region " Indexer scan work "
    ''' <summary>
    ''' Runs the phases in a fixed order and skips each one the status row marks as done: the scan,
    ''' then hashing from the recorded file, then duplicate grouping. Hashes are computed for
    ''' scanned rows and groups are built from hashes, so each phase works on the previous phase's
    ''' output.
    ''' </summary>
    Public Function StartIndexerScan()
        Try
            Dim scanDuration As Object
            Dim timeStart As Object = DateTime.Now

            ' An unfinished scan restarts from nothing: folders, files and duplicate groups are
            ' emptied, and each Delete also clears its status flag, so the later phases run again
            ' too.
            If Not Me.IsScanOver Then
                DeleteFromFolders()
                DeleteFromFiles()
                DeleteFromDupeGroups()
                ' Filled just before ScanFolders, which reads it through DirSearch; each
                ' unfinished scan appends the system drive again, which the substring check
                ' tolerates.
                InitExcludeFolders()
                ScanFolders()
            End If

            If Not IsComputeHashOver Then
                ' A value of 0 means no file has been recorded, and makes ComputeAllHash read
                ' every row.
                Dim lastFileID As Long = Me.GetLastComputeFileID
                ComputeAllHash(lastFileID)
            End If

            ' Runs even when hashing stopped early; it groups only the hashes stored so far and
            ' then marks itself done.
            If Not IsFindDuplicateOver Then
                FindDuplicateFile()
            End If

            Dim timeEnd As Object = DateTime.Now
            scanDuration = timeEnd - timeStart

        Catch ex As Exception
            LogText("In MainTimer_Elapsed Function:" + ex.ToString + vbCrLf)
        End Try


    End Function
#End Region

#Region " Public Functions for Indexer Service "
    ''' <summary>
    ''' Looks the row up by name within the folder ID. On a database error it logs and falls off the
    ''' end, returning False, the default for Boolean.
    ''' </summary>
    Public Function IsFileExists(ByVal folderID As Long, ByVal fileName As String) As Boolean
        Try
            Dim FilesTableAdapter As New IndexerDataSetTableAdapters.IndexerFilesTableAdapter
            FilesTableAdapter.ConnectionString = dbPathString

            Dim filesDataTable As IndexerDataSet.IndexerFilesDataTable = FilesTableAdapter.GetDataByPath(fileName, folderID)
            Dim filesDataTableCount As Integer = filesDataTable.Count
            If filesDataTableCount > 0 Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            LogText("In IsFileExists Function: " & ex.ToString & vbCrLf)
        End Try
    End Function

    ''' <summary>
    ''' Covers logs, text, binaries, source and config types. Multi-part entries such as
    ''' "db-journal" work because GetFileType returns everything after the last dot, so
    ''' "x.db-journal" gives "db-journal".
    ''' </summary>
    Public Sub InitExcludeFileType()

        Try

            Dim strExclFileType() As String = {"log", "txt", "dll", "nls", "bat", "dtd", "xml", "html", "ini", _
                "dat", "bak", "mui", "ico", "bpc", "conf", "db", "pf", "xss", "xsc", "user", _
                "xsd", "log1", "lnk", "db-journal", "tmp", "vb", "cs", "c++", "c", "resx", _
                "vbproj", "gtmp", "resources", "config", "pdb", "htm", "chm", "cache", "manifest", "application", "cab", "sqlce"}
            If strExclFileType IsNot Nothing Then
                Me.mExclFileType.AddRange(strExclFileType)
            End If


        Catch ex As Exception
            LogText("In InitExcludeFolders Function: " & ex.ToString & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Linear search of the collection for an exact match after trimming and lower-casing both
    ''' sides; a failure during the walk is logged and treated as no match.
    ''' </summary>
    Public Function FileTypeContain(ByVal StrColl As Specialized.StringCollection, ByVal fileType As String) As Boolean
        Try
            Dim sline As String
            Dim enumer As Specialized.StringEnumerator
            enumer = StrColl.GetEnumerator
            While enumer.MoveNext()
                sline = enumer.Current
                If fileType.Trim.ToLower.Equals(sline.ToLower.Trim) Then
                    Return True
                End If
            End While
            Return False
        Catch ex As Exception
            LogText("In FileTypeContain Function:" + ex.ToString + vbCrLf)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Path.GetExtension returns ".pdf" for "a.b.pdf", so the result is "pdf"; a name without an
    ''' extension gives an empty result.
    ''' </summary>
    Function GetFileType(ByVal fileName As String) As String
        Dim str As String = System.IO.Path.GetExtension(fileName)
        Return str.Trim.Substring(str.LastIndexOf(".") + 1)
    End Function

    ''' <summary>
    ''' Cuts after the last colon and then after the last backslash: "c:\docs\a.pdf" becomes
    ''' "\docs\a.pdf" and then "a.pdf". A name containing a colon is cut at that colon too.
    ''' </summary>
    Function GetFileName(ByVal fileFullPath As String) As String
        Dim str As String = fileFullPath.Trim.Substring(fileFullPath.Trim.LastIndexOf(":") + 1)
        Return str.Trim.Substring(str.Trim.LastIndexOf("\") + 1)
    End Function

    ''' <summary>
    ''' "c:\docs\a.pdf" gives "c:\docs" with no trailing backslash; a path without backslashes keeps
    ''' its text through the last colon, so "c:a.pdf" gives "c:".
    ''' </summary>
    Function GetFileFolder(ByVal fileFullPath As String) As String
        Dim fileFolder As String = ""

        If fileFullPath.Contains("\") Then
            fileFolder = fileFullPath.Substring(0, fileFullPath.LastIndexOf("\"))
        Else
            fileFolder = fileFullPath.Substring(0, fileFullPath.LastIndexOf(":") + 1)
        End If

        Return fileFolder
    End Function

    ''' <summary>
    ''' The System folder, such as "C:\Windows\System32", is cut before its first backslash, giving
    ''' "C:"; OnStart lower-cases it before comparing.
    ''' </summary>
    Function GetSystemDrivePath() As String
        Dim strSysdrivepath As String
        Dim strSysDrive As String = Environment.GetFolderPath(Environment.SpecialFolder.System)
        strSysdrivepath = strSysDrive.Substring(0, strSysDrive.IndexOf("\"))
        Return strSysdrivepath
    End Function

    ''' <summary>
    ''' True only for a name starting with "~$" whose remainder names an existing file in the same
    ''' folder, compared case-insensitively: "~$report.docx" beside "report.docx" is true, while an
    ''' orphan "~$x.doc" is false. Directory errors are logged and give False.
    ''' </summary>
    Public Function IsOfficeTempFile(ByVal fullPath As String) As Boolean
        Try
            Dim fileName As String = fullPath.Substring(fullPath.LastIndexOf("\") + 1)
            If fileName.Contains("~$") And fileName.IndexOf("~$") = 0 Then
                Dim cmpFileName
                cmpFileName = fileName.Substring(fileName.IndexOf("~$") + "~$".Length)
                Dim fileFolder As String = fullPath.Substring(0, fullPath.LastIndexOf("\"))
                ' Lists every file in the folder for each lock-file candidate, so the cost grows
                ' with folder size; names that do not start with "~$" never reach this loop.
                For Each fileFind As String In System.IO.Directory.GetFiles(fileFolder)
                    Dim fileDetected As String = fileFind.Substring(fileFind.LastIndexOf("\") + 1)
                    If cmpFileName.Trim.ToLower.Equals(fileDetected.Trim.ToLower) Then
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            LogText("In FileTypeContain Function:" + ex.ToString + vbCrLf)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Takes the per-user application data folder that My.Computer reports, drops its last path
    ''' segment and places the database file in the parent; on failure it logs and returns Nothing.
    ''' </summary>
    Function GetDBPath() As String
        Try
            Dim appDataCommon = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
            Dim appDataCommonPath = appDataCommon.Substring(0, appDataCommon.LastIndexOf("\"))
            Dim DBPath = appDataCommonPath + "\DalriZo.sdf"

            Return DBPath
        Catch ex As Exception
            LogText("In GetDbPath Function: " & ex.ToString)
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Reads the whole of a text file under Program Files, decoded as GB2312, and returns the text
    ''' unchanged, including any trailing line break; a missing file or read error is logged and
    ''' returns Nothing.
    ''' </summary>
    Function GetIndexerDBPath() As String
        Try
            Dim DbPathTextInstallFolder = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Fabrikam DalriZo 2011 Home Beta\DatabasePath.txt"
            Dim DBPathReader As IO.StreamReader = New IO.StreamReader(DbPathTextInstallFolder, System.Text.Encoding.GetEncoding("GB2312"))
            Dim DBPath As String = DBPathReader.ReadToEnd.ToString
            DBPathReader.Close()

            Return DBPath
        Catch ex As Exception
            LogText("In GetDbPath Function: " & ex.ToString)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Walks each fixed drive root in turn. The system drive is entered, but DirSearch stops at
    ''' once because its root contains the excluded drive entry. The scan flag is set only when
    ''' every drive finishes without a pause, so a paused scan starts over on the next run.
    ''' </summary>
    Sub ScanFolders()
        Try

            For Each di As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()

                If di.DriveType = IO.DriveType.Fixed Then
                    DirSearch(di.Name.ToLower.Trim)
                    If mIndexerStatus = enumIndexerStatus.stPausing Then
                        Exit Sub
                    End If
                End If

            Next
            Me.UpdateScanStatus(True)

        Catch ex As Exception
            ' I/O exceptions end the scan silently without marking it done; any other exception is
            ' logged.
            If TypeOf (ex) Is System.IO.IOException Then
            Else
                LogText("In ScanFolders Function: " & ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first: the files of this folder are inserted before its subfolders are visited, and
    ''' child paths are lower-cased and trimmed before recursing. An IOException from listing a
    ''' folder silently skips the rest of that subtree; other errors, such as denied access, are
    ''' logged.
    ''' </summary>
    Sub DirSearch(ByVal dir As String)
        Try

            ' A substring test, so excluding "c:" also excludes any path that merely contains
            ' "c:".
            If PathContain(mExclFolders, dir) Then
                Exit Sub
            End If

            ScanFiles(dir)

            For Each d As String In System.IO.Directory.GetDirectories(dir)

                DirSearch(d.ToLower.Trim)
                ' Checked after each child returns, so a pause propagates up through every level
                ' of the recursion.
                If mIndexerStatus = enumIndexerStatus.stPausing Then
                    Exit Sub
                End If

            Next

        Catch ex As Exception
            If TypeOf (ex) Is System.IO.IOException Then
            Else
                LogText("In DirSearch Function: " & ex.ToString & vbCrLf)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes one folder row and then one file row per file, each with a Nothing hash that
    ''' ComputeAllHash fills in later. The folder is inserted without checking for an existing row,
    ''' because the scan phase has already emptied the tables.
    ''' </summary>
    Sub ScanFiles(ByVal dir As String)
        Try
            Dim FoldersTableAdapter As New IndexerDataSetTableAdapters.IndexerFoldersTableAdapter
            FoldersTableAdapter.ConnectionString = dbPathString
            Dim FilesTableAdapter As New IndexerDataSetTableAdapters.IndexerFilesTableAdapter
            FilesTableAdapter.ConnectionString = dbPathString

            ' Drops one trailing backslash, so a root "c:\" is stored as "c:", which matches what
            ' GetFileFolder returns for files at a drive root.
            If dir.LastIndexOf("\") = dir.Length - 1 Then
                dir = dir.Substring(0, dir.LastIndexOf("\"))
            End If
            FoldersTableAdapter.InsertFoldersData(0, dir.Trim)
            Dim folderID As Long = FoldersTableAdapter.GetDataByFolderPath(dir.Trim).Rows(0)("FolderID")

            For Each f As String In System.IO.Directory.GetFiles(dir)
                Dim fileHash As String = Nothing
                Dim fFileInfo As New IO.FileInfo(f)

                Dim nNumberOfLinks As Integer
                Dim nDriveSN As Integer
                Dim nIndexHigh As Long
                Dim nIndexLow As Long
                ' Same index and volume data as the watcher handlers read; for an unreadable file
                ' these values stay 0.
                GetFileUniqueIndex(f, nIndexHigh, nIndexLow, nNumberOfLinks, nDriveSN)

                Dim FileName As String = fFileInfo.Name.Trim
                Dim FileFileSize As Long = fFileInfo.Length
                Dim FileLastModifytime As DateTime = fFileInfo.LastWriteTime
                Dim FileNumberOfLinks As Integer = nNumberOfLinks
                Dim FileDriveSN As Integer = nDriveSN
                ' Same joining of the two halves as in OnCreatedEvent, so scan rows and watcher
                ' rows carry comparable keys.
                Dim FileIndex As Long = (nIndexLow And &HFFFFFFFFL) + (nIndexHigh << 32)

                Dim insertIndexerSqlCmd As New CIndexerSqlCmd
                insertIndexerSqlCmd.Open()
                insertIndexerSqlCmd.InsertFiles(FileName, folderID, FileFileSize, FileLastModifytime, FileNumberOfLinks, FileDriveSN, FileIndex, fileHash)
                insertIndexerSqlCmd.Close()

                ' Checked once per file, after its row is written; the callers see the same status
                ' and stop as well.
                If mIndexerStatus = enumIndexerStatus.stPausing Then
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ' An IOException, such as a file vanishing between listing and opening, ends this
            ' folder silently; rows already inserted stay.
            If TypeOf (ex) Is System.IO.IOException Then
            Else
                LogText("In ScanFiles Function: " & ex.ToString & vbCrLf)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Hashes every file row, or the rows from lastFileID on, rebuilding each full path from the
    ''' file's folder row. It records the path and ID in the status row before hashing each file, so
    ''' a stop resumes from the recorded file.
    ''' </summary>
    Public Sub ComputeAllHash(ByVal lastFileID As Long)
        Try

            If mIndexerStatus = enumIndexerStatus.stRunning Then

                Dim FilesTableAdapter As New IndexerDataSetTableAdapters.IndexerFilesTableAdapter
                FilesTableAdapter.ConnectionString = dbPathString
                Dim FoldersTableAdapter As New IndexerDataSetTableAdapters.IndexerFoldersTableAdapter
                FoldersTableAdapter.ConnectionString = dbPathString
                Dim filesData As New IndexerDataSet.IndexerFilesDataTable

                ' Zero means nothing is recorded; any other value is read through
                ' GetFilesDataBeginFrom.
                If Not lastFileID = 0 Then
                    filesData = FilesTableAdapter.GetFilesDataBeginFrom(lastFileID)
                Else
                    filesData = FilesTableAdapter.GetFilesData
                End If

                For Each filesDataRow As IndexerDataSet.IndexerFilesRow In filesData

                    ' Tested once per row; after a pause the remaining rows are still iterated but
                    ' skipped.
                    If mIndexerStatus = enumIndexerStatus.stRunning Then
                        Dim fileName As String = filesDataRow.FileName.Trim
                        Dim folderID As Long = filesDataRow.FolderID
                        Dim fileID As Long = filesDataRow.FileID
                        Dim filePath As String = ""

                        Dim foldersData As IndexerDataSet.IndexerFoldersDataTable = FoldersTableAdapter.GetDataByFolderID(folderID)
                        ' If a folder ID has several rows, the last one's path wins; if it has
                        ' none, filePath stays empty and the path becomes a backslash plus the
                        ' name.
                        For Each foldesDataRow As IndexerDataSet.IndexerFoldersRow In foldersData
                            filePath = foldesDataRow.FolderPath
                        Next

                        Dim fileFullPath As String = ""
                        ' Root folders are stored as "c:", so they take the Else branch and give
                        ' "c:\a.pdf"; a stored path that already ends in a backslash is joined
                        ' directly.
                        If filePath.LastIndexOf("\") + 1 = filePath.Length Then
                            fileFullPath = filePath + fileName
                        Else
                            fileFullPath = filePath + "\" + fileName
                        End If

                        UpdateLastComputeFile(fileFullPath, fileID)
                        Dim fileHash As String = ComputeHash(fileFullPath)
                        ' A failed read gives a Nothing hash, which is passed here as is;
                        ' FindDuplicateFile skips rows whose Hash is null.
                        FilesTableAdapter.UpdateHash(fileHash, fileID)
                    End If
                Next

                ' A stop during the loop leaves the phase unfinished, to resume later.
                If mIndexerStatus = enumIndexerStatus.stRunning Then UpdateComputeHashStatus(True)
            End If

        Catch ex As Exception
            If TypeOf (ex) Is System.IO.IOException Then
            Else
                LogText("In ComputeAllHash Function: " & ex.ToString & vbCrLf)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the duplicate groups from scratch. Group numbers start at 1 and rise by one per
    ''' distinct non-null hash, and every file with that hash is inserted under the number, so a
    ''' hash held by a single file still gets its own group. It does not check the pause state, and
    ''' it marks the phase done at the end.
    ''' </summary>
    Public Function FindDuplicateFile()
        Try
            Dim dupeGroupForFile As Long

            ' Clearing first keeps the new numbers from mixing with the previous run's rows; this
            ' also resets the done flag, which the end of this method sets again.
            DeleteFromDupeGroups()

            Dim FilesTableAdapter As New IndexerDataSetTableAdapters.IndexerFilesTableAdapter
            FilesTableAdapter.ConnectionString = dbPathString

            Dim filesData As IndexerDataSet.IndexerFilesDataTable = FilesTableAdapter.GetDataDistinctHash

            If filesData.Count > 0 Then
                dupeGroupForFile = 1
                For Each filesDataRow As IndexerDataSet.IndexerFilesRow In filesData

                    ' Skipping a null hash before the increment keeps group numbers contiguous: if
                    ' the distinct list comes back as null, A, B, then A gets group 1 and B gets
                    ' group 2.
                    If Not IsDBNull(filesDataRow("Hash")) Then

                        Dim dupeFilesData As IndexerDataSet.IndexerFilesDataTable = FilesTableAdapter.GetDataByHash(filesDataRow.Hash)

                        If dupeFilesData.Count > 0 Then
                            For Each dupeFilesDataRow As IndexerDataSet.IndexerFilesRow In dupeFilesData
                                Dim insertIndexerSqlCmd As New CIndexerSqlCmd
                                insertIndexerSqlCmd.Open()
                                insertIndexerSqlCmd.InsertDupeGroups(dupeGroupForFile, dupeFilesDataRow.FileID)
                                insertIndexerSqlCmd.Close()
                            Next
                        End If

                        dupeGroupForFile += 1

                    End If


                Next
            End If

            UpdateFindDuplicateStatus(True)

        Catch ex As Exception
            LogText("In FindDuplicateFile Function:" + ex.ToString + vbCrLf)
        End Try
    End Function

    ''' <summary>
    ''' Computes MD5 over the whole content; BitConverter formats it as "AB-CD-…", which becomes 32
    ''' lower-case hex characters. FileShare.ReadWrite lets it read files that others hold open for
    ''' writing. Any failure returns Nothing, and only non-I/O errors inside the inner block are
    ''' logged.
    ''' </summary>
    Function ComputeHash(ByVal fileFullName As String) As String
        Try

            ' Same exact-Offline wait as the handlers; a missing file throws here, and the outer
            ' Catch returns Nothing without logging.
            Do While System.IO.File.GetAttributes(fileFullName) = IO.FileAttributes.Offline
                System.Threading.Thread.Sleep(500)
            Loop

            Dim fileStream As New IO.FileStream(fileFullName, IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)

            Try
                Dim Md5Hash As New System.Security.Cryptography.MD5CryptoServiceProvider
                Dim dataBuffer As String = ""
                dataBuffer = BitConverter.ToString(Md5Hash.ComputeHash(fileStream))
                fileStream.Close()

                ComputeHash = dataBuffer.Replace("-", "").ToLower

            Catch ex As Exception
                If TypeOf (ex) Is System.IO.IOException Then
                Else
                    LogText("In ComputeHash Function: " & ex.ToString & vbCrLf)
                End If
                fileStream.Close()
                Return Nothing
            End Try
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Collects the current user's desktop, documents, music and pictures folders; any error is
    ''' swallowed.
    ''' </summary>
    Sub InitIncludeFolders()
        Try
            Dim tempPath0 As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)
            Dim strSysDriver As String = tempPath0.Substring(0, tempPath0.IndexOf("\")).Trim.ToLower

            Dim strDesktop As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
            Dim strMyDocument As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            Dim strMyMusic As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic)
            Dim strMyPictures As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures)

            Dim strInclFolders() As String = {strDesktop, strMyDocument, strMyMusic, strMyPictures}
            If strInclFolders IsNot Nothing Then
                Me.mIncludeFolders.AddRange(strInclFolders)
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds the lower-cased drive of the Program Files folder, such as "c:", as the only excluded
    ''' fragment, so DirSearch skips that whole drive.
    ''' </summary>
    Sub InitExcludeFolders()
        Try
            Dim tempPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)
            Dim strSysDriver As String = tempPath.Substring(0, tempPath.IndexOf("\")).Trim.ToLower
            Dim strProgrampath As String
            If tempPath.Contains("86") Then
                strProgrampath = tempPath.Substring(0, tempPath.LastIndexOf("s") + 1)
            Else
                strProgrampath = tempPath.Substring(0, tempPath.LastIndexOf("s") + 1)
            End If

            Dim strExclFolders() As String = {strSysDriver}
            If strExclFolders IsNot Nothing Then
                Me.mExclFolders.AddRange(strExclFolders)
            End If

        Catch ex As Exception
            LogText("In InitExcludeFolders Function: " & ex.ToString & vbCrLf)
        End Try
    End Sub

    'Get Unique File Index in NTFS File System
    Public Sub GetFileUniqueIndex(ByVal sFullName As String, ByRef nIndexHigh As Integer, ByRef nIndexLow As Integer, ByRef nNumberOfLinks As Integer, ByRef nDriveSN As Integer)
        ' Opens the file for reading and asks Windows for its BY_HANDLE_FILE_INFORMATION,
        ' returning the volume serial, link count and both halves of the file index through the
        ' ByRef arguments. On access or I/O errors it returns with the arguments untouched, so
        ' callers keep their zero defaults.
        Dim FileStrm As System.IO.FileStream = Nothing
        Dim typFileInfo As BY_HANDLE_FILE_INFORMATION
        Try
            Try
                FileStrm = New System.IO.FileStream(sFullName, IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Catch ex As System.UnauthorizedAccessException
                If Not FileStrm Is Nothing Then
                    FileStrm.Close()
                End If
                Exit Sub
            Catch ex As System.IO.IOException
                If Not FileStrm Is Nothing Then
                    FileStrm.Close()
                End If
                Exit Sub
            Catch ex As Exception
                If TypeOf (ex) Is System.IO.IOException Or TypeOf (ex) Is System.UnauthorizedAccessException Then
                Else
                    LogText(ex.ToString & vbCrLf)
                End If
                Exit Sub
            End Try

            ' An invalid handle zeroes the index halves and the serial but leaves nNumberOfLinks
            ' as the caller passed it.
            With FileStrm.SafeFileHandle
                If .IsInvalid Then
                    nIndexHigh = 0
                    nIndexLow = 0
                    nDriveSN = 0
                    Exit Sub
                End If
                GetFileInformationByHandle(CInt(.DangerousGetHandle), typFileInfo)
                ' These Integer fields hold unsigned 32-bit Win32 values, so values of 2^31 and
                ' above arrive negative; the mask in the callers restores the low half.
                nIndexHigh = typFileInfo.nFileIndexHigh
                nIndexLow = typFileInfo.nFileIndexLow
                nNumberOfLinks = typFileInfo.nNumberOfLinks
                nDriveSN = typFileInfo.dwVolumeSerialNumber
            End With
            FileStrm.Close()
        Catch ex As Exception
            If TypeOf (ex) Is System.IO.IOException Or TypeOf (ex) Is System.UnauthorizedAccessException Then
            Else
                LogText("In GetFileUniqueIndex Function: " & ex.ToString & vbCrLf)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive test of whether any entry occurs anywhere inside the target; an empty
    ''' collection gives False.
    ''' </summary>
    Private Function PathContain(ByVal StrColl As Specialized.StringCollection, ByVal StrTarget As String) As Boolean
        Try
            Dim sline As String
            Dim enumer As Specialized.StringEnumerator
            enumer = StrColl.GetEnumerator
            While enumer.MoveNext()
                sline = enumer.Current
                If StrTarget.ToLower.Contains(sline.ToLower) Then
                    Return True
                End If
            End While
            Return False
        Catch ex As Exception
            LogText("In PathContain Function:" + ex.ToString + vbCrLf)
            Return False
        End Try
    End Function
#End Region

#Region " Checking table data functions "
    ''' <summary>
    ''' Reads the key-1 status row and reports whether ScanStatus equals "1". When the row is
    ''' missing it creates one, but the table already read is still empty, so this call returns
    ''' False and the scan phase runs.
    ''' </summary>
    Private Function IsScanOver() As Boolean
        Try
            Dim StatusTableAdapter As New IndexerDataSetTableAdapters.IndexerStatusTableAdapter
            StatusTableAdapter.ConnectionString = dbPathString
            Dim StatusData As IndexerDataSet.IndexerStatusDataTable = StatusTableAdapter.GetStatusData(1)

            If StatusData.Count = 0 Then
                InitStatusTable()
            End If

            For Each StatusDataRow As IndexerDataSet.IndexerStatusRow In StatusData
                ' ScanStatus is compared with the string "1", while UpdateScanStatus writes True
                ' or 0.
                If StatusDataRow.ScanStatus = "1" Then
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            LogText("In IsScanOver Function:" + ex.ToString + vbCrLf)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts the key-1 status row that every status query and update in this class addresses,
    ''' with its flag arguments passed as False.
    ''' </summary>
    Private Function InitStatusTable()
        Try
            Dim StatusTableAdapter As New IndexerDataSetTableAdapters.IndexerStatusTableAdapter
            StatusTableAdapter.ConnectionString = dbPathString
            StatusTableAdapter.InsertStatus(1, False, False, "", 0, False)
        Catch ex As Exception
            LogText("In InitStatusTable Function:" & ex.ToString & vbCrLf)
        End Try
    End Function

    ''' <summary>
    ''' Same read-or-create pattern as IsScanOver, but tests computeHashStatus as a Boolean.
    ''' </summary>
    Private Function IsComputeHashOver() As Boolean
        Try
            Dim StatusTableAdapter As New IndexerDataSetTableAdapters.IndexerStatusTableAdapter
            StatusTableAdapter.ConnectionString = dbPathString
            Dim StatusData As IndexerDataSet.IndexerStatusDataTable = StatusTableAdapter.GetStatusData(1)

            If StatusData.Count = 0 Then
                InitStatusTable()
            End If

            For Each StatusDataRow As IndexerDataSet.IndexerStatusRow In StatusData
                If StatusDataRow.computeHashStatus = True Then
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            LogText("In IsComputerHashOver Function:" + ex.ToString + vbCrLf)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same read-or-create pattern, testing findDuplicateStatus.
    ''' </summary>
    Private Function IsFindDuplicateOver() As Boolean
        Try
            Dim StatusTableAdapter As New IndexerDataSetTableAdapters.IndexerStatusTableAdapter
            StatusTableAdapter.ConnectionString = dbPathString
            Dim StatusData As IndexerDataSet.IndexerStatusDataTable = StatusTableAdapter.GetStatusData(1)

            If StatusData.Count = 0 Then
                InitStatusTable()
            End If

            For Each StatusDataRow As IndexerDataSet.IndexerStatusRow In StatusData
                If StatusDataRow.findDuplicateStatus = True Then
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            LogText("In IsFindDuplicateOver Function:" + ex.ToString + vbCrLf)
            Return False
        End Try
    End Function

#End Region

#Region " DeleteFrom database tables Functions "
    ''' <summary>
    ''' Emptying the files table also clears the hashing flag, because the hashes are stored in the
    ''' file rows.
    ''' </summary>
    Private Sub DeleteFromFiles()
        Try
            Dim FilesTableAdapter As New IndexerDataSetTableAdapters.IndexerFilesTableAdapter
            FilesTableAdapter.ConnectionString = dbPathString
            FilesTableAdapter.DeleteAllDataFromFiles()
            UpdateComputeHashStatus(False)
        Catch ex As Exception
            LogText("In DeleteFromFiles Function:" + ex.ToString + vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the scan flag together with the folders, so a failure after this point makes the next
    ''' start rescan.
    ''' </summary>
    Private Sub DeleteFromFolders()
        Try
            Dim FoldersTableAdapter As New IndexerDataSetTableAdapters.IndexerFoldersTableAdapter
            FoldersTableAdapter.ConnectionString = dbPathString
            FoldersTableAdapter.DeleteAllDataFromFolders()
            Me.UpdateScanStatus(False)
        Catch ex As Exception
            LogText("In DeleteFromFolders Function:" + ex.ToString + vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Uses CIndexerSqlCmd instead of a table adapter, and clears the duplicate-search flag once
    ''' the rows are gone.
    ''' </summary>
    Private Sub DeleteFromDupeGroups()
        Try
            Dim insertIndexerSqlCmd As New CIndexerSqlCmd
            insertIndexerSqlCmd.Open()
            insertIndexerSqlCmd.DeleteAllFromDupeGroups()
            insertIndexerSqlCmd.Close()
            UpdateFindDuplicateStatus(False)
        Catch ex As Exception
            LogText("In DeleteFromDupeGroups Function:" + ex.ToString + vbCrLf)
        End Try
    End Sub
#End Region

#Region " Update Status Table Functions "
    ''' <summary>
    ''' True writes True and False writes 0 to the key-1 row; ByRef has no effect because the
    ''' parameter is never assigned.
    ''' </summary>
    Private Sub UpdateScanStatus(ByRef scanStatus As Boolean)
        Try
            Dim StatusTableAdapter As New IndexerDataSetTableAdapters.IndexerStatusTableAdapter
            StatusTableAdapter.ConnectionString = dbPathString
            If scanStatus Then
                StatusTableAdapter.UpdateScanStatus(True, 1)
            Else
                StatusTableAdapter.UpdateScanStatus(0, 1)
            End If
        Catch ex As Exception
            LogText("In UpdateScanStatus Function:" & ex.ToString & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Same True/0 pattern as UpdateScanStatus.
    ''' </summary>
    Private Sub UpdateComputeHashStatus(ByVal computeHashStatus As Boolean)
        Try
            Dim StatusTableAdapter As New IndexerDataSetTableAdapters.IndexerStatusTableAdapter
            StatusTableAdapter.ConnectionString = dbPathString
            If computeHashStatus Then
                StatusTableAdapter.UpdateComputeHashStatus(True, 1)
            Else
                StatusTableAdapter.UpdateComputeHashStatus(0, 1)
            End If
        Catch ex As Exception
            LogText("In UpdateComputeHashStatus Function:" & ex.ToString & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Called before each hash in ComputeAllHash, so the row names the file in progress, not the
    ''' last file finished.
    ''' </summary>
    Private Sub UpdateLastComputeFile(ByVal ComputeFile As String, ByVal lastFileID As Long)
        Try
            Dim StatusTableAdapter As New IndexerDataSetTableAdapters.IndexerStatusTableAdapter
            StatusTableAdapter.ConnectionString = dbPathString
            StatusTableAdapter.UpdateLastComputeFile(ComputeFile, lastFileID, 1)
        Catch ex As Exception
            LogText("In UpdateLastComputeFile Function:" & ex.ToString & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the Boolean through unchanged to the key-1 row.
    ''' </summary>
    Private Sub UpdateFindDuplicateStatus(ByVal findDuplicateStatus As Boolean)
        Try
            Dim StatusTableAdapter As New IndexerDataSetTableAdapters.IndexerStatusTableAdapter
            StatusTableAdapter.ConnectionString = dbPathString
            StatusTableAdapter.UpdateFindDuplicateStatus(findDuplicateStatus, 1)
        Catch ex As Exception
            LogText("In UpdateFindDUplicateStatus Function:" & ex.ToString & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the lastFileID of the key-1 row, or 0 when there is no row; on an error it logs and
    ''' returns the Long default of 0.
    ''' </summary>
    Private Function GetLastComputeFileID() As Long
        Try
            Dim lastFileID As Long
            Dim StatusTableAdapter As New IndexerDataSetTableAdapters.IndexerStatusTableAdapter
            StatusTableAdapter.ConnectionString = dbPathString
            Dim StatusData As IndexerDataSet.IndexerStatusDataTable = StatusTableAdapter.GetStatusData(1)

            If StatusData.Count = 0 Then
                InitStatusTable()
            End If

            For Each StatusDataRow As IndexerDataSet.IndexerStatusRow In StatusData
                lastFileID = StatusDataRow.lastFileID
            Next

            Return lastFileID

        Catch ex As Exception
            LogText("In GetLastComputeFileID Function:" + ex.ToString + vbCrLf)
        End Try
    End Function
#End Region

#Region " Get File Unique ID Functions "
    'Used to get file unique index
    Private Structure FILETIME
        ''' <summary>
        ''' Two 32-bit halves, matching the Win32 FILETIME layout so the enclosing structure
        ''' marshals with the right field offsets.
        ''' </summary>
        Public dwLowDateTime As Integer
        Public dwHighDateTime As Integer
    End Structure

    ''' <summary>
    ''' Field order and sizes follow the Win32 BY_HANDLE_FILE_INFORMATION record; reordering or
    ''' resizing any field would shift every later field, and the index halves would then be read
    ''' from the wrong bytes.
    ''' </summary>
    Private Structure BY_HANDLE_FILE_INFORMATION
        Public dwFileAttributes As Integer
        Public ftCreationTime As FILETIME
        Public ftLastAccessTime As FILETIME
        Public ftLastWriteTime As FILETIME
        Public dwVolumeSerialNumber As Integer
        Public nFileSizeHigh As Integer
        Public nFileSizeLow As Integer
        Public nNumberOfLinks As Integer
        Public nFileIndexHigh As Integer
        Public nFileIndexLow As Integer
    End Structure

    ''' <summary>
    ''' Declares the kernel32 function with the handle as a 32-bit Integer and the record passed
    ''' ByRef, so the call writes into the caller's structure.
    ''' </summary>
    Private Declare Function GetFileInformationByHandle Lib "kernel32" (ByVal hfile As Integer, _
       ByRef lpFileInformation As BY_HANDLE_FILE_INFORMATION) As Integer
#End Region

End Class

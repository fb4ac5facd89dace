Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Keeps one SQL Server Compact file in step with the indexer. The constructor copies a template
''' database into place when needed, then Init opens Conn1 and builds schema-only tables in FilesDS,
''' with one data adapter per table. After that the class offers three ways to write: buffered rows
''' written later in batches, direct parameterized inserts and updates, and status flags in
''' IndexerStatus. It also returns paged duplicate candidates. Almost every method catches its own
''' exceptions and logs them, so callers see Nothing, False or 0 instead of an exception.
''' </summary>
Public Class IndexerDB

    ''' <summary>
    ''' Init fills this with schemas only, no data. Rows added by AddIndexerFolder, AddIndexerFile,
    ''' UpdateIndexerNTFSIndex and UpdateIndexerFileHash stay here until the matching Update method
    ''' writes them to the database.
    ''' </summary>
    Public FilesDS As New DataSet
    Public NTFSFilesDs As New DataSet
    ''' <summary>
    ''' Set once by NewProc. ConnectObj and so every query use it, so nothing can connect before a
    ''' constructor has run.
    ''' </summary>
    Private ConnString As String
    ''' <summary>
    ''' Conn1 is owned by Init and by the adapters it creates. A data adapter opens a closed
    ''' connection for Fill, FillSchema or Update and closes it again, so the adapters work while
    ''' Conn1 is closed.
    ''' </summary>
    Private Conn1, Conn2 As SqlCeConnection
    Private mAdpFiles As SqlCeDataAdapter
    Private mAdpMailItems As SqlCeDataAdapter
    Private mAdpFolders As SqlCeDataAdapter
    Private mAdpMailFolders As SqlCeDataAdapter
    Private mAdpDupeMails As SqlCeDataAdapter
    Private mAdpDupeGroups As SqlCeDataAdapter
    Private mAdpFileHash As SqlCeDataAdapter
    Private mAdpFoldersToMark As SqlCeDataAdapter

    ''' <summary>
    ''' Like mAdpIndexerNTFS, mAdpIndexerHash and mAdpFileHash, this adapter gets an UPDATE
    ''' statement as its InsertCommand. Rows added to its table are therefore written as updates to
    ''' existing rows keyed by FileID, never as new rows.
    ''' </summary>
    Private mAdpNTFS As SqlCeDataAdapter
    Private mAdpMP3 As SqlCeDataAdapter

    Private mAdpIndexerFolders As SqlCeDataAdapter
    Private mAdpIndexerFiles As SqlCeDataAdapter
    Private mAdpIndexerStatus As SqlCeDataAdapter
    Private mAdpIndexerNTFS As SqlCeDataAdapter
    Private mAdpIndexerHash As SqlCeDataAdapter
    Private mIsFolders1stRefill As Boolean = True
    Private mIsFiles1stRefill As Boolean = True
    ''' <summary>
    ''' Appended verbatim after "Order by" in every page query. It must name a column that exists in
    ''' the query being paged.
    ''' </summary>
    Protected mSortCol As String = "DupeGroupID"
    ''' <summary>
    ''' Appended as a raw SQL condition to every page query. In Visual Basic, Nothing compares equal
    ''' to "", so an unset filter means no filter.
    ''' </summary>
    Private mFilter As String
    Private mSameSizeHashCount As Long

    ''' <summary>
    ''' Only the parameterless constructor resets this to False.
    ''' </summary>
    Public IsDirty As Boolean

    Public SrchArg As SearchEngine.SearchArgs 'class that contains the last-for-search args (values, checkboxchecked ecc)

    ''' <summary>
    ''' The template of the same name ships in the application's startup folder, and NewProc and
    ''' RecopyDBFile copy it from there.
    ''' </summary>
    Protected Shared DBName As String = "DalriZo.sdf"
    Private Shared DBPathTmp As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
    ''' <summary>
    ''' Keeps everything before the last separator of the per-user application data folder. For
    ''' ...\X\Y\Z this gives ...\X\Y. NewProc may replace this shared value with the temp folder,
    ''' which then applies to every later instance and to RecopyDBFile.
    ''' </summary>
    Protected Shared DBPath As String = DBPathTmp.Substring(0, DBPathTmp.LastIndexOf(IO.Path.DirectorySeparatorChar))

    ''' <summary>
    ''' Each call returns a new, already open connection, and the caller must close it. If opening
    ''' fails, the error is logged and Nothing is returned, so the caller's next use throws inside
    ''' the caller's own Try.
    ''' </summary>
    Public Function ConnectObj() As SqlCeConnection
        Try
            Dim myConn As SqlCeConnection
            myConn = New SqlCeConnection(ConnString)
            myConn.Open()
            Return myConn
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function
    Public Sub Connect2()
        Try
            Conn2.Close()
            Conn2.Open()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when Conn1 is Nothing or already closed, so it can be called at any point.
    ''' </summary>
    Public Sub Disconnect1()
        Try
            If Conn1 IsNot Nothing Then
                If Conn1.State <> ConnectionState.Closed Then Conn1.Close()
            End If
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    Public Sub Disconnect2()
        Try
            If Conn2 IsNot Nothing Then
                If Conn2.State <> ConnectionState.Closed Then Conn2.Close()
            End If
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Runs a statement on its own connection. The inner Try makes sure the connection is still
    ''' closed when the statement fails. Failures are only logged, so the caller cannot tell that a
    ''' statement did nothing.
    ''' </summary>
    Public Sub ExecuteQuery(ByVal sql As String)
        Try
            Dim con As SqlCeConnection = Me.ConnectObj()
            Try
                Dim cmd As New SqlCeCommand(sql, con)
                cmd.ExecuteNonQuery()
                cmd = Nothing
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            con.Close()
            con = Nothing
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, as ADO.NET ExecuteScalar does. It gives Nothing
    ''' when no row matches or the command fails, and DBNull.Value when the column is null. Callers
    ''' treat both as "no row".
    ''' </summary>
    Public Function ExecuteScalar(ByVal sql As String)
        Try
            Dim SRetVal
            Dim con As SqlCeConnection = Me.ConnectObj()
            Try
                Dim cmd As New SqlCeCommand(sql, con)
                SRetVal = cmd.ExecuteScalar()
                cmd = Nothing
                con.Close()
                con = Nothing
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
                If con IsNot Nothing Then con.Close()
            End Try
            Return SRetVal
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Afterwards FilesDS is Nothing. Every method that reads FilesDS.Tables fails from then on,
    ''' including Init, whose first step clears those tables.
    ''' </summary>
    Public Sub DisposeFileDS()
        Try
            FilesDS.Tables.Clear()
            FilesDS = Nothing
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the in-memory Folders rows. The schema, the FolderId seed and the FolderPath key
    ''' stay, and the database is not touched.
    ''' </summary>
    Public Sub DisposeFileFolderTable()
        Try
            FilesDS.Tables("Folders").Rows.Clear()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    Public Function GetDS() As DataSet
        Return FilesDS
    End Function
    ''' <summary>
    ''' Counts INFORMATION_SCHEMA.TABLES rows with this name, and the conversion to Boolean turns 0
    ''' into False and 1 into True. The name is pasted into the SQL text, so it must not contain a
    ''' single quote.
    ''' </summary>
    Private Function TableExists(ByVal TableName As String) As Boolean
        Try
            Dim RetVal As Boolean
            Dim SQL As String
            SQL = "SELECT count(1) FROM INFORMATION_SCHEMA.TABLES " & _
                  "WHERE TABLE_NAME = '" + TableName + "'"
            RetVal = ExecuteScalar(SQL)
            Return RetVal
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Drops the table only when TableExists finds it, so calling this for a missing table does
    ''' nothing. The check and the drop each use their own connection.
    ''' </summary>
    Public Sub ClearTempTable(Optional ByVal TableName As String = "Paging")
        If TableExists(TableName) Then
            Dim myConn As SqlCeConnection = Me.ConnectObj()
            Dim myCmd As SqlCeCommand
            Try
                myCmd = New SqlCeCommand("drop table  " & TableName, myConn)
                myCmd.ExecuteNonQuery()
            Catch objNullEx As System.NullReferenceException
                IndexerAppLogHelper.LogText(objNullEx.ToString)
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            myConn.Close()
        End If
    End Sub

    ''' <summary>
    ''' When the table is missing, runs the caller's SQL, which is meant to create it. When it
    ''' exists, deletes all its rows and ignores the SQL. A changed table definition therefore only
    ''' takes effect after ClearTempTable has dropped the table.
    ''' </summary>
    Public Sub CreateTmpTable(ByVal SQL As String, ByVal tableName As String)
        If Not TableExists(tableName) Then
            Dim myConn As SqlCeConnection = Me.ConnectObj()
            Dim myCmd As SqlCeCommand
            Try
                myCmd = New SqlCeCommand(SQL, myConn)
                myCmd.ExecuteNonQuery()
            Catch objNullEx As System.NullReferenceException
                IndexerAppLogHelper.LogText(objNullEx.ToString)
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            myConn.Close()
        ElseIf TableExists(tableName) Then
            Dim myConn As SqlCeConnection = Me.ConnectObj()
            Dim Sql2 As String
            Dim myCmd2 As SqlCeCommand
            Sql2 = "delete from " + tableName
            Try
                myCmd2 = New SqlCeCommand(Sql2, myConn)
                myCmd2.ExecuteNonQuery()
            Catch objNullEx As System.NullReferenceException
                IndexerAppLogHelper.LogText(objNullEx.ToString)
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            myConn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns at most 20 rows. Each tmpduptable row is joined to every Files row of the same size,
    ''' so a size shared by five files yields five rows for one tmpduptable row.
    ''' </summary>
    Public Function tester1() As DataTable
        Dim dt As DataTable
        Dim myConn As SqlCeConnection = Me.ConnectObj()
        Try
            Dim Sql As String
            Dim myCmd As SqlCeCommand
            Dim myAdapter As SqlCeDataAdapter
            Dim myDS As DataSet
            Sql = "select top (20) * from tmpduptable t inner join files f on t.filesize=f.filesize"
            myCmd = New SqlCeCommand(Sql, myConn)
            myAdapter = New SqlCeDataAdapter(myCmd)
            myDS = New DataSet
            myAdapter.Fill(myDS)
            dt = myDS.Tables(0)
            myConn.Close()
            Return dt
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
        myConn.Close()
    End Function

    ''' <summary>
    ''' Uses the given folder instead of the shared DBPath. NewProc still falls back to the temp
    ''' folder if this folder does not exist.
    ''' </summary>
    Public Sub New(ByVal _DBPath As String)
        NewProc(_DBPath)
    End Sub
    ''' <summary>
    ''' With ClearPreviousDB True, any existing database at DBPath is overwritten by the template
    ''' before Init runs.
    ''' </summary>
    Public Sub New(Optional ByVal ClearPreviousDB As Boolean = False)
        NewProc(DBPath, ClearPreviousDB)
        IsDirty = False
    End Sub

    ''' <summary>
    ''' Opens the file at the given full path on a private connection and reads one versionNumber.
    ''' Any failure returns False, such as a missing file, a missing version table or a lock. True
    ''' means the stored value equals My.Settings.DBVersion and is not the literal "n/a".
    ''' </summary>
    Public Shared Function DBIsUpdated(ByVal DBFullpath As String) As Boolean
        Dim strSql As String
        Dim sCommand As SqlCeCommand
        Dim sConnection As SqlCeConnection
        Dim ConnectString As String
        Dim sqlVersion As String
        Dim myVersion As String

        ' In SQL Server Compact, Max Database Size is given in megabytes, so 3072 allows a file of
        ' up to 3 GB. NewProc uses the same value.
        ConnectString = "Data Source=" + DBFullpath + ";Max Database Size = 3072"
        sConnection = New SqlCeConnection(ConnectString)

        strSql = "select top (1) versionNumber from version"
        sCommand = New SqlCeCommand(strSql, sConnection)

        Try
            sConnection.Open()
            sqlVersion = CStr(sCommand.ExecuteScalar())
            sConnection.Close()
        Catch ex As Exception
            sConnection.Close()
            Return False
        End Try

        myVersion = My.Settings.DBVersion

        ' Or evaluates both sides. A stored "n/a" gives False even when the setting also says
        ' "n/a".
        Return Not (sqlVersion = "n/a" Or sqlVersion <> myVersion)

    End Function

    ''' <summary>
    ''' Settles the folder, builds ConnString, makes sure the database file exists, then builds the
    ''' in-memory schema. Init must come last because its FillSchema calls need the file in place.
    ''' </summary>
    Private Sub NewProc(ByVal _DBPath As String, Optional ByVal ClearPreviousDB As Boolean = False)
        'I'm not sure if C:\DocumentsAndSettings doen't exist so gotta check
        Dim fileSystem As Microsoft.VisualBasic.MyServices.FileSystemProxy

        Dim mypath As String
        fileSystem = My.Computer.FileSystem
        If Not fileSystem.DirectoryExists(_DBPath) Then
            _DBPath = fileSystem.SpecialDirectories.Temp
            ' Also changes the shared DBPath. Later parameterless instances and RecopyDBFile then
            ' use the temp folder as well.
            DBPath = _DBPath
        End If
        fileSystem = Nothing
        mypath = IO.Path.Combine(_DBPath, DBName)
        ' Points at the same file as mypath. Every connection from ConnectObj goes to this file.
        ConnString = "Data Source=" + _DBPath + "\" + DBName + ";Max Database Size = 3072"
        fileSystem = My.Computer.FileSystem


        ' The copy overwrites the file, so ClearPreviousDB discards all indexed data. An existing
        ' file is otherwise kept as it is.
        If Not fileSystem.FileExists(mypath) OrElse ClearPreviousDB Then
            fileSystem.CopyFile(IO.Path.Combine(Application.StartupPath, DBName), mypath, True)
        End If
        fileSystem = Nothing
        Init()
    End Sub

    Public Function GetConnString() As String
        Return ConnString
    End Function

    ''' <summary>
    ''' Builds the FilesDS schema one table at a time. Every block exits the whole method on error,
    ''' so every adapter after the failing one stays Nothing, and later methods that use those
    ''' adapters fail and log. Conn1 is opened here, closed after the Max(FileId) query, and must be
    ''' closed again before the Max(FolderId) query, because that query calls Open unconditionally.
    ''' </summary>
    Public Sub Init()
        Dim maxFileId As Object
        Try
            ' Clearing first lets Init run again on the same FilesDS without the previous run's
            ' tables clashing with the new schemas.
            FilesDS.Tables.Clear()
            Conn1 = Me.ConnectObj()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:FilesDS.Tables.Clear, init conn")
            Exit Sub
        End Try

        Try
            Dim SqlFiles As String

            'make the sql query for the files table:
            SqlFiles = "Select * from Files"
            'Then the DataAdapter that will handle filling the above table:
            mAdpFiles = New SqlCeDataAdapter(SqlFiles, Conn1)
            'Assign within it the mapping to the dataset .Files.FilesTableMapping:
            mAdpFiles.TableMappings.Add("Table", "Files")
            'Then use .FillSchema (which will only read the table and columns
            '(and not the data-to be filled later) from the data source
            '(in our case the SQL DB) to the DataSet:
            mAdpFiles.FillSchema(FilesDS, SchemaType.Mapped)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLFiles")
            Exit Sub
        End Try

        Try
            Dim SqlIndexerFiles As String

            SqlIndexerFiles = "Select * from IndexerFiles"
            mAdpIndexerFiles = New SqlCeDataAdapter(SqlIndexerFiles, Conn1)
            mAdpIndexerFiles.TableMappings.Add("Table", "IndexerFiles")
            mAdpIndexerFiles.FillSchema(FilesDS, SchemaType.Mapped)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLIndexerFiles")
            Exit Sub
        End Try

        Try
            Dim SqlIndexerStatus As String

            SqlIndexerStatus = "Select * from IndexerStatus"
            mAdpIndexerStatus = New SqlCeDataAdapter(SqlIndexerStatus, Conn1)
            mAdpIndexerStatus.TableMappings.Add("Table", "IndexerStatus")
            mAdpIndexerStatus.FillSchema(FilesDS, SchemaType.Mapped)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLIndexerStatus")
            Exit Sub
        End Try

        Try
            Dim SqlIndexerFolders As String

            SqlIndexerFolders = "Select * from IndexerFolders"
            mAdpIndexerFolders = New SqlCeDataAdapter(SqlIndexerFolders, Conn1)
            mAdpIndexerFolders.TableMappings.Add("Table", "IndexerFolders")
            mAdpIndexerFolders.FillSchema(FilesDS, SchemaType.Mapped)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLIndexerFolders")
            Exit Sub
        End Try

        Try
            Dim SqlIndexerNTFS As String

            ' IndexerNTFS is a six-column view of IndexerFiles. UpdateIndexerNTFSIndex adds rows
            ' by position, so this column order must match the order of the array it builds.
            SqlIndexerNTFS = "Select FileID, NTFSIndex,NTFSIndexHigh,NTFSIndexLow,NTFSNumOfLinks, NTFSDriveSN from IndexerFiles"
            mAdpIndexerNTFS = New SqlCeDataAdapter(SqlIndexerNTFS, Conn1)
            mAdpIndexerNTFS.TableMappings.Add("Table", "IndexerNTFS")
            mAdpIndexerNTFS.FillSchema(FilesDS, SchemaType.Mapped)

            ' Each added IndexerNTFS row becomes an UPDATE of the IndexerFiles row with the same
            ' FileID, and a FileID with no row changes nothing. The parameters are added in the
            ' same order as the ? markers, so the two must be kept in step.
            mAdpIndexerNTFS.InsertCommand = New SqlCeCommand("update IndexerFiles set NTFSIndex=?,NTFSIndexHigh=?,NTFSIndexLow=?,NTFSNumOfLinks=?, NTFSDriveSN=? where FileID=?", Conn1)
            mAdpIndexerNTFS.InsertCommand.Parameters.Add("NTFSIndex", SqlDbType.BigInt, 8, "NTFSIndex")
            mAdpIndexerNTFS.InsertCommand.Parameters.Add("NTFSIndexHigh", SqlDbType.BigInt, 8, "NTFSIndexHigh")
            mAdpIndexerNTFS.InsertCommand.Parameters.Add("NTFSIndexLow", SqlDbType.BigInt, 8, "NTFSIndexLow")
            mAdpIndexerNTFS.InsertCommand.Parameters.Add("NTFSNumOfLinks", SqlDbType.BigInt, 8, "NTFSNumOfLinks")
            mAdpIndexerNTFS.InsertCommand.Parameters.Add("NTFSDriveSN", SqlDbType.BigInt, 8, "NTFSDriveSN")
            mAdpIndexerNTFS.InsertCommand.Parameters.Add("FileID", SqlDbType.BigInt, 8, "FileID")
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLIndexerNTFS")
            Exit Sub
        End Try

        Try
            Dim sqlindexerHash As String
            ' UpdateIndexerFileHash adds rows as FileID, Hash, ComputeHashStatus, which is the
            ' column order selected here.
            sqlindexerHash = "Select FileID, Hash, ComputeHashStatus from IndexerFiles"
            mAdpIndexerHash = New SqlCeDataAdapter(sqlindexerHash, Conn1)
            mAdpIndexerHash.TableMappings.Add("Table", "IndexerHash")
            mAdpIndexerHash.FillSchema(FilesDS, SchemaType.Mapped)
            mAdpIndexerHash.InsertCommand = New SqlCeCommand("update IndexerFiles set Hash=?, ComputeHashStatus=? where FileID=?", Conn1)
            ' 32 characters fits the 32 hex digits of an MD5 digest as produced by ComputeHash.
            mAdpIndexerHash.InsertCommand.Parameters.Add("Hash", SqlDbType.NChar, 32, "Hash")
            mAdpIndexerHash.InsertCommand.Parameters.Add("ComputeHashStatus", SqlDbType.Bit, 1, "ComputeHashStatus")
            mAdpIndexerHash.InsertCommand.Parameters.Add("FileID", SqlDbType.BigInt, 8, "FileID")
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLIndexerHash")
            Exit Sub
        End Try

        Try
            Dim sqlfileHash As String
            ' Same pattern for Files: each added FilesHashes row updates Hash on the Files row
            ' with its FileID.
            sqlfileHash = "Select FileID, Hash from Files"
            mAdpFileHash = New SqlCeDataAdapter(sqlfileHash, Conn1)
            mAdpFileHash.TableMappings.Add("Table", "FilesHashes")
            mAdpFileHash.FillSchema(FilesDS, SchemaType.Mapped)
            mAdpFileHash.InsertCommand = New SqlCeCommand("update Files set Hash=? where FileID=?", Conn1)
            mAdpFileHash.InsertCommand.Parameters.Add("Hash", SqlDbType.NChar, 32, "Hash")
            mAdpFileHash.InsertCommand.Parameters.Add("FileID", SqlDbType.BigInt, 8, "FileID")
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLFileHash")
            Exit Sub
        End Try

        Try
            'Since we are going to add rows to the DataSet (hence Inserted in the DB),
            'we also need to set the "ID" fields to be auto-Increment so
            'SQL Server will not break & will Auto assign Primary Key values for
            'the new added rows. This we'll do by querying the DB directly
            'via a SQLCommand Object, to find the Highest value existing for
            'the Primary key (in this case "FileID" for the Files Table).
            Dim Sql As String, myCmd As SqlCeCommand
            ' The highest existing FileId seeds the in-memory counter, so new Files rows get ids
            ' after those already in the database.
            Sql = "Select Max(FileId) from Files"
            'Once we get the correct Sql query to get the Max FileId, let's create
            'the SqlCommand Object and assign to it the query & connection string:
            myCmd = New SqlCeCommand(Sql, Conn1)
            'Note: Normally you would like to check better the case a connection
            'failure before executing any action & handle it accordingly.
            If Conn1.State <> ConnectionState.Open Then Conn1.Open()
            'Use ".ExecuteScalar()" (you are after a specific scalar value):
            maxFileId = myCmd.ExecuteScalar
            ' Closing here matters, because the Folders block below calls Conn1.Open without
            ' checking, and Open on an open connection throws.
            Conn1.Close()
            'Now that we got the neccesary info, we can proceed & make the
            'required changes to our DataSet structure (the one created above):
            FilesDS.Tables("Files").Columns("FileId").AutoIncrement = True
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLMaxFileId")
            Exit Sub
        End Try

        Try
            'Now we need to set the initial Seed value to the last highest value
            '(I'm using the local variable to do that as per the example from MS
            'but I thing it's redundant as you can access the value using the
            'DataSet itself, same way the Primary Key has been made):
            Dim lastFileId As Long
            ' On an empty Files table, Max returns DBNull and lastFileId stays 0, so the seed is 1.
            ' If the highest FileId is 41, the seed is 42.
            If Not IsDBNull(maxFileId) Then lastFileId = maxFileId
            FilesDS.Tables("Files").Columns("FileId").AutoIncrementSeed = lastFileId + 1
            'And finally for the Files Table, we also need to set a combination
            '"Primary Key" field which in our case is FileName and FolderID:
            Dim PK(1) As DataColumn
            PK(0) = FilesDS.Tables("Files").Columns("FileName")
            PK(1) = FilesDS.Tables("Files").Columns("FolderID")
            ' With FileName and FolderID as a composite key, adding the same file name to the same
            ' folder twice throws a ConstraintException in FilesDS.
            FilesDS.Tables("Files").PrimaryKey = PK
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:nMaxFileId")
            Exit Sub
        End Try

        Try
            Dim SqlMailItems As String
            SqlMailItems = "Select * from MailItems"
            mAdpMailItems = New SqlCeDataAdapter(SqlMailItems, Conn1)
            mAdpMailItems.TableMappings.Add("Table", "MailItems")
            mAdpMailItems.FillSchema(FilesDS, SchemaType.Mapped)
            'Now we do also need to set a simple "Primary Key" to "EntryID"
            'field for this Table (similar to the "Files" one):
            Dim PK(0) As DataColumn
            PK(0) = FilesDS.Tables("MailItems").Columns("EntryID")
            ' Adding two MailItems rows with the same EntryID throws a ConstraintException.
            FilesDS.Tables("MailItems").PrimaryKey = PK
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLMailItems")
            Exit Sub
        End Try
        Dim SqlFolders As String
        Try
            SqlFolders = "Select * from Folders"
            mAdpFolders = New SqlCeDataAdapter(SqlFolders, Conn1)
            mAdpFolders.TableMappings.Add("Table", "Folders")
            mAdpFolders.FillSchema(FilesDS, SchemaType.Mapped)

            'FolderId autoincrement code start
            Dim SqlLastFolder As String = "Select Max(FolderId) from Folders"
            Dim cmdLastFolder As New SqlCeCommand(SqlLastFolder, Conn1)
            Dim tFolder As Object
            Dim LastFolder As Long
            ' Relies on Conn1 being closed at this point. It was closed after the Max(FileId)
            ' query, and the FillSchema calls in between open and close it themselves.
            Conn1.Open()
            tFolder = cmdLastFolder.ExecuteScalar
            Conn1.Close()
            If Not IsDBNull(tFolder) Then LastFolder = tFolder
            FilesDS.Tables("Folders").Columns("FolderId").AutoIncrement = True
            ' Same seeding as for FileId: an empty table gives 1, and a highest FolderId of 9
            ' gives 10.
            FilesDS.Tables("Folders").Columns("FolderId").AutoIncrementSeed = LastFolder + 1
            'FolderId autoincrement code end

            Dim PK(0) As DataColumn 'Folder path should have no duplicates
            PK(0) = FilesDS.Tables("Folders").Columns("FolderPath")
            ' Adding a second Folders row with a path that is already present throws a
            ' ConstraintException.
            FilesDS.Tables("Folders").PrimaryKey = PK
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLFolders")
            Exit Sub
        End Try

        'Table MailFolders
        Try
            Dim SqlMailFolders As String
            SqlMailFolders = "Select * from MailFolders"
            mAdpMailFolders = New SqlCeDataAdapter(SqlMailFolders, Conn1)
            mAdpMailFolders.TableMappings.Add("Table", "MailFolders")
            mAdpMailFolders.FillSchema(FilesDS, SchemaType.Mapped)
            Dim PK(0) As DataColumn
            PK(0) = FilesDS.Tables("MailFolders").Columns("EntryID")
            FilesDS.Tables("MailFolders").PrimaryKey = PK
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLMailFolders")
            Exit Sub
        End Try
        Try
            Dim SqlDupeMails As String 'Starting Jan 7, 2009
            SqlDupeMails = "Select * from DupeMails"
            mAdpDupeMails = New SqlCeDataAdapter(SqlDupeMails, Conn1)
            mAdpDupeMails.TableMappings.Add("Table", "DupeMails")
            mAdpDupeMails.FillSchema(FilesDS, SchemaType.Mapped)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLDupeMails")
            Exit Sub
        End Try
        Try
            Dim SqlDupeGroups As String 'Starting Jan 5, 2009
            SqlDupeGroups = "Select * from DupeGroups"
            mAdpDupeGroups = New SqlCeDataAdapter(SqlDupeGroups, Conn1)
            mAdpDupeGroups.TableMappings.Add("Table", "DupeGroups")
            mAdpDupeGroups.FillSchema(FilesDS, SchemaType.Mapped)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLDupeGroups")
            Exit Sub
        End Try
        Try
            Dim SqlFoldersToMark As String 'Starting Jan 7, 2009
            SqlFoldersToMark = "Select * from FoldersToMark"
            mAdpFoldersToMark = New SqlCeDataAdapter(SqlFoldersToMark, Conn1)
            mAdpFoldersToMark.TableMappings.Add("Table", "FoldersToMark")
            mAdpFoldersToMark.FillSchema(FilesDS, SchemaType.Mapped)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLFoldersToMark")
            Exit Sub
        End Try
        Try
            Dim SqlNTFS As String
            ' Unlike IndexerNTFS, this view of Files has no NTFSIndex column, and its UPDATE
            ' writes only the high and low parts, the link count and the drive serial.
            SqlNTFS = "Select FileID, NTFSIndexHigh, NTFSIndexLow, NTFSNumOfLinks, NTFSDriveSN from Files"
            mAdpNTFS = New SqlCeDataAdapter(SqlNTFS, Conn1)
            mAdpNTFS.TableMappings.Add("Table", "NTFS")
            mAdpNTFS.FillSchema(FilesDS, SchemaType.Mapped)
            mAdpNTFS.InsertCommand = New SqlCeCommand("update Files set NTFSIndexHigh=?, NTFSIndexLow=? ,NTFSNumOfLinks=?, NTFSDriveSN=? where FileID=?", Conn1)
            mAdpNTFS.InsertCommand.Parameters.Add("NTFSIndexHigh", SqlDbType.BigInt, 8, "NTFSIndexHigh")
            mAdpNTFS.InsertCommand.Parameters.Add("NTFSIndexLow", SqlDbType.BigInt, 8, "NTFSIndexLow")
            mAdpNTFS.InsertCommand.Parameters.Add("NTFSNumOfLinks", SqlDbType.BigInt, 8, "NTFSNumOfLinks")
            mAdpNTFS.InsertCommand.Parameters.Add("NTFSDriveSN", SqlDbType.BigInt, 8, "NTFSDriveSN")
            mAdpNTFS.InsertCommand.Parameters.Add("FileID", SqlDbType.BigInt, 8, "FileID")
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLNTFS")
            Exit Sub
        End Try

        Try

            Dim SqlMP3 As String
            SqlMP3 = "select * from MP3Item"
            mAdpMP3 = New SqlCeDataAdapter(SqlMP3, Conn1)
            mAdpMP3.TableMappings.Add("Table", "MP3Item")
            mAdpMP3.FillSchema(FilesDS, SchemaType.Mapped)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:SQLMP3")
            Exit Sub
        End Try

        Try
            'This is the end of the Init procedure, so here we close the connection.
            Conn1.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString + "SearchDB:Init:Conn.Close")
        End Try

    End Sub
    ''' <summary>
    ''' Copies the template over the current database, showing the Windows copy dialogs. If the user
    ''' cancels, DoNothing means no exception is raised. Other failures show a message box. Init is
    ''' not rerun, and Windows file names ignore case, so "dalrizo.sdf" names the same file as
    ''' DBName.
    ''' </summary>
    Public Sub RecopyDBFile()
        Try
            My.Computer.FileSystem.CopyFile(Application.StartupPath + "\dalrizo.sdf", IndexerDB.DBPath + "\" + IndexerDB.DBName, FileIO.UIOption.AllDialogs, FileIO.UICancelOption.DoNothing)
        Catch ex As Exception
            MsgBox("Clear DD Error! Please reinstall DalriZo!", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Public Enum ResultType
        AnyDuplicates
        BothDuplicates
        UniqueSet1
        UniqueSet2
        UniqueNInternalDuplicate1
        UniqueNInternalDuplicate2
    End Enum

    Public Enum ExportType
        CSV
        Excel
        XMS
    End Enum

    ''' <summary>
    ''' Returns one page of SQL, with mFilter and mSortCol added. The filter is joined with "and"
    ''' only if the text contains lowercase "where", because String.Contains is case-sensitive.
    ''' Otherwise the filter is added with "where". Fill skips p rows and keeps up to n, so p=200
    ''' and n=100 gives rows 201 to 300 in sort order, and n=-1 returns every row and ignores p.
    ''' Skipped rows are still read from the database, so later pages cost more. p and n must fit in
    ''' an Integer.
    ''' </summary>
    Public Function GetResultDataSet(ByVal p As Long, ByVal n As Long, ByVal SQL As String) As DataSet 'Paging function
        Dim myConn As SqlCeConnection = Me.ConnectObj()
        Try
            Dim SqlText As String
            Dim myAdapter As SqlCeDataAdapter
            Dim myDS As DataSet
            SqlText = SQL
            If mFilter <> "" Then
                If Not SqlText.Contains("where") Then
                    SqlText += " where " + mFilter
                Else
                    SqlText += " and " + mFilter
                End If
            End If
            SqlText += " Order by " + mSortCol
            myAdapter = New SqlCeDataAdapter(SqlText, myConn)
            myDS = New DataSet
            myAdapter.TableMappings.Add("Table", "Result")
            If n = -1 Then
                myAdapter.Fill(myDS)
            Else
                myAdapter.Fill(myDS, p, n, "Result")
            End If
            myConn.Close()
            Return myDS
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
        myConn.Close()
    End Function

    ''' <summary>
    ''' The candidate set is every Files row whose size occurs at least twice in Files. For sizes
    ''' 10, 10 and 7, only the two 10-byte files are returned. The left join keeps files that have
    ''' no MailItems row, with null mail columns.
    ''' </summary>
    Public Function GetResultDataSet(ByVal p As Long, ByVal n As Long) As DataSet 'Paging function
        Dim SqlRegular As String
        SqlRegular = "Select * from (Files f inner join Folders d on f.folderId=d.folderId) left join MailItems m on m.fileid=f.fileid" +
                     " where FileSize in (Select  FileSize from Files  group by filesize having Count(FileSize)>1) "
        Return GetResultDataSet(p, n, SqlRegular)
    End Function

    Public Function GetResultDataSet() As DataSet 'Paging function
        ' Passing -1 for n returns the whole filtered, sorted set in one DataSet.
        Return GetResultDataSet(-1, -1)
    End Function

    ''' <summary>
    ''' Hashes every file-system candidate from GetResultDataSet and stores the results as new
    ''' Hashes rows. The hash is written as uppercase hex without dashes, so the bytes AB 01 become
    ''' "AB01", whereas ComputeHash(String) returns lowercase. A file that cannot be opened shows
    ''' its error in a message box and is skipped. Application.DoEvents keeps the form responsive
    ''' while long files are hashed on the UI thread.
    ''' </summary>
    Public Sub ComputeHash()
        Dim myConn As SqlCeConnection = Me.ConnectObj()
        Try
            Dim Sql As String
            Sql = "Select * from Hashes"
            Dim adapter As New SqlCeDataAdapter(Sql, myConn)
            Dim ds As New DataSet
            adapter.Fill(ds)
            Dim resultDS As DataSet = Me.GetResultDataSet
            Dim md5 As Security.Cryptography.MD5CryptoServiceProvider
            Dim MyFileStream As System.IO.FileStream
            md5 = New Security.Cryptography.MD5CryptoServiceProvider()

            For Each resultDR As DataRow In resultDS.Tables(0).Rows
                If resultDR("SourceType") = SearchEngine.enumSourceType.FileSystem Then
                    Dim fullpath As String
                    fullpath = resultDR("FolderPath") & "\" & resultDR("FileName")
                    MyFileStream = Nothing
                    Try
                        MyFileStream = New System.IO.FileStream(fullpath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    If MyFileStream IsNot Nothing Then
                        Dim hashDr As DataRow = ds.Tables(0).NewRow
                        hashDr("FileID") = resultDR("FileID")
                        Dim hash As Byte()
                        hash = md5.ComputeHash(MyFileStream)
                        hashDr("HashValue") = Replace(BitConverter.ToString(hash), "-", "")
                        ds.Tables(0).Rows.Add(hashDr)
                        MyFileStream.Close()
                        MyFileStream = Nothing
                    End If
                End If
                Application.DoEvents()
            Next
            ' The command builder must exist before Update so the adapter can derive an INSERT
            ' from the "Select * from Hashes" query for the new rows.
            Dim cmdb As New SqlCeCommandBuilder(adapter)
            adapter.Update(ds)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
        myConn.Close()
    End Sub

    ''' <summary>
    ''' Returns the MD5 of the file as 32 lowercase hex characters, or Nothing when the file cannot
    ''' be opened or read. Open failures are not logged, and read failures are logged only if they
    ''' are not IOExceptions. FileShare.ReadWrite lets it read files that other processes have open
    ''' for writing.
    ''' </summary>
    Public Function ComputeHash(ByVal fileFullName As String) As String
        Try
            Dim fs As System.IO.FileStream = New System.IO.FileStream(fileFullName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
            Try
                Dim md5 As Security.Cryptography.MD5CryptoServiceProvider = New Security.Cryptography.MD5CryptoServiceProvider()
                Dim hashValue As String = ""
                hashValue = BitConverter.ToString(md5.ComputeHash(fs))
                fs.Close()
                Return hashValue.Replace("-", "").ToLower
            Catch ex As Exception
                If Not TypeOf (ex) Is IO.IOException Then IndexerAppLogHelper.LogText(ex.ToString)
                fs.Close()
                Return Nothing
            End Try
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Only buffers the row in FilesDS, and nothing reaches the database until UpdateIndexerFolders
    ''' runs. Returns 1 when the row was added and 0 when adding it threw.
    ''' </summary>
    Public Function AddIndexerFolder(ByVal nMachineID As Integer, ByVal sFolderPath As String) As Integer
        Try
            Dim ds As DataTable = FilesDS.Tables("IndexerFolders")
            Dim dr As DataRow
            dr = ds.NewRow()
            dr("MachineID") = nMachineID
            dr("FolderPath") = sFolderPath
            ds.Rows.Add(dr)
            Return 1
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes the folder at once on its own connection, always with MachineID 0, and stores the
    ''' path with its case unchanged.
    ''' </summary>
    Public Function AddIndexerFolderDirect(ByVal sFolderPath As String) As Long
        Try
            'Cannot use Table adapter due to uniqueidentifier fields
            Dim sSQL As String
            sSQL = "Insert into IndexerFolders(MachineID,FolderPath) " & _
                        "Values(0,@FolderPath)"

            Dim connection As SqlCeConnection
            connection = Me.ConnectObj()
            Try
                Dim command As SqlCeCommand
                command = New SqlCeCommand(sSQL, connection)
                command.Parameters.Add(New SqlCeParameter("@FolderPath", SqlDbType.NVarChar, 255))
                command.Parameters.Item("@FolderPath").Value = sFolderPath
                command.ExecuteNonQuery()
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
            Return 1
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return 0
        End Try
    End Function

    Public Function IsIndexerFolderExist(ByVal FolderPath As String) As Boolean
        Try
            Dim sSQL As String
            ' Lowercases the path and doubles each single quote, so O'Brien becomes o''brien in
            ' the SQL literal. Any row with that path counts as a match.
            sSQL = String.Format("Select * from IndexerFolders where FolderPath='{0}'", FolderPath.ToLower.Replace("'", "''"))

            Dim found As Object
            found = ExecuteScalar(sSQL)
            ' Nothing means no row matched. DBNull.Value means the first column of the matching
            ' row was null, and that is also reported as not found.
            If found Is DBNull.Value Or found Is Nothing Then Return False
            Return True
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Splits the path at its last separator ("\", "/" under Mono), so C:\a\b.txt is looked up as
    ''' folder "c:\a" and name "b.txt". A path without a separator makes Substring throw, which is
    ''' logged, and the function then returns False.
    ''' </summary>
    Public Function IsIndexerFileExist(ByVal FileFullPath As String) As Boolean
        Try
            Dim sSQL As String
            Dim FolderPath As String, FileName As String
            FolderPath = FileFullPath.Substring(0, FileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
            FileName = FileFullPath.Substring(FileFullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            sSQL = String.Format("Select * from IndexerFiles inf " + _
                                 "inner join IndexerFolders info on inf.folderid=info.folderid " + _
                                 "where info.FolderPath='{0}' and inf.FileName='{1}'", FolderPath.ToLower.Replace("'", "''"), FileName.ToLower.Replace("'", "''"))

            Dim found As Object
            found = ExecuteScalar(sSQL)
            If found Is DBNull.Value Or found Is Nothing Then Return False
            Return True
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' The command builder derives insert, update and delete commands from the Select * query.
    ''' Update then writes every pending row added by AddIndexerFolder.
    ''' </summary>
    Public Sub UpdateIndexerFolders()
        Try
            Dim cmdb As New SqlCeCommandBuilder(mAdpIndexerFolders)
            mAdpIndexerFolders.Update(FilesDS.Tables("IndexerFolders"))
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Buffers one file in FilesDS until UpdateIndexerFiles. nFolderID should belong to an
    ''' IndexerFolders row already in the database, because the inner joins in
    ''' GetTopHundredIndexerFiles and GetThousandIndexerFiles drop files whose folder is missing.
    ''' </summary>
    Public Function AddIndexerFile(ByVal sName As String, ByVal nFolderID As Long, ByVal nFileSize As Long, ByVal dModDate As DateTime) As Integer
        Try
            Dim ds As DataTable = FilesDS.Tables("IndexerFiles")
            Dim dr As DataRow
            dr = ds.NewRow()
            dr("FolderID") = nFolderID
            dr("FileSize") = nFileSize
            dr("ModDate") = dModDate
            dr("FileName") = sName
            ds.Rows.Add(dr)
            Return 1
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes a file row immediately with ComputeHashStatus 1, so GetTopHundredIndexerFiles never
    ''' picks it up again. The folder is found by its trimmed, lowercased path, using the highest
    ''' FolderID when several match. A Nothing hash is stored as an empty string, and that still
    ''' counts as "hash is not null" in ComputedTotalFilesNum.
    ''' </summary>
    Public Function AddIndexerFileHashDirect(ByVal fileFullPath As String, ByVal FileSize As Long, ByVal modDate As DateTime, _
                                             ByVal Hash As String, Optional ByVal NTFSNumOfLinks As Integer = 0, Optional ByVal NTFSDriveSN As Integer = 0, Optional ByVal NTFSIndex As Long = 0, _
                                             Optional ByVal NTFSIndexHigh As Long = 0, Optional ByVal NTFSIndexLow As Long = 0) As Long

        Try
            Dim myCommand As SqlCeCommand
            Dim connection As SqlCeConnection
            Dim FolderPath As String, FileName As String, folderID As Long
            FolderPath = fileFullPath.Substring(0, fileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
            FileName = fileFullPath.Substring(fileFullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            Dim sFolderID As Object
            Dim Sql As String
            Sql = "Select Max(folderID) from IndexerFolders where folderPath='" + FolderPath.Trim.ToLower.Replace("'", "''") + "'"
            sFolderID = ExecuteScalar(Sql)
            If sFolderID Is DBNull.Value Or sFolderID Is Nothing Then
                ' AddIndexerFolderDirect returns a success flag, so the new folder's id is read back.
                AddIndexerFolderDirect(FolderPath)
                folderID = Convert.ToInt64(ExecuteScalar(Sql))
            Else
                folderID = Convert.ToInt64(ExecuteScalar(Sql))
            End If

            myCommand = New SqlCeCommand
            connection = Me.ConnectObj()
            Try
                myCommand.Connection = connection
                Sql = "Insert into IndexerFiles(ComputeHashStatus,Hash,fileSize,ModDate,NTFSNumOfLinks,NTFSDriveSN,NTFSIndex,FileName,FolderID,NTFSIndexHigh,NTFSIndexLow) " & _
                            "Values(1,@Hash,@FileSize,@modDate,@NTFSNumOfLinks,@NTFSDriveSN,@NTFSIndex,@fileName,@folderID,@NTFSIndexHigh,@NTFSIndexLow)"
                myCommand.CommandText = Sql
                myCommand.Parameters.Add(New SqlCeParameter("@Hash", SqlDbType.NVarChar, 32))
                If Hash Is Nothing Then
                    myCommand.Parameters.Item("@Hash").Value = ""
                Else
                    myCommand.Parameters.Item("@Hash").Value = Hash
                End If

                myCommand.Parameters.Add(New SqlCeParameter("@fileSize", SqlDbType.BigInt))
                myCommand.Parameters.Item("@fileSize").Value = FileSize

                myCommand.Parameters.Add(New SqlCeParameter("@modDate", SqlDbType.DateTime))
                myCommand.Parameters.Item("@modDate").Value = modDate

                myCommand.Parameters.Add(New SqlCeParameter("@NTFSNumOfLinks", SqlDbType.Int))
                myCommand.Parameters.Item("@NTFSNumOfLinks").Value = NTFSNumOfLinks

                myCommand.Parameters.Add(New SqlCeParameter("@NTFSDriveSN", SqlDbType.Int))
                myCommand.Parameters.Item("@NTFSDriveSN").Value = NTFSDriveSN

                myCommand.Parameters.Add(New SqlCeParameter("@NTFSIndex", SqlDbType.BigInt))
                myCommand.Parameters.Item("@NTFSIndex").Value = NTFSIndex


                myCommand.Parameters.Add(New SqlCeParameter("@fileName", SqlDbType.NVarChar, 255))
                myCommand.Parameters.Item("@fileName").Value = FileName

                myCommand.Parameters.Add(New SqlCeParameter("@folderID", SqlDbType.BigInt))
                myCommand.Parameters.Item("@folderID").Value = folderID

                myCommand.Parameters.Add(New SqlCeParameter("@NTFSIndexHigh", SqlDbType.BigInt))
                myCommand.Parameters.Item("@NTFSIndexHigh").Value = NTFSIndexHigh

                myCommand.Parameters.Add(New SqlCeParameter("@NTFSIndexLow", SqlDbType.BigInt))
                myCommand.Parameters.Item("@NTFSIndexLow").Value = NTFSIndexLow

                myCommand.ExecuteNonQuery()
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every row with this name in every folder row whose path equals the given one. The
    ''' comparison uses the path as given, without lowercasing. Parameters are used, so quotes in
    ''' names need no escaping.
    ''' </summary>
    Public Sub DeleteIndexerFile(ByVal fileFullPath As String)
        Try
            Dim myCommand As SqlCeCommand
            Dim connection As SqlCeConnection
            Dim FolderPath As String, FileName As String
            FolderPath = fileFullPath.Substring(0, fileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
            FileName = fileFullPath.Substring(fileFullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1)

            Dim Sql As String


            Sql = "Delete from IndexerFiles where fileName=@fileName and folderID in (Select folderID from IndexerFolders Where FolderPath=@FolderPath)"
            myCommand = New SqlCeCommand
            connection = Me.ConnectObj()
            Try
                myCommand.Connection = connection
                myCommand.CommandText = Sql

                myCommand.Parameters.Add(New SqlCeParameter("@fileName", SqlDbType.NVarChar, 255))
                myCommand.Parameters.Item("@fileName").Value = FileName

                myCommand.Parameters.Add(New SqlCeParameter("@FolderPath", SqlDbType.NVarChar, 255))
                myCommand.Parameters.Item("@FolderPath").Value = FolderPath

                myCommand.ExecuteNonQuery()
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' GetChanges returns Nothing when no row is pending, which is why Update is guarded. The
    ''' command builder supplies the INSERT for the Added rows in the copy. The buffered rows are
    ''' then cleared, so the next call does not send them again.
    ''' </summary>
    Public Sub UpdateIndexerFiles()
        Try
            'Use the updated IndexerFiles dataset to update the DB

            Dim ds As DataTable
            Dim cmdb As New SqlCeCommandBuilder(mAdpIndexerFiles)
            ds = FilesDS.Tables("IndexerFiles").GetChanges()
            If ds IsNot Nothing Then mAdpIndexerFiles.Update(ds)
            FilesDS.Tables("IndexerFiles").Clear()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds an Added-state row by position in IndexerNTFS column order. UpdateIndexerNTFSIndexes
    ''' later sends it through the UPDATE that acts as InsertCommand. Any error is logged.
    ''' </summary>
    Public Sub UpdateIndexerNTFSIndex(ByVal FileID As Integer, ByVal NTFSIndex As Long, ByVal NTFSIndexHigh As Long, ByVal NTFSIndexLow As Long, ByVal NumberOfLinks As Integer, ByVal DriveSN As Integer)
        Try
            'UPDATE Files COMMAND (accessing a FULL Command thru the adapter)
            Dim ds As DataTable
            ds = FilesDS.Tables("IndexerNTFS")
            ds.Rows.Add(New Object() {FileID, NTFSIndex, NTFSIndexHigh, NTFSIndexLow, NumberOfLinks, DriveSN})
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends pending IndexerNTFS rows to the database in batches of at most 1000, so 2500 rows go
    ''' out as 1000, 1000 and 500. A batch that fails is logged and the loop goes on with the next
    ''' one, so one bad row only loses its own batch. The buffered rows are then cleared, so the
    ''' next call sends only rows added since.
    ''' </summary>
    Public Sub UpdateIndexerNTFSIndexes()
        Dim BLOCK_SIZE As Integer
        Try
            Dim ds As DataTable
            Dim rows() As DataRow
            Dim i As Integer
            Dim aSize As Integer
            Dim aBatch() As DataRow
            BLOCK_SIZE = 1000 '1000 records at a clip
            ds = FilesDS.Tables("IndexerNTFS").GetChanges()
            If ds Is Nothing Then Exit Sub
            rows = ds.Select()
            i = 0
            aSize = rows.Length
            ReDim aBatch(BLOCK_SIZE - 1)
            Do While i < aSize
                Try
                    If aSize - i >= BLOCK_SIZE Then
                        Array.Copy(rows, i, aBatch, 0, BLOCK_SIZE)
                        i = i + BLOCK_SIZE
                    Else
                        Array.Copy(rows, i, aBatch, 0, aSize - i)
                        i = aSize
                    End If
                    If aBatch.Length > 0 Then mAdpIndexerNTFS.Update(aBatch)
                Catch ex As Exception
                    IndexerAppLogHelper.LogText(ex.ToString)
                End Try
            Loop
            FilesDS.Tables("IndexerNTFS").Clear()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same buffering as UpdateIndexerNTFSIndex, but with no Try, so an error such as FilesDS being
    ''' Nothing reaches the caller. The Integer status goes into a Bit column, where any nonzero
    ''' value becomes True.
    ''' </summary>
    Public Sub UpdateIndexerFileHash(ByVal FileID As Integer, ByVal Hash As String, ByVal ComputeHashStatus As Integer)
        'UPDATE Files COMMAND (accessing a FULL Command thru the adapter)
        Dim ds As DataTable
        ds = FilesDS.Tables("IndexerHash")
        ds.Rows.Add(New Object() {FileID, Hash, ComputeHashStatus})
    End Sub

    ''' <summary>
    ''' Batches pending IndexerHash rows in the same way as UpdateIndexerNTFSIndexes. Each row
    ''' becomes an UPDATE of Hash and ComputeHashStatus for its FileID. The buffered rows are then
    ''' cleared.
    ''' </summary>
    Public Sub UpdateIndexerFilesHashes()
        Dim BLOCK_SIZE As Integer
        Try
            Dim ds As DataTable
            Dim rows() As DataRow
            Dim i As Integer
            Dim aSize As Integer
            Dim aBatch() As DataRow
            BLOCK_SIZE = 1000 '1000 records at a clip
            ds = FilesDS.Tables("IndexerHash").GetChanges()
            If ds Is Nothing Then Exit Sub
            rows = ds.Select()
            i = 0
            aSize = rows.Length
            ReDim aBatch(BLOCK_SIZE - 1)
            Do While i < aSize
                Try
                    If aSize - i >= BLOCK_SIZE Then
                        Array.Copy(rows, i, aBatch, 0, BLOCK_SIZE)
                        i = i + BLOCK_SIZE
                    Else
                        Array.Copy(rows, i, aBatch, 0, aSize - i)
                        i = aSize
                    End If
                    If aBatch.Length > 0 Then mAdpIndexerHash.Update(aBatch)
                Catch ex As Exception
                    IndexerAppLogHelper.LogText(ex.ToString)
                End Try
            Loop
            FilesDS.Tables("IndexerHash").Clear()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets only Hash on the row with this FileID and leaves ComputeHashStatus as it is. An unknown
    ''' FileID changes nothing and raises no error.
    ''' </summary>
    Public Sub UpdateIndexerFileHashDirect(ByVal fileID As Long, ByVal Hash As String)
        'UPDATE Files COMMAND (accessing a FULL Command thru the adapter)
        Try
            Dim sSQL As String
            sSQL = "update IndexerFiles set Hash=@Hash where FileID=@FileID"
            Dim connection As SqlCeConnection
            connection = Me.ConnectObj()
            Try
                Dim command As SqlCeCommand
                command = New SqlCeCommand(sSQL, connection)
                command.Parameters.Add(New SqlCeParameter("@Hash", SqlDbType.NVarChar, 32))
                command.Parameters.Item("@Hash").Value = Hash

                command.Parameters.Add(New SqlCeParameter("@FileID", SqlDbType.BigInt))
                command.Parameters.Item("@FileID").Value = fileID

                command.ExecuteNonQuery()
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the row by file name plus the exact folder path, then marks its hash as done and
    ''' overwrites all its metadata. A Nothing hash is stored as DBNull, unlike
    ''' AddIndexerFileHashDirect, which stores an empty string, so the row is not counted by
    ''' ComputedTotalFilesNum. If no row matches, nothing changes.
    ''' </summary>
    Public Sub UpdateIndexerFileHashByPath(ByVal fileFullPath As String, ByVal FileSize As Long, ByVal modDate As DateTime, ByVal Hash As String, Optional ByVal NTFSNumOfLinks As Integer = 0, Optional ByVal NTFSDriveSN As Integer = 0, Optional ByVal NTFSIndex As Long = 0, Optional ByVal NTFSIndexHigh As Long = 0, _
                                            Optional ByVal NTFSIndexLow As Long = 0)
        Try
            Dim FolderPath As String, FileName As String
            FolderPath = fileFullPath.Substring(0, fileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
            FileName = fileFullPath.Substring(fileFullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            Dim sSQL As String
            sSQL = "update IndexerFiles set ComputeHashStatus=1, Hash=@Hash,fileSize=@FileSize,ModDate=@ModDate,NTFSNumOfLinks=@NTFSNumOfLinks,NTFSDriveSN=@NTFSDriveSN,NTFSIndex=@NTFSIndex,NTFSIndexHigh=@NTFSIndexHigh,NTFSIndexLow=@NTFSIndexLow where FileName=@FileName and FolderID in(Select FolderID From IndexerFolders Where FolderPath=@FolderPath)"
            Dim connection As SqlCeConnection
            connection = Me.ConnectObj()
            Try
                Dim command As SqlCeCommand
                command = New SqlCeCommand
                command.Connection = connection
                command.CommandText = sSQL

                command.Parameters.Add(New SqlCeParameter("@Hash", SqlDbType.NVarChar, 32))
                If Hash Is Nothing Then
                    command.Parameters.Item("@Hash").Value = DBNull.Value
                Else
                    command.Parameters.Item("@Hash").Value = Hash
                End If
                command.Parameters.Add(New SqlCeParameter("@FileSize", SqlDbType.BigInt))
                command.Parameters.Item("@FileSize").Value = FileSize

                command.Parameters.Add(New SqlCeParameter("@ModDate", SqlDbType.DateTime))
                command.Parameters.Item("@ModDate").Value = modDate

                command.Parameters.Add(New SqlCeParameter("@NTFSNumOfLinks", SqlDbType.Int))
                command.Parameters.Item("@NTFSNumOfLinks").Value = NTFSNumOfLinks

                command.Parameters.Add(New SqlCeParameter("@NTFSDriveSN", SqlDbType.Int))
                command.Parameters.Item("@NTFSDriveSN").Value = NTFSDriveSN

                command.Parameters.Add(New SqlCeParameter("@NTFSIndex", SqlDbType.BigInt))
                command.Parameters.Item("@NTFSIndex").Value = NTFSIndex

                command.Parameters.Add(New SqlCeParameter("@NTFSIndexHigh", SqlDbType.BigInt))
                command.Parameters.Item("@NTFSIndexHigh").Value = NTFSIndexHigh

                command.Parameters.Add(New SqlCeParameter("@NTFSIndexLow", SqlDbType.BigInt))
                command.Parameters.Item("@NTFSIndexLow").Value = NTFSIndexLow

                command.Parameters.Add(New SqlCeParameter("@FileName", SqlDbType.NVarChar, 255))
                command.Parameters.Item("@FileName").Value = FileName

                command.Parameters.Add(New SqlCeParameter("@FolderPath", SqlDbType.NVarChar, 255))
                command.Parameters.Item("@FolderPath").Value = FolderPath

                command.ExecuteNonQuery()
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the row for the old path and rewrites it with the new file name, hash and metadata.
    ''' The row keeps its FolderID, so only the name changes in the index. When several rows match
    ''' the old path, the one with the highest fileID is updated. When none matches, Max returns
    ''' DBNull, Convert.ToInt64 throws, and the outer Catch logs it with nothing updated.
    ''' </summary>
    Public Sub UpdateIndexerFileHashRenamed(ByVal oldFilePath As String, ByVal fileFullPath As String, ByVal FileSize As Long, ByVal modDate As DateTime, ByVal Hash As String, Optional ByVal NTFSNumOfLinks As Integer = 0, Optional ByVal NTFSDriveSN As Integer = 0, Optional ByVal NTFSIndex As Long = 0, Optional ByVal NTFSIndexHigh As Long = 0, _
                                            Optional ByVal NTFSIndexLow As Long = 0)
        Try
            Dim FolderPath As String, FileName As String
            Dim FolderPathOld As String, FileNameOld As String, fileIDold As Long
            FileNameOld = oldFilePath.Substring(oldFilePath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            FolderPathOld = oldFilePath.Substring(0, oldFilePath.LastIndexOf(Path.DirectorySeparatorChar))
            fileIDold = Convert.ToInt64(ExecuteScalar(String.Format("Select max(fileID) from IndexerFiles Where fileName='{0}'" + _
                                   " and folderID in (Select folderID from IndexerFolders Where folderPath='{1}')", FileNameOld.Replace("'", "''"), FolderPathOld.Replace("'", "''"))))

            FolderPath = fileFullPath.Substring(0, fileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
            FileName = fileFullPath.Substring(fileFullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            Dim sSQL As String
            sSQL = "update IndexerFiles set ComputeHashStatus=1, Hash=@Hash,fileSize=@fileSize,ModDate=@ModDate,NTFSNumOfLinks=@NTFSNumOfLinks,NTFSDriveSN=@NTFSDriveSN,NTFSIndex=@NTFSIndex, FileName=@FileName,NTFSIndexHigh=@NTFSIndexHigh,NTFSIndexLow=@NTFSIndexLow where fileID=@fileID"
            Dim connection As SqlCeConnection
            connection = Me.ConnectObj()
            Try
                Dim command As SqlCeCommand
                command = New SqlCeCommand(sSQL, connection)

                command.Parameters.Add(New SqlCeParameter("@Hash", SqlDbType.NVarChar, 32))
                command.Parameters.Item("@Hash").Value = Hash

                command.Parameters.Add(New SqlCeParameter("@fileSize", SqlDbType.BigInt))
                command.Parameters.Item("@fileSize").Value = FileSize

                command.Parameters.Add(New SqlCeParameter("@ModDate", SqlDbType.DateTime))
                command.Parameters.Item("@ModDate").Value = modDate

                command.Parameters.Add(New SqlCeParameter("@NTFSNumOfLinks", SqlDbType.Int))
                command.Parameters.Item("@NTFSNumOfLinks").Value = NTFSNumOfLinks

                command.Parameters.Add(New SqlCeParameter("@NTFSDriveSN", SqlDbType.Int))
                command.Parameters.Item("@NTFSDriveSN").Value = NTFSDriveSN

                command.Parameters.Add(New SqlCeParameter("@NTFSIndex", SqlDbType.BigInt))
                command.Parameters.Item("@NTFSIndex").Value = NTFSIndex

                command.Parameters.Add(New SqlCeParameter("@FileName", SqlDbType.NVarChar, 255))
                command.Parameters.Item("@FileName").Value = FileName

                command.Parameters.Add(New SqlCeParameter("@NTFSIndexHigh", SqlDbType.NVarChar, 255))
                command.Parameters.Item("@NTFSIndexHigh").Value = NTFSIndexHigh

                command.Parameters.Add(New SqlCeParameter("@NTFSIndexLow", SqlDbType.BigInt))
                command.Parameters.Item("@NTFSIndexLow").Value = NTFSIndexLow

                command.Parameters.Add(New SqlCeParameter("@fileID", SqlDbType.BigInt))
                command.Parameters.Item("@fileID").Value = fileIDold

                command.ExecuteNonQuery()
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the first IndexerStatus row. With no row, or with a status type outside the four
    ''' cases, it returns False.
    ''' </summary>
    Public Function GetIndexerProgress(ByVal sStatus As SearchEngine.enumIndexerStatusType) As Boolean
        Try
            Dim statusValue As Boolean
            Dim connection As SqlCeConnection
            connection = Me.ConnectObj()
            statusValue = False
            Try
                Dim sSQL As String
                sSQL = "Select * from IndexerStatus"
                Dim command As SqlCeCommand
                Dim reader As SqlCeDataReader
                command = New SqlCeCommand(sSQL, connection)
                reader = command.ExecuteReader
                If reader.Read Then
                    Select Case sStatus
                        Case SearchEngine.enumIndexerStatusType.ScanFoldersStatus
                            statusValue = reader("FolderScanStatus")
                        Case SearchEngine.enumIndexerStatusType.ScanFilesStatus
                            statusValue = reader("FileScanStatus")
                        Case SearchEngine.enumIndexerStatusType.ComputeHashStatus
                            statusValue = reader("ComputeHashStatus")
                        Case SearchEngine.enumIndexerStatusType.ComputeNTFSStatus
                            statusValue = reader("ComputeNTFSStatus")
                    End Select
                End If
                reader.Close()
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
            Return (statusValue)
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function
    Public Function UpdateIndexerProgress(ByVal sStatus As SearchEngine.enumIndexerStatusType, ByVal bStatus As Boolean)
        Try
            Dim connection As SqlCeConnection
            connection = Me.ConnectObj()
            Try
                Dim sSQL, StatusField As String
                Dim value As Integer
                sSQL = ""
                StatusField = ""
                ' In Visual Basic, CInt(True) is -1, so multiplying by -1 stores 1 for True and 0
                ' for False.
                value = CInt(bStatus) * -1
                Select Case sStatus
                    Case SearchEngine.enumIndexerStatusType.ScanFoldersStatus
                        StatusField = "FolderScanStatus"
                    Case SearchEngine.enumIndexerStatusType.ScanFilesStatus
                        StatusField = "FileScanStatus"
                    Case SearchEngine.enumIndexerStatusType.ComputeHashStatus
                        StatusField = "ComputeHashStatus"
                    Case SearchEngine.enumIndexerStatusType.ComputeNTFSStatus
                        StatusField = "ComputeNTFSStatus"
                End Select
                ' Has no WHERE, so every IndexerStatus row is updated. A status type outside the
                ' four cases leaves StatusField empty, the statement fails, and ExecuteQuery logs
                ' the error.
                sSQL = "Update IndexerStatus set " & StatusField & "=" & value.ToString
                ExecuteQuery(sSQL)
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns the next batch of at most 100 files whose hash is still pending, meaning
    ''' ComputeHashStatus is 0 or null, together with the folder path and name needed to open each
    ''' file. Rows disappear from later results once they are marked with status 1, so calling this
    ''' repeatedly works through the backlog. Closing the connection before Fill works because Fill
    ''' opens a closed connection itself and closes it again.
    ''' </summary>
    Public Function GetTopHundredIndexerFiles() As DataTable
        Try
            Dim connection As SqlCeConnection
            connection = Me.ConnectObj()
            Try
                Dim sSQL As String
                sSQL = "Select Top(100) inf.fileID,info.folderPath,inf.fileName from IndexerFiles inf " + _
                       "inner join IndexerFolders info on inf.folderid = info.folderid " + _
                       "Where inf.ComputeHashStatus=0 Or inf.ComputeHashStatus is null"
                Dim adapter As SqlCeDataAdapter
                Dim resultDS As DataTable
                adapter = New SqlCeDataAdapter(sSQL, connection)
                resultDS = New DataTable
                adapter.TableMappings.Add("Table", "Result")
                connection.Close()
                adapter.Fill(resultDS)
                Return resultDS
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
        End Try
    End Function
    Public Function GetTotalFilesNum() As Long
        Try

            Dim sSQL As String
            sSQL = "Select Count(*) from Indexerfiles"
            Dim nTotal As Long
            nTotal = Convert.ToInt64(ExecuteScalar(sSQL))
            Return nTotal
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return 0
        End Try
    End Function
    Public Function GetTotalFoldersNum() As Long
        Try

            Dim sSQL As String
            sSQL = "Select Count(*) from Indexerfolders"
            Dim nTotal As Long
            nTotal = Convert.ToInt64(ExecuteScalar(sSQL))
            Return nTotal
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts every row whose hash is not null, including empty strings stored by
    ''' AddIndexerFileHashDirect.
    ''' </summary>
    Public Function ComputedTotalFilesNum() As Long
        Try

            Dim sSQL As String
            sSQL = "Select Count(*) from Indexerfiles Where hash is not null"
            Dim nTotal As Long
            nTotal = Convert.ToInt64(ExecuteScalar(sSQL))
            Return nTotal
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts rows whose NTFSIndex is set (0 on a volume that is not NTFS), which are exactly the
    ''' rows GetThousandIndexerFiles leaves out.
    ''' </summary>
    Public Function ComputedNTFSFilesNum() As Long
        Try

            Dim sSQL As String
            sSQL = "Select Count(*) from Indexerfiles Where NTFSIndex is not null"
            Dim nTotal As Long
            nTotal = Convert.ToInt64(ExecuteScalar(sSQL))
            Return nTotal
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns every folder row, or Nothing if even the connection step throws.
    ''' </summary>
    Public Function GetIndexerFolders() As DataTable

        Try
            Dim connection As SqlCeConnection
            connection = Me.ConnectObj()
            Try
                Dim sSQL As String
                sSQL = "Select * from IndexerFolders"
                Dim adapter As SqlCeDataAdapter
                Dim resultDS As DataTable
                adapter = New SqlCeDataAdapter(sSQL, connection)
                resultDS = New DataTable
                adapter.TableMappings.Add("Table", "Result")
                connection.Close()
                adapter.Fill(resultDS)
                Return resultDS
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns up to 1000 files whose NTFSIndex is not yet set (null; a volume that is not NTFS
    ''' stores 0, so those rows are done too), joined with their folders so the caller can build
    ''' full paths. Both tables have a folderid column, and DataTable renames the
    ''' second one with a numeric suffix (folderid1).
    ''' </summary>
    Public Function GetThousandIndexerFiles() As DataTable
        Try
            Dim connection As SqlCeConnection
            connection = Me.ConnectObj()
            Try
                Dim sSQL As String
                sSQL = "select top(1000) * from indexerfiles f inner join indexerfolders fo on f.folderid = fo.folderid where NTFSIndex is null"
                Dim adapter As SqlCeDataAdapter
                Dim resultDS As DataTable
                adapter = New SqlCeDataAdapter(sSQL, connection)
                resultDS = New DataTable
                adapter.TableMappings.Add("Table", "Result")
                connection.Close()
                adapter.Fill(resultDS)
                Return resultDS
            Catch ex As Exception
                IndexerAppLogHelper.LogText(ex.ToString)
            End Try
            connection.Close()
        Catch ex As Exception
            IndexerAppLogHelper.LogText(ex.ToString)
            Return Nothing
        End Try
    End Function
End Class

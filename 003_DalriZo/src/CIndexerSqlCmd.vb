' Keeps one SQL Server Compact connection to a per-user database file and runs insert and delete
' commands on the indexer tables over it. Open must come before any other call, since every
' command uses the connection it stores, and Close ends that connection. InsertFiles adds one file
' row, InsertDupeGroups pairs a group ID with a file ID, and DeleteAllFromDupeGroups empties the
' group table. Each command returns the affected row count from ExecuteNonQuery.
Imports System.Data.SqlServerCe

Public Class CIndexerSqlCmd


    Dim _conn As SqlCeConnection

    Sub New()
    End Sub

    Sub Open()
        ' Max Database Size is in megabytes, so the file may grow to 3072 MB.
        Dim connStr As String = "Data Source = " + GetDBPath() + ";Max Database Size = 3072"

        _conn = New SqlCeConnection(connStr)
        _conn.Open()
    End Sub

    Function GetDBPath() As String
        Dim appDataPath As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
        ' Drops the last folder of the per-user application data path.
        Dim roamingAppDataPath As String = appDataPath.Substring(0, appDataPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
        ' For an application data path such as A\B\C, the result is A\B\DalriZo.sdf.
        Dim dbPath As String = roamingAppDataPath + "\DalriZo.sdf"
        Return dbPath
    End Function

    Function InsertFiles(ByVal fileName As String, ByVal folderID As Long, ByVal fileSize As Long, ByVal modDate As Date, ByVal ntfsNumOfLinks As Integer, ByVal ntfsDriveSN As Integer, ByVal ntfsIndex As Long, ByVal hash As String) As Integer
        'construct SQL statement
        Dim sqlInsertRec As SqlCeCommand = New SqlCeCommand
        ' Numeric values are written into the statement text, while the name, date and hash go in
        ' as named parameters.
        Dim stmt As String = "INSERT INTO [IndexerFiles] ([FileName], [FolderID], [FileSize], [ModDate], [NTFSNumOfLinks], [NTFSDriveSN], [NTFSIndex], [Hash]) VALUES (" _
        & "@FileName," _
          & folderID & "," _
          & fileSize & "," _
          & "@ModDate," _
          & ntfsNumOfLinks & "," _
          & ntfsDriveSN & "," _
          & ntfsIndex & ","
        stmt = stmt & "@Hash)"

        ' A Nothing file name or hash is stored as an empty string.
        sqlInsertRec.Parameters.AddWithValue("@FileName", If(fileName, String.Empty))
        sqlInsertRec.Parameters.AddWithValue("@Hash", If(hash, String.Empty))
        ' The date goes as a value, not as text in the current culture's format.
        sqlInsertRec.Parameters.AddWithValue("@ModDate", modDate)

        'execute the update statement
        sqlInsertRec.Connection = _conn
        sqlInsertRec.CommandText = stmt
        ' A single-row insert returns 1.
        Return sqlInsertRec.ExecuteNonQuery()
    End Function

    Function InsertDupeGroups(ByVal dupeGroupID As Long, ByVal fileID As Long)
        'construct SQL statement
        Dim sqlCmd As SqlCeCommand = New SqlCeCommand
        Dim stmt As String = "INSERT INTO [IndexerDupeGroups] ([DupeGroupID], [FileID]) VALUES (" _
          & dupeGroupID & "," _
          & fileID & ")"

        'execute the update statement
        sqlCmd.Connection = _conn
        sqlCmd.CommandText = stmt
        Return sqlCmd.ExecuteNonQuery()

    End Function

    Function DeleteAllFromDupeGroups()
        'construct SQL statement
        Dim sqlCmd As SqlCeCommand = New SqlCeCommand
        ' Removes every row, and the call returns how many were deleted.
        Dim stmt As String = "DELETE FROM [IndexerDupeGroups]"

        'execute the update statement
        sqlCmd.Connection = _conn
        sqlCmd.CommandText = stmt
        Return sqlCmd.ExecuteNonQuery
    End Function

    Sub Close()
        ' Throws if Open was never called, because _conn is then Nothing.
        _conn.Close()
    End Sub

End Class

Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text
''' <summary>
''' Every method builds its own command on the one shared connection, so Open must run before the
''' others and Close after them; exceptions are logged and not rethrown.
''' </summary>
Public Class CToolbarSqlCmd
    ''' <summary>
    ''' Stays Nothing until Open assigns it.
    ''' </summary>
    Dim _conn As SqlCeConnection
    Public Sub Open()
        Try
            ' Points to the database file under the user's application data folder, with Max
            ' Database Size in megabytes; if Open fails, the error is only logged and the
            ' connection may stay unopened.
            Dim sConnStr As String = "Data Source = " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Reasonable Software House Ltd\DalriZo 2011\DalriZo.sdf" + ";Max Database Size = " & "2048"
            _conn = New SqlCeConnection(sConnStr)
            _conn.Open()
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the file's folder row and creates it if missing, then inserts a file row with
    ''' ComputeHashStatus 1 and the given size, date, hash and NTFS values. Returns the new row's
    ''' FileID, or 0 when no row was inserted.
    ''' </summary>
    Public Function AddIndexerFileHashDirect(ByVal fileFullPath As String, ByVal FileSize As Long, ByVal modDate As Date, ByVal Hash As String, _
                                   Optional ByVal NTFSNumOfLinks As Integer = 0, Optional ByVal NTFSDriveSN As Integer = 0, _
                                   Optional ByVal NTFSIndex As Long = 0, Optional ByVal NTFSIndexHigh As Long = 0, Optional ByVal NTFSIndexLow As Long = 0) As Long
        Try
            Dim cmd As New SqlCeCommand
            cmd.Connection = _conn

            ' Splits at the last directory separator, so "C:\a\b.txt" gives folder "C:\a" and name "b.txt";
            ' a path with no separator makes Substring throw, which is caught, so nothing is
            ' inserted.
            Dim fileFolder As String = fileFullPath.Substring(0, fileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
            Dim fileName As String = fileFullPath.Substring(fileFullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            Dim sqlcmd As String
            sqlcmd = "Select max(FileID) from IndexerFiles"
            cmd.CommandText = sqlcmd
            Dim maxID As Object = cmd.ExecuteScalar()
            Dim fileID As Long
            If maxID Is DBNull.Value Or maxID Is Nothing Then
                fileID = 1
            Else
                fileID = 1 + Convert.ToInt64(maxID)
            End If


            'look for the folderID of the file
            sqlcmd = "Select Max(folderID) from IndexerFolders where folderPath=@FolderPath"
            cmd.CommandText = sqlcmd
            ' The lookup matches the trimmed, lower-cased folder path, and Max picks the highest
            ' ID if the path appears more than once.
            cmd.Parameters.AddWithValue("@FolderPath", fileFolder.Trim.ToLower)
            Dim max As Object = cmd.ExecuteScalar
            ' Cleared so this parameter is not still bound when the insert's parameters are added
            ' to the same command.
            cmd.Parameters.Clear()
            Dim folderID As Long
            If max Is DBNull.Value Or max Is Nothing Then
                ' A missing folder is inserted first; AddIndexerFolderDirect returns 0 if that
                ' insert throws, and then no file row is inserted.
                folderID = AddIndexerFolderDirect(fileFolder)
                If folderID = 0 Then Return 0
            Else
                folderID = Convert.ToInt64(max)
            End If
            'Insert file into IndexerFile
            sqlcmd = "Insert into IndexerFiles(ComputeHashStatus, Hash,fileSize,ModDate,NTFSNumOfLinks,NTFSDriveSN,NTFSIndex,FileName,FolderID,NTFSIndexHigh,NTFSIndexLow) " & _
            "Values(1,@Hash,@FileSize,@modDate,@NTFSNumOfLinks,@NTFSDriveSN,@NTFSIndex,@fileName,@folderID,@NTFSIndexHigh,@NTFSIndexLow)"
            cmd.CommandText = sqlcmd
            cmd.Parameters.Add(New SqlCeParameter("@Hash", SqlDbType.NVarChar, 32))
            ' A null hash is stored as an empty string; the parameter holds up to 32 characters.
            If Hash Is Nothing Then Hash = ""
            cmd.Parameters("@Hash").Value = Hash

            cmd.Parameters.Add(New SqlCeParameter("@fileSize", SqlDbType.BigInt))
            cmd.Parameters("@fileSize").Value = FileSize

            cmd.Parameters.Add(New SqlCeParameter("@modDate", SqlDbType.DateTime))
            cmd.Parameters("@modDate").Value = modDate

            cmd.Parameters.Add(New SqlCeParameter("@NTFSNumOfLinks", SqlDbType.Int))
            cmd.Parameters("@NTFSNumOfLinks").Value = NTFSNumOfLinks

            cmd.Parameters.Add(New SqlCeParameter("@NTFSDriveSN", SqlDbType.Int))
            cmd.Parameters("@NTFSDriveSN").Value = NTFSDriveSN

            cmd.Parameters.Add(New SqlCeParameter("@NTFSIndex", SqlDbType.BigInt))
            cmd.Parameters("@NTFSIndex").Value = NTFSIndex

            cmd.Parameters.Add(New SqlCeParameter("@fileName", SqlDbType.NVarChar, 255))
            cmd.Parameters("@fileName").Value = fileName

            cmd.Parameters.Add(New SqlCeParameter("@folderID", SqlDbType.BigInt))
            cmd.Parameters("@folderID").Value = folderID

            cmd.Parameters.Add(New SqlCeParameter("@NTFSIndexHigh", SqlDbType.BigInt))
            cmd.Parameters("@NTFSIndexHigh").Value = NTFSIndexHigh

            cmd.Parameters.Add(New SqlCeParameter("@NTFSIndexLow", SqlDbType.BigInt))
            cmd.Parameters("@NTFSIndexLow").Value = NTFSIndexLow

            cmd.ExecuteNonQuery()
            Return fileID

        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites hash, size, date and NTFS values on every row whose name matches and whose folder
    ''' path equals the given folder exactly, with no trimming or lower-casing; when no row matches,
    ''' nothing is inserted.
    ''' </summary>
    Public Sub UpdateIndexerFileHashDirect(ByVal fileFullPath As String, ByVal FileSize As Long, ByVal modDate As Date, ByVal Hash As String, _
                               Optional ByVal NTFSNumOfLinks As Integer = 0, Optional ByVal NTFSDriveSN As Integer = 0, _
                               Optional ByVal NTFSIndex As Long = 0, Optional ByVal NTFSIndexHigh As Long = 0, Optional ByVal NTFSIndexLow As Long = 0)
        Try
            Dim cmd As New SqlCeCommand
            cmd.Connection = _conn

            ' Same split as in AddIndexerFileHashDirect, with the same exception when
            ' there is no separator.
            Dim fileFolder As String = fileFullPath.Substring(0, fileFullPath.LastIndexOf(Path.DirectorySeparatorChar))
            Dim fileName As String = fileFullPath.Substring(fileFullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            'Update file in IndexerFiles
            Dim sqlcmd As String = "update IndexerFiles set ComputeHashStatus=1, Hash=@Hash,fileSize=@FileSize,ModDate=@ModDate," & _
                                    "NTFSNumOfLinks=@NTFSNumOfLinks,NTFSDriveSN=@NTFSDriveSN,NTFSIndex=@NTFSIndex," & _
                                    "NTFSIndexHigh=@NTFSIndexHigh,NTFSIndexLow=@NTFSIndexLow " & _
                                    "where FileName=@FileName and FolderID in(" & _
                                    "Select FolderID From IndexerFolders Where FolderPath=@FolderPath)"
            cmd.CommandText = sqlcmd
            cmd.Parameters.Add(New SqlCeParameter("@Hash", SqlDbType.NVarChar, 32))
            ' A null hash is stored as an empty string, as AddIndexerFileHashDirect stores it.
            If Hash Is Nothing Then Hash = ""
            cmd.Parameters("@Hash").Value = Hash

            cmd.Parameters.Add(New SqlCeParameter("@FileSize", SqlDbType.BigInt))
            cmd.Parameters("@FileSize").Value = FileSize

            cmd.Parameters.Add(New SqlCeParameter("@ModDate", SqlDbType.DateTime))
            cmd.Parameters("@ModDate").Value = modDate

            cmd.Parameters.Add(New SqlCeParameter("@NTFSNumOfLinks", SqlDbType.Int))
            cmd.Parameters("@NTFSNumOfLinks").Value = NTFSNumOfLinks

            cmd.Parameters.Add(New SqlCeParameter("@NTFSDriveSN", SqlDbType.Int))
            cmd.Parameters("@NTFSDriveSN").Value = NTFSDriveSN

            cmd.Parameters.Add(New SqlCeParameter("@NTFSIndex", SqlDbType.BigInt))
            cmd.Parameters("@NTFSIndex").Value = NTFSIndex

            cmd.Parameters.Add(New SqlCeParameter("@NTFSIndexHigh", SqlDbType.BigInt))
            cmd.Parameters("@NTFSIndexHigh").Value = NTFSIndexHigh

            cmd.Parameters.Add(New SqlCeParameter("@NTFSIndexLow", SqlDbType.BigInt))
            cmd.Parameters("@NTFSIndexLow").Value = NTFSIndexLow

            cmd.Parameters.Add(New SqlCeParameter("@FileName", SqlDbType.NVarChar, 255))
            cmd.Parameters("@FileName").Value = fileName

            cmd.Parameters.Add(New SqlCeParameter("@FolderPath", SqlDbType.NVarChar, 255))
            cmd.Parameters("@FolderPath").Value = fileFolder


            cmd.ExecuteNonQuery()

        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
   
    ''' <summary>
    ''' Inserts a folder row with MachineID 0, then reads back the highest folderID for that path
    ''' using the same command.
    ''' </summary>
    Public Function AddIndexerFolderDirect(ByVal sFolderPath As String) As Long
        Try
            Dim cmd As New SqlCeCommand
            cmd.Connection = _conn
            Dim sqlcmd As String = "Insert into IndexerFolders(MachineID,FolderPath) " & _
                                   "Values(0,@FolderPath)"
            cmd.CommandText = sqlcmd
            cmd.Parameters.Add(New SqlCeParameter("@FolderPath", SqlDbType.NVarChar, 255))
            cmd.Parameters("@FolderPath").Value = sFolderPath

            cmd.ExecuteNonQuery()

            sqlcmd = "Select Max(folderID) from IndexerFolders where folderPath=@FolderPath"
            cmd.CommandText = sqlcmd
            ' Rebinding the existing parameter lets the same command run the second query; this
            ' lookup uses the trimmed, lower-cased path.
            cmd.Parameters("@FolderPath").Value = sFolderPath.Trim.ToLower
            Dim max As Object = cmd.ExecuteScalar
            Dim folderID As Long
            If max Is DBNull.Value Or max Is Nothing Then
                ' Gives 1 when the read-back finds no row; any exception gives 0.
                folderID = 1
            Else
                folderID = Convert.ToInt64(max)

            End If
            Return folderID
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' True when at least one file row has this folder ID and name; a Nothing name is searched as
    ''' an empty string. If the query throws, the function falls through and returns the default
    ''' False.
    ''' </summary>
    Public Function IsFileExists(ByVal folderID As Long, ByVal fileName As String) As Boolean
        Try
            Dim cmd As New SqlCeCommand
            Dim sqlcmd As String = "SELECT * FROM [IndexerFiles]" & _
                                    " WHERE [FolderID] = @FolderID" & _
                                    " AND [FileName] = @FileName"

            Dim reader As SqlCeDataReader
            cmd.Connection = _conn
            cmd.CommandText = sqlcmd
            cmd.Parameters.AddWithValue("@FolderID", folderID)
            cmd.Parameters.AddWithValue("@FileName", If(fileName, ""))
            reader = cmd.ExecuteReader
            ' One row is enough, so the reader is never advanced further.
            Dim found As Boolean = reader.Read()
            reader.Close()
            If found Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    Public Sub Close()
        Try
            ' If Open never assigned the connection, the exception here is only logged.
            _conn.Close()
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the whole text file from the Internet Explorer folder under Program Files, decoding it
    ''' as GB2312, and returns it trimmed; on any error it returns Nothing, the function's default.
    ''' </summary>
    Public Shared Function GetDBPath() As String
        Try
            Dim configDir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles).Trim + "\Internet Explorer"
            Dim reader As StreamReader
            Dim sFileName As String = configDir & "\DalriZoDatabasePath.txt"

            reader = New StreamReader(sFileName, Encoding.GetEncoding("GB2312"))
            Dim sDBPath As String = reader.ReadToEnd()
            reader.Close()
            Return sDBPath.Trim
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Function
End Class

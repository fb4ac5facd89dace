Imports System.ComponentModel
Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' The search session on top of the index database: the instant search copies the groups of
''' duplicate files from IndexerFiles into Files/Folders/DupeGroups, and the result grid, the mark
''' commands, the actions, the export and the sessions work on those tables. Marks live in
''' Files.Marked (1 = marked).
''' </summary>
Public Class SearchDB
    Inherits IndexerDB

    Public indexerCompeleted As Boolean

    ''' <summary>
    ''' The result query; GetResultDataSet adds " Order by " and the sort column.
    ''' </summary>
    Private Const SqlResult As String = "Select f.FileID as FileID, f.Marked as Marked, f.FileName as FileName, d.FolderPath as FolderPath, " & _
        "f.FileSize as FileSize, f.ModDate as ModDate, f.DupeGroupID as DupeGroupID, f.Hash as Hash, m.EntryID as EntryID, m.MailFolder as MailFolder " & _
        "from (Files f inner join Folders d on f.FolderID=d.FolderID) left join MailItems m on m.FileID=f.FileID"

    ''' <summary>
    ''' Columns the grid may be sorted by; a header name outside this list is ignored.
    ''' </summary>
    Private Shared ReadOnly SortableColumns As String() = {"FileID", "Marked", "FileName", "FolderPath", "FileSize", "ModDate", "DupeGroupID", "Hash"}

    ''' <summary>
    ''' Session tables, in the order a session is copied.
    ''' </summary>
    Private Shared ReadOnly SessionTables As String() = {"Folders", "Files", "DupeGroups", "MailItems"}

    Public Sub New(ByVal ClearPreviousDB As Boolean)
        MyBase.New(ClearPreviousDB)
        SrchArg = New SearchEngine.SearchArgs
    End Sub

    Public Shared Function GetDBPath() As String
        Return DBPath
    End Function

    Public Shared Function GetDBName() As String
        Return DBName
    End Function

    ''' <summary>
    ''' The column the result grid is ordered by; groups stay together within equal values.
    ''' </summary>
    Public Property SortColumn() As String
        Get
            Return mSortCol
        End Get
        Set(ByVal value As String)
            For Each c As String In SortableColumns
                If String.Compare(c, value, True) = 0 Then
                    mSortCol = If(c = "DupeGroupID", c, c & ", DupeGroupID")
                End If
            Next
        End Set
    End Property

    Public Function GetResultTable() As DataTable
        Dim ds As DataSet = GetResultDataSet(-1, -1, SqlResult)
        If ds Is Nothing Then Return Nothing
        Return ds.Tables(0)
    End Function

#Region "Search"

    ''' <summary>
    ''' Runs on BgInstantSearch. Files whose hash occurs more than once in the index are read, kept
    ''' when they lie in SrchArg's folders and match its file types (MP3 files only with the MP3
    ''' option), grouped by hash within that scope and written as the session. Returns the number
    ''' of files in the groups; a cancelled search returns 0 and leaves the session empty.
    ''' </summary>
    Public Function GetDataFromIndexer(ByVal worker As BackgroundWorker) As Long
        ClearResults()
        Dim candidates As New DataTable
        Dim conn As SqlCeConnection = ConnectObj()
        Try
            Dim sql As String = "Select inf.FileID, inf.FileName, inf.FileSize, inf.ModDate, inf.Hash, inf.NTFSIndexHigh, inf.NTFSIndexLow, " & _
                "inf.NTFSNumOfLinks, inf.NTFSDriveSN, info.FolderPath from IndexerFiles inf inner join IndexerFolders info on inf.FolderID=info.FolderID " & _
                "where inf.FileSize>0 and inf.Hash in (Select Hash from IndexerFiles where Hash is not null and Hash<>'' group by Hash having count(*)>1) " & _
                "order by inf.Hash, inf.FileID"
            Dim adapter As New SqlCeDataAdapter(sql, conn)
            adapter.Fill(candidates)
        Finally
            conn.Close()
        End Try

        Dim groups As New Dictionary(Of String, List(Of DataRow))
        Dim order As New List(Of String)
        Dim n As Integer = 0
        For Each row As DataRow In candidates.Rows
            n += 1
            If worker IsNot Nothing Then
                If worker.CancellationPending Then Return 0
                If worker.WorkerReportsProgress AndAlso n Mod 500 = 0 Then worker.ReportProgress(CInt(n * 50 \ candidates.Rows.Count))
            End If
            If Not InScope(CStr(row("FolderPath")), CStr(row("FileName"))) Then Continue For
            Dim hash As String = CStr(row("Hash")).ToLower
            If Not groups.ContainsKey(hash) Then
                groups(hash) = New List(Of DataRow)
                order.Add(hash)
            End If
            groups(hash).Add(row)
        Next
        If worker IsNot Nothing AndAlso worker.CancellationPending Then Return 0

        Dim total As Long = 0
        conn = ConnectObj()
        Dim tx As Object = conn.BeginTransaction()
        Try
            Dim folderIds As New Dictionary(Of String, Long)(StringComparer.OrdinalIgnoreCase)
            Dim cmdFolder As SqlCeCommand = NewCommand(conn, tx, "Insert into Folders(FolderID, FolderPath, SourceType) values(@FolderID, @FolderPath, 0)")
            Dim cmdGroup As SqlCeCommand = NewCommand(conn, tx, "Insert into DupeGroups(DupeGroupID, Hash, FileSize, NumOfFiles) values(@DupeGroupID, @Hash, @FileSize, @NumOfFiles)")
            Dim cmdFile As SqlCeCommand = NewCommand(conn, tx, "Insert into Files(FileID, FileName, FolderID, FileSize, ModDate, Hash, NTFSIndexHigh, NTFSIndexLow, NTFSNumOfLinks, NTFSDriveSN, SourceType, DupeGroupID, Marked) " & _
                "values(@FileID, @FileName, @FolderID, @FileSize, @ModDate, @Hash, @NTFSIndexHigh, @NTFSIndexLow, @NTFSNumOfLinks, @NTFSDriveSN, 0, @DupeGroupID, 0)")
            Dim groupId As Long = 0
            For Each hash As String In order
                Dim members As List(Of DataRow) = groups(hash)
                If members.Count < 2 Then Continue For
                groupId += 1
                SetParams(cmdGroup, groupId, hash, members(0)("FileSize"), members.Count)
                cmdGroup.ExecuteNonQuery()
                For Each row As DataRow In members
                    Dim folder As String = CStr(row("FolderPath"))
                    If Not folderIds.ContainsKey(folder) Then
                        folderIds(folder) = folderIds.Count + 1
                        SetParams(cmdFolder, folderIds(folder), folder)
                        cmdFolder.ExecuteNonQuery()
                    End If
                    SetParams(cmdFile, row("FileID"), row("FileName"), folderIds(folder), row("FileSize"), row("ModDate"), hash, _
                              row("NTFSIndexHigh"), row("NTFSIndexLow"), row("NTFSNumOfLinks"), row("NTFSDriveSN"), groupId)
                    cmdFile.ExecuteNonQuery()
                    total += 1
                Next
                If worker IsNot Nothing AndAlso worker.WorkerReportsProgress Then worker.ReportProgress(50 + CInt(groupId * 50 \ order.Count))
            Next
            tx.Commit()
        Catch ex As Exception
            tx.Rollback()
            Throw
        Finally
            conn.Close()
        End Try
        SrchArg.SameFileContent = True
        If total > 0 Then IsDirty = True
        Return total
    End Function

    ''' <summary>
    ''' True when the file lies in one of SrchArg's folders (or any folder when none is given) and
    ''' its name fits one of its file types; with the MP3 option only .mp3 files count.
    ''' </summary>
    Public Function InScope(ByVal folderPath As String, ByVal fileName As String) As Boolean
        Dim inFolder As Boolean = (SrchArg.Folders.Count = 0)
        For Each f As String In SrchArg.Folders
            Dim root As String = f.TrimEnd("\"c, "/"c)
            If String.Compare(folderPath, root, True) = 0 OrElse _
               folderPath.StartsWith(root & "\", StringComparison.OrdinalIgnoreCase) OrElse _
               folderPath.StartsWith(root & "/", StringComparison.OrdinalIgnoreCase) OrElse root = "" Then inFolder = True
        Next
        If Not inFolder Then Return False
        Dim name As String = fileName.ToLower
        If SrchArg.mMP3Arg.Valid Then Return name Like "*.mp3"
        If SrchArg.FileTypes.Count = 0 Then Return True
        For Each t As String In SrchArg.FileTypes
            If name Like t.Trim.ToLower Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Empties the session tables (New search, and before each search).
    ''' </summary>
    Public Sub ClearResults()
        For Each t As String In SessionTables
            ExecuteQuery("delete from " & t)
        Next
        IsDirty = False
    End Sub

    ''' <summary>
    ''' Number of result files; AnyDuplicates counts the files of groups with two or more files.
    ''' </summary>
    Public Function GetUIResultCount(ByVal type As ResultType) As Long
        If type = ResultType.AnyDuplicates Then
            Return ToLong(ExecuteScalar("Select count(*) from Files where DupeGroupID in (Select DupeGroupID from Files group by DupeGroupID having count(*)>1)"))
        End If
        Return ToLong(ExecuteScalar("Select count(*) from Files"))
    End Function

    Public Function GetDupeGroupCount() As Long
        Return ToLong(ExecuteScalar("Select count(distinct DupeGroupID) from Files where DupeGroupID is not null"))
    End Function

    Public Function GetTotalNumFromIndexerfiles() As Long
        Return ToLong(ExecuteScalar("Select count(*) from IndexerFiles"))
    End Function

#End Region

#Region "Marks"

    Public Function GetNumberOfMarkedFile() As Long
        Return ToLong(ExecuteScalar("Select count(*) from Files where Marked=1"))
    End Function

    ''' <summary>
    ''' Sets or clears the mark of the files with these FileIDs (empty entries are skipped).
    ''' </summary>
    Public Sub MarkSelected(ByVal mark As Boolean, ByVal fileIds As String())
        Dim conn As SqlCeConnection = ConnectObj()
        Dim tx As Object = conn.BeginTransaction()
        Try
            Dim cmd As SqlCeCommand = NewCommand(conn, tx, "Update Files set Marked=@Marked where FileID=@FileID")
            For Each id As String In fileIds
                If String.IsNullOrEmpty(id) Then Continue For
                SetParams(cmd, If(mark, 1, 0), CLng(id))
                cmd.ExecuteNonQuery()
            Next
            tx.Commit()
        Finally
            conn.Close()
        End Try
        IsDirty = True
    End Sub

    ''' <summary>
    ''' Mail mode is never reached (nothing sets mEmailArg.Valid): the rows are marked through the
    ''' files that MailItems ties to these entry ids.
    ''' </summary>
    Public Sub MarkSelectedMail(ByVal mark As Boolean, ByVal entryIds As String())
        Dim conn As SqlCeConnection = ConnectObj()
        Try
            Dim cmd As SqlCeCommand = NewCommand(conn, Nothing, "Update Files set Marked=@Marked where FileID in (Select FileID from MailItems where EntryID=@EntryID)")
            For Each id As String In entryIds
                If id Is Nothing Then Continue For
                SetParams(cmd, If(mark, 1, 0), id)
                cmd.ExecuteNonQuery()
            Next
        Finally
            conn.Close()
        End Try
        IsDirty = True
    End Sub

    Public Sub InvertMarks()
        ExecuteQuery("Update Files set Marked=1-coalesce(Marked,0)")
        IsDirty = True
    End Sub

    Public Sub ClearMarks()
        ExecuteQuery("Update Files set Marked=0")
        IsDirty = True
    End Sub

    ''' <summary>
    ''' Marks every file of every group except the first (lowest FileID), which is kept.
    ''' </summary>
    Public Sub MarkAllExceptOne()
        ExecuteQuery("Update Files set Marked=1")
        ExecuteQuery("Update Files set Marked=0 where FileID in (Select min(FileID) from Files group by DupeGroupID)")
        IsDirty = True
    End Sub

    Public Sub MarkAllMailExceptOne()
        MarkAllExceptOne()
    End Sub

    ''' <summary>
    ''' Does All except one only for the groups in which nothing is marked yet.
    ''' </summary>
    Public Sub MarkAllUnSelectedGroups()
        Dim unmarked As String = "DupeGroupID in (Select DupeGroupID from Files group by DupeGroupID having max(coalesce(Marked,0))=0)"
        ExecuteQuery("Update Files set Marked=1 where " & unmarked & " and FileID not in (Select min(FileID) from Files group by DupeGroupID)")
        IsDirty = True
    End Sub

    Public Sub MarkAllUnSelectedMailGroups()
        MarkAllUnSelectedGroups()
    End Sub

    ''' <summary>
    ''' Smart marker: marks the files whose full path fits the pattern (VB Like, case-insensitive;
    ''' a pattern without wildcards matches any path containing it; / and \ count alike). Returns how
    ''' many were marked.
    ''' </summary>
    Public Function MarkByPattern(ByVal pattern As String) As Integer
        Dim p As String = pattern.Trim.ToLower.Replace("/", "\")
        If p.IndexOfAny(New Char() {"*"c, "?"c, "#"c, "["c}) < 0 Then p = "*" & p & "*"
        Dim ids As New List(Of String)
        For Each row As DataRow In GetResultTable().Rows
            Dim full As String = FullPath(row).ToLower.Replace("/", "\")
            If full Like p Then ids.Add(CStr(row("FileID")))
        Next
        MarkSelected(True, ids.ToArray)
        Return ids.Count
    End Function

    ''' <summary>
    ''' Marked files with the kept copy of their group (the first unmarked file); groups with no
    ''' unmarked file are left out. Columns: FileID, MarkedPath, KeptPath.
    ''' </summary>
    Public Function GetMarkedWithKept() As DataTable
        Dim result As New DataTable
        result.Columns.Add("FileID", GetType(Long))
        result.Columns.Add("MarkedPath", GetType(String))
        result.Columns.Add("KeptPath", GetType(String))
        Dim kept As New Dictionary(Of Long, String)
        Dim table As DataTable = GetResultTable()
        For Each row As DataRow In table.Select("", "DupeGroupID, FileID")
            If Not IsMarked(row) AndAlso Not kept.ContainsKey(CLng(row("DupeGroupID"))) Then kept(CLng(row("DupeGroupID"))) = FullPath(row)
        Next
        For Each row As DataRow In table.Select("", "DupeGroupID, FileID")
            If IsMarked(row) AndAlso kept.ContainsKey(CLng(row("DupeGroupID"))) Then
                result.Rows.Add(row("FileID"), FullPath(row), kept(CLng(row("DupeGroupID"))))
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' The marked files (FileID, FolderPath, FileName) of the session.
    ''' </summary>
    Public Function GetMarkedFiles() As DataTable
        Dim conn As SqlCeConnection = ConnectObj()
        Try
            Dim table As New DataTable
            Dim adapter As New SqlCeDataAdapter("Select f.FileID as FileID, d.FolderPath as FolderPath, f.FileName as FileName from Files f inner join Folders d on f.FolderID=d.FolderID where f.Marked=1 order by f.FileID", conn)
            adapter.Fill(table)
            Return table
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' After a move: the file now lies in newFolder under newName (its Folders row is added when
    ''' missing).
    ''' </summary>
    Public Sub UpdateFileLocation(ByVal fileId As Long, ByVal newFolder As String, ByVal newName As String)
        Dim conn As SqlCeConnection = ConnectObj()
        Try
            Dim cmd As SqlCeCommand = NewCommand(conn, Nothing, "Select FolderID from Folders where FolderPath=@FolderPath")
            SetParams(cmd, newFolder)
            Dim folderId As Object = cmd.ExecuteScalar()
            If folderId Is Nothing OrElse folderId Is DBNull.Value Then
                folderId = ToLong(NewCommand(conn, Nothing, "Select coalesce(max(FolderID),0)+1 from Folders").ExecuteScalar())
                cmd = NewCommand(conn, Nothing, "Insert into Folders(FolderID, FolderPath, SourceType) values(@FolderID, @FolderPath, 0)")
                SetParams(cmd, folderId, newFolder)
                cmd.ExecuteNonQuery()
            End If
            cmd = NewCommand(conn, Nothing, "Update Files set FolderID=@FolderID, FileName=@FileName where FileID=@FileID")
            SetParams(cmd, folderId, newName, fileId)
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
        IsDirty = True
    End Sub

#End Region

#Region "Sessions"

    ''' <summary>
    ''' Replaces the session tables with those of a saved session file (a copy of the database made
    ''' by Save/Save As). The index tables are not touched.
    ''' </summary>
    Public Sub LoadSessionFile(ByVal sessionPath As String)
        Dim saved As New DataSet
        Dim src As New SqlCeConnection("Data Source=" & sessionPath)
        Try
            For Each t As String In SessionTables
                Dim adapter As New SqlCeDataAdapter("Select * from " & t, src)
                adapter.Fill(saved, t)
            Next
        Finally
            src.Close()
        End Try

        Dim conn As SqlCeConnection = ConnectObj()
        Dim tx As Object = conn.BeginTransaction()
        Try
            For Each t As String In SessionTables
                NewCommand(conn, tx, "delete from " & t).ExecuteNonQuery()
                Dim table As DataTable = saved.Tables(t)
                If table.Rows.Count = 0 Then Continue For
                Dim names As New List(Of String), params As New List(Of String)
                For Each c As DataColumn In table.Columns
                    names.Add("[" & c.ColumnName & "]")
                    params.Add("@p" & params.Count)
                Next
                Dim cmd As SqlCeCommand = NewCommand(conn, tx, "Insert into " & t & "(" & String.Join(",", names.ToArray) & ") values(" & String.Join(",", params.ToArray) & ")")
                For Each row As DataRow In table.Rows
                    SetParams(cmd, row.ItemArray)
                    cmd.ExecuteNonQuery()
                Next
            Next
            tx.Commit()
        Catch ex As Exception
            tx.Rollback()
            Throw
        Finally
            conn.Close()
        End Try
        SrchArg = New SearchEngine.SearchArgs
        IsDirty = False
    End Sub

#End Region

#Region "Helpers"

    Private Shared Function IsMarked(ByVal row As DataRow) As Boolean
        Return Not IsDBNull(row("Marked")) AndAlso CBool(row("Marked"))
    End Function

    Private Shared Function FullPath(ByVal row As DataRow) As String
        Return Path.Combine(CStr(row("FolderPath")), CStr(row("FileName")))
    End Function

    Private Shared Function ToLong(ByVal value As Object) As Long
        If value Is Nothing OrElse value Is DBNull.Value Then Return 0
        Return Convert.ToInt64(value)
    End Function

    ''' <summary>
    ''' A command whose parameters @a, @b ... are taken from the text in order of appearance.
    ''' </summary>
    Private Shared Function NewCommand(ByVal conn As SqlCeConnection, ByVal tx As Object, ByVal sql As String) As SqlCeCommand
        Dim cmd As New SqlCeCommand(sql, conn)
        If tx IsNot Nothing Then cmd.Transaction = tx
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(sql, "@\w+")
            If Not cmd.Parameters.Contains(m.Value) Then cmd.Parameters.Add(New SqlCeParameter(m.Value, DBNull.Value))
        Next
        Return cmd
    End Function

    Private Shared Sub SetParams(ByVal cmd As SqlCeCommand, ByVal ParamArray values As Object())
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters(i).Value = If(values(i) Is Nothing, DBNull.Value, values(i))
        Next
    End Sub

#End Region

End Class

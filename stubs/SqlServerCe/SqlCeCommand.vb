' Stands in for SQL Server Compact's SqlCeCommand: the SQL is turned into SQLite's dialect where the
' two differ (TOP, INFORMATION_SCHEMA.TABLES, "?" markers, parameter-name case) and run by
' Mono.Data.Sqlite's SqliteCommand on the connection's SQLite connection.
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeCommand
        Inherits DbCommand

        Private _connection As SqlCeConnection
        Private _transaction As DbTransaction
        Private ReadOnly _parameters As New SqlCeParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String)
            Me.CommandText = commandText
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Overrides Property CommandText() As String = ""
        Public Overrides Property CommandTimeout() As Integer = 30
        Public Overrides Property CommandType() As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible() As Boolean = True
        Public Overrides Property UpdatedRowSource() As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection() As SqlCeConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As SqlCeConnection)
                _connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As DbConnection)
                _connection = CType(value, SqlCeConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters() As SqlCeParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction() As DbTransaction
            Get
                Return _transaction
            End Get
            Set(ByVal value As DbTransaction)
                _transaction = value
            End Set
        End Property

        Public Shadows Function CreateParameter() As SqlCeParameter
            Return New SqlCeParameter()
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return CreateParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Shadows Function ExecuteReader() As SqlCeDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As SqlCeDataReader
            Dim cmd As SqliteCommand = ToSqlite()
            Try
                Return New SqlCeDataReader(cmd.ExecuteReader(behavior), cmd)
            Catch
                cmd.Dispose()
                Throw
            End Try
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        ''' <summary>
        ''' Does nothing here, since every Execute translates and binds afresh, while SQL Server
        ''' Compact's Prepare compiles the command on the data source.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>A SQLite command for this one run: the translated text and the parameters bound to it.</summary>
        Private Overloads Function ToSqlite() As SqliteCommand
            If _connection Is Nothing Then Throw New InvalidOperationException("ExecuteReader: Connection property has not been initialized.")
            Dim text As String = CommandText
            ' TableDirect becomes a plain SELECT of all rows here, where SQL Server Compact opens
            ' the table itself.
            If CommandType = CommandType.TableDirect Then text = "SELECT * FROM [" & text & "]"
            text = Translate(text)
            Dim cmd As New SqliteCommand(Nothing, _connection.Inner)
            cmd.CommandTimeout = CommandTimeout
            If TypeOf _transaction Is SqliteTransaction Then cmd.Transaction = CType(_transaction, SqliteTransaction)

            Dim markers As List(Of Integer) = FindOutside(text, "?"c)
            If markers.Count > 0 Then
                ' "?" markers are bound in order; SQLite gets them as @_p0, @_p1, ...
                Dim sb As New StringBuilder(text)
                ' Markers are replaced from the last one back so earlier positions stay put: "a =
                ' ? AND b = ?" becomes "a = @_p0 AND b = @_p1", bound by position to the first two
                ' parameters of the collection, and any further parameters are not sent.
                For i As Integer = markers.Count - 1 To 0 Step -1
                    sb.Remove(markers(i), 1).Insert(markers(i), "@_p" & i)
                Next
                text = sb.ToString()
                For i As Integer = 0 To Math.Min(markers.Count, _parameters.Count) - 1
                    cmd.Parameters.Add(ToSqlite(_parameters(i), "@_p" & i))
                Next
            Else
                ' Names are matched regardless of case and of a missing "@", as SQL Server Compact does.
                Dim names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each at As Integer In FindOutside(text, "@"c)
                    Dim m As Match = Regex.Match(text.Substring(at), "^@\w+")
                    If m.Success AndAlso Not names.ContainsKey(m.Value) Then names.Add(m.Value, m.Value)
                Next
                For Each p As SqlCeParameter In _parameters
                    ' A parameter named "id", "@ID" or ":id" becomes "@id", which finds "@Id" in
                    ' the SQL; it reaches SQLite under the SQL's spelling, and a parameter the SQL
                    ' does not name is left out.
                    Dim name As String = "@" & p.ParameterName.TrimStart("@"c, ":"c, "$"c)
                    If names.ContainsKey(name) Then cmd.Parameters.Add(ToSqlite(p, names(name)))
                Next
            End If
            cmd.CommandText = text
            Return cmd
        End Function

        Private Overloads Shared Function ToSqlite(ByVal p As SqlCeParameter, ByVal name As String) As SqliteParameter
            Dim lite As New SqliteParameter(name)
            If p.HasDbType Then lite.DbType = p.DbType
            lite.Value = If(p.Value, DBNull.Value)
            Return lite
        End Function

        Private Shared ReadOnly TopPattern As New Regex("^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s*(?:\(\s*(\d+)\s*\)|(\d+))\s*", RegexOptions.IgnoreCase)
        Private Shared ReadOnly SchemaTablesPattern As New Regex("INFORMATION_SCHEMA\.TABLES\b", RegexOptions.IgnoreCase)

        ''' <summary>
        ''' SQL Server Compact's dialect where SQLite's differs: "SELECT TOP (n) ..." ends in "LIMIT n";
        ''' INFORMATION_SCHEMA.TABLES is read from sqlite_master, its names compared regardless of case.
        ''' </summary>
        Friend Shared Function Translate(ByVal sql As String) As String
            Dim top As Match = TopPattern.Match(sql)
            If top.Success Then
                Dim n As String = If(top.Groups(2).Success, top.Groups(2).Value, top.Groups(3).Value)
                ' "SELECT TOP (5) * FROM t;" becomes "SELECT * FROM t LIMIT 5"; only a TOP right
                ' after the leading SELECT is rewritten.
                sql = top.Groups(1).Value & sql.Substring(top.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & n
            End If
            sql = SchemaTablesPattern.Replace(sql, "(SELECT name COLLATE NOCASE AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type = 'table')")
            Return sql
        End Function

        ''' <summary>Positions of a character outside quoted text, [names] and comments.</summary>
        Private Shared Function FindOutside(ByVal sql As String, ByVal c As Char) As List(Of Integer)
            Dim found As New List(Of Integer)
            Dim i As Integer = 0
            While i < sql.Length
                Dim ch As Char = sql(i)
                If ch = "'"c OrElse ch = """"c Then
                    Dim close As Integer = sql.IndexOf(ch, i + 1)
                    i = If(close < 0, sql.Length, close + 1)
                ElseIf ch = "["c Then
                    Dim close As Integer = sql.IndexOf("]"c, i + 1)
                    i = If(close < 0, sql.Length, close + 1)
                ElseIf ch = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                    Dim close As Integer = sql.IndexOf(vbLf, i)
                    i = If(close < 0, sql.Length, close + 1)
                Else
                    If ch = c Then found.Add(i)
                    i += 1
                End If
            End While
            Return found
        End Function
    End Class

End Namespace

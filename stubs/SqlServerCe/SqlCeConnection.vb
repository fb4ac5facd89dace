' Stands in for SQL Server Compact's SqlCeConnection: the connection string of the .sdf file is turned
' into an SQLite one and the work is handed to Mono.Data.Sqlite's SqliteConnection.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Inherits DbConnection

        ''' <summary>Milliseconds SQLite waits for another writer (the indexer and the file watchers write at once).</summary>
        Private Const BusyTimeout As Integer = 30000

        Private _connectionString As String = ""
        Friend ReadOnly Inner As New SqliteConnection()

        Public Sub New()
            AddHandler Inner.StateChange, AddressOf InnerStateChange
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.New()
            Me.ConnectionString = connectionString
        End Sub

        Private Sub InnerStateChange(ByVal sender As Object, ByVal e As StateChangeEventArgs)
            OnStateChange(e)
        End Sub

        ''' <summary>
        ''' The SQL Server Compact form ("Data Source = x.sdf;Max Database Size = 2048;Password=...").
        ''' Only the data source is kept; the file must exist, as with SQL Server Compact.
        ''' </summary>
        Public Overrides Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                _connectionString = If(value, "")
                Inner.ConnectionString = ToSqliteConnectionString(_connectionString)
            End Set
        End Property

        Friend Shared Function ToSqliteConnectionString(ByVal ceConnectionString As String) As String
            If ceConnectionString.Trim() = "" Then Return ""
            Dim ce As New DbConnectionStringBuilder()
            ce.ConnectionString = ceConnectionString
            Dim source As String = ""
            For Each key As String In ce.Keys
                Dim k As String = key.Replace(" ", "").ToLowerInvariant()
                If k = "datasource" OrElse k = "data source" Then source = CStr(ce(key)).Trim()
            Next
            ' The program writes Windows paths; on Unix the separators become "/".
            If Path.DirectorySeparatorChar = "/"c Then source = source.Replace("\", "/")
            Dim lite As New SqliteConnectionStringBuilder()
            lite.DataSource = source
            lite.Version = 3
            lite.FailIfMissing = True
            lite.DefaultTimeout = BusyTimeout \ 1000
            Return lite.ConnectionString
        End Function

        Public Overrides Sub Open()
            Inner.Open()
            Using pragma As New SqliteCommand("PRAGMA busy_timeout = " & BusyTimeout, Inner)
                pragma.ExecuteNonQuery()
            End Using
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return Inner.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return Inner.BeginTransaction(isolationLevel)
        End Function

        Public Shadows Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand() With {.Connection = Me}
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

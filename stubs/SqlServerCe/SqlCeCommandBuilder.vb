' Stands in for SQL Server Compact's SqlCeCommandBuilder: ADO.NET's DbCommandBuilder writes the
' INSERT, UPDATE and DELETE of an adapter from its SELECT, with the settings Mono.Data.Sqlite's
' SqliteCommandBuilder uses, and SQLite runs them.

Namespace System.Data.SqlServerCe

    Public Class SqlCeCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
            QuotePrefix = "["
            QuoteSuffix = "]"
        End Sub

        Public Sub New(ByVal adapter As SqlCeDataAdapter)
            Me.New()
            DataAdapter = adapter
        End Sub

        Public Shadows Property DataAdapter() As SqlCeDataAdapter
            Get
                Return CType(MyBase.DataAdapter, SqlCeDataAdapter)
            End Get
            Set(ByVal value As SqlCeDataAdapter)
                MyBase.DataAdapter = value
            End Set
        End Property

        Public Shadows Function GetInsertCommand() As SqlCeCommand
            Return CType(MyBase.GetInsertCommand(), SqlCeCommand)
        End Function

        Public Shadows Function GetUpdateCommand() As SqlCeCommand
            Return CType(MyBase.GetUpdateCommand(), SqlCeCommand)
        End Function

        Public Shadows Function GetDeleteCommand() As SqlCeCommand
            Return CType(MyBase.GetDeleteCommand(), SqlCeCommand)
        End Function

        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal row As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
            If row.Table.Columns.Contains(SchemaTableColumn.ProviderType) AndAlso row(SchemaTableColumn.ProviderType) IsNot DBNull.Value Then
                parameter.DbType = CType(row(SchemaTableColumn.ProviderType), DbType)
            End If
        End Sub

        Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "@param" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "@param" & parameterOrdinal
        End Function

        ''' <summary>With a primary key in the schema, the key alone identifies the row (as SqliteCommandBuilder does).</summary>
        Protected Overrides Function GetSchemaTable(ByVal sourceCommand As DbCommand) As DataTable
            ' The SELECT runs through SqlCeCommand, so its SQL is translated and the key and
            ' column details come from SQLite's schema, not SQL Server Compact's.
            Using reader As DbDataReader = sourceCommand.ExecuteReader(CommandBehavior.KeyInfo Or CommandBehavior.SchemaOnly)
                Dim schema As DataTable = reader.GetSchemaTable()
                Dim hasKey As Boolean = False
                For Each row As DataRow In schema.Rows
                    If row(SchemaTableColumn.IsKey) IsNot DBNull.Value AndAlso CBool(row(SchemaTableColumn.IsKey)) Then hasKey = True
                Next
                If hasKey Then
                    For Each row As DataRow In schema.Rows
                        row(SchemaTableColumn.IsUnique) = False
                    Next
                End If
                Return schema
            End Using
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            Dim ce As SqlCeDataAdapter = CType(adapter, SqlCeDataAdapter)
            If adapter Is MyBase.DataAdapter Then
                RemoveHandler ce.RowUpdating, AddressOf RowUpdatingHandlerCe
            Else
                AddHandler ce.RowUpdating, AddressOf RowUpdatingHandlerCe
            End If
        End Sub

        Private Sub RowUpdatingHandlerCe(ByVal sender As Object, ByVal e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub

        Public Overrides Function QuoteIdentifier(ByVal unquotedIdentifier As String) As String
            Return "[" & unquotedIdentifier.Replace("]", "]]") & "]"
        End Function

        Public Overrides Function UnquoteIdentifier(ByVal quotedIdentifier As String) As String
            If quotedIdentifier.StartsWith("[") AndAlso quotedIdentifier.EndsWith("]") Then
                Return quotedIdentifier.Substring(1, quotedIdentifier.Length - 2).Replace("]]", "]")
            End If
            Return quotedIdentifier
        End Function
    End Class

End Namespace

Namespace ToolbarDataSetTableAdapters

    '''<summary>
    '''Reads IndexerFolders rows for the download dialogs: by folder id (the folder of an indexed
    '''copy) and by folder path (the folder a download is saved in).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class IndexerFoldersTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter

        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection

        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me._adapter = New Global.System.Data.SqlServerCe.SqlCeDataAdapter()
                    Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
                    tableMapping.SourceTable = "Table"
                    tableMapping.DataSetTable = "IndexerFolders"
                    tableMapping.ColumnMappings.Add("MachineID", "MachineID")
                    tableMapping.ColumnMappings.Add("FolderPath", "FolderPath")
                    tableMapping.ColumnMappings.Add("FolderID", "FolderID")
                    Me._adapter.TableMappings.Add(tableMapping)
                End If
                Return Me._adapter
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend ReadOnly Property Connection() As Global.System.Data.SqlServerCe.SqlCeConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
                    Me._connection.ConnectionString = Global.DalriZo.My.MySettings.Default.DalriZoConnectionString
                End If
                Return Me._connection
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(1) {}
                    Me._commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand("SELECT [FolderID], [MachineID], [FolderPath] FROM [IndexerFolders] WHERE ([FolderID] = @folderID)", Me.Connection)
                    Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@folderID", Global.System.Data.SqlDbType.BigInt))
                    Me._commandCollection(1) = New Global.System.Data.SqlServerCe.SqlCeCommand("SELECT [FolderID], [MachineID], [FolderPath] FROM [IndexerFolders] WHERE ([FolderPath] = @FolderPath)", Me.Connection)
                    Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@FolderPath", Global.System.Data.SqlDbType.NVarChar, 255))
                End If
                Return Me._commandCollection
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Overridable Function GetDataByFolderID(ByVal folderID As Long) As ToolbarDataSet.IndexerFoldersDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Me.Adapter.SelectCommand.Parameters(0).Value = folderID
            Dim dataTable As ToolbarDataSet.IndexerFoldersDataTable = New ToolbarDataSet.IndexerFoldersDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Overridable Function GetDataByFolderPath(ByVal FolderPath As String) As ToolbarDataSet.IndexerFoldersDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            If (FolderPath Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(0).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = FolderPath
            End If
            Dim dataTable As ToolbarDataSet.IndexerFoldersDataTable = New ToolbarDataSet.IndexerFoldersDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        Public Property ConnectionString() As String
            Get
                Return Me.Connection.ConnectionString
            End Get
            Set(ByVal value As String)
                Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
                Me._connection.ConnectionString = value
                Me._commandCollection = Nothing
            End Set
        End Property
    End Class

End Namespace

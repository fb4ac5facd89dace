' Stands in for SQL Server Compact's SqlCeParameter: holds the name, type and value; SqlCeCommand hands
' them to SQLite (Mono.Data.Sqlite) as SqliteParameters when the command runs.

Namespace System.Data.SqlServerCe

    Public Class SqlCeParameter
        Inherits DbParameter

        Private _name As String = ""
        Private _dbType As DbType = DbType.String
        Private _dbTypeSet As Boolean
        Private _value As Object
        Private _sourceColumn As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As SqlDbType)
            ParameterName = name
            SqlDbType = dataType
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As SqlDbType, ByVal size As Integer)
            Me.New(name, dataType)
            Me.Size = size
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As SqlDbType, ByVal size As Integer, ByVal sourceColumn As String)
            Me.New(name, dataType, size)
            Me.SourceColumn = sourceColumn
        End Sub

        Public Overrides Property ParameterName() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = If(value, "")
            End Set
        End Property

        ''' <summary>The type as set, or else as the value suggests (String when there is none).</summary>
        Public Overrides Property DbType() As DbType
            Get
                If _dbTypeSet Then Return _dbType
                Return InferDbType(_value)
            End Get
            Set(ByVal value As DbType)
                _dbType = value
                _dbTypeSet = True
            End Set
        End Property

        ''' <summary>True once a type was given; an untyped parameter lets SQLite bind by the value.</summary>
        Friend ReadOnly Property HasDbType() As Boolean
            Get
                Return _dbTypeSet
            End Get
        End Property

        ''' <summary>
        ''' Reading goes through DbType, so a type that was set may come back as another one. NChar,
        ''' NText, Char and VarChar come back as NVarChar. SmallDateTime, Date and DateTime2 come
        ''' back as DateTime, and SmallMoney as Money. Binary, Image and Timestamp come back as
        ''' VarBinary. SQL Server Compact's own SqlCeParameter instead returns the SqlDbType it was
        ''' given.
        ''' </summary>
        Public Property SqlDbType() As SqlDbType
            Get
                Select Case DbType
                    Case DbType.Int64 : Return SqlDbType.BigInt
                    Case DbType.Int32 : Return SqlDbType.Int
                    Case DbType.Int16 : Return SqlDbType.SmallInt
                    Case DbType.Byte : Return SqlDbType.TinyInt
                    Case DbType.Boolean : Return SqlDbType.Bit
                    Case DbType.DateTime, DbType.Date, DbType.Time : Return SqlDbType.DateTime
                    Case DbType.Double : Return SqlDbType.Float
                    Case DbType.Single : Return SqlDbType.Real
                    Case DbType.Decimal : Return SqlDbType.Decimal
                    Case DbType.Currency : Return SqlDbType.Money
                    Case DbType.Guid : Return SqlDbType.UniqueIdentifier
                    Case DbType.Binary : Return SqlDbType.VarBinary
                    Case Else : Return SqlDbType.NVarChar
                End Select
            End Get
            Set(ByVal value As SqlDbType)
                Select Case value
                    Case SqlDbType.BigInt : DbType = DbType.Int64
                    Case SqlDbType.Int : DbType = DbType.Int32
                    Case SqlDbType.SmallInt : DbType = DbType.Int16
                    Case SqlDbType.TinyInt : DbType = DbType.Byte
                    Case SqlDbType.Bit : DbType = DbType.Boolean
                    Case SqlDbType.DateTime, SqlDbType.SmallDateTime, SqlDbType.Date, SqlDbType.DateTime2 : DbType = DbType.DateTime
                    Case SqlDbType.Float : DbType = DbType.Double
                    Case SqlDbType.Real : DbType = DbType.Single
                    Case SqlDbType.Decimal : DbType = DbType.Decimal
                    Case SqlDbType.Money, SqlDbType.SmallMoney : DbType = DbType.Currency
                    Case SqlDbType.UniqueIdentifier : DbType = DbType.Guid
                    Case SqlDbType.Binary, SqlDbType.VarBinary, SqlDbType.Image, SqlDbType.Timestamp : DbType = DbType.Binary
                    Case Else : DbType = DbType.String
                End Select
            End Set
        End Property

        Private Shared Function InferDbType(ByVal value As Object) As DbType
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DbType.String
            Select Case Type.GetTypeCode(value.GetType())
                Case TypeCode.Int64, TypeCode.UInt32 : Return DbType.Int64
                Case TypeCode.Int32, TypeCode.UInt16 : Return DbType.Int32
                Case TypeCode.Int16 : Return DbType.Int16
                Case TypeCode.Byte : Return DbType.Byte
                Case TypeCode.Boolean : Return DbType.Boolean
                Case TypeCode.DateTime : Return DbType.DateTime
                Case TypeCode.Double : Return DbType.Double
                Case TypeCode.Single : Return DbType.Single
                Case TypeCode.Decimal : Return DbType.Decimal
            End Select
            If TypeOf value Is Guid Then Return DbType.Guid
            If TypeOf value Is Byte() Then Return DbType.Binary
            Return DbType.String
        End Function

        Public Overrides Sub ResetDbType()
            _dbTypeSet = False
        End Sub

        Public Overrides Property Direction() As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable() As Boolean
        Public Overrides Property Size() As Integer
        Public Overrides Property SourceColumnNullMapping() As Boolean
        Public Overrides Property SourceVersion() As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Precision() As Byte
        Public Overrides Property Scale() As Byte

        Public Overrides Property SourceColumn() As String
            Get
                Return _sourceColumn
            End Get
            Set(ByVal value As String)
                _sourceColumn = If(value, "")
            End Set
        End Property

        Public Overrides Property Value() As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                _value = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return ParameterName
        End Function
    End Class

End Namespace

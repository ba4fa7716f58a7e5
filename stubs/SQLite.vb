' STAND-IN for System.Data.SQLite (the SQLite ADO.NET provider), whose native part doesn't load
' under Mono on every machine here. These classes keep its names and hand the work on to Mono's own
' Mono.Data.Sqlite (the system's libsqlite3). Mono's errors come out as SQLiteException.

Namespace System.Data.SQLite
    Public Class SQLiteException
        Inherits DbException

        ''' <summary>
        ''' Only the message and inner exception are passed on, so the Mono error code is lost;
        ''' System.Data.SQLite's own exception carries the SQLite result code, and this one does
        ''' not.
        ''' </summary>
        Public Sub New(inner As Exception)
            MyBase.New(inner.Message, inner)
        End Sub
    End Class

    Friend Module Traducir
        Function ejecutar(Of T)(f As Func(Of T)) As T
            Try
                Return f()
            Catch ex As Mono.Data.Sqlite.SqliteException
                Throw New SQLiteException(ex)
            End Try
        End Function
    End Module

    Public Class SQLiteConnection
        Inherits DbConnection
        Friend ReadOnly Interna As Mono.Data.Sqlite.SqliteConnection

        Public Sub New()
            Interna = New Mono.Data.Sqlite.SqliteConnection()
        End Sub

        Public Sub New(connectionString As String)
            Interna = New Mono.Data.Sqlite.SqliteConnection(connectionString)
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return Interna.ConnectionString
            End Get
            Set(value As String)
                Interna.ConnectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Interna.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Interna.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Interna.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Interna.State
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Interna.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Close()
            Interna.Close()
        End Sub

        Public Overrides Sub Open()
            ejecutar(Function()
                         Interna.Open()
                         Return True
                     End Function)
        End Sub

        Public Shadows Function BeginTransaction() As SQLiteTransaction
            Return DirectCast(BeginDbTransaction(IsolationLevel.Unspecified), SQLiteTransaction)
        End Function

        ''' <summary>
        ''' The isolationLevel argument is ignored here and every transaction begins the same way;
        ''' System.Data.SQLite uses the requested level to choose how the transaction begins.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return New SQLiteTransaction(Me, ejecutar(Function() Interna.BeginTransaction()))
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SQLiteCommand(Me)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Interna.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class SQLiteTransaction
        Inherits DbTransaction
        Private ReadOnly conexion As SQLiteConnection
        Friend ReadOnly Interna As Mono.Data.Sqlite.SqliteTransaction

        Friend Sub New(conexion As SQLiteConnection, interna As Mono.Data.Sqlite.SqliteTransaction)
            Me.conexion = conexion
            Me.Interna = interna
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return conexion
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return Interna.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            ejecutar(Function()
                         Interna.Commit()
                         Return True
                     End Function)
        End Sub

        Public Overrides Sub Rollback()
            ' Unlike Commit, this call does not go through ejecutar, so a failure here surfaces as
            ' Mono's SqliteException, not as the SQLiteException that System.Data.SQLite throws.
            Interna.Rollback()
        End Sub
    End Class

    Public Class SQLiteCommand
        Inherits DbCommand
        Private ReadOnly interna As New Mono.Data.Sqlite.SqliteCommand()
        Private conexion As SQLiteConnection
        Private transaccion As SQLiteTransaction

        Public Sub New()
        End Sub

        Public Sub New(connection As SQLiteConnection)
            Me.Connection = connection
        End Sub

        Public Sub New(commandText As String, connection As SQLiteConnection)
            Me.New(connection)
            Me.CommandText = commandText
        End Sub

        Public Sub New(commandText As String, connection As SQLiteConnection, transaction As SQLiteTransaction)
            Me.New(commandText, connection)
            Me.Transaction = transaction
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return interna.CommandText
            End Get
            Set(value As String)
                interna.CommandText = value
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return interna.CommandTimeout
            End Get
            Set(value As Integer)
                interna.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return interna.CommandType
            End Get
            Set(value As CommandType)
                interna.CommandType = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible As Boolean

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return interna.UpdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                interna.UpdatedRowSource = value
            End Set
        End Property

        Public Shadows Property Connection As SQLiteConnection
            Get
                Return conexion
            End Get
            Set(value As SQLiteConnection)
                conexion = value
                interna.Connection = value?.Interna
            End Set
        End Property

        Public Shadows Property Transaction As SQLiteTransaction
            Get
                Return transaccion
            End Get
            Set(value As SQLiteTransaction)
                transaccion = value
                interna.Transaction = value?.Interna
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return conexion
            End Get
            Set(value As DbConnection)
                Connection = DirectCast(value, SQLiteConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return transaccion
            End Get
            Set(value As DbTransaction)
                Transaction = DirectCast(value, SQLiteTransaction)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return interna.Parameters
            End Get
        End Property

        Public Overrides Sub Cancel()
            interna.Cancel()
        End Sub

        Public Overrides Sub Prepare()
            interna.Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            ' This stub defines no SQLiteParameter: parameters and their collection are Mono's own
            ' types, so code that casts a parameter to System.Data.SQLite.SQLiteParameter fails
            ' here, though it works with the real provider.
            Return interna.CreateParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return ejecutar(Function() interna.ExecuteNonQuery())
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return ejecutar(Function() interna.ExecuteScalar())
        End Function

        Public Shadows Function ExecuteReader() As SQLiteDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As SQLiteDataReader
            Return New SQLiteDataReader(ejecutar(Function() interna.ExecuteReader(behavior)))
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then interna.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' Only Read and NextResult translate Mono errors; the getters and Close pass Mono's
    ''' SqliteException through unchanged, where System.Data.SQLite would raise SQLiteException.
    ''' </summary>
    Public Class SQLiteDataReader
        Inherits DbDataReader
        Private ReadOnly r As Mono.Data.Sqlite.SqliteDataReader

        Friend Sub New(r As Mono.Data.Sqlite.SqliteDataReader)
            Me.r = r
        End Sub

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return r(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return r(name)
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return r.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return r.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return r.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return r.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return r.RecordsAffected
            End Get
        End Property

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return r.GetBoolean(ordinal)
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return r.GetByte(ordinal)
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return r.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return r.GetChar(ordinal)
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return r.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return r.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return r.GetDateTime(ordinal)
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return r.GetDecimal(ordinal)
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return r.GetDouble(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return r.GetEnumerator()
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return r.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return r.GetFloat(ordinal)
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return r.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return r.GetInt16(ordinal)
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return r.GetInt32(ordinal)
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return r.GetInt64(ordinal)
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return r.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return r.GetOrdinal(name)
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return r.GetString(ordinal)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return r.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Return r.GetValues(values)
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return r.GetSchemaTable()
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return r.IsDBNull(ordinal)
        End Function

        Public Overrides Function NextResult() As Boolean
            Return ejecutar(Function() r.NextResult())
        End Function

        Public Overrides Function Read() As Boolean
            Return ejecutar(Function() r.Read())
        End Function

        Public Overrides Sub Close()
            r.Close()
        End Sub
    End Class
End Namespace

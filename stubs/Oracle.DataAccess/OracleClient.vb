' Stand-in for ODP.NET (Oracle.DataAccess.Client): no Oracle server can be had here, so every call
' is handed on to PostgreSQL through Npgsql. Only the members that the program calls are here.
Imports System.Data.Common
Imports Npgsql

Namespace Client

    Public Class OracleConnection
        Implements IDisposable

        Friend ReadOnly Inner As New NpgsqlConnection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Inner.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(ByVal value As String)
                Inner.ConnectionString = value
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OracleParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class OracleParameterCollection
        Inherits List(Of OracleParameter)

        Public Overloads Function Add(ByVal name As String, ByVal value As Object) As OracleParameter
            Dim p As New OracleParameter(name, value)
            MyBase.Add(p)
            Return p
        End Function
    End Class

    Public Class OracleCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OracleConnection
        Public ReadOnly Property Parameters As New OracleParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OracleConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        ' Parameters are written :NAME in the SQL and bound by name.
        Private Function fncInner() As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(CommandText, Connection.Inner)
            For Each p As OracleParameter In Parameters
                ' Every parameter is matched by name with its leading colon dropped, while ODP.NET
                ' binds parameters by position unless the command's BindByName is set.
                cmd.Parameters.AddWithValue(p.ParameterName.TrimStart(":"c), If(p.Value, DBNull.Value))
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(fncInner().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As NpgsqlCommand = fncInner()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As NpgsqlCommand = fncInner()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Dispose has an empty body in this stub, while ODP.NET's OracleCommand releases its
        ''' resources on Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A DbDataReader over Npgsql's reader, so that DataTable.Load works on it.</summary>
    Public Class OracleDataReader
        Inherits DbDataReader

        Private ReadOnly mInner As DbDataReader

        Friend Sub New(ByVal inner As DbDataReader)
            mInner = inner
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mInner.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mInner.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mInner.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mInner.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mInner.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return mInner(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return mInner(name)
            End Get
        End Property
        Public Overrides Sub Close()
            mInner.Close()
        End Sub
        Public Overrides Function GetSchemaTable() As DataTable
            Return mInner.GetSchemaTable()
        End Function
        Public Overrides Function NextResult() As Boolean
            Return mInner.NextResult()
        End Function
        Public Overrides Function Read() As Boolean
            Return mInner.Read()
        End Function
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return mInner.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return mInner.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return mInner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return mInner.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return mInner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return mInner.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return mInner.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return mInner.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return mInner.GetDouble(ordinal)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return CType(mInner, IEnumerable).GetEnumerator()
        End Function
        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return mInner.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return mInner.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return mInner.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return mInner.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return mInner.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return mInner.GetInt64(ordinal)
        End Function
        Public Overrides Function GetName(ordinal As Integer) As String
            Return mInner.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(name As String) As Integer
            Return mInner.GetOrdinal(name)
        End Function
        Public Overrides Function GetString(ordinal As Integer) As String
            Return mInner.GetString(ordinal)
        End Function
        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return mInner.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(values() As Object) As Integer
            Return mInner.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return mInner.IsDBNull(ordinal)
        End Function
    End Class

End Namespace

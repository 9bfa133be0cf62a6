' Stand-in for Oracle.DataAccess.Client, Oracle's client, which can't be had here. It keeps only the
' members the program calls and hands every call on to Npgsql against PostgreSQL: the SQL goes
' through unchanged (Npgsql binds :name), and a database error comes out as OracleException.

Public Class OracleConnection
    Friend ReadOnly mcnn As Npgsql.NpgsqlConnection

    Public Sub New(strConnection As String)
        mcnn = New Npgsql.NpgsqlConnection(strConnection)
    End Sub

    Public Sub Open()
        Try
            mcnn.Open()
        Catch ex As Npgsql.NpgsqlException
            Throw New OracleException(ex)
        End Try
    End Sub
End Class

Public Class OracleParameter
    Public Property ParameterName As String
    Public Property Value As Object

    Public Sub New(strName As String, objValue As Object)
        ParameterName = strName
        Value = objValue
    End Sub
End Class

Public Class OracleCommand
    Public Property CommandText As String
    Public Property Connection As OracleConnection
    ' Npgsql always binds by name.
    Public Property BindByName As Boolean
    Public ReadOnly Property Parameters As New List(Of OracleParameter)

    Public Sub New(strSQL As String)
        CommandText = strSQL
    End Sub

    ''' <summary>
    ''' Reads every row into memory before returning, unlike Oracle's reader, which fetches rows as
    ''' Read is called, so a database error surfaces here and never from Read.
    ''' </summary>
    Public Function ExecuteReader() As OracleDataReader
        Return Execute(Function(cmd)
                           Dim dtb As New DataTable
                           Using objDR = cmd.ExecuteReader()
                               dtb.Load(objDR)
                           End Using
                           ' Oracle names unquoted columns in upper case, PostgreSQL in lower case.
                           For Each col As DataColumn In dtb.Columns
                               col.ColumnName = col.ColumnName.ToUpperInvariant()
                           Next
                           Return New OracleDataReader(dtb)
                       End Function)
    End Function

    Public Function ExecuteNonQuery() As Integer
        Return Execute(Function(cmd) cmd.ExecuteNonQuery())
    End Function

    Public Function ExecuteScalar() As Object
        Return Execute(Function(cmd) cmd.ExecuteScalar())
    End Function

    Private Function Execute(Of T)(fnc As Func(Of Npgsql.NpgsqlCommand, T)) As T
        Using cmd As New Npgsql.NpgsqlCommand(CommandText, Connection.mcnn)
            For Each p In Parameters
                cmd.Parameters.AddWithValue(p.ParameterName, If(p.Value, DBNull.Value))
            Next
            Try
                Return fnc(cmd)
            Catch ex As Npgsql.NpgsqlException
                Throw New OracleException(ex)
            End Try
        End Using
    End Function
End Class

''' <summary>
''' Holds the rows the command read, so DataTable.Load and Read/Item work on it as on Oracle's reader.
''' </summary>
Public Class OracleDataReader
    Inherits System.Data.Common.DbDataReader

    Private ReadOnly mdr As DataTableReader

    Friend Sub New(dtb As DataTable)
        mdr = dtb.CreateDataReader()
    End Sub

    Public Overrides ReadOnly Property Depth As Integer
        Get
            Return mdr.Depth
        End Get
    End Property

    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            Return mdr.FieldCount
        End Get
    End Property

    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            Return mdr.HasRows
        End Get
    End Property

    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            Return mdr.IsClosed
        End Get
    End Property

    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            Return mdr.RecordsAffected
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(i As Integer) As Object
        Get
            Return mdr(i)
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(name As String) As Object
        Get
            Return mdr(name)
        End Get
    End Property

    Public Overrides Function GetBoolean(i As Integer) As Boolean
        Return mdr.GetBoolean(i)
    End Function

    Public Overrides Function GetByte(i As Integer) As Byte
        Return mdr.GetByte(i)
    End Function

    Public Overrides Function GetChar(i As Integer) As Char
        Return mdr.GetChar(i)
    End Function

    Public Overrides Function GetDataTypeName(i As Integer) As String
        Return mdr.GetDataTypeName(i)
    End Function

    Public Overrides Function GetDateTime(i As Integer) As Date
        Return mdr.GetDateTime(i)
    End Function

    Public Overrides Function GetDecimal(i As Integer) As Decimal
        Return mdr.GetDecimal(i)
    End Function

    Public Overrides Function GetDouble(i As Integer) As Double
        Return mdr.GetDouble(i)
    End Function

    Public Overrides Function GetFieldType(i As Integer) As Type
        Return mdr.GetFieldType(i)
    End Function

    Public Overrides Function GetFloat(i As Integer) As Single
        Return mdr.GetFloat(i)
    End Function

    Public Overrides Function GetGuid(i As Integer) As Guid
        Return mdr.GetGuid(i)
    End Function

    Public Overrides Function GetInt16(i As Integer) As Short
        Return mdr.GetInt16(i)
    End Function

    Public Overrides Function GetInt32(i As Integer) As Integer
        Return mdr.GetInt32(i)
    End Function

    Public Overrides Function GetInt64(i As Integer) As Long
        Return mdr.GetInt64(i)
    End Function

    Public Overrides Function GetName(i As Integer) As String
        Return mdr.GetName(i)
    End Function

    Public Overrides Function GetString(i As Integer) As String
        Return mdr.GetString(i)
    End Function

    Public Overrides Function GetValue(i As Integer) As Object
        Return mdr.GetValue(i)
    End Function

    Public Overrides Function IsDBNull(i As Integer) As Boolean
        Return mdr.IsDBNull(i)
    End Function

    Public Overrides Function GetOrdinal(name As String) As Integer
        Return mdr.GetOrdinal(name)
    End Function

    Public Overrides Function GetBytes(i As Integer, offset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
        Return mdr.GetBytes(i, offset, buffer, bufferOffset, length)
    End Function

    Public Overrides Function GetChars(i As Integer, offset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
        Return mdr.GetChars(i, offset, buffer, bufferOffset, length)
    End Function

    Public Overrides Function GetValues(values() As Object) As Integer
        Return mdr.GetValues(values)
    End Function

    Public Overrides Function GetEnumerator() As IEnumerator
        Return mdr.GetEnumerator()
    End Function

    Public Overrides Function GetSchemaTable() As DataTable
        Return mdr.GetSchemaTable()
    End Function

    Public Overrides Function NextResult() As Boolean
        Return mdr.NextResult()
    End Function

    Public Overrides Function Read() As Boolean
        Return mdr.Read()
    End Function

    Public Overrides Sub Close()
        mdr.Close()
    End Sub
End Class

''' <summary>
''' Carries only the message and the Npgsql exception as InnerException, whereas Oracle's own
''' exception also gives the error Number and an Errors collection.
''' </summary>
Public Class OracleException
    Inherits System.Data.Common.DbException

    Friend Sub New(ex As Exception)
        MyBase.New(ex.Message, ex)
    End Sub
End Class

' Stand-in for System.Data.OleDb.OleDbDataReader: the SQLite reader behind it, seen as the
' DbDataReader (IDataReader) that the callers pass on. Several may be open on one connection.
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Every value, type and schema is whatever the SQLite reader gives, so GetDataTypeName and
    ''' GetFieldType report SQLite's names and types, unlike OleDb, which reports OLE DB type names
    ''' for Jet columns.
    ''' </summary>
    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly dr As DbDataReader

        Friend Sub New(ByVal inner As DbDataReader)
            dr = inner
        End Sub

        Default Public Overrides ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return dr(i)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal strName As String) As Object
            Get
                Return dr(strName)
            End Get
        End Property
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return dr.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return dr.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return dr.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return dr.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return dr.RecordsAffected
            End Get
        End Property

        Public Overrides Sub Close()
            dr.Close()
        End Sub
        Public Overrides Function Read() As Boolean
            Return dr.Read()
        End Function
        Public Overrides Function NextResult() As Boolean
            Return dr.NextResult()
        End Function
        Public Overrides Function GetSchemaTable() As DataTable
            Return dr.GetSchemaTable()
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return dr.GetEnumerator()
        End Function
        Public Overrides Function GetName(ByVal i As Integer) As String
            Return dr.GetName(i)
        End Function
        Public Overrides Function GetOrdinal(ByVal strName As String) As Integer
            Return dr.GetOrdinal(strName)
        End Function
        Public Overrides Function GetFieldType(ByVal i As Integer) As Type
            Return dr.GetFieldType(i)
        End Function
        Public Overrides Function GetDataTypeName(ByVal i As Integer) As String
            Return dr.GetDataTypeName(i)
        End Function
        Public Overrides Function GetValue(ByVal i As Integer) As Object
            Return dr.GetValue(i)
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return dr.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ByVal i As Integer) As Boolean
            Return dr.IsDBNull(i)
        End Function
        Public Overrides Function GetBoolean(ByVal i As Integer) As Boolean
            Return dr.GetBoolean(i)
        End Function
        Public Overrides Function GetByte(ByVal i As Integer) As Byte
            Return dr.GetByte(i)
        End Function
        Public Overrides Function GetBytes(ByVal i As Integer, ByVal lOffset As Long, ByVal buffer() As Byte, ByVal iBufferOffset As Integer, ByVal iLength As Integer) As Long
            Return dr.GetBytes(i, lOffset, buffer, iBufferOffset, iLength)
        End Function
        Public Overrides Function GetChar(ByVal i As Integer) As Char
            Return dr.GetChar(i)
        End Function
        Public Overrides Function GetChars(ByVal i As Integer, ByVal lOffset As Long, ByVal buffer() As Char, ByVal iBufferOffset As Integer, ByVal iLength As Integer) As Long
            Return dr.GetChars(i, lOffset, buffer, iBufferOffset, iLength)
        End Function
        Public Overrides Function GetDateTime(ByVal i As Integer) As Date
            Return dr.GetDateTime(i)
        End Function
        Public Overrides Function GetDecimal(ByVal i As Integer) As Decimal
            Return dr.GetDecimal(i)
        End Function
        Public Overrides Function GetDouble(ByVal i As Integer) As Double
            Return dr.GetDouble(i)
        End Function
        Public Overrides Function GetFloat(ByVal i As Integer) As Single
            Return dr.GetFloat(i)
        End Function
        Public Overrides Function GetGuid(ByVal i As Integer) As Guid
            Return dr.GetGuid(i)
        End Function
        Public Overrides Function GetInt16(ByVal i As Integer) As Short
            Return dr.GetInt16(i)
        End Function
        Public Overrides Function GetInt32(ByVal i As Integer) As Integer
            Return dr.GetInt32(i)
        End Function
        Public Overrides Function GetInt64(ByVal i As Integer) As Long
            Return dr.GetInt64(i)
        End Function
        Public Overrides Function GetString(ByVal i As Integer) As String
            Return dr.GetString(i)
        End Function

    End Class

End Namespace

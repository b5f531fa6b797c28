' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameterCollection and OleDbDataAdapter:
' the Jet SQL is handed on to SQLite. ? parameters are bound by position, as OLE DB does.
' Two Jet forms SQLite reads otherwise are taken over: ALTER TABLE … ALTER COLUMN to the type
' the column already has succeeds without change, and an unquoted column name 4 is quoted.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Implements IDisposable

        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public Property CommandTimeout As Integer = 30
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal strSql As String, ByVal cnn As OleDbConnection)
            CommandText = strSql
            Connection = cnn
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Build().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            ' Unlike Jet, which would alter the column, a matching ALTER COLUMN runs nothing and
            ' returns 0; for example, DOUBLE on a column declared FLOAT maps both to REAL, so
            ' SameType is true.
            Dim m As Match = Regex.Match(CommandText, "^\s*ALTER\s+TABLE\s+\[?(\w+)\]?\s+ALTER\s+COLUMN\s+\[?(\w+)\]?\s+(\w+)", RegexOptions.IgnoreCase)
            If m.Success AndAlso SameType(m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value) Then Return 0
            Using cmd As SqliteCommand = Build()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Friend Function Build() As SqliteCommand
            If Connection Is Nothing OrElse Connection.Inner Is Nothing Then Throw New InvalidOperationException("数据库连接未打开")
            Dim cmd As SqliteCommand = Connection.Inner.CreateCommand()
            cmd.CommandText = Regex.Replace(CommandText, "(\bcolumn\s+)(\d+)(\s)", "$1""$2""$3", RegexOptions.IgnoreCase)
            cmd.CommandTimeout = CommandTimeout
            For Each v As Object In Parameters.Values
                cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
            Next
            Return cmd
        End Function

        ' Jet type names by the SQLite affinity they stand for.
        Private Function SameType(ByVal strTable As String, ByVal strColumn As String, ByVal strType As String) As Boolean
            Using cmd As SqliteCommand = Connection.Inner.CreateCommand()
                cmd.CommandText = "PRAGMA table_info([" & strTable & "])"
                Using dr As SqliteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If String.Compare(dr.GetString(1), strColumn, True) = 0 Then Return Affinity(dr.GetString(2)) = Affinity(strType)
                    End While
                End Using
            End Using
            Return False
        End Function

        Private Shared Function Affinity(ByVal strType As String) As String
            strType = strType.ToUpperInvariant()
            If strType.Contains("INT") OrElse strType = "COUNTER" OrElse strType = "LONG" Then Return "INTEGER"
            If strType.Contains("CHAR") OrElse strType.Contains("TEXT") OrElse strType = "MEMO" Then Return "TEXT"
            If strType = "SINGLE" OrElse strType = "DOUBLE" OrElse strType.Contains("REAL") OrElse strType.Contains("FLOA") Then Return "REAL"
            Return strType
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>
        ''' The name is ignored and nothing is returned, unlike
        ''' OleDbParameterCollection.AddWithValue, which returns the new OleDbParameter.
        ''' </summary>
        Public Sub AddWithValue(ByVal strName As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly cmdSelect As OleDbCommand

        Public Sub New(ByVal strSql As String, ByVal cnn As OleDbConnection)
            cmdSelect = New OleDbCommand(strSql, cnn)
        End Sub

        Public Function Fill(ByVal ds As DataSet, ByVal strTable As String) As Integer
            Using adp As New SqliteDataAdapter(cmdSelect.Build())
                Return adp.Fill(ds, strTable)
            End Using
        End Function
    End Class

End Namespace

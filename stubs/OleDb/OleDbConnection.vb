' Stand-in for System.Data.OleDb.OleDbConnection (Mono has no OleDb and no Jet engine).
' The provider string's Data Source names the database file, which is opened through SQLite
' (Mono.Data.Sqlite). A missing file is created from the schema beside it (same name, .sql),
' as an installer's empty database would be; with no schema, Open fails.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private Shared bFunctionsRegistered As Boolean
        Friend Inner As SqliteConnection
        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal strConnection As String)
            ConnectionString = strConnection
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If Inner Is Nothing Then Return ConnectionState.Closed
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Dim strFile As String = ""
            For Each strPart As String In ConnectionString.Split(";"c)
                Dim i As Integer = strPart.IndexOf("="c)
                If i > 0 AndAlso String.Compare(strPart.Substring(0, i).Trim(), "Data Source", True) = 0 Then strFile = strPart.Substring(i + 1).Trim()
            Next
            If Path.DirectorySeparatorChar <> "\"c Then strFile = strFile.Replace("\"c, Path.DirectorySeparatorChar)
            If Not bFunctionsRegistered Then
                SqliteFunction.RegisterFunction(GetType(JetFormat))
                SqliteFunction.RegisterFunction(GetType(JetDate))
                bFunctionsRegistered = True
            End If
            Dim strSchema As String = Path.ChangeExtension(strFile, ".sql")
            Dim bCreate As Boolean = Not File.Exists(strFile)
            If bCreate AndAlso Not File.Exists(strSchema) Then Throw New FileNotFoundException("数据库文件不存在", strFile)
            Inner = New SqliteConnection("Data Source=" & strFile & ";Version=3")
            Inner.Open()
            If bCreate Then
                Using cmd As SqliteCommand = Inner.CreateCommand()
                    cmd.CommandText = File.ReadAllText(strSchema)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
            Inner = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

    ' Jet's Format(x,'fmt') with VB's meaning; date text is read as a date first.
    <SqliteFunction(Name:="Format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class JetFormat
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            If TypeOf args(0) Is String AndAlso IsDate(args(0)) Then Return Format(CDate(args(0)), args(1).ToString())
            Return Format(args(0), args(1).ToString())
        End Function

    End Class

End Namespace

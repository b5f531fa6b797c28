' Part of the stand-in for System.Data.OleDb: Jet compares a Date/Time column as dates, while
' the SQLite column holds the code's short-date text. Columns declared COLLATE JETDATE in the
' schema compare as dates when both sides read as dates, else as text.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    <SqliteFunction(Name:="JETDATE", FuncType:=FunctionType.Collation)>
    Public Class JetDate
        Inherits SqliteFunction

        Public Overrides Function Compare(ByVal param1 As String, ByVal param2 As String) As Integer
            If IsDate(param1) AndAlso IsDate(param2) Then Return Date.Compare(CDate(param1), CDate(param2))
            Return String.CompareOrdinal(param1, param2)
        End Function

    End Class

End Namespace

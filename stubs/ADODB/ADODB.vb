' Stand-in for ADODB (ActiveX Data Objects), which the program uses only to list a table's
' fields: it answers from the same database through the OleDb stand-in.

Namespace Global.ADODB

    Public Class Connection
        Public Property ConnectionString As String
        Friend cnn As OleDbConnection

        Public Sub Open()
            cnn = New OleDbConnection(ConnectionString)
            cnn.Open()
        End Sub

        Public Sub Close()
            cnn.Close()
        End Sub
    End Class

    Public Class Field
        Public Property Name As String
    End Class

    Public Class Recordset
        Public ReadOnly Property Fields As New List(Of Field)

        Public Sub Open(ByVal strSql As String, ByVal cn As Connection)
            Using dr As OleDbDataReader = New OleDbCommand(strSql, cn.cnn).ExecuteReader()
                For i As Integer = 0 To dr.FieldCount - 1
                    Fields.Add(New Field With {.Name = dr.GetName(i)})
                Next
            End Using
        End Sub

        Public Sub Close()
        End Sub
    End Class

End Namespace

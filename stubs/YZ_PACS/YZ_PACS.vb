' Stand-in for YZ_PACS.dll, the link to the hospital's examination worklist
' (T_ES_ExamiRequisition) on a SQL Server. It connects only with the connection string the
' program gives it; the SQL goes through ADO.NET (System.Data.SqlClient).
Imports System.Data.SqlClient

Namespace Global.YZ_PACS

    Public Class YZ_PACS

        Public cn As New SqlConnection
        Public rd As SqlDataReader

        Public Function iniConnection(ByVal strConnection As String) As Boolean
            Try
                cn.ConnectionString = strConnection
                cn.Open()
                Return cn.State = ConnectionState.Open
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function DataReader(ByVal cnn As SqlConnection, ByVal strSql As String) As SqlDataReader
            Dim cmd As New SqlCommand(strSql, cnn)
            Return cmd.ExecuteReader()
        End Function

        Public Function DataExecuteNonQuery(ByVal cnn As SqlConnection, ByVal strSql As String) As Integer
            Using cmd As New SqlCommand(strSql, cnn)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Sub iniDataGridView(ByVal GridView As DataGridView, ByVal strSql As String, ByVal tableName As String)
            Try
                Dim ds As New DataSet
                Using da As New SqlDataAdapter(strSql, cn)
                    da.Fill(ds, tableName)
                End Using
                GridView.DataSource = ds.Tables(tableName)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "iniDataGridView_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

    End Class

End Namespace

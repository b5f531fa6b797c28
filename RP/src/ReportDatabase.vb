' Opens an OLE DB connection and stores report settings in shared fields for other members to
' read. LinkAccess must succeed before its connection can be given to DataReader.
Imports System.Data.OleDb

Public Class ReportDatabase



    Public Function LinkAccess() As Boolean    '连接数据库
        Try
            Dim bConn As Boolean = False
            ' Replaces the stored connection; any failure shows an error box and returns False
            ' instead of throwing.
            oleDbConnection1 = New OleDbConnection(strConnAccess)
            oleDbConnection1.Open()
            If oleDbConnection1.State = ConnectionState.Open Then
                bConn = True
            End If
            Return bConn
        Catch ex As Exception
            MessageBox.Show("数据库连接错误！", "LinkAccess_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    '返回数据读取器
    Public Function DataReader(ByVal cnn1 As OleDbConnection, ByVal strSql As String) As OleDbDataReader
        Dim cmd1 As New OleDbCommand
        Dim dataReader1 As OleDbDataReader
        cmd1.Connection = cnn1
        cmd1.CommandText = strSql
        ' The caller gets an open reader tied to cnn1 and must close it.
        dataReader1 = cmd1.ExecuteReader()
        Return dataReader1
    End Function

    Public Sub iniVariable(ByVal strStudyID As String, ByVal strModReport As String, ByVal lPatientID As String, ByVal bResultShowP As Boolean, ByVal bSuggestShowP As Boolean, ByVal bTreatTimeShowP As Boolean)
        rptFilename1 = strModReport
        PanStudyID = strStudyID
        PatientID = lPatientID
        bResultShow = bResultShowP
        bSuggestShow = bSuggestShowP
        bTreatTimeShow = bTreatTimeShowP
    End Sub

    Public Sub iniSetReportTitle(ByVal str() As String)
        Dim i As Integer = 0
        ' Copies exactly four titles, so str needs at least four elements.
        For i = 0 To 3
            str_ReportTitle(i) = str(i)
        Next i
    End Sub

End Class

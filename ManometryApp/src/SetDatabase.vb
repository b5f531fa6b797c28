' Runs SQL statements against a SQL Server database through the SQLOLEDB provider, reading server,
' catalog, user and password from a text file under the startup folder. GetFromSQL and SetSQL both
' call GetSql_Path first. They rebuild the connection string from the fields it fills, open a new
' connection held in a shared field, and close it before returning. GetFromSQL hands query results
' back as one flat string array, while SetSQL runs a non-query and then copies files.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Public Class SetDatabase
    Private oledbconnection1 As OleDbConnection
    Private ServerName As String
    Private DatabaseName As String
    Private UserName As String
    Private Password As String

    ''' <summary>
    ''' The fields are still empty when this initializer runs, so each public method rebuilds this
    ''' string after GetSql_Path has filled them.
    ''' </summary>
    Private strConnect As String = "Provider=SQLOLEDB;Persist Security Info=False;" & _
                             "Data Source=" & ServerName & "; Initial Catalog=" & DatabaseName & _
                             ";User ID=" & UserName & "; Password=" & Password & ";"

    ''' <summary>
    ''' Returns every row, in order, in one flat array. btag becomes True only after all rows are
    ''' read, and any failure sets it False and closes whatever was opened.
    ''' </summary>
    Public Sub GetFromSQL(ByVal strsql As String, ByRef RowNum As Integer, ByRef UserInfo() As String, ByRef btag As Boolean)
        Dim dataReader As OleDbDataReader = Nothing
        Try
            btag = False
            GetSql_Path(ServerName, DatabaseName, UserName, Password, bOtherSystem)
            strConnect = "Provider=SQLOLEDB;Persist Security Info=False;" & _
                         "Data Source=" & ServerName & "; Initial Catalog=" & DatabaseName & _
                         ";User ID=" & UserName & "; Password=" & Password & ";"
            oledbconnection1 = New OleDbConnection(strConnect)
            '建立要执行的命令，连接到指定的数据库
            Dim oledbcmdComm As New OleDbCommand(strsql, oledbconnection1)
            oledbcmdComm.CommandTimeout = 20
            oledbconnection1.Open()
            dataReader = oledbcmdComm.ExecuteReader() '执行命令，返回DataReader对象


            Dim i As Integer  '用于控制数组的下标
            Dim j As Integer  '字段值的个数

            '记录每列的值
            j = dataReader.FieldCount  '返回字段的个数
            ' With no rows, the array keeps one empty slot per field and RowNum ends at 0.
            ReDim UserInfo(j - 1)  '指定数组的大小
            Dim count As Integer = 1 '记录获得行数
            While dataReader.Read()
                '添加一行到数组中，即指定新行的大小
                ReDim Preserve UserInfo(j * count - 1)
                For i = 0 To j - 1
                    If dataReader.IsDBNull(i) Then
                        UserInfo((count - 1) * j + i) = ""
                    Else
                        UserInfo((count - 1) * j + i) = dataReader.GetValue(i)   '获得原始记录集对象的第i列的数据
                    End If
                Next
                count += 1
            End While
            ' count starts at 1 and is bumped after each row, so one is subtracted.
            RowNum = count - 1
            btag = True
            '关闭数据库的连接
            dataReader.Close()
            oledbconnection1.Close()
        Catch e As Exception
            btag = False
            If dataReader IsNot Nothing Then dataReader.Close()
            If oledbconnection1 IsNot Nothing Then oledbconnection1.Close()
        End Try
    End Sub
    ''' <summary>
    ''' btag is True only when the statement affected at least one row. The copies run afterwards
    ''' whatever that count, pairing picture_name(i) with Dest_path(i), so Dest_path needs at least
    ''' as many entries; copy errors are not caught here.
    ''' </summary>
    Public Sub SetSQL(ByVal Strsql As String, ByVal picture_name() As String, ByRef btag As Boolean, ByVal Dest_path() As String)
        btag = False
        GetSql_Path(ServerName, DatabaseName, UserName, Password, bOtherSystem)
        strConnect = "Provider=SQLOLEDB;Persist Security Info=False;" & _
                     "Data Source=" & ServerName & "; Initial Catalog=" & DatabaseName & _
                     ";User ID=" & UserName & "; Password=" & Password & ";"
        oledbconnection1 = New OleDbConnection(strConnect)
        '建立要执行的命令，连接到指定的数据库
        Dim oledbcmdComm As New OleDbCommand
        oledbcmdComm.Connection = oledbconnection1
        oledbcmdComm.CommandText = Strsql
        Dim TagNum As Integer
        TagNum = 0
        oledbconnection1.Open()
        Try
            TagNum = oledbcmdComm.ExecuteNonQuery()
        Finally
            oledbconnection1.Close()
        End Try
        Dim i As Integer
        Dim objCount As Integer
        objCount = picture_name.Length
        For i = 0 To objCount - 1
            System.IO.File.Copy(picture_name(i), Dest_path(i))
        Next
        If TagNum > 0 Then
            btag = True
        End If
    End Sub
    ''' <summary>
    ''' Reads five lines in order: flag, server, catalog, user and password. If the file is missing,
    ''' it writes a default file and leaves the outputs empty with the flag "false".
    ''' </summary>
    Public Sub GetSql_Path(ByRef S_name As String, ByRef D_name As String, ByRef U_name As String, ByRef Psd As String, ByRef btag As String)
        Try
            S_name = ""
            D_name = ""
            U_name = ""
            Psd = ""
            btag = "false"
            If System.IO.File.Exists(Application.StartupPath + "/ini/SQLConfig") = True Then
                Dim sr As IO.StreamReader = System.IO.File.OpenText(Application.StartupPath + "/ini/SQLConfig")
                btag = sr.ReadLine
                S_name = sr.ReadLine
                D_name = sr.ReadLine
                U_name = sr.ReadLine
                Psd = sr.ReadLine
                sr.Close()
            Else
                Dim sw As IO.StreamWriter = System.IO.File.CreateText(Application.StartupPath + "/ini/SQLConfig")
                sw.WriteLine("false")
                sw.WriteLine("127.0.0.1")
                sw.WriteLine("Test")
                sw.WriteLine("admin")
                sw.WriteLine("")
                sw.Close()
                MessageBox.Show("请先配置远程服务器，请联系管理员", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class

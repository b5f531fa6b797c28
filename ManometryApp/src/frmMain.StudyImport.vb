' Imports a study record from a ten-line text file into the Access Study table, and also wires a
' few toolbar and timer handlers. ReadTxtFile and ReadTxtFileAno follow the same path. Each reads
' the lines by position into locals, opens a connection from strConnAccess, picks a new operation
' number from the table, inserts one row with positional parameters, and then deletes the source
' file. They differ in the operation type: ReadTxtFile always writes '生物反馈' (biofeedback), while
' ReadTxtFileAno takes it from the file's third line. The other handlers launch an external setup
' program, enable Bluetooth toolbar items and send a periodic status request.
Imports System.IO
Imports System.Data.OleDb
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '保存当前病人Id
    Structure AddStudy
        Dim PatientID As String
        Dim fStudyID As String
        Dim Field As String
        Dim NurseName As String
        Dim Doctor As String
        Dim Nurse As String
        Dim szData As String
    End Structure
    ''' <summary>
    ''' Returns "Error" when the file cannot be opened or read. Failures after that point are
    ''' reported by message box instead.
    ''' </summary>
    Public Function ReadTxtFile(ByVal filePath As String) As String
        Console.WriteLine("File path: " & filePath)
        Dim sPatientID As String = String.Empty
        Dim sFieldID As String = String.Empty
        Dim sFieldType As String = String.Empty
        Dim sFieldName As String = String.Empty
        Dim sNurseName As String = String.Empty
        Dim sFileName As String = String.Empty
        Dim sOperateDate As String = String.Empty
        Dim sDoctor As String = String.Empty
        Dim sData As String = String.Empty
        Dim sProjectID As String = String.Empty
        Try
            ' 创建 StreamReader 对象并读取文件
            Using reader As New StreamReader(filePath)
                ' 每行代表一个新的数据字段
                sPatientID = reader.ReadLine()        ' 病人ID
                ' ReadLine returns Nothing past the end of the file, so in a short file the later
                ' fields stay Nothing. The If(x, String.Empty) calls in the insert turn those into
                ' empty strings. The operation number read here is normally replaced below by one
                ' computed from the table.
                sFieldID = reader.ReadLine()          ' 当前操作对应编号Id
                sFieldType = reader.ReadLine()        ' 编号
                sFieldName = reader.ReadLine()        ' 操作名称
                sProjectID = reader.ReadLine()        ' 项目编号
                sFileName = reader.ReadLine()         ' 当前数据保存的文件
                sOperateDate = reader.ReadLine()      ' 操作的日期
                sNurseName = reader.ReadLine()        ' 操作者
                sDoctor = reader.ReadLine()           ' 备用(医生)
                sData = reader.ReadLine()             ' 备用(数据)
            End Using
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
            Return "Error"
        End Try
        Dim clsClass1 As New Class1
        Dim connAccess As OleDbConnection = New OleDbConnection(strConnAccess)
        Try
            If connAccess.State <> ConnectionState.Open Then connAccess.Open()
            Dim strSQL As String
            strSQL = "SELECT * FROM Study"
            Dim studyReader As OleDbDataReader = clsClass1.DataReader(connAccess, strSQL)
            ' An empty Study table, or a Nothing reader, takes D_studyId. Otherwise the next
            ' number is MAX(操作编号) + 1: a maximum of 41 gives 42, and a column holding only NULLs
            ' gives 1.
            If Not (studyReader Is Nothing) AndAlso studyReader.HasRows Then
                ' The first reader is closed before a second one is opened, because an OLE DB
                ' connection allows only one open reader at a time.
                studyReader.Close()
                strSQL = "SELECT MAX(操作编号) FROM Study"
                studyReader = clsClass1.DataReader(connAccess, strSQL)
                If Not (studyReader Is Nothing) Then
                    While studyReader.Read()
                        If Not studyReader.IsDBNull(0) Then
                            ' CInt is applied to the text of the maximum. Text that is not a whole
                            ' number throws, which lands in the Catch below with nothing inserted
                            ' and the file left in place.
                            sFieldID = CInt(studyReader.GetValue(0).ToString) + 1
                        Else
                            sFieldID = 1
                        End If
                        ' The aggregate query returns a single row, so only the first row is read.
                        Exit While
                    End While
                End If
            Else
                sFieldID = D_studyId
            End If
            ' Any reader still open is closed so the INSERT can run on the same connection.
            If (Not studyReader Is Nothing) AndAlso Not studyReader.IsClosed Then studyReader.Close()
            If connAccess.State = ConnectionState.Closed Then
                connAccess.Open()
            End If
            ' OLE DB placeholders are positional and the parameter names are ignored, so the
            ' AddWithValue calls below must match this column order exactly. The analysis and
            ' print flags start as '否' (no).
            Dim preSQL As String = "INSERT INTO Study(病人编号, 操作编号, 操作类型, 操作名称, 数据路径, 医生, 操作者, 日期, 分析, 打印) " + "VALUES (?, ?, '生物反馈', ?, ?, ?, ?, ?, '否', '否')"

            Using cmd As New OleDbCommand(preSQL, connAccess)
                cmd.Parameters.AddWithValue("?", If(sPatientID, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sFieldID, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sFieldName, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sFileName, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sDoctor, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sNurseName, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sOperateDate, String.Empty))
                ' Zero affected rows only produces a warning. Execution continues and the source
                ' file is still deleted.
                If cmd.ExecuteNonQuery() < 1 Then

                    MessageBox.Show("操作数据保存失败！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If
            End Using

            ' 删除文件
            If IO.File.Exists(filePath) Then
                ' The file is deleted only when every step above ran without an exception; after
                ' an exception it stays on disk.
                IO.File.Delete(filePath)

            End If

        Catch ex As Exception
            ' 处理异常

            MessageBox.Show("发生错误: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            '关闭数据库

            If Not oleDbReader Is Nothing AndAlso Not oleDbReader.IsClosed Then
                oleDbReader.Close()
            End If
            ' The connection is closed on every path past the file read, including after an
            ' exception.
            If connAccess.State = ConnectionState.Open Then
                connAccess.Close()

            End If
        End Try

    End Function
    ''' <summary>
    ''' Same flow as ReadTxtFile, except the operation type comes from the file's third line rather
    ''' than a fixed value, so the INSERT binds eight parameters.
    ''' </summary>
    Public Function ReadTxtFileAno(ByVal filePathAno As String) As String
        Console.WriteLine("File path: " & filePathAno)
        Dim sPatientID As String = String.Empty
        Dim sFieldID As String = String.Empty
        Dim sFieldType As String = String.Empty
        Dim sFieldName As String = String.Empty
        Dim sNurseName As String = String.Empty
        Dim sFileName As String = String.Empty
        Dim sOperateDate As String = String.Empty
        Dim sDoctor As String = String.Empty
        Dim sData As String = String.Empty
        Dim sProjectID As String = String.Empty
        Try
            ' 创建 StreamReader 对象并读取文件
            Using reader As New StreamReader(filePathAno)
                ' 每行代表一个新的数据字段
                sPatientID = reader.ReadLine()        ' 病人ID
                sFieldID = reader.ReadLine()          ' 当前操作对应编号Id
                sFieldType = reader.ReadLine()        ' 编号
                sFieldName = reader.ReadLine()        ' 操作名称
                sProjectID = reader.ReadLine()        ' 项目编号
                sFileName = reader.ReadLine()         ' 当前数据保存的文件
                sOperateDate = reader.ReadLine()      ' 操作的日期
                sNurseName = reader.ReadLine()        ' 操作者
                sDoctor = reader.ReadLine()           ' 备用(医生)
                sData = reader.ReadLine()             ' 备用(数据)
            End Using
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
            Return "Error"
        End Try
        Dim clsClass1 As New Class1
        Dim connAccess As OleDbConnection = New OleDbConnection(strConnAccess)
        Try
            If connAccess.State <> ConnectionState.Open Then connAccess.Open()
            Dim strSQL As String
            strSQL = "SELECT * FROM Study"
            Dim studyReader As OleDbDataReader = clsClass1.DataReader(connAccess, strSQL)
            If Not (studyReader Is Nothing) AndAlso studyReader.HasRows Then
                studyReader.Close()
                strSQL = "SELECT MAX(操作编号) FROM Study"
                studyReader = clsClass1.DataReader(connAccess, strSQL)
                If Not (studyReader Is Nothing) Then
                    While studyReader.Read()
                        If Not studyReader.IsDBNull(0) Then
                            sFieldID = CInt(studyReader.GetValue(0).ToString) + 1
                        Else
                            sFieldID = 1
                        End If
                        Exit While
                    End While
                End If
            Else
                sFieldID = D_studyId
            End If
            If (Not studyReader Is Nothing) AndAlso Not studyReader.IsClosed Then studyReader.Close()
            If connAccess.State = ConnectionState.Closed Then
                connAccess.Open()
            End If

            ' Here the third placeholder is the operation type, so sFieldType sits between the
            ' number and the name in the parameter list below.
            Dim preSQL As String = "INSERT INTO Study(病人编号, 操作编号, 操作类型, 操作名称, 数据路径, 医生, 操作者, 日期, 分析, 打印) " + "VALUES (?, ?, ?, ?, ?, ?, ?, ?, '否', '否')"
            Using cmd As New OleDbCommand(preSQL, connAccess)
                cmd.Parameters.AddWithValue("?", If(sPatientID, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sFieldID, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sFieldType, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sFieldName, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sFileName, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sDoctor, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sNurseName, String.Empty))
                cmd.Parameters.AddWithValue("?", If(sOperateDate, String.Empty))
                If cmd.ExecuteNonQuery() < 1 Then
                    MessageBox.Show("操作数据保存失败！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If
            End Using

            ' 删除文件
            If IO.File.Exists(filePathAno) Then
                IO.File.Delete(filePathAno)

            End If
        Catch ex As Exception
            ' 处理异常
            MessageBox.Show("发生错误: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            '关闭数据库

            If Not oleDbReader Is Nothing AndAlso Not oleDbReader.IsClosed Then
                oleDbReader.Close()
            End If
            If connAccess.State = ConnectionState.Open Then
                connAccess.Close()

            End If
        End Try

    End Function
    ''' <summary>
    ''' Starts anorptparametersetup.exe from the application folder without waiting for it to
    ''' finish. If the file is missing, only a warning is shown.
    ''' </summary>
    Private Sub tspMenuAnoSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuAnoSetup.Click
        ' 检查文件是否存在
        Dim exePathAno As String = Application.StartupPath & "\anorptparametersetup.exe"
        If System.IO.File.Exists(exePathAno) Then
            ' 执行外部软件
            Dim processIdAno As Integer = Shell(Application.StartupPath & "\anorptparametersetup.exe", vbNormalFocus)
        Else
            ' 如文件不存在，则弹出警告提示
            MessageBox.Show("系统更新文件不存在，请检查系统完整性！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Bluetooth MAC items of the toolbar (search, MAC list, pairing). frmMain_Load turns them on
    ''' for MEDGT only, RealTime_Tick for any linked solid-state device.
    ''' </summary>
    Private Sub ChangeToolMacStatus(ByVal bStatus As Boolean)
        tspBtnSMac.Enabled = bStatus
        tspcmbTBList.Enabled = bStatus
        tspBtnWMac.Enabled = bStatus
    End Sub

    ''' <summary>
    ''' Runs the set-mode menu action, blocks the UI thread for 30 ms, then runs the search action,
    ''' so the two always happen in that order.
    ''' </summary>
    Private Sub tspBtnSMac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnSMac.Click
        tspMenuBTSetMode.PerformClick()
        Thread.Sleep(30)
        tspMenuBTResearch.PerformClick()
    End Sub
    Private Sub BlueToothTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles BlueToothTimer.Tick
        ' Sends a status request on each tick only when the catheter is solid-state (固态) and its
        ' type is the biofeedback probe; otherwise the tick does nothing.
        If m_CatheterStyle = "固态" And strCatheterType = "生物反馈探头" Then
            Call clsClass1.SendCodeProtecol(0, "状态信息", False)
        End If
    End Sub
End Class

' Handles maintenance actions on the main window and decodes device replies for the status bar.
' The menu handlers reload the patient grid, open a help PDF or registration form, and send
' Bluetooth reset or close commands only when a linked device reports the expected description.
' DataDisposeTimer_Tick passes the received byte count to DataDispose, which walks the shared
' MainFormDataPross buffer from the shared data_index cursor. It writes tank and pump pressures or
' battery level to status-bar labels. SetReportTitle fills the four STR_ReportTitle lines and the
' bESOUESAnalysis flag from the ini folder.
Imports System.IO
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the Reportini file when it exists and leaves STR_ReportTitle and bESOUESAnalysis
    ''' untouched when it does not.
    ''' </summary>
    Private Sub SetReportTitle()

        Dim currentSubjectIniString As String

        If File.Exists(Application.StartupPath & "\ini\Reportini") Then
            ' 使用 StreamReader 读取文本数据 
            Dim sr As StreamReader = File.OpenText(Application.StartupPath & "\ini\Reportini")
            ' The file must hold at least four lines. A missing line makes ReadLine return
            ' Nothing, and the ToString call on it throws.
            For i As Integer = 0 To 3
                STR_ReportTitle(i) = sr.ReadLine().ToString
            Next
            ' An optional fifth line switches the analysis flag. Only the exact text "1" sets it;
            ' a missing line or any other text clears it.
            If sr.EndOfStream = True Then
                bESOUESAnalysis = False
            Else
                currentSubjectIniString = sr.ReadLine().ToString
                If currentSubjectIniString = "1" Then
                    bESOUESAnalysis = True
                Else
                    bESOUESAnalysis = False
                End If

            End If

            sr.Close()
        End If

    End Sub

    Private Sub stpMenuDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stpMenuDatabase.Click
        ' ShowDialog blocks until the database form closes, so the grid reload below picks up any
        ' edits made there.
        Dim currentDatabaseEdit As New frmDatabaseManage
        currentDatabaseEdit.ShowDialog()
        ' The patient grid is reloaded newest first by sorting 标识 in descending order.
        Dim strCmd As String = "select " & patientFields & " from Patient order by 标识 desc"
        inidgPatient(dgPatient, strCmd, "Patient")
    End Sub

    ''' <summary>
    ''' Returns True only when a column of tableName matches fieldName. Any failure shows a message,
    ''' and the function then returns its default value, False.
    ''' </summary>
    Public Function TableHasField(ByVal tableName As String, ByVal fieldName As String) As Boolean
        Try
            Dim cn As New ADODB.Connection
            cn.ConnectionString = strConnAccess
            cn.Open()
            Dim rs As New ADODB.Recordset
            ' The recordset is opened only to read its Fields collection. No rows are examined.
            rs.Open("SELECT * FROM " + tableName & "", cn)

            Dim i, Len1 As Integer
            Dim flag As Boolean
            Len1 = rs.Fields.Count
            flag = False

            For i = 0 To Len1 - 1
                ' Only the field name is upper-cased, so fieldName must be passed in upper case or it
                ' never matches.
                If UCase(rs.Fields(i).Name) = fieldName Then
                    flag = True
                    Exit For
                End If
            Next

            ' Both branches close the recordset and the connection before setting the result.
            If flag = True Then
                rs.Close()
                cn.Close()
                TableHasField = True
            Else
                rs.Close()
                cn.Close()
                TableHasField = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "查找数据库字段ERROR")
        End Try

    End Function

    Private Sub 故障排除EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 故障排除EToolStripMenuItem.Click
        Try
            Dim res As Long
            If File.Exists(Application.StartupPath & "\ErrorHlp.pdf") Then
                ' ShellExecute with the "Open" verb hands the PDF to whatever program the system
                ' associates with it. The final 1 is the show-window mode.
                res = ShellExecute(Me.Handle.ToInt32, "Open", Application.StartupPath & "\ErrorHlp.pdf", "", "", 1)
            Else
                ' A missing help file produces a notice instead of an error.
                MsgBox("该文档正在建设中...，请联系管理员！")
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    Private Sub 软件注册ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 软件注册ToolStripMenuItem.Click
        '调用frmRegedit页面
        Dim regResult As Boolean = DispfrmRegedit()

    End Sub

    '复位蓝牙说明：1.工具栏中“蓝牙复位”事件
    Private Sub stpMenuResetBluetooth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stpMenuResetBluetooth.Click

        Try
            ' The reset command goes out only when the link is up and the device describes itself
            ' as "USB MDG-08A". With no link, the link check is rerun.
            If LinkDeviceOK Then
                If FT_Description = "USB MDG-08A" Then
                    Call importClsProtocol.HardwareProtocolStatus(8, 0, 0, 8)
                Else
                    MessageBox.Show("未发现蓝牙连接设备,请确认设备已联机!")
                End If
            Else
                MessageBox.Show("未发现连接设备,请确认设备已联机!")
                CheckDeviceLinkStatus()
            End If
        Catch ex As Exception
            ' Single quotes in the message are doubled so the text fits inside the SQL string
            ' literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','CheckDeviceLinkStatus','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CheckDeviceLinkStatus_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub tspMenuCloseBluetooth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuCloseBluetooth.Click
        Try
            ' Uses the same guards as the reset handler but sends command 13. Errors here show the
            ' stack trace and are not written to the event log.
            If LinkDeviceOK Then
                If FT_Description = "USB MDG-08A" Then
                    Call importClsProtocol.HardwareProtocolStatus(13, 0, 0, 13)
                Else
                    MessageBox.Show("未发现蓝牙连接设备,请确认设备已联机!")
                End If
            Else
                MessageBox.Show("未发现连接设备,请确认设备已联机!")
                CheckDeviceLinkStatus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.StackTrace.ToString, "关闭蓝牙Error", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)

        End Try

    End Sub



    ''' <summary>
    ''' Decodes the replies in MainFormDataPross from data_index up to data_num. MEDGT frames go
    ''' through Class1.DealwithELDEDEX_Data, whose battery reading is shown here; its pressure
    ''' values are not used by the main window. The other devices answer the status requests
    ''' of RealTime_Tick: 8-byte 06 (tank) and 07 (pump) frames, and on GAP-24A the 11-byte 05
    ''' frame with both. Other frames are skipped.
    ''' </summary>
    Private Sub DataDispose(ByVal data_num As Long)
        Try
            If FT_Description = "MEDGT" Then
                Dim szInfo As String = ""
                Dim tmpData(0) As Single
                Dim tmpCount As Integer = 0
                ' These buffers satisfy the decoder's signature. Of the decode results, only
                ' szInfo and the battery value are used afterwards.
                Dim baselineAdd(7) As Integer
                clsClass1.DealwithELDEDEX_Data(MainFormDataPross, data_num, szInfo, tmpData, tmpCount, baselineAdd)
                If szInfo <> "" Then
                    tspLabelError.Text = szInfo
                    ' Found MAC addresses are appended to the device list once per search, because
                    ' the search flag is cleared afterwards.
                    If bMacSearch And lstBlueToothMac.Count > 0 Then
                        tspcmbTBList.Items.AddRange(lstBlueToothMac.ToArray())
                        bMacSearch = False
                    End If
                End If
                ' The battery bar and label are refreshed from iBatteryPower after every MEDGT
                ' decode, whether or not szInfo is set.
                tspBarBatteryPower.Value = iBatteryPower
                tspLabelBatteryValue.Text = iBatteryPower.ToString & "%"
                Exit Sub
            End If
            ' data_index persists between calls, and each pass needs eight bytes from it. For
            ' example, with data_num 16, index 8 runs (15 < 16) but index 9 stops (16 < 16 is
            ' false).
            Do While data_index + 7 < data_num
                If MainFormDataPross(data_index) = &H55 And MainFormDataPross(data_index + 1) = &H55 Then
                    If MainFormDataPross(data_index + 2) = &H5 And FT_Description = "GAP-24A" Then
                        ' If an 11-byte frame is not yet complete, the loop stops with data_index
                        ' still on the frame header.
                        If data_index + 10 >= data_num Then Exit Do
                        If MainFormDataPross(data_index + 9) = &HAA And MainFormDataPross(data_index + 10) = &HAA Then
                            ' Values are big-endian. For example, bytes 01 2C give 1*256 + 44 =
                            ' 300.
                            RealTimeTankPressure = MainFormDataPross(data_index + 3) * 256 + MainFormDataPross(data_index + 4)
                            RealTimePumpPressure = MainFormDataPross(data_index + 5) * 256 + MainFormDataPross(data_index + 6)
                            tspLabDisplayTP.Text = RealTimeTankPressure.ToString
                            tspLabDisplayPP.Text = RealTimePumpPressure.ToString
                            data_index += 11
                        Else
                            data_index += 1
                        End If
                    ElseIf MainFormDataPross(data_index + 6) = &HAA And MainFormDataPross(data_index + 7) = &HAA Then
                        Select Case MainFormDataPross(data_index + 2)
                            Case &H6
                                RealTimeTankPressure = MainFormDataPross(data_index + 4) * 256 + MainFormDataPross(data_index + 5)
                                tspLabDisplayTP.Text = RealTimeTankPressure.ToString
                            Case &H7
                                RealTimePumpPressure = MainFormDataPross(data_index + 4) * 256 + MainFormDataPross(data_index + 5)
                                tspLabDisplayPP.Text = RealTimePumpPressure.ToString
                        End Select
                        ' A valid frame of any other type is skipped whole without updating a
                        ' display.
                        data_index += 8
                    Else
                        ' If the header is present but no trailer matches, the loop moves ahead
                        ' one byte to resynchronise.
                        data_index += 1
                    End If
                Else
                    data_index += 1
                End If
            Loop
        Catch ex As Exception
            clsClass1.WriteEventlog("DataDispose", ex.Message)
            MessageBox.Show(ex.Message, "DataDispose_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DataDisposeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataDisposeTimer.Tick
        ' The decoder runs only when bytes have been received, and the buffer fill index serves as
        ' its end bound.
        If MainFormDataProssIndex > 0 Then
            DataDispose(MainFormDataProssIndex)
            ' When the error label shows "ToolStr", the status query is sent first. Battery
            ' command 9 follows after a 50 ms pause, and that pause blocks the UI thread.
            If tspLabelError.Text = "ToolStr" Then '设置定时器检查蓝牙设备电量
                GetSystemMEDGT_Status()
                Thread.Sleep(50)
                clsClass1.SendCodeProtecol(9, "电池电量", True)
            End If
        End If
    End Sub

End Class

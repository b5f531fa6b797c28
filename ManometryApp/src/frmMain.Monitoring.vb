' Drives the main window's pressure monitoring and the actions tied to it: the capillary flush,
' the sealed-tank water change, the symptom dialogs, the hardware window, and report printing.
' RealTime_Tick is the hub. On each tick it picks a polling path from FT_MDCONDescription,
' FT_Description and iVersion, sends status requests, and leaves the reply bytes in
' MainFormDataPross through GetPressureData, or parses them directly in OnCOM24ConProtocol. The
' flush and water-change buttons are toggles over shared flags (bPushWaterBall, bZeroWaterTank,
' bChangeWater) that the tick reads later to time out a flush or re-enable water changing.
' Printing runs PrintPatientform, then InportReportData, then ReadDatafileFromCfg to make sure a
' study row exists before a report form opens.
Option Strict Off
Option Explicit On
Imports Microsoft.DirectX.DirectSound


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles on bPushWaterBall. The first confirmed click raises the tank pressure to a fixed 210
    ''' and locks the water and pressure controls. The next click restores CurrentPressure through
    ''' RecoverTankPressure.
    ''' </summary>
    Private Sub btnPush_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPush.Click

        Try
            '冲毛细管ing
            If (Not bPushWaterBall) Then
                If (MessageBox.Show("如果您确定要冲毛细管，请打开堵塞毛细管通道！", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK) Then

                    bPushWaterBall = True
                    ' This MDCON test appears in every pressure-setting path. MDCON-linked
                    ' GAP-24A, serial and GAP-08A devices get pressure through
                    ' GetMDCONTankPressure, and all other devices get it through TankPressure.
                    If FT_MDCONDescription = "MDCON" And _
                        (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") Then
                        Dim strMsgError As String = ""
                        GetMDCONTankPressure(strMsgError, 210)
                    Else
                        TankPressure(210)
                    End If

                    btnPush.Text = "恢复正常压力"
                    btnWater.Enabled = False
                    txtTankPressure.Enabled = False
                    btnTankPressure.Enabled = False
                    ' RealTime_Tick reads this start time to cancel a flush that runs too long.
                    pushwater_start = DateTime.Now

                End If
            Else
                '恢复正常压力
                MessageBox.Show("水箱压力恢复为" & CurrentPressure.ToString & "Kpa", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                RecoverTankPressure()
            End If

        Catch ex As Exception
            ' Every handler here logs failures the same way. It writes an Eventlog row with the
            ' short date, the module text (here the button caption at that moment) and the
            ' message, with single quotes doubled so the SQL literal stays closed.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & btnPush.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "一键冲毛细管_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Shared by the manual restore click and the flush timeout in RealTime_Tick. It clears the
    ''' flush flag first, sends CurrentPressure through the same MDCON/direct split used when the
    ''' flush began, then returns the button caption and controls to their idle state. It also
    ''' re-enables btnWater, even though the flush only disabled it.
    ''' </summary>
    Private Sub RecoverTankPressure()
        '恢复正常压力
        bPushWaterBall = False
        If FT_MDCONDescription = "MDCON" And _
                        (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") Then
            Dim strMsgError As String = ""
            GetMDCONTankPressure(strMsgError, CurrentPressure)
        Else
            TankPressure(CurrentPressure)
        End If

        btnPush.Text = "一键冲毛细管"
        btnWater.Enabled = True
        txtTankPressure.Enabled = True
        btnTankPressure.Enabled = True
    End Sub

    Private Sub RMCheck_ESOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMCheck_ESOM.Click

        Try
            ' The two symptom handlers differ only in this value (0 here, 1 in RMCheck_ANOM_Click)
            ' and in their log captions; the global is set before the modal dialog is created.
            OperationType = 0
            instfrmPatientSymptoms = New frmPatientSymptoms
            instfrmPatientSymptoms.ShowDialog()
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & RMCheck_ESOM.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "查看症状_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub RMCheck_ANOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMCheck_ANOM.Click
        Try
            OperationType = 1
            instfrmPatientSymptoms = New frmPatientSymptoms
            instfrmPatientSymptoms.ShowDialog()
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & RMCheck_ANOM.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "查看症状_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub RtTankPressure()

        Try
            ' Sends status request 6 and does not wait for or read the reply. Those bytes are
            ' collected later in the same tick by GetPressureData.
            importClsProtocol.HardwareProtocolStatus(6, 0, 0, 0)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','RtTankPressure','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "水箱压力", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RtPumpPressure()

        Try
            ' Same as RtTankPressure, but with request code 7. RealTime_Tick calls the two 50 ms
            ' apart, so their replies queue one after the other.
            importClsProtocol.HardwareProtocolStatus(7, 0, 0, 0)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','RtPumpPressure','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The main window sends no data request: this reads whatever replies the status requests of
    ''' RealTime_Tick left queued and appends them to MainFormDataPross for DataDispose.
    ''' </summary>
    Private Sub GetPressureData()
        ' These starting values are overwritten by FT_GetStatus, which fills in the actual receive
        ' and transmit queue counts.
        Dim RxBytes As Integer = 10
        Dim TxBytes As Integer = 10
        Dim EventsStatus As Integer = 11
        Dim lwdata As Integer = 0
        Try
            If Not LinkDeviceOK Then Exit Sub
            FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventsStatus)
            ' An empty receive queue leaves the buffer and its index untouched.
            If RxBytes <= 0 Then Exit Sub
            Dim rcvbuf(RxBytes - 1) As Byte
            FT_Read(FT_Handle, rcvbuf, RxBytes, lwdata)
            ' On overflow, both write positions return to 0 and the unprocessed bytes are dropped
            ' instead of wrapping. For example, with a 1000-byte buffer, index 995 and 10 new
            ' bytes, 1005 > 1000, so the new bytes land at 0 to 9.
            If lwdata + MainFormDataProssIndex > MainFormDataPross.Length Then
                data_index = 0
                MainFormDataProssIndex = 0
            End If
            ' lwdata, the count FT_Read actually returned, bounds the copy, not the requested
            ' RxBytes.
            For i As Integer = 0 To lwdata - 1
                MainFormDataPross(MainFormDataProssIndex) = rcvbuf(i)
                MainFormDataProssIndex += 1
            Next
        Catch ex As Exception
            clsClass1.WriteEventlog("GetPressureData", ex.Message)
            MessageBox.Show(ex.Message, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sends only the request half of an MDCON pressure query. The reply is read separately by
    ''' OnCOM24ConProtocol after a delay, and True here only means the send succeeded.
    ''' </summary>
    Public Function Get24TP_Pressure(ByVal ftHandle As Integer, ByRef msgError As String) As Boolean


        Try

            ' Nothing is sent unless CheckMDCONStatus passes for argument 2; its message is left
            ' in msgError.
            If (Not CheckMDCONStatus(msgError, 2)) Then

                Return False
            End If
            Dim bStatus As Boolean = False
            Dim sourceData(10) As Integer
            ' Builds an 11-value frame: two 0x55 header bytes, command 0x05, six zero bytes, then
            ' two 0xAA trailer bytes. OnCOM24ConProtocol looks for this same layout in the reply,
            ' and its Case &H5 handles this command's answer.
            sourceData(0) = &H55
            sourceData(1) = &H55
            sourceData(2) = &H5
            sourceData(3) = &H0
            sourceData(4) = &H0
            sourceData(5) = &H0
            sourceData(6) = &H0
            sourceData(7) = &H0
            sourceData(8) = &H0
            sourceData(9) = &HAA
            sourceData(10) = &HAA
            Dim errMsg As String = ""

            bStatus = importClsProtocol.DMCONProtocolV40(ftHandle, 5, sourceData, errMsg)
            If bStatus = False Then
                ' The failure text carries the shared ftStatus field, not the errMsg returned by
                ' the send call.
                msgError = "GAP24A水箱存储灌压力访问失败:" & ftStatus.ToString
                Return False
            Else
                bStatus = True
            End If

            Return bStatus

        Catch ex As Exception
            msgError = ex.Message.ToString
            Return False

        End Try


    End Function

    ''' <summary>
    ''' Reads and decodes one reply frame from the MDCON handle. msgError doubles as a result code:
    ''' "0" means the status check failed or not enough data arrived, "1" means a frame was decoded,
    ''' "e" means an exception, and descriptive text means an FTDI call failed.
    ''' </summary>
    Public Function OnCOM24ConProtocol(ByVal ftHandle As Integer, ByRef msgError As String) As Boolean
        Dim receivedBytes As Integer

        Try
            If (Not CheckMDCONStatus(msgError, 2)) Then
                msgError = "0"
                Return False
            End If
            ' This pause gives the device time to answer before the receive queue is measured.
            System.Threading.Thread.Sleep(50)
            ftStatus = FT_GetQueueStatus(ftHandle, receivedBytes)


            If ftStatus <> FT_STATUS.FT_OK Then
                msgError = "GAP24A水箱存储灌压力接收数据失败:" & ftStatus.ToString
                Return False
            End If
            Dim buffer(receivedBytes - 1) As Byte
            Dim numBytes As Integer = 0

            ' At least one whole 11-byte frame is needed, so shorter queues are left unread for a
            ' later tick.
            If receivedBytes < 11 Then
                msgError = "0"
                Return False
            End If

            ftStatus = FT_Read(ftHandle, buffer, receivedBytes, numBytes)

            If ftStatus <> FT_STATUS.FT_OK Then
                msgError = "GAP24A水箱存储灌压力接收数据失败:" & ftStatus.ToString
                Return False
            End If
            Dim Index As Integer = 0

            ' Slides forward one byte at a time until a header and trailer line up. For example,
            ' with 13 bytes received and the frame starting at 2, offsets 0 and 1 fail, and at 2
            ' the check 2 + 11 = 13 is not above 13, so the frame is parsed.
            While Index < receivedBytes

                ' A partial frame at the tail ends the scan with False, and the bytes already read
                ' are discarded because the buffer is local.
                If Index + 11 > buffer.Length Then
                    Return False
                End If

                If buffer(Index) = &H55 And buffer(Index + 1) = &H55 And buffer(Index + 9) = &HAA And buffer(Index + 10) = &HAA Then

                    Select Case buffer(Index + 2)

                        Case &H5  'real tank pressure and real pump pressure
                            ' Both pressures are big-endian 16-bit values. For example, bytes 0x01
                            ' and 0x2C give 1 × 256 + 44 = 300.
                            RealTimeTankPressure = buffer(Index + 3) * 256 + buffer(Index + 4)
                            RealTimePumpPressure = buffer(Index + 5) * 256 + buffer(Index + 6)
                            tspLabDisplayTP.Text = RealTimeTankPressure
                            tspLabDisplayPP.Text = RealTimePumpPressure

                            ' 只有gap24vesion40才有mirror pressure
                            If FT_Description = "GAP-24A" And iVersion = 1 Then
                                Dim iUp As Integer = buffer(7)
                                Dim iDown As Integer = buffer(8)
                                GetBallStatue_clr(btn1, 0, iUp, 0)
                            End If
                        ' A connection-status frame is accepted without changing any state, yet it
                        ' still counts as success below.
                        Case &HC  'Live device connected status
                    End Select
                    Index = Index + 11
                    msgError = "1"
                    ' Returns after the first valid frame, so any further frames in the same read
                    ' are dropped.
                    Return True
                Else
                    Index = Index + 1
                End If
            End While
        Catch ex As Exception
            msgError = "e"
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Timer-driven poll. The device branch chooses which requests go out and how the replies are
    ''' read. The shared tail then finishes any pending water change, refreshes the link status
    ''' text, and enforces the flush time limit.
    ''' </summary>
    Private Sub RealTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTime.Tick

        '实时监测

        Try

            If FT_MDCONDescription = "MDCON" And _
                (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") Then

                Dim msgError As String = ""
                Dim bStatus As Boolean = False
                '一体机版本
                If iVersion = 2 Then
                    bStatus = Get24TP_Pressure(ft_MDCONHandle, msgError)
                    System.Threading.Thread.Sleep(50)
                    bStatus = OnCOM24ConProtocol(ft_MDCONHandle, msgError)
                    If Not bStatus Then LinkDeviceMDCONOK = False

                End If
                ' A GAP-24A also polls ball status over its own FT_Handle, separate from the MDCON
                ' handle.
                If FT_Description = "GAP-24A" Then
                    '分体机
                    System.Threading.Thread.Sleep(20)
                    bStatus = Get24BallStatusv40(FT_Handle, msgError)
                End If
                If (FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And iVersion = 2 Then
                    System.Threading.Thread.Sleep(20)
                    GetBallStatus()
                    System.Threading.Thread.Sleep(20)
                    GetSystemLinkStatus()
                End If
                ' Collects whatever the ball and link status requests above left queued on
                ' FT_Handle.
                GetPressureData()
            Else
                If FT_Description = "GAP-24A" Then
                    Get24BallStatus()

                ElseIf (FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And iVersion = 1 Then
                    RtTankPressure()
                    System.Threading.Thread.Sleep(50)
                    RtPumpPressure()
                    System.Threading.Thread.Sleep(50)

                    GetBallStatus()
                    System.Threading.Thread.Sleep(50)

                    GetSystemLinkStatus()

                ElseIf FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT" Then

                    If LinkDeviceOK Then
                        tspLinkStatus.Text = "固态测压" & FT_Description & "连接成功"
                        ChangeToolMacStatus(True)

                    Else
                        tspLinkStatus.Text = "设备连接失败！"
                        tspLabelError.Text = "系统工作故障！"

                    End If
                    If FT_Description = "MEDGT" Then

                        clsClass1.GetSolidPressureData(MainFormDataPross, MainFormDataProssIndex, False)
                    End If
                    Exit Sub

                End If
                ' Shared read for the GAP-24A and the version 1 serial devices. A serial or
                ' GAP-08A device at another version reaches only this call.
                GetPressureData()
            End If
            ' btnWater_Click disabled its own button when it zeroed the tank, and the button is
            ' enabled again only once the polled tank pressure has fallen to 30 or below.
            If bChangeWater Then
                If RealTimeTankPressure <= 30.0F Then
                    bChangeWater = False
                    btnWater.Enabled = True
                    MessageBox.Show("现在您可以安全打开水箱盖，进行换水！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If
            End If
            CheckDeviceLinkStatus()
            If LinkDeviceOK Then
                tspLinkStatus.Text = "设备连接成功！"
                tspLabelError.Text = "系统工作正常！"
            Else
                tspLinkStatus.Text = "设备连接失败！"
                tspLabelError.Text = "系统工作故障！"

            End If
            If bPushWaterBall Then
                Dim dt As TimeSpan '毛细管-当前时间
                dt = DateTime.Now - pushwater_start
                ' Convert.ToInt64 rounds to the nearest whole minute, with ties going to even. So
                ' 9.4 minutes gives 9 and 9.5 gives 10, which means the flush is cancelled from
                ' about 9.5 minutes on.
                Dim m As Int64 = Convert.ToInt64(dt.TotalMinutes)
                If (m > 9L) Then
                    '恢复正常压力
                    RecoverTankPressure()
                    ' The pressure is restored before CloseAllWaterball runs, with a pause between
                    ' the two commands.
                    System.Threading.Thread.Sleep(50)
                    CloseAllWaterball()
                    MessageBox.Show("系统冲毛细管超时，已经取消冲毛细管！")

                End If
            End If


        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & RealTime.ToString & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "实时监测压力_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles on bZeroWaterTank. The first confirmed click sets the tank to 0, sets bChangeWater,
    ''' and locks every pressure control, including this button. The restore click sends
    ''' CurrentPressure again and unlocks the flush and pressure controls.
    ''' </summary>
    Private Sub btnWater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWater.Click

        Try
            ' 密闭水箱加水
            If Not bZeroWaterTank Then
                If MessageBox.Show("您要确定对水箱进行加水吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    bZeroWaterTank = True

                    If FT_MDCONDescription = "MDCON" And _
                        (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") Then
                        Dim strMsgError As String = ""
                        GetMDCONTankPressure(strMsgError, 0)
                    Else
                        TankPressure(0)
                    End If

                    btnWater.Text = "恢复正常压力"
                    bChangeWater = True
                    btnWater.Enabled = False
                    btnPush.Enabled = False
                    txtTankPressure.Enabled = False
                    btnTankPressure.Enabled = False

                End If

            Else
                '恢复正常压力
                MessageBox.Show("水箱压力恢复为" & CurrentPressure.ToString & "Kpa", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' bChangeWater is not cleared here, so a water change still pending from the
                ' zeroing step keeps being checked by RealTime_Tick.
                bZeroWaterTank = False
                If FT_MDCONDescription = "MDCON" And _
                        (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") Then
                    Dim strMsgError As String = ""
                    GetMDCONTankPressure(strMsgError, CurrentPressure)
                Else
                    TankPressure(CurrentPressure)
                End If

                btnWater.Text = "一键水箱换水"
                btnPush.Enabled = True
                txtTankPressure.Enabled = True
                btnTankPressure.Enabled = True
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & btnWater.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "一键冲毛细管_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub tspEquipment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspEquipment.Click

        ' Opens the hardware window non-modally, and only while BfrmHardwareControl is False, then
        ' logs the opening.
        If Not BfrmHardwareControl Then

            instfrmHardwareControl = New frmHardwareControl
            instfrmHardwareControl.Show()
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspEquipment.Text & "','返回成功！')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
        End If

    End Sub

    ''' <summary>
    ''' Opens the report form chosen by rptFilename for the selected study. Only "eso" and "ano"
    ''' first run InportReportData to prepare the result data. "eso_ues" opens the oesophageal
    ''' report directly, and "bio" takes its data path from the grid.
    ''' </summary>
    Private Sub PrintPatientform()

        Dim myTable As String
        Try

            If strStudyID = "" Or strStudyID Is Nothing Then
                MessageBox.Show("请选择要打印的病人数据", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            If rptFilename = "" Then
                Return
            End If
            Select Case rptFilename

                Case "eso"

                    myTable = "ESOLoadingData"
                    InportReportData()
                    instfrmESO_Report = New frmReport_ESO
                    instfrmESO_Report.ShowDialog()


                Case "eso_ues"

                    myTable = "ESOLoadingData"
                    instfrmESO_Report = New frmReport_ESO
                    instfrmESO_Report.ShowDialog()


                Case "ano"
                    ' Anorectal studies recorded in this mode have no report, so printing stops
                    ' before any data is imported.
                    If Option_tpye = "生物反馈8" Then
                        MessageBox.Show("此为生物反馈测压数据，无报告数据！", "信息提示", Windows.Forms.MessageBoxButtons.OK)
                        Return
                    End If
                    myTable = "ANOLoadingData"
                    InportReportData()
                    instfrmANO_Report = New frmReport_ANO
                    instfrmANO_Report.ShowDialog()
                Case "bio"
                    myTable = "BIOLoadingData"
                    Dim numRow As Integer
                    ' The local strStudyID declared below shadows the shared field for the rest of
                    ' this case. Column 4 of the current grid row supplies the biofeedback path.
                    numRow = dgPatientData.CurrentRow.Index
                    If numRow < 0 Then Return
                    Dim strStudyID As Object = Trim(dgPatientData.Item(4, numRow).Value.ToString)

                    vBioPath = strStudyID

                    instfrmBIO_Report = New frmBiofeedbackReport
                    instfrmBIO_Report.ShowDialog()
                Case Else
                    MessageBox.Show("请选择要打印的文件！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Return
            End Select

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','PrintPatientform','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "PrintPatientform_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Loads report data in two stages for "eso" and "ano": the second result file is read only
    ''' when ReadDatafileFromCfg confirmed the study row. Any other value does nothing.
    ''' </summary>
    Private Sub InportReportData()
        Select Case rptFilename

            Case "eso"
                If ReadDatafileFromCfg("SolmenoESOResult1.txt") Then

                    readDataFile("SolmenoESOResult2.txt")


                End If

            Case "ano"

                If ReadDatafileFromCfg("SolmenoANOMResult1.txt") Then

                    readDataFile("SolmenoANOMResult2.txt")


                End If

            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Reads the first analysis result file from the study-type folder under the application
    ''' directory. It uses that file's first line to find the matching StudyDetail row, then makes
    ''' sure the study-type table holds a row for its operation number. Returns True only when the
    ''' file exists and a StudyDetail row matches.
    ''' </summary>
    Function ReadDatafileFromCfg(ByVal fileName As String) As Boolean

        Dim numRows As Integer = 0
        Dim filestreamdata As String = ""
        Dim record(100) As String
        Dim strStudyID As String = ""
        Dim strSQL As String = ""
        Dim pubData As String = ""
        Dim StudyTypeTable As String = ""
        Dim rdfromDBfilestreammData As System.IO.StreamReader = Nothing

        Select Case rptFilename

            Case "eso"

                filestreamdata = Application.StartupPath & "\esofiles\" & fileName
                pubData = "esofiles"
                StudyTypeTable = "ESOLoadingData"


            Case "ano"

                filestreamdata = Application.StartupPath & "\anofiles\" & fileName
                pubData = "anofiles"
                StudyTypeTable = "ANOLoadingData"

        End Select

        ' Any rptFilename other than "eso" or "ano" leaves no path, so the function fails at once.
        If filestreamdata = "" Then
            Return False
        End If

        Try

            If System.IO.File.Exists(filestreamdata) Then

                rdfromDBfilestreammData = System.IO.File.OpenText(filestreamdata)
                str1 = Trim(rdfromDBfilestreammData.ReadLine.ToString)
                strDatafile = Mid(str1.ToString, 2, str1.Length)
                str2 = Trim(rdfromDBfilestreammData.ReadLine.ToString)
                str2 = Trim(rdfromDBfilestreammData.ReadLine.ToString)
                str2 = Trim(rdfromDBfilestreammData.ReadToEnd.ToString)
                str2 = Mid(str2.ToString, 3, str2.Length - 1)
                str1 = Mid(str1.ToString, 2, str1.Length - 5)
                filestreamdata = str2.ToString
                rdfromDBfilestreammData.Close()

                Dim tempData As String = ""
                Dim record2(6) As String

                ' StudyDetail stores paths relative to the application folder, so the lookup key
                ' is rebuilt in the form "\esofiles\name".
                tempData = "\" & pubData.ToString & "\" & strDatafile.ToString
                strSQL = "select 病人编号,病人名称,年龄,性别,操作编号,医生,操作者 from StudyDetail where 数据路径='" & tempData.ToString.Replace("'", "''") & "'"
                oleDbReader = clsClass1.DataReader(oleDbConnection1, strSQL)

                If oleDbReader.HasRows Then
                    ' Only the first matching row is copied; the reader is closed and the loop
                    ' left after it.
                    Do While oleDbReader.Read

                        For i As Integer = 0 To 6
                            record2(i) = oleDbReader.GetValue(i).ToString

                        Next
                        oleDbReader.Close()
                        Exit Do

                    Loop

                    ' Column 4 of the query, the operation number, serves as the StudyID in the
                    ' study-type table.
                    prtStudyID = record2(4).ToString()
                    strSQL = "select * from " & StudyTypeTable.ToString & " where StudyID='" & record2(4).ToString().Replace("'", "''") & "'"
                    oleDbReader = clsClass1.DataReader(oleDbConnection1, strSQL)

                    If oleDbReader.HasRows Then
                        oleDbReader.Close()

                    Else
                        oleDbReader.Close()
                        ' Adds a minimal row (StudyID, patient ID and name) only when none exists,
                        ' so repeat prints do not create duplicates.
                        strSQL = "insert into " & StudyTypeTable.ToString & " (StudyID,病人ID,病人姓名)" _
                            & "values('" & record2(4).ToString().Replace("'", "''") & "','" & record2(0).ToString().Replace("'", "''") & "','" & record2(1).ToString().Replace("'", "''") & "')"
                        clsClass1.DataExecuteNonQuery(oleDbConnection1, strSQL)

                    End If
                Else
                    oleDbReader.Close()

                    Return False
                End If

                Return True

            Else
                System.Windows.Forms.MessageBox.Show("分析文件不存在，请分析后再打印！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Assigning to the function name sets False as the return value, which End
                ' Function then returns.
                ReadDatafileFromCfg = False
            End If

        Catch ex As Exception
            ' The reader may still be open if reading or the queries failed part way through.
            If rdfromDBfilestreammData IsNot Nothing Then rdfromDBfilestreammData.Close()
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','ReadDatafileFromCfg','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

End Class

''' <summary>
''' Runs three hardware diagnostics for the tank and air-reservoir pressure system: a timed
''' air-tight test, a venting run and a sensor performance evaluation. Every device exchange uses
''' the FTDI D2XX calls in the same order: drain any queued input, write one fixed frame bracketed
''' by 55 55 … AA AA, then read a fixed-length reply. Timer1 drives the air-tight test through
''' stages at 20, 120 and 300 seconds after nowTime. Timer2 drives the venting and evaluation runs,
''' choosing between them by btnType and stepping the evaluation through Xing_Index and bHigh. The
''' device path is chosen from the globals FT_Description and FT_MDCONDescription: MDCON hardware
''' uses 11-byte frames on ft_MDCONHandle, and other hardware uses 8-byte frames on FT_Handle.
''' </summary>
Public Class frmSystemDiagnose
    Private clsClass1 As Class1
    Private ClsPro1 As ClsProtocol
    ''' <summary>
    ''' Six slots each, but only indices 0 to 2 are filled: by Load for names and by
    ''' GetSystemLinkStatus for results.
    ''' </summary>
    Private CheckProjectName(5) As String
    Private CheckResult(5) As String
    Private CheckSuggest(5) As String
    ''' <summary>
    ''' Start time of the current timed run. Timer1 and Timer2 measure elapsed seconds from it, and
    ''' the evaluation resets it at each stage change.
    ''' </summary>
    Private nowTime As Date
    ''' <summary>
    ''' Baselines captured at the 120-second stage. At 300 seconds the final reservoir pressure is
    ''' judged against box_pressure.
    ''' </summary>
    Private tank_pressure As Integer
    Private box_pressure As Integer
    ''' <summary>
    ''' Gates Timer1's stage logic. It is set only after the air-tight test has started and is
    ''' cleared when the test finishes or is cancelled.
    ''' </summary>
    Private bAirTight As Boolean = False
    Private ret_Result As String = ""
    ''' <summary>
    ''' Selects Timer2's branch: 1 for venting (Button1) and 2 for the performance evaluation
    ''' (Button2).
    ''' </summary>
    Private btnType As Integer
    Private btn2information As String = ""
    ''' <summary>
    ''' Evaluation stage: 0 waits for the high-pressure soak, 100 compares the sensors at high
    ''' pressure, and 25 checks them after venting. bHigh blocks each stage from firing twice.
    ''' </summary>
    Private Xing_Index As Integer = 0
    Private bHigh As Boolean = False
    ''' <summary>
    ''' Sets the global bPerformancetest, which FormClosing clears again, and clears every result
    ''' label. It also starts Timer2 so that the tab-dependent polling runs from the start.
    ''' </summary>
    Private Sub frmSystemDiagnose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bPerformancetest = True
        clsClass1 = New Class1()
        ClsPro1 = New ClsProtocol()
        CheckProjectName(0) = "采样控制"
        CheckProjectName(1) = "压力控制"
        CheckProjectName(2) = "水阀控制"
        Label6.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        LabResult.Text = ""
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Maps the exact fault texts written by GetSystemLinkStatus to repair advice. Any other text,
    ''' including the normal-status text, returns an empty string. After an exception the message is
    ''' shown and the function returns Nothing.
    ''' </summary>
    Private Function SetModifySuggest(ByVal str_Result As String) As String
        Dim Suggest As String = ""
        Try
            Select Case str_Result
                Case "采样故障！"
                    Suggest = "请关闭系统以及硬件电源，并重新插拔放大器硬件连接线。"
                Case "压力控制故障！"
                    Suggest = "请检查压力控制盒连接线是否完好？建议重新连接。"
                Case "电机控制故障！"
                    Suggest = "请检查8路水阀串口线是否完好？建议重新连接。"
            End Select
            Return Suggest
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "SetModifySuggest_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Asks the device for its link status and reads an 8-byte reply. Reply bytes 3, 4 and 5 are
    ''' each treated as a Boolean, where any nonzero value means a fault, and set CheckResult(0),
    ''' (1) and (2). For example, a reply with byte 4 = 1 marks only the pressure control as faulty.
    ''' A failed write clears LinkDeviceOK, while a failed read leaves CheckResult as it was.
    ''' </summary>
    Private Sub GetSystemLinkStatus()
        Try

            Dim DianJi1Response As Byte() = {&H55, &H55, &HA, &H0, &H0, &H0, &HAA, &HAA}
            Dim myRead As Integer
            Dim myRet() As Byte
            Dim BeginReturn(7) As Byte
            Dim NumBytesToSend As Integer = 8
            Dim nmyread As Integer = 0
            Dim nmywrite As Integer = 0
            Dim nevstatus As Integer = 0
            Dim byteTmp1() As Byte

            Dim ftstatus As FT_STATUS
            Dim mydevice As Integer
            ' These starting values are replaced, because the code relies on FT_GetStatus to fill
            ' in the queued byte count before deciding whether to drain.
            nmyread = 10
            nmywrite = 10
            nevstatus = 11
            If LinkDeviceOK = True Then
                FT_GetStatus(FT_Handle, nmyread, nmywrite, nevstatus)
                ' Stale bytes from an earlier exchange are read and discarded, so the next read
                ' lines up with the reply to this request.
                If nmyread > 0 Then
                    ReDim byteTmp1(nmyread - 1)
                    FT_Read(FT_Handle, byteTmp1, nmyread, myRead)
                End If
                ftstatus = FT_Write(FT_Handle, DianJi1Response, 8, 8)
                If ftstatus = FT_STATUS.FT_OK Then
                    ftstatus = FT_Read(FT_Handle, BeginReturn, NumBytesToSend, myRead)
                    If ftstatus = FT_STATUS.FT_OK Then
                        For ch As Integer = 3 To 5
                            Select Case ch
                                Case 3
                                    If BeginReturn(3) Then
                                        CheckResult(0) = "采样故障！"
                                    Else
                                        CheckResult(0) = "工作正常！"
                                    End If
                                Case 4
                                    If BeginReturn(4) Then
                                        CheckResult(1) = "压力控制故障！"
                                    Else
                                        CheckResult(1) = "工作正常！"
                                    End If
                                Case 5
                                    If BeginReturn(5) Then
                                        CheckResult(2) = "电机控制故障！"
                                    Else
                                        CheckResult(2) = "工作正常！"
                                    End If
                            End Select
                        Next
                    End If
                Else
                    LinkDeviceOK = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "GetSystemStatus_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Before starting, the tank setpoint is driven to 0 through the device-specific path; if the
    ''' device is not linked, that call has already shown its own error. nowTime is recorded before
    ''' Timer1 is enabled because every stage is timed from it.
    ''' </summary>
    Private Sub btn_airtight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_airtight.Click
        Try
            If MessageBox.Show("您确定要进行系统气密性测试吗？", "Information", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                ' And binds tighter than Or in VB, so the parentheses make the MDCON check apply
                ' to all three descriptions.
                If (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And FT_MDCONDescription = "MDCON" Then
                    TankPressureV40(ft_MDCONHandle, 0)
                Else
                    TankPressure(FT_Handle, 0)
                End If
                If LinkDeviceOK = False Then
                    MsgBox("请检查硬件连接状态")
                Else
                    Label1.BackColor = System.Drawing.Color.Green
                    Label4.BackColor = System.Drawing.Color.Transparent
                    System.Threading.Thread.Sleep(50)
                    ' Only GAP-24A with MDCON writes this 11-byte frame directly. Every other
                    ' combination, including GAP-08A with MDCON, goes through CloseWaterBall(0),
                    ' which sends &HFF as the channel byte.
                    If FT_Description = "GAP-24A" And FT_MDCONDescription = "MDCON" Then
                        Dim bytefeedback() As Byte = {&H55, &H55, &H3, &H0, &H0, &H0, &H0, &H0, &H2, &HAA, &HAA}
                        Dim myWriteTemp As Integer = 0
                        Dim ftstatus As FT_STATUS = FT_Write(FT_Handle, bytefeedback, 11, myWriteTemp)
                    Else
                        CloseWaterBall(0)
                    End If
                    nowTime = DateTime.Now
                    bAirTight = True
                    Timer1.Enabled = True
                    btn_airtight.Enabled = False
                    Label11.Text = "系统正在测试中..."
                    Label12.Text = ""
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the 11-byte MDCON setpoint frame with the pressure in byte 8; for example, 100 goes
    ''' out as &amp;H64. A negative pressure fails the UInt32 conversion, and one above 255 fails
    ''' CByte, so the exception is logged and shown rather than any frame being sent. The reply is
    ''' read to consume it, and neither its content nor its status changes the outcome.
    ''' </summary>
    Private Sub TankPressureV40(ByVal ftHandle As Integer, ByVal pressure As Integer)
        Try
            Dim WriteTankPressure As UInt32 = pressure
            Dim bytefeedback() As Byte = {&H55, &H55, &H1, &H0, &H0, &H0, &H0, &H0, CByte(WriteTankPressure), &HAA, &HAA}
            Dim NumBytesToSend As Integer = 11
            Dim byteTmp() As Byte
            byteTmp = New Byte(NumBytesToSend - 1) {}
            If LinkDeviceOK = True Then
                Dim myread As Integer
                Dim nmyread As Integer = 10
                Dim nmywrite As Integer = 10
                Dim nevstatus As Integer = 11
                Dim mycount As Integer = 0
                Dim myRet() As Byte
                FT_GetStatus(ftHandle, nmyread, nmywrite, nevstatus)
                If nmyread > 0 Then
                    ReDim myRet(nmyread - 1)
                    FT_Read(ftHandle, myRet, nmyread, myread)
                End If
                Dim ftstatus As FT_STATUS = FT_Write(ftHandle, bytefeedback, 11, 0)
                If ftstatus = FT_STATUS.FT_OK Then
                    Dim tmpString As String = ""
                    For ch As Integer = 0 To bytefeedback.Length - 1
                        tmpString = tmpString + ", " & bytefeedback(ch).ToString()
                    Next
                    ftstatus = FT_Read(ftHandle, byteTmp, NumBytesToSend, myread)
                    If ftstatus = FT_STATUS.FT_OK Then
                    End If
                End If
            Else
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "TankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' Single quotes in the message are doubled so it can sit inside the SQL string
            ' literal. Only the short date is stored, not the time.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','TankPressure','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message(), "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The 8-byte form of the setpoint frame, with the pressure in byte 5. It uses the same
    ''' conversions, so values outside 0 to 255 end in the logged exception path.
    ''' </summary>
    Private Sub TankPressure(ByVal ftHandle As Integer, ByVal pressure As Integer)
        Try
            Dim WriteTankPressure As UInt32 = pressure
            Dim bytefeedback() As Byte = {&H55, &H55, &H1, &H0, &H0, CByte(WriteTankPressure), &HAA, &HAA}
            Dim NumBytesToSend As Integer = 8
            Dim byteTmp() As Byte
            byteTmp = New Byte(NumBytesToSend - 1) {}
            If LinkDeviceOK = True Then
                Dim myread As Integer
                Dim nmyread As Integer = 10
                Dim nmywrite As Integer = 10
                Dim nevstatus As Integer = 11
                Dim mycount As Integer = 0
                Dim myRet() As Byte
                FT_GetStatus(FT_Handle, nmyread, nmywrite, nevstatus)
                If nmyread > 0 Then
                    ReDim myRet(nmyread - 1)
                    FT_Read(FT_Handle, myRet, nmyread, myread)
                End If
                Dim ftstatus As FT_STATUS = FT_Write(FT_Handle, bytefeedback, 8, 8)
                If ftstatus = FT_STATUS.FT_OK Then
                    Dim tmpString As String = ""
                    For ch As Integer = 0 To bytefeedback.Length - 1
                        tmpString = tmpString + ", " & bytefeedback(ch).ToString()
                    Next
                    ftstatus = FT_Read(FT_Handle, byteTmp, NumBytesToSend, myread)
                    If ftstatus = FT_STATUS.FT_OK Then
                    End If
                End If
            Else
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "TankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','TankPressure','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message(), "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the tank pressure as reply bytes 4 and 5 read big-endian; for example, bytes 01 2C
    ''' give 1 × 256 + 44 = 300. It also updates the global RealTimeTankPressure that the timers
    ''' display. If the device is unlinked or the read fails, it returns 0, which cannot be told
    ''' apart from a real reading of 0. A failed write also clears LinkDeviceOK.
    ''' </summary>
    Private Function RtTankPressure() As Integer
        Dim response As Integer
        Try

            Dim bytePS() As Byte = {&H55, &H55, &H6, &H0, &H0, &H0, &HAA, &HAA}
            Dim NumBytesToSend As Integer = 8
            Dim byteTmp() As Byte
            byteTmp = New Byte(NumBytesToSend - 1) {}
            If LinkDeviceOK = True Then

                Dim myread As Integer
                Dim nmyread As Integer = 10
                Dim nmywrite As Integer = 10
                Dim nevstatus As Integer = 11
                Dim mycount As Integer = 0
                Dim myRet() As Byte
                FT_GetStatus(FT_Handle, nmyread, nmywrite, nevstatus)
                If nmyread > 0 Then
                    ReDim myRet(nmyread - 1)
                    FT_Read(FT_Handle, myRet, nmyread, mycount)
                End If
                Dim ftstatus As FT_STATUS = FT_Write(FT_Handle, bytePS, 8, 8)
                If ftstatus = FT_STATUS.FT_OK Then
                    ftstatus = FT_Read(FT_Handle, byteTmp, NumBytesToSend, myread)
                    If ftstatus = FT_STATUS.FT_OK Then
                        RealTimeTankPressure = byteTmp(4) * 256 + byteTmp(5)
                        ' Integer division by 1 turns the stored value into a whole-number result.
                        response = RealTimeTankPressure \ 1
                    End If
                Else
                    LinkDeviceOK = False
                End If
            End If
            Return response
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','RtTankPressure','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message(), "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same exchange and decoding as RtTankPressure, but it uses its own request byte and updates
    ''' RealTimePumpPressure. Unlike the tank read, a failed write here leaves LinkDeviceOK
    ''' unchanged.
    ''' </summary>
    Private Function RtPumpPressure() As Integer
        Dim response As Integer
        Try

            Dim bytePS() As Byte = {&H55, &H55, &H7, &H0, &H0, &H0, &HAA, &HAA}
            Dim NumBytesToSend As Integer = 8
            Dim byteTmp() As Byte
            byteTmp = New Byte(NumBytesToSend - 1) {}
            If LinkDeviceOK = True Then

                Dim myread As Integer
                Dim nmyread As Integer = 10
                Dim nmywrite As Integer = 10
                Dim nevstatus As Integer = 11
                Dim mycount As Integer = 0
                Dim myRet() As Byte
                FT_GetStatus(FT_Handle, nmyread, nmywrite, nevstatus)
                If nmyread > 0 Then
                    ReDim myRet(nmyread - 1)
                    FT_Read(FT_Handle, myRet, nmyread, mycount)
                End If
                Dim ftstatus As FT_STATUS = FT_Write(FT_Handle, bytePS, 8, 8)
                If ftstatus = FT_STATUS.FT_OK Then
                    ftstatus = FT_Read(FT_Handle, byteTmp, NumBytesToSend, myread)
                    If ftstatus = FT_STATUS.FT_OK Then
                        RealTimePumpPressure = byteTmp(4) * 256 + byteTmp(5)
                        response = RealTimePumpPressure \ 1
                    End If
                End If
            End If
            Return response
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','RtPumpPressure','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message(), "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the reply's third byte echoes the same command value that was sent.
    ''' It returns False when unlinked, on any I/O failure, or after an exception.
    ''' </summary>
    Private Function RtLockPump() As Boolean
        Try
            Dim bytePS() As Byte = {&H55, &H55, &HB, &H0, &H0, &H0, &HAA, &HAA}
            Dim NumBytesToSend As Integer = 8
            Dim byteTmp() As Byte
            byteTmp = New Byte(NumBytesToSend - 1) {}
            Dim response As Boolean = False
            If LinkDeviceOK = True Then
                Dim myread As Integer
                Dim nmyread As Integer = 10
                Dim nmywrite As Integer = 10
                Dim nevstatus As Integer = 11
                Dim mycount As Integer = 0
                Dim myRet() As Byte
                FT_GetStatus(FT_Handle, nmyread, nmywrite, nevstatus)
                If nmyread > 0 Then
                    ReDim myRet(nmyread - 1)
                    FT_Read(FT_Handle, myRet, nmyread, mycount)
                End If
                Dim ftstatus As FT_STATUS = FT_Write(FT_Handle, bytePS, 8, 8)
                If ftstatus = FT_STATUS.FT_OK Then
                    ftstatus = FT_Read(FT_Handle, byteTmp, NumBytesToSend, myread)
                    If ftstatus = FT_STATUS.FT_OK Then
                        If byteTmp(2) = &HB Then
                            response = True
                        End If
                    End If
                End If
            End If
            Return response
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','RtPumpPressure','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message(), "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Channel 0 is sent as &amp;HFF in byte 5, and any other channel is sent as its own value; a
    ''' value above 255 fails the Byte conversion and takes the logged exception path. Success
    ''' requires the 8-byte reply to echo the request byte for byte. For example, channel 3 sends 55
    ''' 55 03 00 00 03 AA AA and expects exactly that back.
    ''' </summary>
    Public Function CloseWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim bClosed As Boolean = False
            Dim disCH As Byte
            Select Case ch
                Case 0
                    disCH = &HFF
                Case Else
                    disCH = ch
            End Select

            Dim bytefeedback() As Byte = {&H55, &H55, &H3, &H0, &H0, disCH, &HAA, &HAA}
            Dim feedbackbyte() As Byte = New Byte(7) {}
            If LinkDeviceOK = True Then
                Dim myread As Integer
                Dim nmyread As Integer = 10
                Dim nmywrite As Integer = 10
                Dim nevstatus As Integer = 11
                Dim mycount As Integer = 0
                Dim myRet() As Byte
                FT_GetStatus(FT_Handle, nmyread, nmywrite, nevstatus)
                If nmyread > 0 Then
                    ReDim myRet(nmyread - 1)
                    FT_Read(FT_Handle, myRet, nmyread, mycount)
                End If
                Dim ftstatus As FT_STATUS = FT_Write(FT_Handle, bytefeedback, 8, 8)
                If ftstatus = FT_STATUS.FT_OK Then
                    ftstatus = FT_Read(FT_Handle, feedbackbyte, 8, myread)
                    If ftstatus = FT_STATUS.FT_OK Then
                        bClosed = True
                        ' The parameter ch is reused as the loop index, which is possible because
                        ' its value was already copied into disCH.
                        For ch = 0 To bytefeedback.Length - 1
                            If bytefeedback(ch) <> feedbackbyte(ch) Then
                                bClosed = False
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            Return bClosed
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','CloseWaterBall','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message(), "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The countdown shows 300 minus the elapsed seconds. The pressure labels show the globals as
    ''' last updated by any read.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim curTime As TimeSpan = DateTime.Now - nowTime
        Label6.Text = CStr(300 - CInt(curTime.TotalSeconds)) + "秒"

        Label9.Text = RealTimeTankPressure.ToString()
        Label10.Text = RealTimePumpPressure.ToString()
        If bAirTight Then
            ' CInt rounds to the nearest value, so 19.6 seconds counts as 20. The 20 and 120
            ' stages run on every tick whose rounded elapsed time equals that value exactly, so
            ' they depend on the timer ticking during that second.
            Select Case CInt(curTime.TotalSeconds)
                Case 20
                    Label1.BackColor = System.Drawing.Color.Transparent
                    Label2.BackColor = System.Drawing.Color.Green
                    ' Stage 2 raises the tank setpoint to 100, which is the target the 300-second
                    ' check tests around.
                    If (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And FT_MDCONDescription = "MDCON" Then
                        TankPressureV40(ft_MDCONHandle, 100)
                    Else
                        TankPressure(FT_Handle, 100)
                    End If
                Case 120
                    ' Stage 3 locks the pump and records the baseline pressures. On MDCON
                    ' hardware, Get24TankAndPumpPressureV40 sets tank_pressure and box_pressure
                    ' itself.
                    RtLockPump()
                    Label2.BackColor = System.Drawing.Color.Transparent
                    Label3.BackColor = System.Drawing.Color.Green
                    If (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And FT_MDCONDescription = "MDCON" Then
                        Get24TankAndPumpPressureV40()
                    Else
                        System.Threading.Thread.Sleep(30)
                        tank_pressure = RtTankPressure()
                        System.Threading.Thread.Sleep(30)
                        box_pressure = RtPumpPressure()
                    End If
                Case Is >= 300
                    Dim myRealTimeTankPressure As Integer
                    Dim myRealTimePumpPressure As Integer
                    ' On MDCON hardware the final values come from the cached globals rather than
                    ' a fresh poll.
                    If (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And FT_MDCONDescription = "MDCON" Then
                        myRealTimeTankPressure = CInt(RealTimeTankPressure)
                        myRealTimePumpPressure = CInt(RealTimePumpPressure)
                    Else
                        myRealTimeTankPressure = RtTankPressure()
                        System.Threading.Thread.Sleep(50)
                        myRealTimePumpPressure = RtPumpPressure()
                    End If

                    ' The tank passes when it holds within 100 ± 2, that is 98 to 102 inclusive.
                    If myRealTimeTankPressure >= 98 And myRealTimeTankPressure <= 102 Then
                        Label11.Text = "水箱稳压性良好！"
                    Else
                        Label11.Text = "水箱稳压性差，漏气，测定压力：" + myRealTimeTankPressure.ToString()

                    End If

                    ' The reservoir passes when it stays within 2 of the 120-second baseline; for
                    ' example, a baseline of 150 accepts 148 to 152.
                    If myRealTimePumpPressure >= box_pressure - 2 And myRealTimePumpPressure <= box_pressure + 2 Then
                        Label12.Text = ret_Result + "储气罐稳压性良好！"
                    Else
                        Label12.Text = ret_Result + "储气罐稳压性差，漏气！"
                    End If
                    Label4.BackColor = System.Drawing.Color.Green
                    Label3.BackColor = System.Drawing.Color.Transparent
                    bAirTight = False
                    ' Disabling Timer1 here ensures this final branch runs only once. Afterwards
                    ' the setpoint is restored to the global CurrentPressure.
                    Timer1.Enabled = False
                    btn_airtight.Enabled = True
                    System.Threading.Thread.Sleep(30)
                    If (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And FT_MDCONDescription = "MDCON" Then
                        TankPressureV40(ft_MDCONHandle, CurrentPressure)
                    Else
                        TankPressure(FT_Handle, CurrentPressure)
                    End If
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Requests both pressures through ClsPro1.DMCONProtocolV40 with code 5 and then reads every
    ''' queued byte, as long as at least 11 are waiting. It scans each offset for an 11-byte frame
    ''' 55 55 05 … AA AA and reads the tank from bytes 3 and 4 and the reservoir from bytes 5 and 6,
    ''' big-endian. Because later matches overwrite earlier ones, the last complete frame wins.
    ''' Exceptions are swallowed, so the previous baselines stay in place.
    ''' </summary>
    Private Sub Get24TankAndPumpPressureV40()
        Try
            Dim ReadBytes(3) As Integer
            Dim Message As String = ""
            Dim ret As Boolean = ClsPro1.DMCONProtocolV40(ft_MDCONHandle, 5, ReadBytes, Message)
            System.Threading.Thread.Sleep(30)
            If ret Then
                Dim FT_Q_Bytes As Integer = 10
                Dim FT_Q_Writes As Integer = 10
                Dim FT_Q_Events As Integer = 11
                Dim myRead() As Byte
                ftstatus = FT_GetStatus(ft_MDCONHandle, FT_Q_Bytes, FT_Q_Writes, FT_Q_Events)
                If FT_Q_Bytes >= 11 Then
                    ReDim myRead(FT_Q_Bytes - 1)
                    Dim myReadLength As Integer
                    ftstatus = FT_Read(ft_MDCONHandle, myRead, FT_Q_Bytes, myReadLength)
                    If ftstatus = FT_STATUS.FT_OK Then
                        ' The upper bound myReadLength − 11 keeps ch + 10 inside the data actually
                        ' read. With fewer than 11 bytes read, the loop does not run.
                        For ch As Integer = 0 To myReadLength - 11
                            If myRead(ch) = &H55 And myRead(ch + 1) = &H55 And myRead(ch + 2) = &H5 And myRead(ch + 9) = &HAA And myRead(ch + 10) = &HAA Then
                                tank_pressure = myRead(ch + 3) * 256 + myRead(ch + 4)
                                box_pressure = myRead(ch + 5) * 256 + myRead(ch + 6)
                            End If
                        Next
                    End If

                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Clears the flag that Load set and disposes both timers, so no tick can run against the
    ''' closing form.
    ''' </summary>
    Private Sub frmSystemDiagnose_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        bPerformancetest = False
        Timer1.Dispose()
        Timer2.Dispose()
    End Sub

    ''' <summary>
    ''' Stops the air-tight test before closing; Close then raises FormClosing, which disposes the
    ''' timers.
    ''' </summary>
    Private Sub btn_airCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_airCancel.Click
        Timer1.Enabled = False
        bAirTight = False
        btn_airtight.Enabled = True
        Me.Close()
    End Sub

    Private Sub Tab_page_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tab_page.TabIndexChanged

    End Sub

    ''' <summary>
    ''' Venting is offered only for USB &lt;-&gt; Serial or GAP-08A hardware with iVersion = 1.
    ''' Timer2 is started before command 14 is sent.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim bRet As Boolean = False
        Try
            If (FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And iVersion = 1 Then
                Timer2.Enabled = True
                bRet = ClsPro1.HardwareProtocolStatus(14, 0, 0, 0)
                If bRet = False Then
                    MessageBox.Show("系统水箱、储气罐清空通讯出错!")
                    LabResult.Text = "系统通讯出错"
                Else
                    Button1.Enabled = False
                    LabResult.Text = "放气需要几分钟，请稍等......"
                    GroupBox3.Enabled = False
                End If
                ' btnType is set even if the send failed. Timer2's completion check also requires
                ' Button1 to be disabled, which happens only on success.
                btnType = 1
            Else
                MsgBox("此硬件不支持该功能，请联系厂家！")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' On the first tab Timer2 switches itself off unless a venting or evaluation run is in
        ' progress, and only Button1 or Button2 restarts it. On
        ' the second tab it stops Timer1, so an air-tight test in progress stops advancing.
        Select Case Tab_page.SelectedIndex
            Case 0
                ' While a run is active on the first tab, Timer2 keeps ticking but advances
                ' nothing. Because each evaluation stage compares against nowTime, a stage that
                ' has become due is acted on as soon as the second tab is selected again.
                If Button1.Enabled And Button2.Enabled Then Timer2.Enabled = False
            Case 1
                Timer1.Enabled = False
                Timer2.Enabled = True
                Label14.Text = RealTimeTankPressure.ToString()
                Label13.Text = RealTimePumpPressure.ToString()

                Select Case btnType
                    Case 1
                        ' Venting counts as finished when both readings drop below 5. Requiring
                        ' Button1 to be disabled makes the message appear once, because
                        ' re-enabling the button ends the check.
                        If RealTimeTankPressure < 5 And RealTimePumpPressure < 5 And Button1.Enabled = False Then
                            Button1.Enabled = True

                            GroupBox3.Enabled = True
                            LabResult.Text = "水箱储气罐放气完毕！"
                        End If
                    Case 2
                        Select Case Xing_Index
                            Case 0
                                ' Stage 0 waits 180 seconds after Button2 raised the tank to 100.
                                ' It then sends commands 11 and 12 and restarts the clock for the
                                ' high-pressure comparison.
                                If CInt((DateTime.Now - nowTime).TotalSeconds) >= 180 And bHigh = False Then
                                    bHigh = True
                                    Dim bRet As Boolean = False
                                    bRet = ClsPro1.HardwareProtocolStatus(11, 0, 0, 0)
                                    System.Threading.Thread.Sleep(30)
                                    bRet = ClsPro1.HardwareProtocolStatus(12, 0, 0, 1)
                                    Xing_Index = 100
                                    nowTime = DateTime.Now
                                End If
                                ' This text is rewritten on every tick while the run is in stage
                                ' 0.
                                LabResult.Text = "性能评估需要花几分钟，请稍等......"
                            Case 100
                                If CInt((DateTime.Now - nowTime).TotalSeconds) >= 180 And bHigh = True Then
                                    '执行低压
                                    Dim dCoefficient As Single = 0
                                    ' The two sensors count as agreeing at high pressure when they
                                    ' differ by less than 2; for example, 101 against 98 gives 3
                                    ' and is reported as inconsistent.
                                    dCoefficient = Math.Abs(RealTimeTankPressure - RealTimePumpPressure)
                                    If dCoefficient >= 2 Then
                                        btn2information = "水箱和储气罐传感器性能评估高位不一致，压差为" & dCoefficient.ToString() + "Kpa"
                                    Else
                                        btn2information = "水箱和储气罐传感器性能评估高位一致"
                                    End If
                                    Xing_Index = 25
                                    bHigh = False
                                    nowTime = DateTime.Now
                                    ' Command 14 is the same command Button1 sends to start
                                    ' venting, and it leads into the low-pressure check stage.
                                    ClsPro1.HardwareProtocolStatus(14, 0, 0, 0)
                                End If
                            Case 25
                                ' After 300 seconds both readings must be below 5 for the
                                ' low-pressure check to agree. The run then stops Timer2 and
                                ' unlocks the controls.
                                If CInt((DateTime.Now - nowTime).TotalSeconds) >= 300 And bHigh = False Then
                                    If RealTimeTankPressure < 5 And RealTimePumpPressure < 5 Then
                                        btn2information = btn2information + ",传感器性能评估低位一致"
                                    Else
                                        btn2information = btn2information + ",传感器性能评估低位不一致"
                                    End If
                                    bHigh = True
                                    Timer2.Enabled = False
                                    LabResult.Text = btn2information.ToString() + ",性能评估完毕！"
                                    Button2.Enabled = True
                                    GroupBox4.Enabled = True
                                End If

                        End Select
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Only VersionNumber 1 runs the evaluation; 0 shows a message, and any other value does
    ''' nothing. nowTime is taken before command 14 is sent, so the first 180-second wait counts
    ''' from the click.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Select Case VersionNumber
            Case 0
                MsgBox("系统不支持")
            Case 1
                btnType = 2
                Button2.Enabled = False
                nowTime = DateTime.Now
                Dim bRet As Boolean = False
                bRet = ClsPro1.HardwareProtocolStatus(14, 0, 0, 0)
                If bRet = False Then
                    MessageBox.Show("系统水箱、储气罐清空通讯出错!")
                    LabResult.Text = "系统通讯出错"
                    ' On a send failure the button is re-enabled and Timer2 is left as it was, so
                    ' no evaluation stage runs.
                    Button2.Enabled = True
                Else
                    Button2.Enabled = False
                    LabResult.Text = "性能评估检查需要几分钟，请稍等......"
                    bHigh = False
                    Xing_Index = 0
                    GroupBox4.Enabled = False
                    Timer2.Enabled = True
                    ' With the stage state reset and Timer2 running, the tank setpoint is raised
                    ' to 100 for the high-pressure soak.
                    If (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And FT_MDCONDescription = "MDCON" Then
                        TankPressureV40(ft_MDCONHandle, 100)
                    Else
                        TankPressure(FT_Handle, 100)
                    End If

                End If
        End Select

    End Sub
End Class

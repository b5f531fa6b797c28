' Drives pressure calibration of the catheter channels and records event markers on the recorded
' data. For the solid pressure tank models, the click handler links the tank over the FT_ device
' calls, sends a restart command, asks the user to confirm and starts Timer1. Timer1_Tick then
' runs a state machine keyed on iCalibrationPoint: it sends the low-point command, waits for the
' tank reading to hold steady, and samples 400 values from DisplayData for clsclsCalibration. It
' repeats this for the high point and finally closes or restarts the tank. The other models use a
' five-second countdown per catheter position instead. The marker buttons write event codes 220 to
' 223 at the current frame index into eventArray and DefaultEventArray.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Math
Imports System.Drawing.Imaging
Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form
    REM    [6]压力校准(固态气源)
    ''' <summary>
    ''' Sends one 11-byte command to the solid pressure tank and reads its reply. itage 1 is the
    ''' low point, 2 the high point, 3 restart (command byte 10), 4 stop (command byte 12).
    ''' Returns True only for an acknowledged pressure command, and then sets up the stability
    ''' state that Timer1_Tick reads.
    ''' </summary>
    Private Function CalSolidControlBall(ByVal itage As Integer) As Boolean
        ' Any exception, including one from a device call, lands in the Catch and makes the result
        ' False.
        Try
            ' The frame is 11 bytes: two 85 header bytes, a command byte at index 2, a value at
            ' index 8 and two 170 trailer bytes. It defaults to command 11 with value 50 until
            ' itage changes it.
            Dim CalibrationArray(10) As Byte
            Dim ElementsToWrite As Integer = 11
            CalibrationArray(0) = 85
            CalibrationArray(1) = 85
            CalibrationArray(2) = 11
            CalibrationArray(3) = 0
            CalibrationArray(4) = 0
            CalibrationArray(5) = 0
            CalibrationArray(6) = 0
            CalibrationArray(7) = 0
            CalibrationArray(8) = 50
            CalibrationArray(9) = 170
            CalibrationArray(10) = 170
            ' These stay 0 unless itage is 1 or 2 respectively. The reply's byte 8 is later
            ' compared to them to tell a low-point acknowledgement from a high-point one.
            Dim CalPressure1 As Integer = 0
            Dim CalPressure2 As Integer = 0
            Select Case itage
                Case 1
                    ' With iVersion 2, byte 6 carries CaljiaoNumber2 and the targets are 100 and
                    ' 150; otherwise byte 6 stays 0 and the targets are 200 and 250. Timer1_Tick's
                    ' cases 10, 15, 20 and 25 rely on these values.
                    If iVersion = 2 Then
                        CalibrationArray(6) = CByte(CInt(CaljiaoNumber2))
                        CalibrationArray(8) = 100
                        CalPressure1 = 100
                    Else
                        CalibrationArray(8) = 200
                        CalPressure1 = 200
                    End If
                Case 2
                    If iVersion = 2 Then
                        CalibrationArray(6) = CByte(CInt(CaljiaoNumber2))
                        CalibrationArray(8) = 150
                        CalPressure2 = 150
                    Else
                        CalibrationArray(8) = 250
                        CalPressure2 = 250
                    End If
                ' Restart and stop set byte 8 to 0, and both CalPressure values are also 0 here.
                ' Their replies are judged only by the command byte.
                Case 3
                    '重新开始命令
                    CalibrationArray(2) = 10
                    CalibrationArray(8) = 0
                Case 4
                    '停止命令command
                    CalibrationArray(2) = 12
                    CalibrationArray(8) = 0
            End Select
            ' The reply is expected to be the same length as the command.
            Dim ResultBuffer(ElementsToWrite - 1) As Byte
            Dim BytesWritten As Integer = 11
            Dim BytesRead As Integer
            Dim EventDWord As Integer
            Dim TxDWord As Integer
            Dim RxBytes As Integer
            ' When the link flag is False nothing is written, and the failure is logged.
            If bSolidLindDeviceOk Then
                REM Do FT_Purge internally to avoid problems when after program termination GetQueueStatus is
                REM showing wrong error.
                FT_GetStatus(FT_HandleSolid, RxBytes, TxDWord, EventDWord)
                ' Bytes already queued are read and thrown away so that the FT_Read after the
                ' write sees only this command's reply.
                If RxBytes > 0 Then
                    Dim TheseAreTheBytesRead(RxBytes - 1) As Byte
                    FT_Read(FT_HandleSolid, TheseAreTheBytesRead, RxBytes, RxBytes)
                End If
                '写压力校正的命令到串口
                Dim CommandStatus As FT_STATUS = FT_Write(FT_HandleSolid, CalibrationArray, ElementsToWrite, BytesWritten)
                ' The read waits at most the read timeout set by FT_SetTimeouts when the device
                ' was opened (500 ms).
                If CommandStatus = FT_STATUS.FT_OK Then
                    '命令发送硬件的应答
                    CommandStatus = FT_Read(FT_HandleSolid, ResultBuffer, ElementsToWrite, BytesRead)
                    If CommandStatus = FT_STATUS.FT_OK Then
                        ' If the read fails or the frame markers do not match, no branch assigns
                        ' the result, so the function returns the default False.
                        If ResultBuffer(0) = 85 And ResultBuffer(1) = 85 And ResultBuffer(9) = 170 And ResultBuffer(10) = 170 Then
                            Select Case ResultBuffer(2)
                                ' A restart acknowledgement is only logged; the function still
                                ' returns False for it.
                                Case 10
                                    '放气命令硬件响应成功
                                    GetBarRecordingEvent("10号放气命令硬件响应成功", CalibrationArray(2).ToString)
                                Case 11
                                    ' A pressure command counts as acknowledged only if all 11
                                    ' reply bytes echo the sent frame exactly.
                                    For j As Integer = 0 To 10
                                        If CalibrationArray(j) <> ResultBuffer(j) Then
                                            CalSolidControlBall = False
                                            Exit Function
                                        End If
                                    Next
                                    ' A low-point acknowledgement arms the stability check in
                                    ' Timer1_Tick: bStablePressure on, count from 0, and the
                                    ' reference reading cleared.
                                    If CalibrationArray(8) = CalPressure1 Then
                                        bStablePressure = True
                                        iStableCount = 0
                                        m_CurrentStablePressure = 0
                                        startLowCalPressure = True
                                        ' Integer division gives the target in tens, for example
                                        ' 200 \ 10 = 20. Timer1_Tick compares reading \ 10 against
                                        ' this value.
                                        _SystemCalPressure = CalibrationArray(8) \ 10
                                        _StableCompareTime = 0
                                        GetBarRecordingEvent("低压校准硬件响应成功", CalibrationArray(2).ToString)
                                        CalSolidControlBall = True
                                        Exit Function
                                    ElseIf CalibrationArray(8) = CalPressure2 Then
                                        ' The high point counts in its own band starting at 1000,
                                        ' so Timer1_Tick can tell the phases apart (high is
                                        ' captured above 1160). bStablePressure is left as the low
                                        ' point set it.
                                        iStableCount = 1000
                                        m_CurrentStablePressure = 0
                                        startHighCalPressure = True
                                        _SystemCalPressure = CalibrationArray(8) \ 10
                                        _StableCompareTime = 0
                                        GetBarRecordingEvent("高压校准硬件响应成功", CalibrationArray(2).ToString)
                                        CalSolidControlBall = True
                                        Exit Function
                                    Else
                                        GetBarRecordingEvent("压力校准硬件未响应", CalibrationArray(2).ToString)
                                        CalSolidControlBall = False
                                        Exit Function
                                    End If
                                Case Else
                                    GetBarRecordingEvent("硬件未响应", CalibrationArray(2).ToString)
                                    CalSolidControlBall = False
                                    Exit Function
                            End Select
                        End If
                    End If
                Else
                    ' Reached when FT_Write itself reports an error.
                    GetBarRecordingEvent("硬件接收命令失败", CalibrationArray(2).ToString)
                    CalSolidControlBall = False
                    Exit Function
                End If
            Else
                GetBarRecordingEvent("硬件连接失败", "连接访问状态")
                CalSolidControlBall = False
                Exit Function
            End If
        Catch ex As Exception
            CalSolidControlBall = False
        End Try
    End Function
    ''' <summary>
    ''' Opens the device whose description matches into fthandle and sets bSolidLindDeviceOk.
    ''' Callers pass FT_HandleSolid by reference, so the timeouts are applied to the handle just
    ''' opened. When no device is counted, the function falls through and returns the default False
    ''' without touching the flag.
    ''' </summary>
    Function LinkDevice(ByVal Device_Description As String, ByRef fthandle As Integer) As Boolean
        Dim numOfDevices As Integer
        Dim ftstatus As FT_STATUS
        ' A one-character null string fills the buffer argument; with FT_LIST_NUMBER_ONLY only the
        ' count is wanted.
        Dim THISone As String = Chr(0)
        ftstatus = FT_GetNumberOfDevices(numOfDevices, THISone, FT_LIST_NUMBER_ONLY)
        If ((ftstatus = FT_STATUS.FT_OK) And (numOfDevices > 0)) Then
            ftstatus = FT_OpenByDescription(Device_Description, FT_OPEN_BY_DESCRIPTION, fthandle)
            If (ftstatus = FT_STATUS.FT_OK) Then
                bSolidLindDeviceOk = True
                FT_SetTimeouts(FT_HandleSolid, 500, 500)
                Return True
            Else
                ' When the open fails, an already-held handle is reset before the link flag is
                ' cleared.
                If FT_HandleSolid > 0 Then
                    ftstatus = FT_ResetDevice(FT_HandleSolid)
                End If
                bSolidLindDeviceOk = False
                Return False
            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' Walks the attached devices by index and opens the first one whose description equals
    ''' STRDescriptionName. It records that device's index and sets the 500 ms timeouts.
    ''' </summary>
    Private Function Linkdevice_FT245RSolid() As Boolean
        Try
            Dim nNumDev As Integer
            Dim THISone As String = Chr(0)
            ftstatus_Solid = FT_GetNumberOfDevices(nNumDev, THISone, FT_LIST_NUMBER_ONLY)
            If ftstatus_Solid = FT_STATUS.FT_INVALID_HANDLE Then
                bSolidLindDeviceOk = False
                Return False
            End If
            If ftstatus_Solid <> FT_STATUS.FT_OK Then
                bSolidLindDeviceOk = False
                Return False
            End If
            For intLoop As Integer = 0 To nNumDev - 1
                Dim Index As Integer = intLoop
                ' The driver writes the description into this 32-character buffer, and the text is
                ' cut at the first null character. If there is none, InStr gives 0, Left gets -1
                ' and throws, and the Catch returns False.
                Dim Description As String = Space(32)
                ftstatus_Solid = FT_GetDeviceString(Index, Description, FT_LIST_BY_INDEX Or FT_OPEN_BY_DESCRIPTION)
                If ftstatus_Solid = FT_STATUS.FT_OK Then
                    FT_DescriptionSolid = Strings.Left(Description, InStr(1, Description, vbNullChar) - 1)
                    If FT_DescriptionSolid = STRDescriptionName Then
                        ftstatus_Solid = FT_OpenByDescription(FT_DescriptionSolid, FT_OPEN_BY_DESCRIPTION, FT_HandleSolid)
                        If ftstatus_Solid <> FT_STATUS.FT_OK Then
                            bSolidLindDeviceOk = False
                            Return False
                        End If
                        ' The index of the device that was opened is stored for other code to
                        ' read.
                        FT_CurrentDevice_index = intLoop
                        bSolidLindDeviceOk = True
                        REM define time out for receiving data of GAP-24 piezo device
                        FT_SetTimeouts(FT_HandleSolid, 500, 500)
                        Return True
                    End If
                End If
            Next
            ' When no description matches, the function returns False and leaves
            ' bSolidLindDeviceOk unchanged.
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub tspbtnCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnCalibration.Click
        Try
            REM       进入图形校准状态
            tspBtnBaseline.Enabled = True
            ' Only the solid-tank models link the tank here. Resetting iSolidAccessCount restarts
            ' the retry counter used by Timer1_Tick.
            If FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT" Then
                iSolidAccessCount = 0
                If Not bSolidLindDeviceOk Then
                    FT_DescriptionSolid = STRDescriptionName
                    If LinkDevice(FT_DescriptionSolid, FT_HandleSolid) Then
                        REM             once again to start script
                        StartRecord(False)
                        ' After a fresh link, the tank gets a restart command and a 200 ms pause
                        ' before anything else is sent.
                        CalSolidControlBall(3)
                        Thread.Sleep(200)
                    End If
                Else
                    StartRecord(False)
                End If
                If bSolidLindDeviceOk Then
                    iCalibrationPoint = 1
                    bCalibration = True
                End If
            End If
            StartRecord(False)
            Dim strmsg As String = ""
            ' The prompt depends on the model. For MEDGT no text is chosen, so the box shows an
            ' empty message.
            If FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                strmsg = "在测压前，请进行压力校准，请把导管放在低位并保持5秒钟！"
            ElseIf FT_Description = "USB MDG-08A" Then
                strmsg = "在测压前，请进行压力校准，请把导管放在校准腔里，并密封好导管！"
            End If
            ' OK starts calibration: reTime anchors the countdown, Timer1 drives the steps, and
            ' TimerRecord is enabled. Cancel only re-enables the start button.
            If MessageBox.Show(strmsg, "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                reTime = DateTime.Now
                Timer1.Enabled = True
                bCalibrationStarted = True
                bCalibration = True
                ' Point 1 makes the solid-tank path wait for stable pressure first. Point 0 makes
                ' the countdown models capture the low position when their five seconds run out.
                If FT_DescriptionSolid = STRDescriptionName And (FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT") Then
                    iCalibrationPoint = 1
                ElseIf FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                    iCalibrationPoint = 0
                End If
                tmpCalibrationIndex = 0
                TimerRecord.Enabled = True
                ' Results of the last successful run are copied for all 8 channels into the ini
                ' arrays before the success flag is cleared.
                If CalibrationSuccess Then
                    For kChannel As Integer = 0 To 7
                        iniAverageLow(kChannel) = AverageLow(kChannel)
                        iniCalibrationIndex(kChannel) = CalibrationIndex(kChannel)
                    Next
                End If
                ' Clearing bLowCalPressure makes the next Timer1_Tick send the low-point command
                ' again.
                CalibrationSuccess = False
                bLowCalPressure = False
                startLowCalPressure = False
                startHighCalPressure = False
            Else
                tspBtnStart.Enabled = True
            End If
        Catch ex As Exception
            ' The error goes into the Eventlog table. Single quotes in the message are doubled so
            ' the SQL text literal is not cut short.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','" & tspbtnCalibration.Text & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspbtnCalibration_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Runs calibration step by step, one tick at a time: reconnect the tank, send the low command,
    ''' count stable readings, capture low, sample and send the high command, capture high, sample
    ''' and finish. Countdown models go through the branch at the end.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' While a solid-tank model has no link, each tick retries the connection. After 50 failed
        ' ticks a failure message is shown, but the retries keep going.
        If Not bSolidLindDeviceOk And (FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT") Then
            REM          to re-check solid preessure tank
            iSolidAccessCount += 1
            FT_DescriptionSolid = STRDescriptionName
            If LinkDevice(FT_DescriptionSolid, FT_HandleSolid) Then
                CalSolidControlBall(3)
                Thread.Sleep(200)
            End If
            If iSolidAccessCount > 50 Then
                tspA.Text = "固态压力校准气源启动失败,请重新启动系统!"
            End If
        Else
            tspA.Text = "就绪!"
            If bSolidLindDeviceOk And FT_DescriptionSolid = STRDescriptionName Then
                REM       control to complete two different pressure-solid (max:260 mmHg)
                '只在最初的长度0决定是否是高、低压校准;
                If bLowCalPressure = False Then
                    bLowCalPressure = CalSolidControlBall(1)
                    bHighCalPressure = Not bLowCalPressure
                End If
                ' The stability check compares each new reading in m_SolidWPressure against the
                ' reference held in m_CurrentStablePressure.
                If bStablePressure Then
                    ' A jump of more than 10 restarts the count within its band: to 0 for low
                    ' counts under 160, and to 1000 for high counts between 1001 and 1159. The new
                    ' reading then becomes the reference; for example, reference 200 and reading
                    ' 215 resets the count. Counts already past the capture threshold are not
                    ' reset.
                    If m_CurrentStablePressure > m_SolidWPressure + 10 Or m_CurrentStablePressure < m_SolidWPressure - 10 Then
                        If iStableCount < 160 Then
                            iStableCount = 0
                        ElseIf iStableCount > 1000 And iStableCount < 1160 Then
                            iStableCount = 1000
                        End If
                        m_CurrentStablePressure = m_SolidWPressure
                    Else
                        ' For example, a reference of 205 gives 205 \ 10 = 20. Since the test is
                        ' greater than 19 and less than 21, only a result of exactly
                        ' _SystemCalPressure counts as on target.
                        Dim kStableCompare As Integer = m_CurrentStablePressure \ 10
                        If kStableCompare > _SystemCalPressure - 1 And kStableCompare < _SystemCalPressure + 1 Then
                            ' The value 150 marks on target. Off-target ticks add 1, and 150 grows
                            ' to 151 on the next miss.
                            _StableCompareTime = 150
                        Else
                            _StableCompareTime += 1
                        End If
                        ' After 31 straight off-target ticks, or at once after a miss that follows
                        ' an on-target tick, the command for the current point is resent. A
                        ' successful resend resets _StableCompareTime to 0 and the stable count to
                        ' the start of its band.
                        If _StableCompareTime > 30 And _StableCompareTime <> 150 Then
                            ' The cases mirror the targets set in CalSolidControlBall: 10 and 15
                            ' for iVersion 2, 20 and 25 otherwise.
                            If iVersion = 2 Then
                                Select Case _SystemCalPressure
                                    Case 10
                                        CalSolidControlBall(1)
                                        GetBarRecordingEvent("重新发送低压校准命令", "11")
                                    Case 15
                                        CalSolidControlBall(2)
                                        GetBarRecordingEvent("重新发送高压校准命令", "11")
                                End Select
                            Else
                                Select Case _SystemCalPressure
                                    Case 20
                                        CalSolidControlBall(1)
                                        GetBarRecordingEvent("重新发送低压校准命令", "11")
                                    Case 25
                                        CalSolidControlBall(2)
                                        GetBarRecordingEvent("重新发送高压校准命令", "11")
                                End Select
                            End If
                        ElseIf _StableCompareTime = 150 Then
                            ' The stable count grows only on ticks that were on target.
                            iStableCount += 1
                        End If
                    End If
                    ' Low is captured after more than 160 stable ticks, and high after more than
                    ' 160 past its start of 1000. Moving to point 0 or 50 triggers sampling in the
                    ' Select below on this same tick.
                    If startLowCalPressure And iStableCount > 160 Then
                        If iCalibrationPoint = 1 Then
                            LowPressure = m_CurrentStablePressure
                            iCalibrationPoint = 0
                            startLowCalPressure = False
                        End If
                    ElseIf iStableCount > 1160 Then
                        If iCalibrationPoint = 1 Then
                            HighPressure = m_CurrentStablePressure
                            iCalibrationPoint = 50
                            startHighCalPressure = False
                        End If
                    End If
                End If
                Select Case iCalibrationPoint
                    Case 0
                        Dim DataIndexFrom As Integer
                        REM             find the first index point
                        DataIndexFrom = DisplayDataIndex - 1
                        While DataIndexFrom Mod RunChannels <> 0
                            DataIndexFrom -= 1
                        End While
                        REM             reposition 400 from the start index
                        Dim StartIndex As Integer = DataIndexFrom - RunChannels * 50
                        ' Fills 400 of the 401 slots as 50 rows of 8 channels. An enabled channel
                        ' takes the next DisplayData value; a disabled one gets 1 and does not
                        ' advance the source index.
                        tmpCalibrationArray = New Integer(400) {}
                        tmpCalibrationIndex = 0
                        For i As Integer = 0 To 399
                            Dim ChannelIndex As Integer = i Mod 8
                            If ChannelsStatus(ChannelIndex) Then
                                tmpCalibrationArray(tmpCalibrationIndex) = CInt(DisplayData(StartIndex))
                                tmpCalibrationIndex += 1
                                StartIndex += 1
                            Else
                                tmpCalibrationArray(tmpCalibrationIndex) = 1
                                tmpCalibrationIndex += 1
                            End If
                        Next
                        ' The low-point sample goes to clsclsCalibration and its return value is
                        ' not shown. The state then goes back to waiting (point 1) and the high
                        ' command is sent.
                        clsclsCalibration.LowerLocationStop(tmpCalibrationArray)
                        iCalibrationPoint = 1
                        REM             once again to start script
                        CalSolidControlBall(2)
                    Case 50
                        '   other height point
                        Dim DataIndexFrom As Integer
                        REM             find the first index point
                        DataIndexFrom = DisplayDataIndex - 1
                        While DataIndexFrom Mod RunChannels <> 0
                            DataIndexFrom -= 1
                        End While
                        REM             reposition 400 from the start index
                        Dim StartIndex As Integer = DataIndexFrom - RunChannels * 50
                        ' Samples the same way as the low point, from the 50 most recent frames.
                        tmpCalibrationArray = New Integer(400) {}
                        tmpCalibrationIndex = 0
                        For i As Integer = 0 To 399
                            Dim ChannelIndex As Integer = i Mod 8
                            If ChannelsStatus(ChannelIndex) Then
                                tmpCalibrationArray(tmpCalibrationIndex) = CInt(DisplayData(StartIndex))
                                tmpCalibrationIndex += 1
                                StartIndex += 1
                            Else
                                tmpCalibrationArray(tmpCalibrationIndex) = 1
                                tmpCalibrationIndex += 1
                            End If
                        Next
                        ' Timer1 is stopped around the modal box, because its ticks keep firing
                        ' while the box pumps messages and would re-enter this handler.
                        Timer1.Enabled = False
                        MessageBox.Show(clsclsCalibration.HeightLocationStop(tmpCalibrationArray))
                        Timer1.Enabled = True
                        ' CalibrationSuccess decides between offering a retry and finishing.
                        If Not CalibrationSuccess Then
                            iCalibrationPoint = 1
                            Timer1.Enabled = False
                            ' Yes starts over with the low command. No sends the restart command
                            ' and returns with Timer1 left stopped.
                            If MessageBox.Show("校准失败是否重新校准？", "信息提示...", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                                bCalibration = True
                                CalibrationSuccess = False
                                iCalibrationPoint = 1
                                bLowCalPressure = False
                                startLowCalPressure = False
                                startHighCalPressure = False
                                Thread.Sleep(200)
                                CalSolidControlBall(1)
                            Else
                                CalSolidControlBall(3)
                                Return
                            End If
                            Timer1.Enabled = True
                        Else
                            ' On success the flags are cleared and the tank is restarted. Only for
                            ' USB MDG-08A is the tank handle then closed and the timer stopped;
                            ' for MEDGT both stay active.
                            bCalibration = False
                            bStablePressure = False
                            iCalibrationPoint = 1
                            CalSolidControlBall(3)
                            Thread.Sleep(10)
                            If FT_DescriptionSolid = STRDescriptionName And FT_Description = "USB MDG-08A" Then
                                Timer1.Enabled = False
                                FT_Close(FT_HandleSolid)
                                FT_DescriptionSolid = ""
                                bSolidLindDeviceOk = False
                                tspTankRealtime.Text = "0"
                            End If
                        End If
                End Select
            Else
                ' This branch runs when the tank is not linked or its description differs. USB
                ' MDG-08A leaves here, so only the countdown models go on.
                If FT_Description = "USB MDG-08A" Then
                    Exit Sub
                End If
                If bCalibrationStarted = True Then
                    Dim Time As Date
                    Time = New Date
                    ' Remaining time is 5 seconds minus (longTime plus elapsed seconds rounded to
                    ' the nearest whole second). For example, 3.4 s elapsed with longTime 0 gives
                    ' 3, so the display shows 2秒.
                    Dim ts As TimeSpan = (DateTime.Now - reTime)
                    Dim longproSpan As Long = Convert.ToInt64(ts.TotalSeconds)
                    longproSpan = longTime + longproSpan
                    Dim lastTime As Integer = 5 - CInt(longproSpan)
                    Jiaoyan_str = lastTime.ToString + "秒"
                    ' At zero the timer stops and the current position is evaluated.
                    If lastTime <= 0 Then
                        Timer1.Enabled = False
                        bCalibration = False
                        Select Case iCalibrationPoint
                            Case 0
                                ' Point 0 shows the low-position result. OK restarts the countdown
                                ' with a one-element array, and the state moves to 50 either way.
                                If MessageBox.Show(clsclsCalibration.LowerLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information) = DialogResult.OK Then
                                    Timer1.Enabled = True
                                    bCalibration = True
                                    reTime = DateTime.Now
                                    tmpCalibrationIndex = 0
                                    ReDim tmpCalibrationArray(tmpCalibrationIndex)
                                End If
                                iCalibrationPoint = 50
                            Case 50
                                ' Point 50 shows the high-position result. If it failed, OK tells
                                ' the user to hold the catheter low again and restarts from point
                                ' 0.
                                MessageBox.Show(clsclsCalibration.HeightLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                If Not CalibrationSuccess Then
                                    If MessageBox.Show("校准失败， 请重新校准！", "Information", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                        MessageBox.Show("请把导管放在低位并保持5秒钟。", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Timer1.Enabled = True
                                        bCalibration = True
                                        reTime = DateTime.Now
                                        tmpCalibrationIndex = 0
                                        ReDim tmpCalibrationArray(tmpCalibrationIndex)
                                        iCalibrationPoint = 0
                                    End If
                                Else
                                    bCalibration = False
                                End If
                        End Select
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Marker buttons do nothing while tspBtnStart is enabled. Otherwise the current status is
    ''' changed before the marker is written.
    ''' </summary>
    Private Sub tspWSwallow_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles tspWSwallow.Click
        If tspBtnStart.Enabled Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        StrainMarkerbtn()
    End Sub
    ''' <summary>
    ''' Without a catheter length no marker is written. The user is warned and asked for the length
    ''' in a modal frmCatheterLength instead.
    ''' </summary>
    Private Sub StrainMarkerbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            StrainMarker()
            tspCancel.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Writes code 222 at the current frame, which is the sample index divided by the channel
    ''' count; for example, 1600 \ 8 = 200. The saved array is marked only while saving and not
    ''' paused, but the display array is always marked. SSCount numbers each strain at its frame.
    ''' </summary>
    Private Sub StrainMarker()
        Try
            REM       event marker
            If dataSaving Then
                If Not bPause Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 222
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 222
            SSCount += 1
            StrainCount(Default_Index) = SSCount
        Catch ex As Exception
            ' Failures are logged to Eventlog with quotes doubled and then shown to the user.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','StrainMarker','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "StrainMarker_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tspDSwallow_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles tspDSwallow.Click
        If tspBtnStart.Enabled Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        RelaxMarkerbtn()
    End Sub
    ''' <summary>
    ''' Uses the same catheter-length guard as the strain marker.
    ''' </summary>
    Private Sub RelaxMarkerbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            RelaxMarker()
            tspCancel.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Writes code 220 the same way as the strain marker but keeps no running count.
    ''' </summary>
    Private Sub RelaxMarker()
        Try
            REM       event marker
            If dataSaving Then
                If Not bPause Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 220
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 220
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','RelaxMarker','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "RelaxMarker_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tspSolidFood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSolidFood.Click
        If tspBtnStart.Enabled Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        SqueezeMarkerbtn()
    End Sub
    Private Sub SqueezeMarkerbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            SqueezeMarker()
            tspCancel.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Writes code 221, and QSCount numbers each squeeze at its display frame.
    ''' </summary>
    Private Sub SqueezeMarker()
        Try
            REM       event marker
            If dataSaving Then
                If Not bPause Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 221
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 221
            QSCount += 1
            SqueezeCount(Default_Index) = QSCount
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','SqueezeMarker','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "SqueezeMarker_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tspDeepBreath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDeepBreath.Click
        If tspBtnStart.Enabled Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        CoughMarkerbtn()
    End Sub
    ''' <summary>
    ''' Unlike the other markers, this one writes without checking catheterLength.
    ''' </summary>
    Private Sub CoughMarkerbtn()
        CoughMarker()
        tspCancel.Enabled = True
    End Sub
    ''' <summary>
    ''' Writes code 223 at the current frame, keeping no count.
    ''' </summary>
    Private Sub CoughMarker()
        Try
            REM       event marker
            If dataSaving Then
                If Not bPause Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 223
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 223
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','CoughMarker','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspSolidFood_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same start-button and catheter-length guards as the markers before handing over to
    ''' CustomInput.
    ''' </summary>
    Private Sub tspCustomeInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspCustomeInput.Click
        If tspBtnStart.Enabled Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            CustomInput()
            tspCancel.Enabled = True
        End If
    End Sub
End Class

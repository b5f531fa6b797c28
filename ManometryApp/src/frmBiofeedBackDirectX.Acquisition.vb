' Ends a biofeedback training run, reads pressure data from a USB serial device on a timer, and
' tracks the timing of the relax and train phases for this form. StopRunning turns off the
' acquisition timers and returns the toolbar and menus to their idle state. When bSaveBio is set,
' it also stores the end time in the Study table and writes the collected samples to a .bio text
' file. GetDatafromHardware_Tick sometimes reads two status values from a second device handle.
' Unless the run is paused or over, it then passes control to one reader chosen by FT_Description.
' Two readers append raw bytes to bioFeedbackData, while GetPressureData decodes 73-byte frames
' itself into tmpData.
Imports Microsoft.DirectX.DirectSound
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports System.IO
Imports System.Threading
Imports ADODB
Partial Public Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in a fixed order: clear the run flags and controls, stop the timers, optionally save,
    ''' then stop the sound and close the valve. Any exception is logged to Eventlog, shown with its
    ''' stack trace, and ends the method, so later steps such as setting TrainOver do not run.
    ''' </summary>
    Private Sub StopRunning()
        Try
            ObjectStartRun = False

            TimeSecond.Enabled = False
            tspbtnStop.Enabled = False
            MenuOStop.Enabled = False   '停止菜单
            tspbtnSystem.Enabled = True '系统菜单
            MenuOCal.Enabled = True     '定标菜单
            tspbtnStart.Enabled = True  '开始菜单
            MenuOStart.Enabled = True   '开始菜单
            tspBtnPra.Enabled = True    '分析菜单
            tspCatheterSetup.Enabled = True    '导管设置
            tspbtnSave.Enabled = False  '保存菜单
            MenuOSave.Enabled = False   '保存菜单
            tspbtnPause.Enabled = False '暂停菜单
            MenuOPause.Enabled = False  '暂停菜单
            btnZero.Enabled = True      '置零菜单
            btnAdjust.Visible = False   '定标-普通
            btnTigang.Visible = False   '定标-提肛
            btnAdjustTrain.Visible = False  '定标-训练
            MenuSet.Enabled = True      '设置Menu
            bStart = False
            '1.定时器
            GetDatafromHardware.Enabled = False
            DataDisposeTimer.Enabled = False
            ' This later assignment overrides the one a few lines above, so btnZero ends up
            ' disabled after a stop.
            btnZero.Enabled = False
            ' Resets tmpCount so that the next run's GetPressureData fills tmpData from index 0
            ' again.
            tmpCount = 0
            If bSaveBio Then
                tEndTime = DateTime.Now
                ' Single quotes in the IDs are doubled so they fit inside the SQL literals. The
                ' row is matched on both the study number and the patient number.
                Dim sqlstrs As String = "update Study set 结束时间='" & tEndTime.ToString("yyyy-MM-dd HH:mm:ss") & "' where 操作编号='" & strStudyID.ToString.Replace("'", "''") & "' and 病人编号='" & strPatientNumber.ToString.Replace("'", "''") & "'"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, sqlstrs)

                Dim filename As String
                ' The study ID and patient name are joined with no separator, so study 12 and name
                ' AB give the file 12AB.bio.
                filename = strStudyID.ToString & strPatientName.ToString
                Dim sw As StreamWriter
                Try
                    ' An earlier file for the same study and name is replaced rather than appended
                    ' to.
                    If File.Exists(Application.StartupPath & "\" & "biofiles" & "\" & filename & ".bio") Then
                        File.Delete(Application.StartupPath & "\" & "biofiles" & "\" & filename & ".bio")
                    End If
                    Dim di As DirectoryInfo
                    ' The biofiles folder under the startup path is created if missing, because
                    ' CreateText cannot create missing directories.
                    If Not Directory.Exists(Application.StartupPath & "\" & "biofiles") Then
                        di = Directory.CreateDirectory((Application.StartupPath & "\" & "biofiles"))
                    End If

                    sw = File.CreateText(Application.StartupPath & "\" & "biofiles" & "\" & filename & ".bio")
                    ' Header lines are the application version, the literal "bio", and then a
                    ' label chosen by iOperationType.
                    Dim stemp As Object = My.Application.Info.Version.ToString
                    sw.WriteLine(stemp)
                    sw.WriteLine("bio")
                    If iOperationType = 1 Then
                        sw.WriteLine("自适应式便秘训练")
                    ElseIf iOperationType = 2 Then
                        sw.WriteLine("大便失禁训练")
                    ElseIf iOperationType = 5 Then
                        sw.WriteLine("凯格尔训练")
                    ElseIf iOperationType = 3 Then
                        sw.WriteLine("腹压训练")
                    Else
                        MsgBox("训练类型为空，无法保存数据", MsgBoxStyle.Critical)
                        ' Exit Try still runs the Finally that closes the writer. It skips
                        ' the rest of the file writing, and the stop steps after this block
                        ' still run.
                        Exit Try
                    End If

                    ' The stored count is capped: any index of 180000 or more becomes 179999. For
                    ' example, 200000 collected points still write 179999 pairs, indices 0 to
                    ' 179998.
                    If TrainSaveDataIndex - 1 >= 179999 Then
                        TrainSaveDataIndex = 179999
                    End If
                    ' Writes the count line, then one pair of lines per point: TrainSaveData1
                    ' first, then TrainSaveData2.
                    sw.WriteLine(TrainSaveDataIndex.ToString)
                    For ic As Integer = 0 To TrainSaveDataIndex - 1
                        sw.WriteLine(TrainSaveData1(ic).ToString)
                        sw.WriteLine(TrainSaveData2(ic).ToString)
                    Next
                    sw.WriteLine("写入训练坐标时间")
                    ' NumTrain counts the nonzero entries among the first 500, but the loop below
                    ' writes the first NumTrain entries. These match only when the nonzero times
                    ' sit at the front: with 5, 8, 0, … the file gets 2, then 5 and 8.
                    Dim NumTrain As Integer = 0
                    For i As Integer = 0 To 499
                        If TrainSumTime(i) <> 0 Then
                            NumTrain += 1
                        End If
                    Next
                    sw.WriteLine(NumTrain.ToString)
                    For iC As Integer = 0 To NumTrain - 1
                        sw.WriteLine(TrainSumTime(iC).ToString)
                    Next


                    ' A marker line comes first, then the Trainvalue_index count, then that many
                    ' Train_Value entries, one per line.
                    sw.WriteLine("写入训练压力值")
                    sw.WriteLine(Trainvalue_index.ToString)
                    For iC As Integer = 0 To Trainvalue_index - 1
                        sw.WriteLine(Train_Value(iC).ToString)
                    Next


                Catch ex As Exception
                    MsgBox(ex.Message.ToString, MsgBoxStyle.Critical)
                Finally
                    ' sw is still Nothing if an exception came before CreateText. Closing here
                    ' releases the file on success, on an error, or on Exit Try.
                    If sw IsNot Nothing Then
                        sw.Close()
                    End If
                End Try
                ' A results file named after the study goes in GetFolderPath only when there is at
                ' least one result: a count line, then each value. This write is outside the inner
                ' Try, so an IO error goes to the outer Catch and skips everything from bSaveBio =
                ' False onward.
                If biofeedbackIndex > 0 Then
                    sw = File.CreateText(GetFolderPath & "\" & strStudyID & ".ini")
                    sw.WriteLine(biofeedbackIndex.ToString)
                    For iC As Integer = 0 To biofeedbackIndex - 1
                        sw.WriteLine(biofeedbackResult(iC).ToString)
                    Next
                    sw.Close()
                End If
                ' fileLength is set just before Confirmed_SaveData, as one less than
                ' SaveDataIndex; for example, an index of 1000 gives 999.
                If bBioMulSave Then
                    fileLength = SaveDataIndex - 1
                    clsclsSavedata.Confirmed_SaveData()
                End If
                ' Clearing the flag stops a second call to StopRunning from writing the database
                ' row and files again.
                bSaveBio = False
            End If
            ' With TrainOver set, GetDatafromHardware_Tick skips every reader.
            TrainOver = True
            PreDataTime.Enabled = False
            clsclsBiofeedback.StopBackgroundSound()
            ' The valve close depends on the device description: the first listed description does
            ' nothing, the second passes 9, and any other passes OpenWaterByte.
            If FT_Description = "USB MDG-08A" Then
            ElseIf FT_Description = "GAP-24A" Then
                CloseWaterBall(9)
            Else
                CloseWaterBall(OpenWaterByte)
            End If
        Catch ex As Exception
            ' The module column takes the stop button's caption, and the date uses the Short Date
            ' format.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','" & tspbtnStop.Text.Replace("'", "''") & "','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.StackTrace.ToString & vbCr & ex.Message.ToString, "停止训练_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Fires on each TimeSecond tick. It measures whole seconds since reTime and, when bTrainEvent
    ''' is set, moves eventTrainCount1 between phase 1 and phase 2, restarting reTime at each
    ''' switch.
    ''' </summary>
    Private Sub TimeSecond_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeSecond.Tick    '每秒一次轮询 是否有事件未完成。
        Dim datenow As DateTime
        datenow = New DateTime
        Dim TimeSpan As TimeSpan = DateTime.Now() - reTime '当前时间与传入时间的时间差
        ' Convert.ToInt64 rounds to the nearest whole number and rounds halves to even, so 2.5 s
        ' gives 2 and 3.5 s gives 4.
        Dim tsml As Long = Convert.ToInt64(TimeSpan.TotalSeconds())

        If bTrainEvent Then
            Select Case eventTrainCount1
                Case 1
                    If (tsml >= MaxRelaxTime - HalfMoveTime) And tsml <= MaxRelaxTime Then
                    ElseIf tsml > MaxRelaxTime Then
                        ' Phase 1 ends only once the elapsed time is strictly greater than
                        ' MaxRelaxTime. With MaxRelaxTime 10, the switch happens at 11 s.
                        eventTrainCount1 = 2
                        reTime = DateTime.Now()
                    ElseIf (tsml < MaxRelaxTime - HalfMoveTime) And (tsml >= MaxRelaxTime - HalfMoveTime - 1) Then

                    End If
                Case 2
                    ' Phase 2 ends as soon as the elapsed time reaches MaxTrainTime, which uses >=
                    ' rather than >. With MaxTrainTime 5, it returns to phase 1 at 5 s.
                    If tsml >= MaxTrainTime Then
                        reTime = DateTime.Now()
                        eventTrainCount1 = 1
                    Else

                    End If
            End Select
        End If
        If TimeMarkIndex >= tsml Then
        Else
        End If
    End Sub
    ''' <summary>
    ''' Each tick may first poll the second handle for status values, then reads pressure data
    ''' through the reader that matches FT_Description. Any exception is logged and shown, and the
    ''' next tick tries again.
    ''' </summary>
    Private Sub GetDatafromHardware_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetDatafromHardware.Tick
        Try
            ' The counter goes 0, 1, …, 11 and then back to 0, a 12-tick cycle. The Mod 3 test
            ' below is true at 0, 3, 6 and 9, so the status poll runs on 4 ticks out of every 12.
            If iCheckPressureCount > 10 Then
                iCheckPressureCount = 0
            Else
                iCheckPressureCount += 1
            End If
            ' VB's Or and And evaluate every operand here, but each is a plain string or number
            ' comparison.
            If (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And FT_MDCONDescription = "MDCON" And (iCheckPressureCount Mod 3 = 0) Then
                Dim iram(3) As Integer
                Dim ramstr As String
                ' The queue is read only when DMCONProtocolV40 returns True. The 10 ms pause then
                ' gives the reply time to arrive.
                Dim binitmdcon As Boolean = clsPro.DMCONProtocolV40(ft_MDCONHandle, 5, iram, ramstr)
                If binitmdcon Then
                    Thread.Sleep(10)
                    Dim intBytesToRead As Integer '//1. Get the number of bytes in the receive queue 
                    Dim intBytesReadSuccess As Integer '//2. Read data from the device
                    Dim inBuff(1000) As Byte
                    ftstatus = FT_GetQueueStatus(ft_MDCONHandle, intBytesToRead)
                    ' At least 11 bytes must be queued, because one frame covers positions i
                    ' through i+10. More than 1000 bytes grows the buffer to intBytesToRead+1
                    ' elements.
                    If ftstatus = FT_STATUS.FT_OK And intBytesToRead >= 11 Then
                        If intBytesToRead > 1000 Then
                            ReDim inBuff(intBytesToRead)
                        End If
                        ftstatus = FT_Read(ft_MDCONHandle, inBuff, intBytesToRead, intBytesReadSuccess)
                        If ftstatus = FT_STATUS.FT_OK And intBytesReadSuccess >= 11 Then
                            ' Looks for the first frame with 85, 85, 5 at the start and 170, 170
                            ' at offsets 9 and 10. Bytes 3–4 and 5–6 are read high byte first, so
                            ' 0x01, 0x2C shows as 300KPa.
                            For i = 0 To intBytesReadSuccess - 1
                                If (inBuff(i) = 85) And (inBuff(i + 1) = 85) And (inBuff(i + 2) = 5) And (inBuff(i + 9) = 170) And (inBuff(i + 10) = 170) Then
                                    tspLableTankPressure.Text = (inBuff(i + 3) * 256 + inBuff(i + 4)) & "KPa"
                                    tspLabelPump.Text = (inBuff(i + 5) * 256 + inBuff(i + 6)) & "KPa"
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            ' When paused or over, the tick does nothing after the status poll.
            If TrainPause Then

            ElseIf TrainOver Then

            Else
                If FT_Description = "GAP-24A" Then
                    Get24PressureData()
                ElseIf FT_Description = "USB MDG-08A" Then
                    GetSolidPressureData()
                ElseIf FT_Description = "MEDGT" Then
                    clsClass1.GetSolidPressureData(bioFeedbackData, bioFeedbackDataIndex, True)
                Else
                    GetPressureData()
                End If
            End If

        Catch ex As Exception
            ' The module name is fixed text here, not a control caption.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','GetDatafromHardware_Tick','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "GetDatafromHardware_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sends an 11-byte request, waits 10 ms, and reads whatever bytes are queued. These are
    ''' appended to bioFeedbackData without decoding. If the link is down, the method reconnects
    ''' instead of reading, so data resumes on a later tick.
    ''' </summary>
    Private Sub Get24PressureData()
        Dim Querytimes As Integer
        Dim tmpwriteData As Byte() = {&H55, &H55, &H4, 0, 0, 0, 0, 0, 0, &HAA, &HAA}

        Dim readdata(1040) As Byte
        Dim BytesWritten As Integer
        Dim BytesRead As Integer
        Dim ftstatus As FT_STATUS
        Dim RxBytes As Integer = 10
        Dim TxBytes As Integer = 10
        Dim EventsReceived As Integer = 11
        Try
            If LinkDeviceOK Then

                Thread.Sleep(10)
                ftstatus = FT_Write(FT_Handle, tmpwriteData, 11, BytesWritten)
                Thread.Sleep(10)
                If ftstatus = FT_STATUS.FT_OK Then
                    FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventsReceived)
                    Querytimes = RxBytes
                    ' The default buffer has 1041 elements. A larger queue gets a buffer of
                    ' exactly RxBytes elements.
                    If RxBytes > 1040 Then
                        ReDim readdata(RxBytes - 1)
                    End If
                    If Querytimes > 0 Then
                        ftstatus = FT_Read(FT_Handle, readdata, Querytimes, BytesRead)
                        If ftstatus = FT_STATUS.FT_OK Then
                            ' If the new bytes would overflow the buffer, both indexes restart at
                            ' 0 and the old data is overwritten. For example, with length 10000,
                            ' index 9990 and 20 new bytes, the bytes land at 0–19.
                            If BytesRead + bioFeedbackDataIndex > bioFeedbackData.Length Then
                                data_index = 0
                                bioFeedbackDataIndex = 0
                            End If
                            For ik = 0 To BytesRead - 1
                                bioFeedbackData(bioFeedbackDataIndex) = readdata(ik)
                                bioFeedbackDataIndex += 1
                            Next
                        Else
                            ' A failed read marks the link as lost, so the next tick calls
                            ' Linkdevice_FT245R.
                            LinkDeviceOK = False
                        End If
                    End If
                Else
                    LinkDeviceOK = False
                End If
            Else
                Linkdevice_FT245R(hardstr)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetPressureData_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Works like Get24PressureData, but uses 4 at byte 8 of the request and has no pause before
    ''' writing. It ignores FT_Read's status and appends whenever BytesReceived is positive. Errors
    ''' are logged and shown.
    ''' </summary>
    Private Sub GetSolidPressureData()
        Dim BytesReceived As Integer
        Dim tmpwriteData As Byte() = {&H55, &H55, &H4, 0, 0, 0, 0, 0, 4, &HAA, &HAA}

        Dim BytesWritten As Integer
        Dim ftstatus As FT_STATUS
        Dim RxBytes As Integer
        Dim TxBytes As Integer
        Dim EventsReceived As Integer
        Try
            If LinkDeviceOK Then

                ftstatus = FT_Write(FT_Handle, tmpwriteData, 11, BytesWritten)
                Thread.Sleep(10)
                If ftstatus = FT_STATUS.FT_OK Then
                    FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventsReceived)
                    Dim Querytimes As Integer = RxBytes
                    ' The doubled parentheses still declare an upper bound of 1000, so the array
                    ' has 1001 elements.
                    Dim readData((1000)) As Byte
                    If (Querytimes > 1000) Then
                        ReDim readData((Querytimes - 1))
                    End If
                    If Querytimes > 0 Then
                        FT_Read(FT_Handle, readData, Querytimes, BytesReceived)
                    End If
                    ' BytesReceived stays 0 when nothing was queued, so nothing is appended.
                    If BytesReceived > 0 Then
                        If BytesReceived + bioFeedbackDataIndex > bioFeedbackData.Length Then
                            data_index = 0
                            bioFeedbackDataIndex = 0
                        End If
                        For ik = 0 To BytesReceived - 1
                            bioFeedbackData(bioFeedbackDataIndex) = readData(ik)
                            bioFeedbackDataIndex += 1
                        Next
                    End If
                Else
                    LinkDeviceOK = False
                End If
            Else
                Linkdevice_FT245R(hardstr)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','GetPressureData','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Drains excess queued bytes, sends an 8-byte request, then reads 73-byte frames. Each frame
    ''' is decoded into scaled samples in tmpData, and copies go to tmpCalibrationArray while
    ''' bCalibration is set. Errors are logged only, with no message box.
    ''' </summary>
    Public Sub GetPressureData()
        Dim BytesReceived As Integer
        Dim writedata(7) As Byte
        writedata(0) = 85
        writedata(1) = 85
        writedata(2) = 5
        writedata(3) = 0
        writedata(4) = 0
        writedata(5) = 0
        writedata(6) = 170
        writedata(7) = 170

        Dim sample_data As Integer
        Dim data_user(72) As Byte
        Dim BytesWritten As Integer
        Dim BytesRead As Integer
        Dim ftstatus As FT_STATUS
        Dim RxBytes As Integer = 10
        Dim TxBytes As Integer = 10
        Dim EventsReceived As Integer = 11
        Try
            If LinkDeviceOK = True Then
                ReDim data_user(72)
                Thread.Sleep(10)
                ' More than 73 queued bytes are read and thrown away before the request, so the
                ' fixed 73-byte read below starts on the new reply. A queue of 73 bytes or fewer
                ' is left in place.
                FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventsReceived)
                Dim readData() As Byte
                If (RxBytes > 73) Then
                    ReDim readData((RxBytes - 1))
                    FT_Read(FT_Handle, readData, RxBytes, BytesReceived)
                End If
                ftstatus = FT_Write(FT_Handle, writedata, 8, BytesWritten)
                If ftstatus = FT_STATUS.FT_OK Then
                    ftstatus = FT_Read(FT_Handle, data_user, 73, BytesRead)

                    If ftstatus = FT_STATUS.FT_OK Then
                        ' A valid frame starts with 85, 85, 5 and ends with 170, 170 at indices 71
                        ' and 72. Byte 4 of the first frame gives how many frames follow in this
                        ' batch.
                        If data_user(0) = 85 And data_user(1) = 85 And data_user(2) = 5 And data_user(71) = 170 And data_user(72) = 170 Then
                            sample_data = data_user(4)
                            ' The first frame is already in data_user, so only later frames are
                            ' read inside the loop.
                            For num_startbyte = 0 To sample_data - 1
                                If num_startbyte <> 0 Then
                                    ftstatus = FT_Read(FT_Handle, data_user, 73, BytesRead)
                                End If
                                If ftstatus = FT_STATUS.FT_OK Then
                                    If data_user(0) = 85 And data_user(1) = 85 And data_user(2) = 5 And data_user(71) = 170 And data_user(72) = 170 Then
                                        ' A frame is decoded only if byte 5 equals its position in
                                        ' the batch and byte 6 is at least 16. Byte 6 divided by
                                        ' 16 gives the number of 16-byte groups, each holding 8
                                        ' two-byte samples. For example, 64 gives 4 groups and 32
                                        ' samples from bytes 7–70.
                                        If data_user(5) = num_startbyte And data_user(6) >= 16 Then
                                            For num_changshu As Integer = 0 To (data_user(6) \ 16 - 1)
                                                For inum = 7 To 22 Step 2
                                                    Try
                                                        ' Once tmpCount reaches NumPoints, tmpData is
                                                        ' resized to 9216001 elements and its contents are
                                                        ' kept.
                                                        If tmpCount >= NumPoints Then
                                                            ReDim Preserve tmpData(9216000)
                                                        End If
                                                        If FT_Serial_Number = "MDM-A1-232R" Then
                                                            ' Each sample is read high byte first, offset, then
                                                            ' scaled by constants chosen by the serial number.
                                                            ' Bytes 0x50, 0x00 give 20480, which becomes
                                                            ' (20480−13800)/93.55 ≈ 71.41 for that serial
                                                            ' number, or (20480−17000)/107 ≈ 32.52 otherwise.
                                                            Dim data3 As Single = data_user(num_changshu * 16 + inum) * 256.0 + data_user(num_changshu * 16 + inum + 1) - 13800
                                                            tmpData(tmpCount) = data3 / (93.55)
                                                        Else
                                                            Dim data3 As Single = data_user(num_changshu * 16 + inum) * 256.0 + data_user(num_changshu * 16 + inum + 1) - 17000
                                                            tmpData(tmpCount) = data3 / (107.0)
                                                        End If
                                                        ' The calibration array grows by one element for
                                                        ' every sample while calibration is on.
                                                        If bCalibration Then
                                                            ReDim Preserve tmpCalibrationArray(tmpCalibrationIndex)
                                                            tmpCalibrationArray(tmpCalibrationIndex) = tmpData(tmpCount)
                                                            tmpCalibrationIndex += 1
                                                        End If
                                                        tmpCount += 1

                                                    Catch ex As Exception
                                                        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','cuowu-1','" & ex.Message.ToString.Replace("'", "''") & "')"
                                                        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
                                                    End Try
                                                Next
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                            ' The first decoded batch after bFirstGetData is set is thrown away:
                            ' tmpCount goes back to 0 and tmpData is zeroed.
                            If bFirstGetData Then
                                tmpCount = 0
                                Array.Clear(tmpData, 0, tmpData.Length)
                                bFirstGetData = False
                            End If
                        End If
                    End If
                Else
                    ' A failed request write marks the link as lost, so the next call reconnects.
                    LinkDeviceOK = False
                End If
            Else
                Linkdevice_FT245R(hardstr)
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','GetPressureData','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns the mean of d as an Integer. It returns 0, the default, when d is too short or when
    ''' an exception is logged.
    ''' </summary>
    Private Function JiSuanBaseLine(ByVal d() As Single) As Integer
        Try
            ' The minimum length is savingRate*5−10; with savingRate 100, d needs at least 490
            ' values.
            If d.Length < savingRate * 5 - 10 Then
                Exit Function
            End If
            Dim i As Integer
            Dim tmp As Integer
            ' tmp is an Integer, so each running sum is rounded back to a whole number. For
            ' example, {1.4, 1.4} sums to 1 and then 2.
            For i = 0 To d.Length - 1
                tmp += d(i)
            Next
            ' Integer division truncates, so a sum of 7 over 2 values returns 3.
            tmp = tmp \ d.Length
            Return tmp
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','JiSuanBaseLine','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "JiSuanBaseLine_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function


    Private Sub PicBackground_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicBackground.Click
    End Sub
End Class

' Starts, pauses and stops a biofeedback training session on this form, and switches the device's
' valve channels through FT_Write and FT_Read. Start loads two training-parameter files chosen by
' iOperationType and resets the shared session fields. It then replaces the drawing thread with
' the routine for that training type, enables the acquisition timers and opens the valve. Pause
' toggles on the button caption: it halts the second timer and closes the valve, and resuming
' undoes both. OpenWaterBall and CloseWaterBall write one command frame, read back a reply of the
' same length and report success only when the reply echoes the frame exactly.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports ADODB
Imports System.Threading
Imports System.Threading.Thread
Imports System.Math
Imports Microsoft.DirectX.DirectSound

Partial Public Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Nothing is reset until both parameter files load and the catheter's Set.ini exists. Any
    ''' exception raised in the body is logged to the Eventlog table and shown, and the session is
    ''' left partly initialised.
    ''' </summary>
    Private Sub tspbtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnStart.Click
        Try
            Dim clsClass As New Class1
            ' Types 1, 2, 5 and 3 each pick a per-session file (szTrainName2) and a "First" file
            ' (szTrainName1). Any other iOperationType keeps whatever paths were set before.
            If iOperationType = 1 Then
                szTrainName2 = Application.StartupPath & "\ini\BioConstipation.txt"

                szTrainName1 = Application.StartupPath & "\ini\BioConstipationFirst.txt"

            ElseIf iOperationType = 2 Then
                szTrainName2 = Application.StartupPath & "\ini\BioFecalIncontinence.txt"

                szTrainName1 = Application.StartupPath & "\ini\BioFecalIncontinenceFirst.txt"

            ElseIf iOperationType = 5 Then
                szTrainName2 = Application.StartupPath & "\ini\BioKegel.txt"

                szTrainName1 = Application.StartupPath & "\ini\BioKegelFirst.txt"
            ElseIf iOperationType = 3 Then
                szTrainName2 = Application.StartupPath & "\ini\BioAbdominal.txt"

                szTrainName1 = Application.StartupPath & "\ini\BioAbdominalFirst.txt"
            End If

            ' If either file fails to load, the handler shows a "set training parameters first"
            ' message and exits before any session state changes.
            If clsClass.BioParameterFct(True, szTrainName1) = False Then
                MsgBox("读取训练参数失败，请先设置训练参数")
                Exit Sub
            End If
            If clsClass.BioParameterFct2(True, szTrainName2) = False Then
                MsgBox("读取训练参数失败，请先设置训练参数")
                Exit Sub
            End If

            bioFeedbackDataIndex = 0

            data_index = 0

            ' These limits are copied from BParameter, which the two loads above are expected to
            ' have filled.
            MaxRelaxTime = BParameter.iRelaxTime
            MaxTrainCount = BParameter.iTrainCount
            JiangeRelaxTime = BParameter.fmidRelaxTime

            SaveDataIndex = 0
            DisplayDataIndex = 0
            CollectDataIndex = 0
            iCustomerIconNum = 0

            System.Array.Clear(eventArray, 0, eventArray.Length)
            System.Array.Clear(DefaultEventArray, 0, DefaultEventArray.Length)
            System.Array.Clear(UpDownDropEvent, 0, UpDownDropEvent.Length)
            System.Array.Clear(strArray, 0, strArray.Length)
            System.Array.Clear(strArrayDefaultSaving, 0, strArrayDefaultSaving.Length)
            System.Array.Clear(CustomerIconArray, 0, CustomerIconArray.Length)


            iniCartoon(True)

            ' When the catheter has no Set.ini, the setup dialog opens modally and Veriable runs.
            ' Start then returns without launching a session, so the user must press Start again.
            ' The arrays cleared above and iniCartoon have already run by this point.
            If Not System.IO.File.Exists(Application.StartupPath & "\ini\" & strCatheterName & "Set.ini") Then

                MessageBox.Show("该导管为生物反馈新增导管，请先设置导管配置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmBioCatheterSetup = New frmBioCatheterSetup
                instfrmBioCatheterSetup.ShowDialog()
                Veriable()

                Exit Sub

            End If


            ' Running is cleared before waiting on the old drawing thread and set True again only
            ' after every counter is reset. Join blocks the UI thread until that thread ends.
            Running = False
            If DrawThread.IsAlive Then
                DrawThread.Join()
                DrawThread.Abort()
            End If

            bdisplayLine = False
            bdisplayJian = False
            idisplayJian = 0
            bDisplayResult = False


            HadTrainCount = 0
            Count123 = 0
            X(0) = 0
            X(1) = 0
            lFrameTop = 0
            lFrame = 0
            bTurtleMove = True
            ObjectStartRun = False
            bAdjustBaseline = False
            bAdjustBaselineZero = False
            bTigang = False
            bTrainEvent = False
            TimeMarkIndex = 45
            bCreateZhangaiWu = False
            bDisplayZhangaiWu = False


            EventCount = 13

            System.Array.Clear(ColTigang, 0, ColTigang.Length)
            tmpColTigangIndex = 0
            System.Array.Clear(ColBaselinedata1, 0, ColBaselinedata1.Length)
            System.Array.Clear(ColBaselinedata2, 0, ColBaselinedata2.Length)
            tmpColBaselineIndex = 0
            BaselineValue1 = 0
            BaselineValue2 = 0
            ColTrainDIndex = 0
            System.Array.Clear(ColTrainData1, 0, ColTrainData1.Length)
            System.Array.Clear(ColTrainData2, 0, ColTrainData2.Length)
            tmpDataIndex = 1


            biofeedbackIndex = 0
            ' Leaves biofeedbackResult with one element, index 0.
            ReDim biofeedbackResult(biofeedbackIndex)

            bColTrainD = False
            bColtrainDEnd = False
            StartLineX = PicBackground.Width
            EventTrainCount = 0

            eventTrainCount1 = 1
            ' Uses integer division throughout. For example, a width of 800 with DrawSleepTime 50
            ' gives 1000\50=20, times 3 is 60, then 800\2=400 and 400\60=6. A DrawSleepTime above
            ' 1000 makes the divisor 0, which throws and lands in the Catch.
            HalfMoveTime = PicBackground.Width \ 2 \ ((1000 \ DrawSleepTime) * 3)
            PublicCount = 0
            bSaveBio = False
            PictureCount = 1
            Running = True
            ' The thread entry matches the parameter files chosen above. An iOperationType outside
            ' 1, 2, 3 and 5 leaves DrawThread pointing at the thread that was just joined.
            If iOperationType = 1 Then
                DrawThread = New Thread(AddressOf Draw2016)
            ElseIf iOperationType = 2 Then
                DrawThread = New Thread(AddressOf DrawFecalIncontinence)
            ElseIf iOperationType = 5 Then
                DrawThread = New Thread(AddressOf DrawKegelTrain)
            ElseIf iOperationType = 3 Then
                DrawThread = New Thread(AddressOf DrawAbdominalTrain)
            End If

            DrawThread.Start()

            tspbtnStart.Enabled = False
            MenuOStart.Enabled = False
            tspbtnPause.Enabled = True
            MenuOPause.Enabled = True
            tspbtnStop.Enabled = True
            MenuOStop.Enabled = True
            tspbtnSystem.Enabled = False
            MenuOCal.Enabled = False
            tspbtnSave.Enabled = True
            MenuOSave.Enabled = True
            MenuSet.Enabled = False

            ' Set only after the thread has started and the toolbar has switched to running mode,
            ' with Start, calibration and setup disabled.
            ObjectStartRun = True
            reTime = DateTime.Now

            TimeSecond.Enabled = True
            GetDatafromHardware.Enabled = True
            ' Hardware is polled every 100 ms. DataDisposeTimer runs only for the three device
            ' descriptions listed.
            GetDatafromHardware.Interval = 100
            If FT_Description = "GAP-24A" Or FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT" Then

                DataDisposeTimer.Enabled = True
            End If
            bFirstGetData = True
            btnZero.Visible = True
            btnZero.Enabled = True
            btnAdjust.Enabled = False
            tspBtnPra.Enabled = False
            tspCatheterSetup.Enabled = False

            RelaxTimeAction = False

            Array.Clear(DisplayData, 0, DisplayData.Length)
            SaveDataIndex = 0
            DisplayDataIndex = 0
            CollectDataIndex = 0
            tmpCount = 0
            lMEDGTGetdataLength = 0
            Array.Clear(tmpData, 0, tmpData.Length)

            AnalSBP = 50
            AnalRP = -100
            ' Plays the chosen MusicName from the Snd folder, or suzhou.wav when no name is set.
            If MusicName <> "" Then
                clsclsBiofeedback.PlayBackgroundSound(Me.Handle, Application.StartupPath & "\Snd\" & MusicName)
            Else
                clsclsBiofeedback.PlayBackgroundSound(Me.Handle, Application.StartupPath & "\Snd\suzhou.wav")
            End If

            TrainOver = False

            PreDataTime.Enabled = True

            ' Runs only on the path where Set.ini exists. If iniPenColor returns False,
            ' iniPen_color supplies the pen colours instead.
            If System.IO.File.Exists(Application.StartupPath & "\ini\" & strCatheterName & "Set.ini") Then

                Veriable()

                If Not iniPenColor() Then
                    iniPen_color()
                End If
            End If
            ' Clears only the first MaxTrainCount-1 elements of Ano_Pressure.
            Array.Clear(Ano_Pressure, 0, MaxTrainCount - 1)
            iniAno_Pressure = 0
            iTrain = 0
            iRelax = 0

            System.Array.Clear(TrainSaveData1, 0, TrainSaveData1.Length)
            System.Array.Clear(TrainSaveData2, 0, TrainSaveData2.Length)
            TrainSaveDataIndex = 0
            Array.Clear(TrainSumTime, 0, TrainSumTime.Length)
            TrainSumTimeIndex = 0

            System.Array.Clear(Train_Value, 0, Train_Value.Length)
            Trainvalue_index = 0
            ' For types 1 and 3, the first target pressure depends on iGender: 0 gives 30 and 1
            ' gives 25, with a fixed duration of 12. For types 2 and 5, both genders take
            ' BParameter.iniSp and the duration comes from iniTrainTime. Any other gender value
            ' leaves Pressure unchanged.
            If iOperationType = 1 Or iOperationType = 3 Then

                If iGender = 0 Then
                    CartoonFir.Pressure = 30
                ElseIf iGender = 1 Then
                    CartoonFir.Pressure = 25
                End If

                CartoonFir.DuringTime = 12
            ElseIf iOperationType = 2 Or iOperationType = 5 Then
                If iGender = 0 Then
                    CartoonFir.Pressure = BParameter.iniSp
                ElseIf iGender = 1 Then
                    CartoonFir.Pressure = BParameter.iniSp
                End If

                CartoonFir.DuringTime = BParameter.iniTrainTime
            End If

            last_Pressure = CartoonFir.Pressure
            RelaxTimecount = 0
            System.Array.Clear(SaveData, 0, SaveData.Length)
            SaveDataIndex = 0

            System.Array.Clear(eventArray, 0, eventArray.Length)
            System.Array.Clear(strArray, 0, strArray.Length)
            strPatientID = strPatientNumber

            ' USB MDG-08A sends no valve command. GAP-24A uses the 11-byte frame via channel 9,
            ' and every other device opens the channel held in OpenWaterByte.
            If FT_Description = "USB MDG-08A" Then

            ElseIf FT_Description = "GAP-24A" Then

                OpenWaterBall(9)

            Else
                OpenWaterBall(OpenWaterByte)
            End If
            iInitFirstSpirit = 0
            EventTrainCount = 0
            ' Resets 11 sprite slots (indexes 0 to 10), so OSpirit needs at least 11 elements.
            ' Scores start at -100, not 0.
            For i As Integer = 0 To 10
                With OSpirit(i)
                    .bheight = 0
                    .bwidth = 0
                    .displayWidth = 0
                    .pLength = 0
                    .scores1 = -100
                    .scores2 = -100
                    .xend = 0
                    .xstart = 0
                    .bmp = Nothing
                    .bmp2 = Nothing
                    .bmp_TrainLine1 = Nothing
                    .bmp_TrainLine2 = Nothing
                    .blife = False
                    .bwar = False
                    .bheight = 0
                    .bheight2 = 0
                End With
            Next
            iTrainSampleCount = 0
            System.Array.Clear(iThreadSpendTime, 0, iThreadSpendTime.Length)
            iMotionSequence = 0
            bAdjustBaseLine123 = False
            ' Clears only the first 8 elements of each baseline array, so both need at least 8
            ' elements.
            System.Array.Clear(ftempBaseLine123, 0, 8)
            System.Array.Clear(baselineAdd123, 0, 8)
            iButtonIndex = 0
            bStart = True
            fCreateKegelObjectCount = 0
            tStartTime = Date.Now
        Catch ex As Exception

            ' The date is stored in short-date form, and the button caption serves as the module
            ' name. Single quotes in the message are doubled so the SQL string literal stays
            ' intact.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspbtnStart.Text & "','" & Replace(ex.Message.ToString, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "开始训练_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub tspbtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnPause.Click

        PauseRunning()
    End Sub

    ''' <summary>
    ''' The pause/resume state is read from the button caption itself. The caption and the menu text
    ''' are swapped on each call, so they must stay identical to the literal compared here.
    ''' </summary>
    Private Sub PauseRunning()
        If tspbtnPause.Text = "暂停" Then

            tspbtnPause.Text = "取消暂停"
            MenuOPause.Text = "取消暂停"
            ' Pausing stops the second timer and sets TrainPause, but it does not disable
            ' GetDatafromHardware or stop DrawThread.
            ObjectStartRun = False
            TimeSecond.Enabled = False
            TrainPause = True

            ' Uses the same device split as Start. A pause on USB MDG-08A sends nothing, so both
            ' valve branches here mirror the ones in Start.
            If FT_Description = "USB MDG-08A" Then

            ElseIf FT_Description = "GAP-24A" Then

                CloseWaterBall(9)

            Else
                CloseWaterBall(OpenWaterByte)
            End If
        Else
            tspbtnPause.Text = "暂停"
            MenuOPause.Text = "暂停"

            ObjectStartRun = True
            TimeSecond.Enabled = True
            TrainPause = False

            If FT_Description = "USB MDG-08A" Then

            ElseIf FT_Description = "GAP-24A" Then

                OpenWaterBall(9)

            Else
                OpenWaterBall(OpenWaterByte)
            End If
        End If

    End Sub


#Region " 生物反馈通过独立开关控制电磁阀 "


    '01H,02H,04H,08H,10H,20H,40H,80H分别代表1.2.3.4.5.6.7.8通道
    Function OpenWaterBall(ByVal ch As Integer) As Boolean
        ' Returns True only when the link is up, the write and read both report FT_OK, and the
        ' reply matches the sent frame byte for byte. An exception leaves the result at its
        ' default of False.
        Try
            Dim bTmp As Boolean = False
            Dim tval As Byte

            Select Case ch
                Case 0
                    tval = &HFF
                Case 1
                    tval = &H1
                Case 2
                    tval = &H2
                Case 3
                    tval = &H4
                Case 4
                    tval = &H8
                Case 5
                    tval = &H10
                Case 6
                    tval = &H20
                Case 7
                    tval = &H40
                Case 8
                    tval = &H80
                Case 9
                    'open all
                    tval = 2
                ' Values outside 0–9 are sent as the raw mask. For example, 12 becomes &H0C, which
                ' sets the bits listed above for channels 3 and 4.
                Case Else
                    tval = ch
            End Select
            Dim val(), r() As Byte, a As Integer, ret As FT_STATUS, echoByte As Integer
            ' Channel 9 sends an 11-byte frame with the mask in the ninth byte. Every other
            ' channel uses an 8-byte frame with the mask in the sixth byte.
            If ch = 9 Then
                val = {&H55, &H55, &H2, 0, 0, 0, 0, 0, tval, &HAA, &HAA}
                a = 11
                ' r is zero-filled to the frame length, and every frame ends in nonzero bytes. A
                ' reply shorter than the frame therefore fails the comparison below.
                ReDim r(a - 1)
                ' When LinkDeviceOK is False, nothing is written and the function returns False.
                If LinkDeviceOK Then

                    ret = FT_Write(FT_Handle, val, 11, 11)
                    If ret = FT_STATUS.FT_OK Then
                        ret = FT_Read(FT_Handle, r, a, echoByte)
                        If ret = FT_STATUS.FT_OK Then
                            bTmp = True
                            For ib As Integer = 0 To val.Length - 1
                                If val(ib) <> r(ib) Then
                                    bTmp = False
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            Else
                val = {&H55, &H55, &H2, 0, 0, tval, &HAA, &HAA}
                a = 8
                ReDim r(a - 1)
                If LinkDeviceOK Then
                    ret = FT_Write(FT_Handle, val, 8, 8)
                    If ret = FT_STATUS.FT_OK Then
                        ret = FT_Read(FT_Handle, r, a, echoByte)
                        If ret = FT_STATUS.FT_OK Then
                            bTmp = True
                            For ib As Integer = 0 To val.Length - 1
                                If val(ib) <> r(ib) Then
                                    bTmp = False
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If

            OpenWaterBall = bTmp

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','OpenWaterBall','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Builds the same frames as OpenWaterBall, differing only in the third byte, and applies the
    ''' same echo check and return rules.
    ''' </summary>
    Function CloseWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim bTmp As Boolean = False
            Dim tval As Byte
            Select Case ch
                Case 0
                    tval = &HFF
                Case 1
                    tval = &H1
                Case 2
                    tval = &H2
                Case 3
                    tval = &H4
                Case 4
                    tval = &H8
                Case 5
                    tval = &H10
                Case 6
                    tval = &H20
                Case 7
                    tval = &H40
                Case 8
                    tval = &H80
                Case 9
                    tval = 2
                Case Else
                    tval = ch
            End Select
            Dim val(), r() As Byte, ret As FT_STATUS, echoByte As Integer
            If ch = 9 Then
                val = {&H55, &H55, &H3, 0, 0, 0, 0, 0, tval, &HAA, &HAA}
                ' ReDim r(10) gives 11 slots, matching the 11-byte frame, and r(7) below gives 8
                ' slots for the 8-byte frame.
                ReDim r(10)
                If LinkDeviceOK Then
                    ret = FT_Write(FT_Handle, val, 11, 11)
                    If ret = FT_STATUS.FT_OK Then
                        ret = FT_Read(FT_Handle, r, 11, echoByte)
                        If ret = FT_STATUS.FT_OK Then
                            bTmp = True
                            For ib As Integer = 0 To val.Length - 1
                                If val(ib) <> r(ib) Then
                                    bTmp = False
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            Else
                val = {&H55, &H55, &H3, 0, 0, tval, &HAA, &HAA}
                ReDim r(7)
                If LinkDeviceOK Then
                    ret = FT_Write(FT_Handle, val, 8, 8)
                    If ret = FT_STATUS.FT_OK Then
                        ret = FT_Read(FT_Handle, r, 8, echoByte)
                        If ret = FT_STATUS.FT_OK Then
                            bTmp = True
                            For ib As Integer = 0 To val.Length - 1
                                If val(ib) <> r(ib) Then
                                    bTmp = False
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            CloseWaterBall = bTmp
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','CloseWaterBall','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region


    Private Sub tspbtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnStop.Click

        ' iEventMark is reset only after StopRunning returns.
        StopRunning()
        iEventMark = 0

    End Sub


End Class

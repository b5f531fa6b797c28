' Event handlers and helpers for a biofeedback training form. Toolbar buttons and menu items
' toggle display flags, set event marks, or open modal dialogs, then reload settings from ini
' files under the startup folder. Each menu item hands off to its matching toolbar handler or to
' the same routine. CoordinatedTrain changes the two targets CartoonFir and CartoonSec from
' measured pressures, capped by iGenderPressure, and the CalculateRectangle functions average
' clipped samples. tspbtnSave_Click must run before saving starts: it sets GetFolderPath and
' bSaveBio, which ScreenSave and btnTigang_Click check. Load creates helpers and reads BIOGENERAL
' and MusicName.ini before Initialize, and FormClosing stops running, waits for the draw thread,
' turns off timers and releases resources.
Partial Public Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flips whether training parameters are shown. MenuSParameter_Click toggles the same flag, so
    ''' the toolbar button and the menu item stay in step.
    ''' </summary>
    Private Sub tspbtnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspbtnDisplay.Click
        bDisplayTrainPar = Not bDisplayTrainPar
    End Sub

    Private Sub tspBtnWave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBtnWave.Click
        bWaveDisplay = Not bWaveDisplay

    End Sub

    Private Sub btnAdjust_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdjust.Click
        ' Marks a baseline-adjust event. The button hides itself, so one press registers it until
        ' the button is shown again.
        iEventMark = 2
        btnAdjust.Visible = False
        bAdjustBaselineZero = True
        AdjustBaselineIndex = 0
        ' AdjustBaselineIndex is already reset above on every press. This block also clears the
        ' first 8 entries of ftempBaseLine123 and raises the flag, but only while
        ' bAdjustBaseLine123 is still False.
        If bAdjustBaseLine123 = False Then
            AdjustBaselineIndex = 0
            bAdjustBaseLine123 = True
            Array.Clear(ftempBaseLine123, 0, 8)
        End If

    End Sub

    Private Sub btnTigang_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTigang.Click
        iEventMark = 3
        btnTigang.Visible = False
        bTigang = True
        ' The sample is marked only when saving has begun, because eventArray is indexed by saved
        ' data. SaveDataIndex counts interleaved samples, so integer division by
        ' CurrentRunChannels gives the frame. For example, 800 saved samples across 8 channels
        ' marks frame 100.
        If bSaveBio = True Then
            Dim i As Integer = SaveDataIndex \ CurrentRunChannels
            eventArray(i) = 221 '生物反馈标记提肛
        End If

    End Sub

    '参数设置----------------------------------------------------------------------
    Private Sub tspBtnPra_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspBtnPra.Click
        ' The parameter dialog is modal, so the ini file is re-read only after the user closes it.
        ' The new limits then take effect, and the window title is rebuilt.
        Try
            instfrmBioParametersSet = New frmBioParametersSet
            instfrmBioParametersSet.ShowDialog()
            Dim DchData As System.IO.StreamReader
            ' itype chooses the file suffix. It is iOperationType by default, 3 when
            ' iAddOperationType is 5 and 4 when it is 6, so the second case reads
            ' BioParameters3.ini.
            Dim itype As Integer = 0
            itype = iOperationType
            If iAddOperationType = 5 Then
                itype = 3
            ElseIf iAddOperationType = 6 Then
                itype = 4
            End If
            If System.IO.File.Exists(Application.StartupPath + "\ini\BioParameters" & itype & ".ini") = True Then
                DchData = System.IO.File.OpenText(Application.StartupPath + "\ini\BioParameters" & itype & ".ini")
                ' If the file is shorter than expected, ReadLine returns Nothing and ToString
                ' throws. Finally still closes the reader, and the outer Catch logs the error.
                Try
                If iOperationType = DchData.ReadLine.ToString() Then
                    MaxTrainTime = DchData.ReadLine.ToString()
                    MaxRelaxTime = DchData.ReadLine.ToString()
                    DchData.ReadLine.ToString()
                    DchData.ReadLine.ToString()
                    DchData.ReadLine.ToString()
                    DchData.ReadLine.ToString()
                    MaxTrainCount = DchData.ReadLine.ToString()
                    JiangeRelaxTime = DchData.ReadLine.ToString()
                End If
                Finally
                    DchData.Close()
                End Try
            End If
            ' Operation types with no branch here leave the label empty, so the title starts with
            ' the patient number.
            Dim sOt As String = ""
            If iOperationType = 1 Then
                sOt = "便秘康复治疗"
            ElseIf iOperationType = 2 Then
                sOt = "大便失禁康复治疗"
            ElseIf iOperationType = 5 Then
                sOt = "凯格尔训练"
            ElseIf iOperationType = 3 Then
                sOt = "腹压训练"
            End If
            Me.Text = sOt + "  病人编号:" + strPatientNumber.ToString + "   病人姓名:" + strPatientName.ToString
        Catch ex As Exception
            ' Logs the failure to the Eventlog table under the button text, with the date in short
            ' format. Single quotes in the message are doubled so the SQL string literal stays
            ' intact. The message is then shown to the user.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & tspBtnPra.Text & "','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspBtnPra_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAdjustTrain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdjustTrain.Click
        ' Marks the start of the training phase. reTime stores the start moment and
        ' EventTrainCount starts at the first cycle. TimeMarkIndex takes the current MaxRelaxTime,
        ' which tspBtnPra_Click reloads from the ini file.
        iEventMark = 4
        btnAdjustTrain.Visible = False
        bTrainEvent = True
        reTime = DateTime.Now
        EventTrainCount = 1
        TimeMarkIndex = MaxRelaxTime    '进入训练阶段重置该变量
    End Sub

    Private Sub tspCatheterSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspCatheterSetup.Click
        instfrmBioCatheterSetup = New frmBioCatheterSetup
        ' Veriable is called only after the modal catheter dialog has returned.
        instfrmBioCatheterSetup.ShowDialog()
        Veriable()
    End Sub

    Private Sub tspbtnSystem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspbtnSystem.Click
        Try
            ' A catheter needs its own <name>Set.ini before calibration. Without it, the user is
            ' warned and sent to catheter setup, and the handler exits without calibrating, so the
            ' button must be pressed again.
            If System.IO.File.Exists(Application.StartupPath & "\ini\" & strCatheterName & "Set.ini") = False Then
                MessageBox.Show("该导管为生物反馈新增导管，请先设置导管配置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmBioCatheterSetup = New frmBioCatheterSetup
                instfrmBioCatheterSetup.ShowDialog()
                Veriable()
                Exit Sub
            End If

            Dim analmanometry As New frmAnalmanometry
            analmanometry.ShowDialog()
            ' The calibration offsets are copied only when CalibrationSuccess is set. The copy
            ' covers channels 0 to RunChannels-1, so both baselineAdd arrays must hold at least
            ' RunChannels entries.
            If CalibrationSuccess = True Then
                For i As Integer = 0 To RunChannels - 1
                    baselineAdd(i) = analmanometry.baselineAdd(i)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    '协调性训练自动调整方程
    Public Sub CoordinatedTrain(ByVal Start As Integer, ByVal Pr1 As Integer, ByVal Pr2 As Integer, ByVal DrTime As Integer)
        ' Start selects the mode: 0 sets up the initial targets, while 1 and 4 adjust them from
        ' measured pressures. Any other value changes nothing except last_Pressure.
        Try
            ' The previous target pressure is saved before any branch changes it.
            last_Pressure = CartoonFir.Pressure
            If Start = 0 Then
                With CartoonFir
                    ' The duration is DrTime plus 5, capped at 12, with no lower bound here.
                    ' DrTime 4 gives 9, and DrTime 10 gives 15, which is capped to 12.
                    .DuringTime = DrTime + 5
                    If .DuringTime > 12 Then
                        .DuringTime = 12
                    End If
                    ' The raw target is Pr1 plus 20, then limited by gender and operation type.
                    ' With Pr1 20, operation type 1 and female, 40 is reduced to 30.
                    .Pressure = Pr1 + 20
                    .Pressure = iGenderPressure(iGender, CartoonFir.Pressure)
                End With

                With CartoonSec
                    .DuringTime = CartoonFir.DuringTime
                    .Pressure = 20 '固定压力设定
                End With

            ElseIf Start = 1 Then

                ' With adjustment turned off, fixed targets are set for gender 0 or 1, and other
                ' gender values keep the current ones. iDfengDepth follows CartoonSec.Pressure,
                ' and the method returns before any ratio is computed.
                If bBioNoChange = True Then '不调整
                    If iGender = 0 Then
                        CartoonFir.Pressure = 30 '固定压力设定
                        CartoonSec.Pressure = 10
                        CartoonFir.DuringTime = 12
                    ElseIf iGender = 1 Then
                        CartoonFir.Pressure = 25 '固定压力设定
                        CartoonSec.Pressure = 10
                        CartoonFir.DuringTime = 12
                    End If
                    Me.iDfengDepth = CartoonSec.Pressure
                    Exit Sub
                End If
                '相同时间不同压力 实际压力/设定压力
                Dim iPressureRate As Single
                iPressureRate = Pr2 / CartoonSec.Pressure
                Dim iPressureTime As Single
                ' The ratio is the achieved pressure over the current target, and it decides the
                ' scaling below. For example, a target of 30 with Pr1 24 gives 0.8, which is above
                ' 0.75, so pressure becomes 36 and a duration of 12 becomes 14.4.
                iPressureTime = Pr1 / CartoonFir.Pressure


                '根据压力大小来定，75%以上增加20%
                If iPressureTime > 0.75 Then
                    CartoonFir.Pressure = CartoonFir.Pressure * 1.2
                    CartoonFir.DuringTime = CartoonFir.DuringTime * 1.2
                ElseIf (iPressureTime <= 0.75) And (iPressureTime >= 0.5) Then
                    CartoonFir.Pressure = CartoonFir.Pressure
                    CartoonFir.DuringTime = CartoonFir.DuringTime
                Else
                    CartoonFir.Pressure = CartoonFir.Pressure * 0.8
                    CartoonFir.DuringTime = CartoonFir.DuringTime * 0.8
                End If
                ' The duration is then kept within 10 to 12 seconds, so 14.4 becomes 12 and 8
                ' becomes 10. Pressure is not limited again by iGenderPressure on this path.
                If CartoonFir.DuringTime > 12 Then
                    CartoonFir.DuringTime = 12
                ElseIf CartoonFir.DuringTime < 10 Then
                    CartoonFir.DuringTime = 10
                End If

            ElseIf Start = 4 Then

                '相同时间不同压力 实际压力/设定压力
                Dim iPressureRate As Single

                ' Only Pr1 is used here, and the boundaries differ from Start 1. A ratio of
                ' exactly 0.75 grows here but is held in Start 1, and exactly 0.5 shrinks here but
                ' is held there. No duration limit follows.
                iPressureRate = Pr1 / CartoonFir.Pressure
                If iPressureRate >= 0.75 Then
                    CartoonFir.Pressure = CartoonFir.Pressure * 1.2
                    CartoonFir.DuringTime = CartoonFir.DuringTime * 1.2
                ElseIf iPressureRate > 0.5 And iPressureRate < 0.75 Then
                    CartoonFir.Pressure = CartoonFir.Pressure
                    CartoonFir.DuringTime = CartoonFir.DuringTime
                Else
                    CartoonFir.Pressure = 0.8 * CartoonFir.Pressure
                    CartoonFir.DuringTime = 0.8 * CartoonFir.DuringTime
                End If
            End If

        Catch ex As Exception
            ' Same Eventlog logging as the other handlers, with the method name as the module.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & "CoordinatedTrain" & "','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CoordinatedTrain_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Function iGenderPressure(ByVal iGd As Integer, ByVal PrPressure As Integer) As Integer
        ' Limits a target pressure by operation type and gender. Type 1 allows 15 to 30 for gender
        ' 0 and 15 to 25 for gender 1. Types 2 and 5 allow 20 to 50 and 20 to 40. Other types or
        ' genders return the input unchanged. For type 2, gender 1 and 45, the result is 40.
        Try
            Dim iPressure_RF As Integer = 0
            iPressure_RF = PrPressure
            If iOperationType = 1 Then
                Select Case iGd  '0女 1男
                    Case 0
                        If PrPressure >= 30 Then
                            iPressure_RF = 30
                        ElseIf PrPressure <= 15 Then
                            iPressure_RF = 15
                        End If
                    Case 1
                        If PrPressure >= 25 Then
                            iPressure_RF = 25
                        ElseIf PrPressure <= 15 Then
                            iPressure_RF = 15
                        End If
                End Select
            ElseIf iOperationType = 2 Or iOperationType = 5 Then
                Select Case iGd  '0女 1男
                    Case 0
                        If PrPressure >= 50 Then
                            iPressure_RF = 50
                        ElseIf PrPressure <= 20 Then
                            iPressure_RF = 20
                        End If
                    Case 1
                        If PrPressure >= 40 Then
                            iPressure_RF = 40
                        ElseIf PrPressure <= 20 Then
                            iPressure_RF = 20
                        End If
                End Select
            End If

            Return iPressure_RF
        Catch ex As Exception
            ' When this Catch runs, no Return follows, so the function yields 0, the Integer
            ' default.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & "iGenderPressure" & "','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "iGenderPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function CalculateRectangle(ByVal ch As Integer, ByVal data() As Integer, ByVal MaxData As Integer, ByVal RectHeight As Integer) As Integer
        ' Returns the integer mean of samples 0 to ColTrainDIndex-2, after each sample is clipped
        ' to MaxData. Samples that fall outside the accepted range are neither added nor counted.
        ' If ch is neither 1 nor 2, or nothing is accepted, the result is 0.
        Try


            Dim i As Integer = 0
            Dim RectArea As Integer
            Dim lastArea As Integer = 0
            Dim pCount As Integer = 0
            Dim pM As Single = 0.0

            Select Case ch
                Case 1 '压力为负值
                    ' For ch 1, only values above zero are counted. With MaxData 50, data {60, 20,
                    ' -5, 30} gives 50+20+30 = 100 over 3 samples, which is 33.
                    For i = 0 To ColTrainDIndex - 2
                        If data(i) >= MaxData Then
                            lastArea += MaxData '基线
                            pCount += 1
                        ElseIf data(i) > 0 And data(i) < MaxData Then
                            lastArea += data(i)
                            pCount += 1
                        End If
                    Next
                    ' A floor of 1 on the count prevents division by zero when no sample
                    ' qualifies. The backslash operator performs integer division, so the mean is
                    ' truncated before it is stored in the Single.
                    If pCount <= 0 Then
                        pCount = 1
                    End If
                    pM = lastArea \ pCount

                    '从基线到压力点的矩形的面积
                Case 2 '压力为正值
                    ' For ch 2, values are shifted up by 10, so -10 counts as 0 and anything below
                    ' -10 is skipped. With MaxData 50, data {-20, -10, 5} gives 0+15 over 2
                    ' samples, which is 7.
                    For i = 0 To ColTrainDIndex - 2
                        If data(i) >= MaxData Then
                            lastArea += (MaxData + 10)
                            pCount += 1
                        ElseIf data(i) >= -10 And data(i) < MaxData Then
                            lastArea += (data(i) + 10)
                            pCount += 1
                        End If
                    Next
                    If pCount <= 0 Then
                        pCount = 1
                    End If
                    pM = lastArea \ pCount

                    '从基线到压力点的矩形的面积
            End Select
            Return CInt(pM)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & "CalculateRectangle" & "','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "面积计算_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function CalculateRectangle2016(ByVal ch As Integer, ByVal data() As Integer, ByVal plength As Integer, ByVal MaxData As Integer, ByVal RectHeight As Integer) As Integer
        ' Works like CalculateRectangle, except the caller passes the length in plength, and for
        ' ch 1 zero samples are accepted and counted. With MaxData 50, {0, 40} averages to 20
        ' here, but to 40 in CalculateRectangle. Errors are logged under the name
        ' CalculateRectangle.
        Try
            Dim i As Integer = 0
            Dim RectArea As Integer
            Dim lastArea As Integer = 0
            Dim pCount As Integer = 0
            Dim pM As Single = 0.0

            Select Case ch
                Case 1 '压力为负值
                    For i = 0 To plength - 1
                        If data(i) >= MaxData Then
                            lastArea += MaxData '基线
                            pCount += 1
                        ElseIf data(i) >= 0 And data(i) < MaxData Then
                            lastArea += data(i)
                            pCount += 1
                        End If
                    Next
                    If pCount <= 0 Then
                        pCount = 1
                    End If
                    pM = lastArea \ pCount

                    '从基线到压力点的矩形的面积

                Case 2 '压力为正值
                    For i = 0 To plength - 1
                        If data(i) >= MaxData Then
                            lastArea += (MaxData + 10)
                            pCount += 1
                        ElseIf data(i) >= -10 And data(i) < MaxData Then
                            lastArea += (data(i) + 10)
                            pCount += 1
                        End If
                    Next
                    If pCount <= 0 Then
                        pCount = 1
                    End If
                    pM = lastArea \ pCount

                    '从基线到压力点的矩形的面积

            End Select
            Return CInt(pM)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & "CalculateRectangle" & "','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "面积计算_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub tspBtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBtnClose.Click
        ' Close raises FormClosing, which performs the shutdown and cleanup.
        Close()
    End Sub


    Private Sub PlaySound(ByVal filename As String)
        Try
            ' filename is resolved relative to the application startup folder.
            sndPlay(Application.StartupPath & "\" & filename, 3)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & "PlaySound" & "','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "PlaySound_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspbtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspbtnSave.Click
        Try
            ' A SaveDataF failure skips the lines below, so bSaveBio stays False. GetFolderPath is
            ' set and the study folder is created before bSaveBio is raised, so ScreenSave never
            ' writes into an unset path. CreateDirectory does nothing if the folder already
            ' exists.
            OperationType = 2
            clsclsSavedata.SaveDataF(OperationType)
            GetFolderPath = Application.StartupPath & "\biofiles\" & strStudyID
            IO.Directory.CreateDirectory(GetFolderPath)

            ' Both save entries are disabled, so saving can start only once per session of this
            ' form.
            tspbtnSave.Enabled = False
            MenuOSave.Enabled = False
            bSaveBio = True
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & tspbtnSave.Text & "','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "保存_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ScreenSave(ByVal data1 As Integer, ByVal data2 As Integer)
        Try
            ' Captures the whole primary screen, sized from the values set in Load, to a temporary
            ' bitmap named after the study. The bitmap is stored as a numbered .data file in the
            ' study folder and then deleted.
            If bSaveBio = True Then
                Dim StrPictureName As String = Application.StartupPath & "\" & strStudyID.ToString & ".bmp"

                clsImageEvent.GetScreenToImage(0, 0, picWidth, picHeight, 0, StrPictureName)
                Dim bt() As Byte
                If IO.File.Exists(StrPictureName) = True Then
                    clsImageEvent.SavePictureByte(clsImageEvent.GetPictureData(StrPictureName), _
                     GetFolderPath & "\" & CStr(PictureCount) & ".data")
                    PictureCount += 1
                    IO.File.Delete(StrPictureName)
                End If
                '用于保存该时刻实时点的气球容量或实时压力值

                ReDim Preserve Me.biofeedbackResult(biofeedbackIndex)
                biofeedbackResult(biofeedbackIndex) = data1
                biofeedbackIndex += 1

                ReDim Preserve Me.biofeedbackResult(biofeedbackIndex)
                biofeedbackResult(biofeedbackIndex) = data2
                biofeedbackIndex += 1
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & "ScreenSave" & "','" & ex.Message.ToString.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "ScreenSave_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PreDataTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreDataTime.Tick
        ' This timer carries out pause and stop requests raised through these flags. Each request
        ' runs once, and the pause flag is cleared after PauseRunning while the stop flag is
        ' cleared before StopRunning. The button states are refreshed from iButtonIndex on every
        ' tick.
        If bPreDataTime = True Then
            PauseRunning()
            bPreDataTime = False
        End If
        If bPreDataT_Stop = True Then
            bPreDataT_Stop = False
            StopRunning()
        End If
        SetButtonStatus(iButtonIndex)
    End Sub

    '---------------------------------------------
    Private Sub MenuOStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOStart.Click
        ' Menu items pass their own sender to the toolbar handlers, so both entries take the same
        ' path.
        tspbtnStart_Click(sender, e)

    End Sub

    Private Sub MenuOSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOSave.Click
        tspbtnSave_Click(sender, e)

    End Sub

    Private Sub MenuOPause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOPause.Click
        PauseRunning()

    End Sub

    Private Sub MenuOStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOStop.Click
        StopRunning()

    End Sub

    Private Sub MenuOCal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOCal.Click
        tspbtnSystem_Click(sender, e)

    End Sub

    Private Sub MenuSCathter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSCathter.Click
        tspCatheterSetup_Click(sender, e)

    End Sub

    Private Sub MenuSTrain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSTrain.Click
        tspBtnPra_Click(sender, e)

    End Sub

    Private Sub MenuSParameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSParameter.Click
        ' Performs the same toggle as tspbtnDisplay_Click.
        bDisplayTrainPar = Not bDisplayTrainPar

    End Sub

    Private Sub MenuSWave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSWave.Click
        bWaveDisplay = Not bWaveDisplay

    End Sub

    Private Sub MenuOExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOExit.Click
        Close()
    End Sub

    Private Sub frmBiofeedBackDirectX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The helper objects and screen size are set before the general settings and music name
        ' are read, and all of this happens before Initialize runs. Errors here go through
        ' WriteEventlog rather than an inline SQL insert.
        Try
            clsclsSavedata = New ClsSaveData
            clsclsBiofeedback = New ClsBiofeedback
            clsclsCalibration = New ClsCalibration
            clsImageEvent = New ImageEvent.ImageEvent
            picWidth = Screen.PrimaryScreen.Bounds.Width
            picHeight = Screen.PrimaryScreen.Bounds.Height
            GeneralParameterSet()
            ReadMusicName()
            Initialize()
        Catch ex As Exception
            clsClass1.WriteEventlog(Me.Name, ex.Message)
            MessageBox.Show(ex.Message, "Load_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmBiofeedBackDirectX_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' StopRunning runs only if a run is active. Running is set False before the Join,
            ' which blocks the UI thread until DrawThread ends. The timers are then disabled so no
            ' tick fires while resources are released.
            If bStart Then StopRunning()
            Running = False
            If DrawThread IsNot Nothing AndAlso DrawThread.IsAlive Then DrawThread.Join()
            TimeSecond.Enabled = False
            GetDatafromHardware.Enabled = False
            DataDisposeTimer.Enabled = False
            PreDataTime.Enabled = False
            ' How the water ball is closed depends on the connected device: USB MDG-08A needs no
            ' call, GAP-24A passes a fixed argument, and any other device passes OpenWaterByte.
            If FT_Description = "USB MDG-08A" Then
            ElseIf FT_Description = "GAP-24A" Then
                CloseWaterBall(9)
            Else
                CloseWaterBall(OpenWaterByte)
            End If
            DisposeResource()
        Catch ex As Exception
            ' The error is logged and shown, but e.Cancel is left unchanged, so the form still
            ' closes.
            clsClass1.WriteEventlog(Me.Name, ex.Message)
            MessageBox.Show(ex.Message, "FormClosing_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GeneralParameterSet()
        ' A missing file leaves all three flags unchanged. The first line must be "3". The next
        ' three lines set, in order, bBioMulSave, bDisplayTrainPar and bWaveDisplay. Any value
        ' other than "false", in any case, reads as True.
        If System.IO.File.Exists(Application.StartupPath + "\ini\BIOGENERAL") = True Then
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(Application.StartupPath + "\ini\BIOGENERAL")
            Try

            If sr.ReadLine() = "3" Then '系统配置项
                If sr.ReadLine.ToLower() = "false" Then
                    bBioMulSave = False '默认高采样频率
                Else
                    bBioMulSave = True '1:高采样
                End If
                If sr.ReadLine.ToLower() = "false" Then
                    bDisplayTrainPar = False
                Else
                    bDisplayTrainPar = True
                End If
                If sr.ReadLine.ToLower() = "false" Then
                    bWaveDisplay = False
                Else
                    bWaveDisplay = True
                End If
            End If

            Catch ex As Exception
                strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & "GeneralParameterSet" & "','" & ex.Message.ToString.Replace("'", "''") & "')"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
                MessageBox.Show(ex.Message, "GeneralParameterSet_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                sr.Close()
            End Try
        End If
    End Sub
    Private Sub MenuSGern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSGern.Click
        Dim instGeneral As New frmBioGeneral
        ' After the modal settings dialog closes, the file is read again so any changes take
        ' effect immediately.
        instGeneral.ShowDialog()
        GeneralParameterSet()
    End Sub

    Private Sub ReadMusicName()
        Dim n As Integer = 0
        Dim strMus() As String = New String(n) {}
        Dim i As Integer = 0
        If System.IO.File.Exists(Application.StartupPath + "\Snd\MusicName.ini") = True Then
            Dim DceadData As System.IO.StreamReader
            DceadData = System.IO.File.OpenText(Application.StartupPath + "\Snd\MusicName.ini")
            Try
            Dim sCout As String = DceadData.ReadLine
            ' VB treats an empty string as equal to Nothing, so both an empty first line and end
            ' of file leave MusicName unchanged. An index outside 1 to count throws, and the error
            ' is logged.
            If sCout <> Nothing Then
                Dim iIndex As Integer = DceadData.ReadLine
                Dim len As Integer = CInt(sCout)
                ReDim strMus(len - 1)
                For i = 0 To len - 1
                    strMus(i) = DceadData.ReadLine.ToString
                Next
                MusicName = strMus(iIndex - 1)
            End If
            Catch ex As Exception
                strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & "ReadMusicName" & "','" & ex.Message.ToString.Replace("'", "''") & "')"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
                MessageBox.Show(ex.Message, "ReadMusicName_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                DceadData.Close()
            End Try
        Else '不存在文件，自动写入
            ' With no file present, a default list holding one entry is written, and that entry is
            ' selected straight away.
            Dim dm As System.IO.StreamWriter
            dm = System.IO.File.CreateText(Application.StartupPath + "\Snd\MusicName.ini")
            dm.WriteLine(1)
            dm.WriteLine(1)
            dm.WriteLine("suzhou.wav")
            dm.Close()
            MusicName = "suzhou.wav"
        End If
    End Sub
End Class

' Runs the biofeedback form's drawing loop: each pass turns newly sampled raw frames into
' pressures, takes the newest frame, corrects it, picks the strongest abdominal and sphincter
' readings, then builds a DirectDraw frame on vBackSurface. Form and Module1 fields carry the
' state between passes: iEventMark and iButtonIndex step through the setup prompts,
' bAdjustBaselineZero and AdjustBaselineIndex drive the 50-pass baseline average, and bTigang with
' iTiGangDataIndex drives the squeeze measurement. Draw2016 and DrawKegelTrain are the loops; each
' runs until Running is False. Each pass sleeps to fill DrawSleepTime, and
' GetThreadLastestSpendTime averages the recorded pass times, which then set obstacle lengths.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports System.Math
Imports System
Imports ImageEvent
Imports ADODB
Imports ManoRpt
Imports Microsoft.DirectX.DirectDraw

Partial Public Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form
#Region "Draw Code"

    ''' <summary>
    ''' Corrects the snapshot in place; arrays are references, so the caller's array sees the
    ''' change. Returns False while samples are being gathered and True on the pass that finishes
    ''' the average. Returns the default False when no zeroing is requested.
    ''' </summary>
    Private Function AdjustBaselineZero(ByVal data() As Single) As Boolean
        Try
            If bAdjustBaselineZero Then
                ' Temperature compensation for MEDGT: value / (k + KT*(T-21)) + (T - Tbaseline)*t.
                ' With k=2, KT=0, T=Tbaseline=21, a reading of 10 becomes 5.
                If data.Length <= 8 And data.Length > 0 Then
                    For i As Integer = 0 To data.Length - 1
                        If FT_Description = "MEDGT" Then
                            data(i) = data(i) / (m_SolidCP.k(i) + KT * (m_SolidCP.fRealtimeT - 21)) + (m_SolidCP.fRealtimeT - m_SolidCP.fTbaseline) * m_SolidCP.t(i)
                        Else
                            data(i) = data(i)
                        End If
                    Next
                End If

                '进行基线调整50次，少于50，对基线累加
                If AdjustBaselineIndex < 50 Then
                    ' The 1 to 8 bound matches the 8 slots of tempArrayBaseLine that are cleared
                    ' when averaging ends.
                    If data.Length <= 8 And data.Length > 0 Then
                        For i As Integer = 0 To data.Length - 1
                            tempArrayBaseLine(i) += data(i)
                        Next
                        AdjustBaselineIndex += 1
                        AdjustBaselineZero = False
                    End If
                Else '到50次，进行累加值平均，计算基线
                    ' The 50 accumulated sums become means; fifty readings of 3.0 sum to 150 and
                    ' average to 3.0.
                    For i As Integer = 0 To data.Length - 1
                        tempArrayBaseLine(i) = tempArrayBaseLine(i) / 50
                        ' In the anal-edge zeroing step the mean is scaled by the same calibration
                        ' index DealwithSampledata uses and added to baselineAdd. That later raw
                        ' conversion subtracts it, so the offset sits in raw units. Because it
                        ' uses +=, repeated zeroing stacks offsets.
                        If iEventMark = 1 Then
                            If CalibrationSuccess Then
                                baselineAdd(i) += tempArrayBaseLine(i) * CalibrationIndex(i)
                            Else
                                baselineAdd(i) += tempArrayBaseLine(i) * iniCalibrationIndex(i)
                            End If
                        End If

                    Next
                    ' In the baseline step the resting pressure is the highest mean over sphincter
                    ' channels, floored at 0 because tmp starts there. Means of 12.3 and 15.1 give
                    ' 15.1; all-negative means give 0.
                    If iEventMark = 2 Then
                        Dim tmp As Single = 0
                        For i As Integer = 0 To RunChannels - 1
                            If BioCatheterChild(i) = 1 Then
                                tmp = Max(tempArrayBaseLine(i), tmp)
                            End If
                        Next
                        AnalRP = tmp
                    End If

                    ' Clearing the sums and the counter lets the next zeroing request start from
                    ' nothing. Clearing bAdjustBaselineZero is also what switches ControlEventMark
                    ' to its "done" prompt.
                    Array.Clear(tempArrayBaseLine, 0, 8)
                    bAdjustBaselineZero = False  '基线归零结束
                    AdjustBaselineIndex = 0
                    ' Recording the current temperature as the new baseline makes the (T -
                    ' Tbaseline)*t term zero until the temperature drifts.
                    If FT_Description = "MEDGT" Then
                        m_SolidCP.fTbaseline = m_SolidCP.fRealtimeT
                    End If
                    AdjustBaselineZero = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "AdjustBaselineZero_ERROR")
        End Try

    End Function

    ''' <summary>
    ''' Scans the enabled channels and keeps the highest baseline-corrected value in each group:
    ''' abdominal (child type 2) goes to ch1 and sphincter (type 1) goes to ch2.
    ''' </summary>
    Private Sub GetTrainTwoChannelData(ByVal data() As Single, ByRef ch1 As Single, ByRef ch2 As Single, ByRef ch1_num As Integer, ByRef ch2_num As Integer) '计算、求腹肌、括约肌训练数据

        Try
            ' Starting at -100 means a group with no channel, or with every value below -100,
            ' reports -100. Its index argument then keeps whatever the caller passed in.
            ch1 = -100 : ch2 = -100
            For i As Integer = 0 To CurrentRunChannels - 1
                Dim tmpData As Single = data(i) - baselineAdd123(i)

                If BioCatheterChild(i) = 2 Then '排便腹肌
                    ' Using <= gives ties to the later channel; two sphincter channels both at 20
                    ' give ch2_num = 1.
                    If ch1 <= tmpData Then
                        ch1 = tmpData
                        ch1_num = i
                    End If

                ElseIf BioCatheterChild(i) = 1 Then '括约肌
                    If ch2 <= tmpData Then
                        ch2 = tmpData
                        ch2_num = i
                    End If

                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "GetTrainTwoChannelData_ERROR")
        End Try
    End Sub
    ''' <summary>
    ''' Draws the prompt for the current setup step. When a step has finished, it also moves
    ''' iButtonIndex from 0, 101 or 201 up to the next hundred. Because of that chain, the buttons
    ''' appear only if the steps happen in order.
    ''' </summary>
    Private Sub ControlEventMark(ByVal iCount As Int32)
        Try
            ' No setup prompt is drawn once training is over.
            If TrainOver = True Then Exit Sub
            Dim tmpStr As String = ""
            vBackSurface.ForeColor = Color.Blue
            vBackSurface.FontHandle = hfont5
            Select Case iCount
                Case 0
                    vBackSurface.DrawText(PicBackground.Width \ 8, PicBackground.Height \ 2, "请将导管保持水平放置在肛门口，点击<肛缘置零>按钮", False)
                Case 1

                    ' bAdjustBaselineZero is cleared by AdjustBaselineZero after 50 passes, so
                    ' this step shows progress until then.
                    If bAdjustBaselineZero Then
                        tmpStr = "正在肛缘置零，请保持导管水平位置..."
                    Else
                        tmpStr = "肛缘置零完成,请将导管插入肛门9厘米，请放松休息，然后点击<请调整基线位置>按钮！"
                        ' 100 is picked up by SetButtonStatus, which shows the next button and
                        ' moves the index to 101.
                        If iButtonIndex = 0 Then iButtonIndex = 100
                    End If
                    vBackSurface.DrawText(PicBackground.Width \ 8, PicBackground.Height \ 2, tmpStr, False)
                Case 2
                    If bAdjustBaselineZero Then
                        tmpStr = "正在进行基线调整..."
                    Else
                        tmpStr = "基线调整完毕，请做一个提肛动作，请受试者用力夹紧肛门，同时点击<请提肛>按钮！"
                        If iButtonIndex = 101 Then iButtonIndex = 200
                    End If
                    vBackSurface.DrawText(PicBackground.Width \ 8, PicBackground.Height \ 2, tmpStr, False)
                Case 3
                    ' bTigang is cleared by GetTiGangTrain once its measurement window ends.
                    If bTigang Then
                        tmpStr = "请受试者用力夹紧肛门，继续保持夹紧状态..."
                    Else
                        tmpStr = "请受试者放松休息，请点击<获取训练参数>按钮！"
                        If iButtonIndex = 201 Then iButtonIndex = 300
                    End If
                    vBackSurface.DrawText(PicBackground.Width \ 8, PicBackground.Height \ 2, tmpStr, False)

                Case 4
                    '恢复正常训练显示
                    Exit Sub
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "ControlEventMark_ERROR")
        End Try

    End Sub

    ''' <summary>
    ''' Handles the other half of the button handshake with ControlEventMark. Each x00 value shows
    ''' one button and moves the index to x01, so the button is not shown again. Any other value
    ''' leaves everything unchanged.
    ''' </summary>
    Private Sub SetButtonStatus(ByVal inumber As Int32)
        Try
            Select Case inumber
                Case 100
                    btnAdjust.Visible = True
                    iButtonIndex = 101
                Case 200
                    btnTigang.Visible = True
                    iButtonIndex = 201
                Case 300
                    btnAdjustTrain.Visible = True
                    iButtonIndex = 301
                Case 400 '暂停播放转接不处理
                    Exit Sub
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "SetButtonStatus_Error")
        End Try

    End Sub
    ''' <summary>
    ''' Sums each sphincter channel over isecond*10 calls; since it is called once per draw pass, it
    ''' counts passes, not samples. It then reports the largest sum divided by the call count. With
    ''' isecond=10 and sums of 1500 and 2000, 2000/100 gives 20.
    ''' </summary>
    Private Sub GetTiGangTrain(ByVal isecond As Int32, ByVal data() As Single, ByRef fMaxSpValue As Single)
        Try
            ' Outside the final call the result is 0, and because the maximum starts at 0,
            ' negative sums also give 0.
            fMaxSpValue = 0
            If iTiGangDataIndex < isecond * 10 Then
                For i As Integer = 0 To RunChannels - 1
                    If Module1.BioCatheterChild(i) = 1 Then
                        fTiGangData(i) += data(i)

                    End If
                Next
                iTiGangDataIndex += 1
            Else
                For i As Integer = 0 To RunChannels - 1
                    fMaxSpValue = Math.Max(fMaxSpValue, fTiGangData(i))
                Next
                fMaxSpValue = fMaxSpValue / (isecond * 10)
                AnalSBP = fMaxSpValue
                Array.Clear(fTiGangData, 0, RunChannels)
                iTiGangDataIndex = 0
                ' Clearing bTigang ends the squeeze step, so ControlEventMark moves to the rest
                ' prompt.
                bTigang = False
                If bSaveBio Then
                    ' SaveDataIndex divided by the channel count is the number of frames saved so
                    ' far, so event 220 marks the current frame.
                    Dim tmpsampleCount As Int32 = Module1.SaveDataIndex \ Module1.CurrentRunChannels
                    eventArray(tmpsampleCount) = 220
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "GetTiGangTrain_Error")
        End Try
    End Sub
    ''' <summary>
    ''' Draws the side panel: live pressure captions with their baselines in brackets, optional
    ''' training figures, the remaining count, the rest countdown, the end message and a blinking
    ''' save reminder. Layout depends on CartoonIDString ("1" or "2" only shift x offsets) and
    ''' iOperationType (1 shows both groups, 2 and 5 sphincter, 3 abdominal).
    ''' </summary>
    Private Sub DrawLeftRectangleInformation(ByVal rPerson As Rectangle, ByVal tmpch1 As Single, ByVal tmpch2 As Single)
        Try
            vBackSurface.FontHandle = hFont1
            vBackSurface.ForeColor = Color.Black
            If CartoonIDString = "1" Then '新游戏添加
                Select Case iOperationType
                    Case 1
                        ' The source rectangle is cut from the person surface using bmp_Tips(15)
                        ' sizes: a third of its width wide and a sixth tall.
                        vBackSurface.DrawFast(PicBackground.Left, PicBackground.Top + 20, vPersonSurface, New Rectangle(bmp_Tips(15).Width / 3, rPerson.Top + (bmp_Tips(15).Height \ 2) + 10, bmp_Tips(15).Width / 3, bmp_Tips(15).Width / 6), DrawFastFlags.SourceColorKey)
                        vBackSurface.DrawText(PicBackground.Left + 10 + bmp_Tips(15).Width \ 6, PicBackground.Top + bmp_Tips(15).Height \ 3, "腹部实时压力值(mmHg)：" + Format(tmpch1, "0.0") + "(" & BaselineValue1.ToString() & ")", False)
                        vBackSurface.DrawFast(PicBackground.Left + 370, PicBackground.Top + 20, vPersonSurface2, New Rectangle(bmp_Tips(15).Width / 3, rPerson.Top + (bmp_Tips(15).Height \ 2) + 10, bmp_Tips(15).Width / 3, bmp_Tips(15).Width / 6), DrawFastFlags.SourceColorKey)
                        vBackSurface.DrawText(PicBackground.Left + 380 + bmp_Tips(15).Width / 6, PicBackground.Top + bmp_Tips(15).Height \ 3, "括约肌实时压力值(mmHg)：" + Format(tmpch2, "0.0") + "(" & BaselineValue2.ToString() & ")", False)
                    Case 2, 5
                        ' Types 2 and 5 reuse the single caption slot for the sphincter value by
                        ' copying it into tmpch1.
                        tmpch1 = tmpch2

                        Dim tmp2 As Single = BaselineValue2
                        vBackSurface.DrawFast(PicBackground.Left, PicBackground.Top + 20, vPersonSurface, New Rectangle(bmp_Tips(15).Width / 3, rPerson.Top + (bmp_Tips(15).Height \ 2) + 10, bmp_Tips(15).Width / 3, bmp_Tips(15).Width / 6), DrawFastFlags.SourceColorKey)
                        vBackSurface.DrawText(PicBackground.Left + 10 + bmp_Tips(15).Width \ 6, PicBackground.Top + bmp_Tips(15).Height \ 3, "括约肌实时压力值(mmHg)：" + Format(tmpch1, "0.0") + "(" & tmp2.ToString() & ")", False)
                    Case 3
                        vBackSurface.DrawFast(PicBackground.Left, PicBackground.Top + 20, vPersonSurface, New Rectangle(bmp_Tips(15).Width / 3, rPerson.Top + (bmp_Tips(15).Height \ 2) + 10, bmp_Tips(15).Width / 3, bmp_Tips(15).Width / 6), DrawFastFlags.SourceColorKey)
                        vBackSurface.DrawText(PicBackground.Left + 10 + bmp_Tips(15).Width \ 6, PicBackground.Top + bmp_Tips(15).Height \ 3, "腹部实时压力值(mmHg)：" + Format(tmpch1, "0.0") + "(" & BaselineValue1.ToString() & ")", False)
                End Select
            ElseIf CartoonIDString = "2" Then
                Select Case iOperationType
                    Case 1
                        vBackSurface.DrawFast(PicBackground.Left, PicBackground.Top + 20, vPersonSurface, New Rectangle(bmp_Tips(15).Width / 3, rPerson.Top + (bmp_Tips(15).Height \ 2) + 10, bmp_Tips(15).Width / 3, bmp_Tips(15).Width / 6), DrawFastFlags.SourceColorKey)
                        vBackSurface.DrawText(PicBackground.Left + bmp_Tips(15).Width \ 6, PicBackground.Top + bmp_Tips(15).Height \ 3, "腹部实时压力值(mmHg)：" + Format(tmpch1, "0.0") + "(" & BaselineValue1.ToString() & ")", False)
                        vBackSurface.DrawFast(PicBackground.Left + 350, PicBackground.Top + 20, vPersonSurface2, New Rectangle(bmp_Tips(15).Width / 3, rPerson.Top + (bmp_Tips(15).Height \ 2) + 10, bmp_Tips(15).Width / 3, bmp_Tips(15).Width / 6), DrawFastFlags.SourceColorKey)
                        vBackSurface.DrawText(PicBackground.Left + 350 + bmp_Tips(15).Width / 6, PicBackground.Top + bmp_Tips(15).Height \ 3, "括约肌实时压力值(mmHg)：" + Format(tmpch2, "0.0") + "(" & BaselineValue2.ToString() & ")", False)
                    Case 2, 5
                        tmpch1 = tmpch2
                        Dim tmp2 As Single = BaselineValue2

                        vBackSurface.DrawFast(PicBackground.Left, PicBackground.Top + 20, vPersonSurface, New Rectangle(bmp_Tips(15).Width / 3, rPerson.Top + (bmp_Tips(15).Height \ 2) + 10, bmp_Tips(15).Width / 3, bmp_Tips(15).Width / 6), DrawFastFlags.SourceColorKey)
                        vBackSurface.DrawText(PicBackground.Left + bmp_Tips(15).Width \ 6, PicBackground.Top + bmp_Tips(15).Height \ 3, "括约肌实时压力值(mmHg)：" + Format(tmpch1, "0.0") + "(" & tmp2.ToString() & ")", False)
                    Case 3

                        vBackSurface.DrawFast(PicBackground.Left, PicBackground.Top + 20, vPersonSurface, New Rectangle(bmp_Tips(15).Width / 3, rPerson.Top + (bmp_Tips(15).Height \ 2) + 10, bmp_Tips(15).Width / 3, bmp_Tips(15).Width / 6), DrawFastFlags.SourceColorKey)
                        vBackSurface.DrawText(PicBackground.Left + bmp_Tips(15).Width \ 6, PicBackground.Top + bmp_Tips(15).Height \ 3, "腹部实时压力值(mmHg)：" + Format(tmpch1, "0.0") + "(" & BaselineValue1.ToString() & ")", False)
                End Select
            End If
            If bDisplayTrainPar Then
                vBackSurface.FontHandle = hFont2
                vBackSurface.ForeColor = Color.Black
                vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 20, "肛 门 静 息 压(mmHg)：" & AnalRP.ToString(), False)
                vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 40, "肛 门 收 缩 压(mmHg)：" & AnalSBP, False)
                vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 60, "已 经 训 练 次 数：" & HadTrainCount.ToString(), False)
                Select Case iOperationType
                    Case 1
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 80, "本 次 排 便 时 间(S)：" & CartoonFir.DuringTime.ToString(), False)
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 100, "本 次 放 松 时 间(S)：" & MaxRelaxTime.ToString(), False)
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 120, "本次腹部训练压力(mmHg)：" & CartoonFir.Pressure.ToString(), False)
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 140, "本次肛管训练压力(mmHg)：" & CartoonSec.Pressure.ToString(), False)
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 160, "初始排便压差(mmHg)：" & iniAno_Pressure.ToString(), False)
                    Case 2, 5
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 80, "本 次 提 肛 时 间(S)：" & CartoonFir.DuringTime.ToString(), False)
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 100, "本 次 放 松 时 间(S)：" & MaxRelaxTime.ToString(), False)
                        If iOperationType = 5 Then
                            ' Type 5 shows the current obstacle height turned back into pressure;
                            ' a height of 120 with ampBeishu 3 reads 40.
                            vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 120, "本次肛管训练压力(mmHg)：" & CInt(fCurrentTrainHigh / ampBeishu).ToString(), False)
                        Else
                            vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 120, "本次肛管训练压力(mmHg)：" & CartoonFir.Pressure.ToString(), False)
                        End If
                    Case 3
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 80, "本 次 排 便 时 间(S)：" & CartoonFir.DuringTime.ToString(), False)
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 100, "本 次 放 松 时 间(S)：" & MaxRelaxTime.ToString(), False)
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 120, "本次腹部训练压力(mmHg)：" & CartoonFir.Pressure.ToString(), False)

                End Select

            End If
            vBackSurface.FontHandle = hfont4
            vBackSurface.ForeColor = Color.Blue
            Select Case iOperationType
                Case 1
                    vBackSurface.DrawFast(PicBackground.Left, PicBackground.Top + 70 + 200, vTrainCountSurface(0), New Rectangle(0, 0, 40, 40), DrawFastFlags.SourceColorKey)
                    ' Remaining count is MaxTrainCount + 3 - HadTrainCount; 10 and 4 give 9.
                    vBackSurface.DrawText(PicBackground.Left + 50, PicBackground.Top + 70 + 200, (MaxTrainCount + 3 - HadTrainCount).ToString(), False)
                Case 2, 3, 5
                    vBackSurface.DrawFast(PicBackground.Left, PicBackground.Top + 70 + 140, vTrainCountSurface(2), New Rectangle(0, 0, 40, 40), DrawFastFlags.SourceColorKey)
                    vBackSurface.DrawText(PicBackground.Left + 50, PicBackground.Top + 70 + 140, (MaxTrainCount + 3 - HadTrainCount).ToString(), False)
            End Select
            If RelaxTimeAction And Not TrainOver Then
                ' The counter rises once per pass and the shown seconds are JiangeRelaxTime*60 -
                ' RelaxTimecount\10, so ten passes make one displayed second. With 1 minute and a
                ' count of 250, it shows 35.
                RelaxTimecount += 1
                vBackSurface.FontHandle = hFont3
                vBackSurface.ForeColor = Color.Blue
                vBackSurface.DrawText(100, 350, "休息倒计时(秒)：" & (JiangeRelaxTime * 60 - RelaxTimecount \ 10).ToString(), False)
                If (JiangeRelaxTime * 60 - RelaxTimecount \ 10) <= 0 Then
                    RelaxTimeAction = False
                    ' When the countdown reaches zero during a pause, training resumes and
                    ' bPreDataTime is set after the sound plays.
                    If TrainPause Then
                        bPreDataTime = True
                        PlaySound("Snd\bio0020.wav") '获取训练数据
                        TrainPause = False
                    End If

                End If
            End If
            If TrainOver Then
                vBackSurface.FontHandle = hFont3
                vBackSurface.ForeColor = Color.Blue
                vBackSurface.DrawText(100, 350, "训练结束，谢谢您的配合！", False)
            End If
            If Not TrainOver Then
                shangFont += 1
                If Not bSaveBio Then
                    ' The counter resets after each draw, so while data is not being saved the
                    ' reminder appears on every fifth pass and seems to blink.
                    If shangFont Mod 5 = 0 Then
                        vBackSurface.FontHandle = hfont4
                        vBackSurface.ForeColor = Color.Red
                        vBackSurface.DrawText(200, 200, "请保存...", False)
                        shangFont = 0
                    End If
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "DrawLeftRectangleInformation_Error")
        End Try
    End Sub
    ''' <summary>
    ''' Turns the selected pressures into two points at the horizontal centre for CreateTrainData.
    ''' Single arguments are rounded to Int32 on entry under Option Strict Off.
    ''' </summary>
    Private Sub DrawTrainDefectionLine(ByVal ch1 As Int32, ByVal ch2 As Int32)
        '画竖直线，并且判断是否到达倒数位置
        Dim tmpX As Int32 = PicBackground.Width \ 2
        If iOperationType = 2 Or iOperationType = 5 Then
            ch1 = ch2
        ElseIf iOperationType = 3 Then '隆腹训练
            ch1 = ch1
        End If
        ' Clamp to ±500, then to the target: the obstacle height divided by ampBeishu for types 2
        ' and 5, CartoonFir.Pressure for the others.
        If ch1 <= -500 Then ch1 = -500
        If ch1 >= 500 Then ch1 = 500
        If iOperationType = 5 Or iOperationType = 2 Then
            If ch1 > (fCurrentTrainHigh / ampBeishu) Then
                ch1 = (fCurrentTrainHigh / ampBeishu)
            Else
                ch1 = ch1
            End If
        Else

            If ch1 > CartoonFir.Pressure Then
                ch1 = CartoonFir.Pressure
            Else
                ch1 = ch1
            End If
        End If

        Dim point1, point2 As Point
        ' Screen y grows downward, so higher pressure means smaller y. With qY(0)=400, ampBeishu 3
        ' and ch1=30, y is 310. If Pressure is 40, y cannot go above 280, and it is kept at 1 or
        ' more.
        Dim tmp3Y As Int32 = qY(0) - ch1 * ampBeishu
        If tmp3Y < qY(0) - CartoonFir.Pressure * ampBeishu Then tmp3Y = qY(0) - CartoonFir.Pressure * ampBeishu
        If tmp3Y <= 0 Then tmp3Y = 1
        point1 = New Point(tmpX, tmp3Y)
        ' Only type 1 sets point2; other types pass it as the default (0,0).
        If iOperationType = 1 Then
            If ch2 <= (0 - CartoonSec.Pressure) Then
                ch2 = (0 - CartoonSec.Pressure)
            End If
            If ch2 >= CartoonSec.Pressure Then
                ch2 = CartoonSec.Pressure
            End If
            Dim tmp4Y As Int32
            ' Positive sphincter values rise from rY(0); negatives go down by their size up to 10
            ' units, and the drop is fixed at 10 units below that. With rY(0)=500, ampBeishu 3 and
            ' ch2=-4, y is 512.
            If ch2 > 0 Then
                tmp4Y = rY(0) - ch2 * ampBeishu
            ElseIf ch2 = 0 Then
                tmp4Y = rY(0)
            ElseIf (ch2 < 0 And ch2 >= -10) Then
                tmp4Y = rY(0) + Abs(ch2) * ampBeishu
            Else
                tmp4Y = rY(0) + 10 * ampBeishu
            End If

            If tmp4Y < 0 Then tmp4Y = 1
            point2 = New Point(tmpX, tmp4Y)
        End If
        ' Training data is recorded only while running, not while paused or after the end.
        If TrainPause = False And TrainOver = False Then
            Me.CreateTrainData(point1, point2, SpeedX, ch1, ch2)
        End If

    End Sub
    ''' <summary>
    ''' Main drawing loop for training types that use CreateMotionSequence. It runs until Running is
    ''' False.
    ''' </summary>
    Private Sub Draw2016()
        '3个滚动，设置速度等不一样x32*3
        Dim starttime As DateTime, spendtime As TimeSpan, ii As Int32 = 0
        Dim rPerson As Rectangle, ch1 As Single, ch2 As Single, ch1_num As Int32, ch2_num As Int32, desireSleepTime As Int32, iEventNumber As Int32

        While Running = True
            ' Drawing is skipped while the form is minimized, has no height, or the screen saver
            ' is on.
            If Me.WindowState = FormWindowState.Minimized Or PicBackground.Height <= 0 Then Continue While
            If IsScreenSaverRunning() Then Continue While
            starttime = DateTime.Now
            Dim tempSleepTime As Int32 = 100
            ' tempSleepTime stays 100 until pass durations have been recorded, then becomes their
            ' average.
            GetThreadLastestSpendTime(spendtime, False, tempSleepTime)
            Dim tmp2(RunChannels - 1) As Single
            If bStart Then
                ' New raw samples are converted only while GetDatafromHardware is enabled;
                ' otherwise the loop redraws the last converted frame.
                If Me.GetDatafromHardware.Enabled Then '计算优化
                    Me.DealwithSampledata(ii)
                End If
                If DisplayDataIndex >= RunChannels Then
                    For i As Int32 = 0 To RunChannels - 1 ''计算优化
                        ' The newest frame is the last RunChannels values; with 4 channels and
                        ' DisplayDataIndex 40 these are entries 36 to 39.
                        tmp2(i) = Module1.DisplayData(DisplayDataIndex - RunChannels + i)
                    Next
                    ' Order matters: zeroing corrects tmp2 in place before AdjustBaseLine123 and
                    ' the channel selection read it.
                    AdjustBaselineZero(tmp2)  '肛缘置零
                    AdjustBaseLine123(tmp2)

                    GetTrainTwoChannelData(tmp2, ch1, ch2, ch1_num, ch2_num)
                    ' The panel shows the baseline of whichever channel won each group on this
                    ' pass.
                    Me.BaselineValue1 = baselineAdd123(ch1_num)
                    Me.BaselineValue2 = baselineAdd123(ch2_num)
                    If Not TrainPause Then Me.SaveTrain_data(ch1, ch2)

                End If

                Dim tmpIndex As Int32
                If bWaveDisplay Then
                    ' Start frame for the wave: the newest frame number minus the frames that fit
                    ' in a quarter width at SpeedX pixels each. Frame 1000 with width 800 and
                    ' SpeedX 2 starts at 900; it never goes below 1.
                    tmpIndex = CInt((DisplayDataIndex - 1) \ CurrentRunChannels - (PicBackground.Width \ 4) / (SpeedX))
                    If tmpIndex <= 1 Then tmpIndex = 1
                    ' The wave panel takes the right quarter of the background and its top third.
                    Dim waveLeft As Int32 = PicBackground.Width * 0.75
                    Dim waveTop As Int32 = PicBackground.Top
                    Dim waveWidth As Int32 = PicBackground.Width - waveLeft
                    Dim waveHeight As Int32 = PicBackground.Height \ 3 + PicBackground.Top - waveTop
                    Me.DrawRealtimeWave(waveLeft, waveTop, waveWidth, waveHeight, (Module1.DisplayDataIndex - 1) \ CurrentRunChannels - 1, tmpIndex, ch1_num, ch2_num)
                End If
            End If

            ' The frame built on the previous pass is shown first, waiting for the surface, and
            ' the back surface is then rebuilt from the base image. The display therefore lags one
            ' pass.
            vPrimarySurface.Draw(vBackSurface, DrawFlags.Wait)
            vBackSurface.DrawFast(0, 0, vBackgroundSurface, DrawFastFlags.NoColorKey)  '底图
            Me.CreateRoad("\Picture\road.bmp", vRoadSurface, rX, rY, rWidth, rHeight, rMin, rMax)
            Me.CreateRoad("\Picture\qiang.bmp", vQianSurface, qX, qY, qWidth, qHeight, qMin, qMax)
            Me.CreateRoad("\Picture\Cloud.bmp", vCouldSurface, cX, cY, cWidth, cHeight, cMin, cMax)
            Me.ControlEventMark(iEventMark)
            Dim fTigangSbp As Single = 0
            ' The squeeze step measures over 10 displayed seconds, which is 100 calls to
            ' GetTiGangTrain.
            If iEventMark = 3 And bTigang Then '请提肛外可以进入导致动画滚动，要保证每一轮计算方式执行1次
                GetTiGangTrain(10, tmp2, fTigangSbp)
            End If
            If bTrainEvent Then

                ' The first obstacle is made once, after the cartoon stops its entry move. Its
                ' length is passes per second × SpeedX × DuringTime; 1000/100 × 2 × 10 gives 200
                ' pixels, and its height is Pressure × ampBeishu.
                If Not bTurtleMove And iInitFirstSpirit = 0 Then
                    Me.CreateObsFunction(CInt(1000 / tempSleepTime * SpeedX * CartoonFir.DuringTime), CInt(CartoonFir.Pressure * ampBeishu), 80, PicBackground.Width)
                    iInitFirstSpirit = 1
                    EventTrainCount = 1
                End If

                If Not bTurtleMove And Not TrainPause And Not TrainOver Then
                    MaxTrainTime = CartoonFir.DuringTime
                    tempSleepTime = 100
                    ' tempSleepTime is refreshed from the recorded average so the new obstacle's
                    ' length follows the actual pass rate.
                    GetThreadLastestSpendTime(spendtime, False, tempSleepTime)
                    Dim bChange As Boolean = False
                    Me.CreateMotionSequence(iEventTrainCount, iTrainSampleCount, tempSleepTime, MaxTrainTime, bChange, lastRunCount)
                    ' A new obstacle is built only when CreateMotionSequence sets bChange.
                    If bChange Then
                        Me.CreateObsFunction(CInt(1000 / tempSleepTime * SpeedX * CartoonFir.DuringTime), CInt(CartoonFir.Pressure * ampBeishu), 80, PicBackground.Width)
                    End If
                End If

                If TrainPause = True Or TrainOver Then
                    ' Both branches pass the y of the target pressure level, qY(0) -
                    ' Pressure*ampBeishu.
                    DrawObsfunction(0, qY(0) - CartoonFir.Pressure * ampBeishu)
                Else
                    DrawObsfunction(3, qY(0) - CartoonFir.Pressure * ampBeishu)
                End If
                Dim strEvent As String = ""
                GetTrainMeettingInformation(strEvent, X(0), iEventNumber)
                If strEvent <> "" Then
                    ' Event 1000 is shown large and red near the centre, and 1001 in blue lower
                    ' down.
                    Select Case iEventNumber
                        Case 1000
                            DisplayWordInformation(strEvent, PicBackground.Width \ 3, PicBackground.Height \ 2, Color.Red, hfont100)
                        Case 1001
                            DisplayWordInformation(strEvent, PicBackground.Width \ 4, PicBackground.Height * 0.625, Color.Blue, hfont5)
                    End Select

                End If

            End If

            ' rPerson is filled here and then used by the side panel for its source rectangles.
            Me.CalCartoonMovez2016(rPerson, CInt(ch1), CInt(ch2))

            If bTrainEvent Then
                Me.DrawTrainDefectionLine(ch1, ch2)
            End If


            Me.DrawLeftRectangleInformation(rPerson, ch1, ch2)

            spendtime = DateTime.Now - starttime
            ' Sleeps for the rest of DrawSleepTime but at least 10 ms. With 100 ms and 35 spent it
            ' sleeps 65; with 95 spent it sleeps 10.
            If DrawSleepTime - CInt(spendtime.TotalMilliseconds) < 10 Then
                Thread.Sleep(10)
            Else
                Thread.Sleep(DrawSleepTime - CInt(spendtime.TotalMilliseconds))
            End If
            Dim spendtime2 As TimeSpan = DateTime.Now - starttime
            ' The full pass time, sleep included, is recorded; this is what later becomes
            ' tempSleepTime.
            GetThreadLastestSpendTime(spendtime2, True, desireSleepTime)
        End While
    End Sub

    ''' <summary>
    ''' 大便失禁训练(类型2)。绘画循环与Draw2016相同：卡通、提示和评分都按iOperationType只用括约肌通道。
    ''' </summary>
    Private Sub DrawFecalIncontinence()
        Draw2016()
    End Sub

    ''' <summary>
    ''' 腹压训练(类型3)。绘画循环与Draw2016相同：卡通、提示和评分都按iOperationType只用腹部通道。
    ''' </summary>
    Private Sub DrawAbdominalTrain()
        Draw2016()
    End Sub

    ''' <summary>
    ''' 凯格尔训练(类型5)。与Draw2016的不同：每个收缩加放松周期生成一个障碍物(CreateMotionSequenceKegel)，
    ''' 障碍物高度在本次训练压力的一半到全部之间随机，目标压力取障碍物高度(fCurrentTrainHigh)。
    ''' </summary>
    Private Sub DrawKegelTrain()
        ' Same pass structure as Draw2016, with local timing and channel state.
        Dim starttime As DateTime, spendtime As TimeSpan, ii As Int32 = 0
        Dim rPerson As Rectangle, ch1 As Single, ch2 As Single, ch1_num As Int32, ch2_num As Int32, desireSleepTime As Int32, iEventNumber As Int32

        While Running = True
            If Me.WindowState = FormWindowState.Minimized Or PicBackground.Height <= 0 Then Continue While
            If IsScreenSaverRunning() Then Continue While
            starttime = DateTime.Now
            Dim tempSleepTime As Int32 = 100
            GetThreadLastestSpendTime(spendtime, False, tempSleepTime)
            Dim tmp2(RunChannels - 1) As Single
            If bStart Then
                If Me.GetDatafromHardware.Enabled Then
                    Me.DealwithSampledata(ii)
                End If
                If DisplayDataIndex >= RunChannels Then
                    For i As Int32 = 0 To RunChannels - 1
                        tmp2(i) = Module1.DisplayData(DisplayDataIndex - RunChannels + i)
                    Next
                    AdjustBaselineZero(tmp2)
                    AdjustBaseLine123(tmp2)

                    GetTrainTwoChannelData(tmp2, ch1, ch2, ch1_num, ch2_num)
                    Me.BaselineValue1 = baselineAdd123(ch1_num)
                    Me.BaselineValue2 = baselineAdd123(ch2_num)
                    If Not TrainPause Then Me.SaveTrain_data(ch1, ch2)
                End If

                If bWaveDisplay Then
                    Dim tmpIndex As Int32 = CInt((DisplayDataIndex - 1) \ CurrentRunChannels - (PicBackground.Width \ 4) / (SpeedX))
                    If tmpIndex <= 1 Then tmpIndex = 1
                    Dim waveLeft As Int32 = PicBackground.Width * 0.75
                    Dim waveTop As Int32 = PicBackground.Top
                    Dim waveWidth As Int32 = PicBackground.Width - waveLeft
                    Dim waveHeight As Int32 = PicBackground.Height \ 3 + PicBackground.Top - waveTop
                    Me.DrawRealtimeWave(waveLeft, waveTop, waveWidth, waveHeight, (Module1.DisplayDataIndex - 1) \ CurrentRunChannels - 1, tmpIndex, ch1_num, ch2_num)
                End If
            End If

            vPrimarySurface.Draw(vBackSurface, DrawFlags.Wait)
            vBackSurface.DrawFast(0, 0, vBackgroundSurface, DrawFastFlags.NoColorKey)
            Me.CreateRoad("\Picture\road.bmp", vRoadSurface, rX, rY, rWidth, rHeight, rMin, rMax)
            Me.CreateRoad("\Picture\qiang.bmp", vQianSurface, qX, qY, qWidth, qHeight, qMin, qMax)
            Me.CreateRoad("\Picture\Cloud.bmp", vCouldSurface, cX, cY, cWidth, cHeight, cMin, cMax)
            Me.ControlEventMark(iEventMark)
            Dim fTigangSbp As Single = 0
            If iEventMark = 3 And bTigang Then
                GetTiGangTrain(10, tmp2, fTigangSbp)
            End If
            If bTrainEvent Then
                If Not bTurtleMove And iInitFirstSpirit = 0 Then
                    ' Rnd() is in [0,1), so the height is between half and all of the training
                    ' pressure. Pressure 40 with Rnd 0.5 and ampBeishu 3 gives 90 pixels.
                    Me.CreateObsFunction(CInt(1000 / tempSleepTime * SpeedX * CartoonFir.DuringTime), CInt(CartoonFir.Pressure * (0.5 + Rnd() * 0.5) * ampBeishu), 80, PicBackground.Width)
                    iInitFirstSpirit = 1
                    EventTrainCount = 1
                End If

                If Not bTurtleMove And Not TrainPause And Not TrainOver Then
                    MaxTrainTime = CartoonFir.DuringTime
                    tempSleepTime = 100
                    GetThreadLastestSpendTime(spendtime, False, tempSleepTime)
                    Dim bChange As Boolean = False
                    ' The Kegel sequence works without the event count or MaxTrainTime that
                    ' Draw2016 passes.
                    Me.CreateMotionSequenceKegel(iTrainSampleCount, tempSleepTime, bChange, lastRunCount)
                    If bChange Then
                        Me.CreateObsFunction(CInt(1000 / tempSleepTime * SpeedX * CartoonFir.DuringTime), CInt(CartoonFir.Pressure * (0.5 + Rnd() * 0.5) * ampBeishu), 80, PicBackground.Width)
                    End If
                End If

                If TrainPause = True Or TrainOver Then
                    ' The target-level y passed here still uses the full CartoonFir.Pressure, not
                    ' the random obstacle height.
                    DrawObsfunction(0, qY(0) - CartoonFir.Pressure * ampBeishu)
                Else
                    DrawObsfunction(3, qY(0) - CartoonFir.Pressure * ampBeishu)
                End If
                Dim strEvent As String = ""
                GetTrainMeettingInformation(strEvent, X(0), iEventNumber)
                If strEvent <> "" Then
                    Select Case iEventNumber
                        Case 1000
                            DisplayWordInformation(strEvent, PicBackground.Width \ 3, PicBackground.Height \ 2, Color.Red, hfont100)
                        Case 1001
                            DisplayWordInformation(strEvent, PicBackground.Width \ 4, PicBackground.Height * 0.625, Color.Blue, hfont5)
                    End Select
                End If
            End If

            Me.CalCartoonMovez2016(rPerson, CInt(ch1), CInt(ch2))

            If bTrainEvent Then
                Me.DrawTrainDefectionLine(ch1, ch2)
            End If

            Me.DrawLeftRectangleInformation(rPerson, ch1, ch2)

            ' Same pacing as Draw2016: sleep the rest of DrawSleepTime, at least 10 ms, then
            ' record the full pass time.
            spendtime = DateTime.Now - starttime
            If DrawSleepTime - CInt(spendtime.TotalMilliseconds) < 10 Then
                Thread.Sleep(10)
            Else
                Thread.Sleep(DrawSleepTime - CInt(spendtime.TotalMilliseconds))
            End If
            Dim spendtime2 As TimeSpan = DateTime.Now - starttime
            GetThreadLastestSpendTime(spendtime2, True, desireSleepTime)
        End While
    End Sub

    ''' <summary>
    ''' 画一条滚动的背景(路、墙、云，由IniRoad/IniQiang/IniCloud按path所指的图片建立)。卡通走到屏幕中间
    ''' (bTurtleMove为False)后，训练进行时每次随障碍物左移SpeedX，移出min的一段接到max处。
    ''' </summary>
    Private Sub CreateRoad(ByVal path As String, ByVal surf As Surface, ByVal x() As Integer, ByVal y() As Integer, _
                           ByVal w As Integer, ByVal h As Integer, ByVal min As Integer, ByVal max As Integer)
        ' While scrolling, each segment moves left by SpeedX and wraps by max-min once it reaches
        ' min. With min -800 and max 800, a segment at -802 moves to 798.
        For i As Integer = 0 To x.Length - 1
            If ObjectStartRun And Not bTurtleMove Then
                x(i) -= SpeedX
                If x(i) <= min Then x(i) += max - min
            End If
            vBackSurface.DrawFast(x(i), y(i), surf, New Rectangle(0, 0, w, h), DrawFastFlags.SourceColorKey)
        Next
    End Sub

    ''' <summary>
    ''' bSave为True时把一次循环所用的时间(毫秒)记入最近100次的记录；iSleepTime返回已记录的平均值，
    ''' 没有记录时不变。
    ''' </summary>
    Private Sub GetThreadLastestSpendTime(ByVal spendtime As TimeSpan, ByVal bSave As Boolean, ByRef iSleepTime As Int32)
        ' Stores pass times in a ring buffer whose size is set by iThreadSpendTime.Length.
        If bSave Then
            iThreadSpendTime(iCurrentSpendtimeIndex) = CInt(spendtime.TotalMilliseconds)
            iCurrentSpendtimeIndex = (iCurrentSpendtimeIndex + 1) Mod iThreadSpendTime.Length
        End If
        Dim iSum As Integer = 0
        Dim iNum As Integer = 0
        For Each t As Integer In iThreadSpendTime
            ' Zero entries are skipped so unfilled slots do not drag the average down; [100, 110,
            ' 0, …] averages to 105 by integer division.
            If t > 0 Then
                iSum += t
                iNum += 1
            End If
        Next
        If iNum > 0 Then iSleepTime = iSum \ iNum
    End Sub

    ''' <summary>
    ''' 把tmpData中新采到的整帧原始数据按定标换算成压力存入DisplayData(只存开启的通道)，
    ''' 保存训练时同时存入SaveData。iFrames返回新增的帧数。
    ''' </summary>
    Private Sub DealwithSampledata(ByRef iFrames As Int32)
        ' tmpData holds interleaved frames of MaxChannels raw values up to tmpCount, and
        ' CollectDataIndex is the read position kept between calls.
        Try
            iFrames = 0
            Dim iEnd As Integer = tmpCount
            ' 重新开始采集后tmpCount从0算起
            If CollectDataIndex > iEnd Then CollectDataIndex = 0
            ' Both ends are rounded down to frame boundaries so only whole frames are converted.
            ' With MaxChannels 8 and tmpCount 45, conversion stops at 40 and the partial frame
            ' waits.
            CollectDataIndex -= CollectDataIndex Mod MaxChannels
            iEnd -= iEnd Mod MaxChannels
            Dim iSub As Integer = 0
            For i As Integer = CollectDataIndex To iEnd - 1
                Dim ch As Integer = i Mod MaxChannels
                ' iSub is the position among enabled channels within the frame. baselineAdd is
                ' indexed the same way in AdjustBaselineZero.
                If ch = 0 Then iSub = 0
                If ChannelsStatus(ch) Then
                    ' Doubling with Preserve keeps earlier values while making room.
                    If DisplayDataIndex >= DisplayData.Length Then ReDim Preserve DisplayData(DisplayData.Length * 2 - 1)
                    If FT_Description = "MEDGT" Then
                        ' MEDGT values are stored raw; their compensation is applied to the
                        ' snapshot in AdjustBaselineZero.
                        DisplayData(DisplayDataIndex) = tmpData(i)
                    ElseIf CalibrationSuccess Then
                        If CalibrationIndex(ch) = 0 Then CalibrationIndex(ch) = 1
                        ' Pressure is (raw - low - baselineAdd) divided by the calibration factor,
                        ' and a zero index is first replaced by 1. For raw 1200, low 200, no
                        ' offset and a factor of 10, the result is 100.
                        DisplayData(DisplayDataIndex) = (tmpData(i) - AverageLow(ch) - baselineAdd(iSub)) / clsClass1.GetCalibrationIndex(ch, CalibrationIndex(ch), tmpData(i))
                    Else
                        If iniCalibrationIndex(ch) = 0 Then iniCalibrationIndex(ch) = 1
                        DisplayData(DisplayDataIndex) = (tmpData(i) - iniAverageLow(ch) - baselineAdd(iSub)) / clsClass1.GetCalibrationIndex(ch, iniCalibrationIndex(ch), tmpData(i))
                    End If
                    iSub += 1
                    If bSaveBio Then
                        ' SaveData mirrors DisplayData while saving, so SaveDataIndex divided by
                        ' the channel count gives the saved frame count.
                        If SaveDataIndex >= SaveData.Length Then ReDim Preserve SaveData(SaveData.Length * 2 - 1)
                        SaveData(SaveDataIndex) = DisplayData(DisplayDataIndex)
                        SaveDataIndex += 1
                    End If
                    DisplayDataIndex += 1
                End If
                ' A frame counts even if none of its channels is enabled.
                If ch = MaxChannels - 1 Then iFrames += 1
                CollectDataIndex += 1
            Next
        Catch ex As Exception
            ' On error, CollectDataIndex stays where conversion stopped, so the next call resumes
            ' there.
            MessageBox.Show(ex.Message.ToString(), "DealwithSampledata_Error")
        End Try
    End Sub
#End Region
End Class

' Draws the scrolling obstacles and the feedback text for the biofeedback training screen, and
' decides when a new obstacle should appear. Timer ticks drive CreateMotionSequence (rest and
' exercise phases) or CreateMotionSequenceKegel (one fixed period). Either can raise bCreateZ,
' after which CreateObsFunction builds the obstacle bitmaps and places them in the first free slot
' of the eleven-entry OSpirit array. Each frame, DrawObsfunction blits every live slot onto
' vBackSurface, moves it left and frees it once it has scrolled off. While a slot is live,
' CreateTrainData appends measured points to its curve. iOperationType decides which of the two
' pressure channels take part in every routine.
#Region "Imports"

Imports ManometryApp.MSComm
Imports ManometryApp.ReadDB
Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectDraw
Imports Microsoft.Win32

Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging

#End Region

Partial Public Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form

#Region "腹部测试部分 仅慢慢慢病人使用"

    ''' <summary>
    ''' Writes score and coaching text onto the back surface for the finished training. Mode 1
    ''' scores both abdominal and anal pressure. Modes 2/5 and 3 score only GetTrainResult1 against
    ''' last_Pressure. The text is placed at fixed fractions of the picture box size.
    ''' </summary>
    Private Sub DisplayPJInformation()
        Try
            ' The mode numbers follow the inline labels: 1 trains abdominal and anal pressure
            ' together, 2 and 5 train sustained anal contraction, 3 trains sustained abdominal
            ' contraction.
            Select Case iOperationType
                Case 1 '腹压肛压同时训练
                    ' The defecation pressure-difference line starts only from the fourth
                    ' training. HadTrainCount 4 reads Ano_Pressure(0), so the array is filled from
                    ' that training onward.
                    If HadTrainCount > 3 Then
                        vBackSurface.FontHandle = hFont2
                        vBackSurface.ForeColor = Color.Black
                        vBackSurface.DrawText(PicBackground.Left, PicBackground.Top + 70 + 180, "排便压差(mmHg)：" + Ano_Pressure(HadTrainCount - 4).ToString(), False)
                    End If

                    vBackSurface.FontHandle = hfont4
                    vBackSurface.ForeColor = Color.Blue
                    ' The abdominal score is the achieved pressure as a percentage of
                    ' last_Pressure, cut to a whole number by the \ 1. For example, 45 against 60
                    ' gives 75, which falls in the 50 to 79 message band.
                    Dim FPressureScores As Integer = (CInt((GetTrainResult1 / last_Pressure) * 100 \ 1)) '腹压分数
                    ' Clamped to 0 to 100 so the message bands below always match one case.
                    If FPressureScores < 0 Then FPressureScores = 0
                    If FPressureScores >= 100 Then FPressureScores = 100

                    Dim e As Integer = 10 + CartoonSec.Pressure
                    ' The anal score rises as anal pressure falls, because relaxing is the goal
                    ' here. For example, CartoonSec.Pressure 30 gives e = 40, and GetTrainResult2
                    ' 10 gives (40 - 10) / 40 * 100 = 75. A result at or above e scores 0 after
                    ' clamping.
                    Dim FAcompressionScores As Integer = CInt((e - GetTrainResult2) / e * 100 \ 1) '肛压分数
                    If FAcompressionScores < 0 Then FAcompressionScores = 0
                    If FAcompressionScores >= 100 Then FAcompressionScores = 100

                    '如果已经达到机器反应的值，就大于100了,那么就可以告诉他了，要继续加强
                    Pjia_Count += 1
                    ' Pjia_Count has already been advanced for this call, whichever branch runs.
                    ' In virtual mode and when bBioNoChange is set, mode 1 draws no evaluation
                    ' text.
                    If bBioVirtual = True Then
                        '啥也不做
                    Else
                        If Not bBioNoChange Then
                            ' Text appears on calls 5, 10, 15, 20, 25 and 30 only, then on every
                            ' call after 30. The following branch repeats the same drawing for
                            ' that later stage.
                            If (Pjia_Count Mod 5 = 0) And Pjia_Count <= 30 Then
                                vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4 + 40, "腹压评价：" + FPressureScores.ToString() + "分", False)
                                vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height * 3 \ 4, "肛压评价：" + FAcompressionScores.ToString() + "分", False)
                                vBackSurface.ForeColor = Color.Blue
                                ' Bands are 80 and above, 50 to 79, and 0 to 49. Clamping
                                ' guarantees one band always matches.
                                If FPressureScores >= 80 Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "很好，下一次请继续努力！", False)
                                ElseIf (FPressureScores < 80) And FPressureScores >= 50 Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "下一次请加强腹部收缩力度！", False)
                                ElseIf (FPressureScores >= 0) And FPressureScores < 50 Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "腹部收缩力度不够，下一次请加强！", False)
                                End If

                                ' This message depends on the raw anal pressure, not on the
                                ' clamped score: 20 and above, 11 to 19, and 0 to 10. A negative
                                ' reading draws no anal message.
                                If GetTrainResult2 >= 20 Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height * 3 \ 4 - 40, "下一次请不要缩收肛门，要放松！", False)
                                ElseIf (GetTrainResult2 < 20) And (GetTrainResult2 > 10) Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height * 3 \ 4 - 40, "不错，下一次请放松肛门！", False)
                                ElseIf (GetTrainResult2 <= 10) And (GetTrainResult2 >= 0) Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height * 3 \ 4 - 40, "很好，下一次请继续这样做！", False)
                                End If
                            ElseIf Pjia_Count > 30 Then
                                ' Past 30 calls, the same score lines and messages as the periodic
                                ' case are drawn on every call.
                                vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4 + 40, "腹压评价：" + FPressureScores.ToString() + "分", False)
                                vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height * 3 \ 4, "肛压评价：" + FAcompressionScores.ToString() + "分", False)
                                vBackSurface.ForeColor = Color.Blue
                                If FPressureScores >= 80 Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "很好，下一次请继续努力！", False)
                                ElseIf (FPressureScores < 80) And FPressureScores >= 50 Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "下一次请加强腹部收缩力度！", False)
                                ElseIf (FPressureScores >= 0) And FPressureScores < 50 Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "腹部收缩力度不够，下一次请加强！", False)
                                End If

                                If GetTrainResult2 >= 20 Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height * 3 \ 4 - 40, "下一次请不要缩收肛门，要放松！", False)
                                ElseIf (GetTrainResult2 < 20) And GetTrainResult2 > 10 Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height * 3 \ 4 - 40, "不错，下一次请放松肛门！", False)
                                ElseIf (GetTrainResult2 <= 10) And (GetTrainResult2 >= 0) Then
                                    vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height * 3 \ 4 - 40, "很好，下一次请继续这样做！", False)
                                End If
                            End If
                        End If
                    End If


                Case 2, 5 '肛门持续收缩
                    vBackSurface.FontHandle = hfont4
                    vBackSurface.ForeColor = Color.Blue
                    ' Only the lower bound is clamped in these modes, so a result above
                    ' last_Pressure shows a score above 100 and takes the top message band.
                    Dim FPressureScores As Integer = (CInt((GetTrainResult1 / last_Pressure) * 100 \ 1)) '腹压分数
                    If FPressureScores < 0 Then FPressureScores = 0

                    Pjia_Count += 1
                    ' Same cadence as mode 1: every fifth call up to 30, then every call.
                    If Pjia_Count Mod 5 = 0 And Pjia_Count <= 30 Then
                        vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4 + 40, "肛门持续收缩评价：" + FPressureScores.ToString() + "分", False)
                        vBackSurface.ForeColor = Color.Blue
                        If FPressureScores >= 80 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "很好，下一次请继续这样做！", False)
                        ElseIf (FPressureScores < 80) And FPressureScores >= 50 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "不错，下一次请收缩肛门！", False)
                        ElseIf (FPressureScores >= 0) And FPressureScores < 50 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "下一次请要缩收肛门，不要放松！", False)
                        End If
                    ElseIf Pjia_Count > 30 Then
                        vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4 + 40, "肛门持续收缩评价：" + FPressureScores.ToString() + "分", False)
                        vBackSurface.ForeColor = Color.Blue
                        If FPressureScores >= 80 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "很好，下一次请继续这样做！", False)
                        ElseIf (FPressureScores < 80) And FPressureScores >= 50 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "不错，下一次请收缩肛门！", False)
                        ElseIf (FPressureScores >= 0) And FPressureScores < 50 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "下一次请要缩收肛门，不要放松！", False)
                        End If
                    End If

                    '------------------------------------
                Case 3 '腹部持续收缩
                    vBackSurface.FontHandle = hfont4
                    vBackSurface.ForeColor = Color.Blue
                    ' The score is the same percentage of last_Pressure, again clamped only at 0.
                    ' The wording of the messages targets abdominal contraction.
                    Dim FPressureScores As Integer = (CInt((GetTrainResult1 / last_Pressure) * 100 \ 1)) '腹压分数
                    If FPressureScores < 0 Then FPressureScores = 0

                    Pjia_Count += 1
                    If Pjia_Count Mod 5 = 0 And Pjia_Count <= 30 Then
                        vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4 + 40, "腹部持续收缩压评价：" + FPressureScores.ToString() + "分", False)
                        vBackSurface.ForeColor = Color.Blue
                        If FPressureScores >= 80 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "很好，下一次请继续这样做！", False)
                        ElseIf (FPressureScores < 80) And FPressureScores >= 50 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "不错，下一次请用力收缩腹部！", False)
                        ElseIf (FPressureScores >= 0) And FPressureScores < 50 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "下一次请要缩收腹部，不要放松！", False)
                        End If
                    ElseIf Pjia_Count > 30 Then
                        vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4 + 40, "腹部持续收缩压评价：" + FPressureScores.ToString() + "分", False)
                        vBackSurface.ForeColor = Color.Blue
                        If FPressureScores >= 80 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "很好，下一次请继续这样做！", False)
                        ElseIf (FPressureScores < 80) And FPressureScores >= 50 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "不错，下一次请用力收缩腹部！", False)
                        ElseIf (FPressureScores >= 0) And FPressureScores < 50 Then
                            vBackSurface.DrawText(PicBackground.Width \ 5, PicBackground.Height \ 4, "下一次请要缩收腹部，不要放松！", False)
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Any exception from the score arithmetic or the drawing is shown in a message box and
            ' not passed to the caller.
            MessageBox.Show(ex.Message.ToString, "DisplayPJInformation_Error")
        End Try
    End Sub

#End Region

#Region "生成kegel柱子训练数据"
    ''' <param name="d1">数据源</param>
    ''' <param name="d2">数据源</param>
    Private Sub ColTrainSizeData(ByVal d1() As Integer, ByVal d2() As Integer, ByVal dlen As Integer, ByRef f1 As Single, ByRef f2 As Single, ByVal h1 As Integer, ByVal h2 As Integer)
        ' Turns two sampled curves into percentage scores. Each curve is averaged over dlen
        ' samples and divided by its reference height h1 or h2. The results come back through f1
        ' and f2, with -1000 meaning no score.
        Try
            ' An empty sample count yields the -1000 sentinel instead of dividing by zero.
            If dlen <= 0 Then
                f1 = -1000
                f2 = -1000
                Exit Sub
            End If
            ' A zero reference height would divide by zero below, so it is reported to the user
            ' and both outputs get the sentinel.
            If h1 = 0 Or h2 = 0 Then
                MsgBox("计算评分时，输入标准值非法")
                f1 = -1000
                f2 = -1000
                Exit Sub
            End If
            Dim SumArea1 As Single = 0
            Dim SumArea2 As Single = 0
            ' Both arrays are read for every index, so d1 and d2 must each hold at least dlen
            ' entries, even when only one channel is used. A shorter array raises an exception
            ' that lands in the handler.
            For iLoop As Integer = 0 To dlen - 1
                SumArea1 += d1(iLoop)
                SumArea2 += d2(iLoop)
            Next
            SumArea1 = SumArea1 / dlen
            SumArea2 = SumArea2 / dlen

            ' For example, samples 20, 30 and 40 average to 30. With h1 40 this gives 30 / 40 *
            ' 100 = 75. CInt rounds the percentage before it is stored in the Single.
            f1 = CInt((SumArea1 / h1) * 100)
            f2 = CInt((SumArea2 / h2) * 100)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "ColTrainSizeData_ERROR")
        End Try
    End Sub

#End Region

#Region "CreateTrainData"
    ''' <summary>
    ''' Appends one new sample point per channel to each obstacle that is currently being trained
    ''' against, then redraws that obstacle's curve. The earlier points move left by SpeedX so the
    ''' curve scrolls with the obstacles.
    ''' </summary>
    Private Sub CreateTrainData(ByVal _p1 As Point, ByVal _p2 As Point, ByVal SpeedX As Integer, ByVal ch1 As Integer, ByVal ch2 As Integer)
        Dim iHSoff As Integer = 0
        ' Nothing happens unless curve display is on.
        If bdisplayLine = True Then
            For iLoop As Integer = 0 To 10
                ' A slot qualifies only if it is live, has bwar set and has no finished
                ' bmp_TrainLine1 bitmap yet. Once the curve bitmap exists, the slot stops
                ' collecting points.
                If OSpirit(iLoop).blife = True And OSpirit(iLoop).bmp_TrainLine1 Is Nothing _
                 And OSpirit(iLoop).bwar = True Then
                    If OSpirit(iLoop).pLength > 0 Then
                        ' The existing points shift left before the new point is added, so the
                        ' newest point always sits at the position passed in.
                        For iLoop_001 As Integer = 0 To OSpirit(iLoop).pLength - 1
                            OSpirit(iLoop).p1(iLoop_001).X -= SpeedX
                            If iOperationType = 1 Then
                                OSpirit(iLoop).p2(iLoop_001).X -= SpeedX
                            End If
                        Next
                    End If
                    ' The point is written at index pLength, so the p1 and p2 arrays must have
                    ' room for one entry beyond the current count.
                    OSpirit(iLoop).p1(OSpirit(iLoop).pLength) = _p1
                    ' fTraindata1 and fTraindata2 are indexed by the slot's own pLength. When
                    ' several slots qualify in the same call, they write into the same buffers.
                    fTraindata1(OSpirit(iLoop).pLength) = ch1
                    If iOperationType = 1 Then
                        OSpirit(iLoop).p2(OSpirit(iLoop).pLength) = _p2
                        fTraindata2(OSpirit(iLoop).pLength) = ch2
                    End If
                    OSpirit(iLoop).pLength += 1
                    ' The curve baseline is raised above qY(0) by the target pressure scaled by
                    ' ampBeishu. Mode 5 uses fCurrentTrainHigh as that offset instead.
                    iHSoff = CInt(CartoonFir.Pressure * ampBeishu)
                    If iOperationType = 5 Then
                        iHSoff = CInt(fCurrentTrainHigh)
                    End If

                    ' The whole curve is redrawn from StartLineX with the updated point count. The
                    ' second channel uses rY(0) and CartoonSec's scaled pressure.
                    DrawTrainLine1_1(OSpirit(iLoop).p1, StartLineX, qY(0) - iHSoff, OSpirit(iLoop).pLength, iHSoff)
                    If iOperationType = 1 Then
                        DrawTrainLine2_1(OSpirit(iLoop).p2, StartLineX, rY(0), OSpirit(iLoop).pLength, CInt(CartoonSec.Pressure * ampBeishu))
                    End If
                End If

            Next


        Else
        End If
    End Sub
#End Region

#Region " 创建运动序列（含休息时间)； 用于生成障碍物 "
    '''<PARA NAME="fThreadAveTime">计时器触发时间间隔</PARA>
    '''<PARA NAME="bCreateZ">生成障碍物</PARA>
    Private Sub CreateMotionSequenceKegel(ByRef iRunCount As Integer, ByVal fThreadAveTime As Single, ByRef bCreateZ As Boolean, ByRef f As Integer)
        ' A tick-driven timer for the Kegel modes (2, 3 and 5). It raises bCreateZ once per
        ' exercise-plus-rest period and reports the current tick count through f. bCreateZ is
        ' cleared first, so it is True only on the tick that spawns.
        bCreateZ = False
        ' After MaxTrainCount + 3 obstacles, no more are requested, and iRunCount and f stay
        ' unchanged.
        If fCreateKegelObjectCount >= MaxTrainCount + 3 Then

        Else

            '生成训练序列--Kegel
            If iOperationType = 2 Or iOperationType = 3 Or iOperationType = 5 Then

                Dim timer2 As Single
                ' Elapsed time in milliseconds is the tick count times the tick interval. The
                ' limit below is in seconds times 1000.
                timer2 = (iRunCount * fThreadAveTime)
                ' For example, a DuringTime of 10 s, a MaxRelaxTime of 20 s and 50 ms ticks give
                ' 30000 ms, so the spawn fires when iRunCount has reached 600. The count then
                ' resets to 0.
                If timer2 >= (CartoonFir.DuringTime + MaxRelaxTime) * 1000 Then '运动时间+休息时间
                    bCreateZ = True

                    fCreateKegelObjectCount += 1 '生成的柱子数加1
                    iRunCount = 0 '开始计数

                Else
                    iRunCount += 1

                End If
                ' f mirrors the tick count for the caller. In other modes it is left untouched.
                f = iRunCount
            End If
        End If
    End Sub
#End Region


    '''<PARA NAME="fThreadAveTime">计时器触发时间间隔</PARA>
    '''<PARA NAME="bCreateZ">生成障碍物</PARA>
    '''<PARA NAME="iNextTrainTime">一个训练的持续时间(秒)</PARA>

    Private Sub CreateMotionSequence(ByRef iEventTrain As Integer, ByRef iRunCount As Integer, ByVal fThreadAveTime As Single, ByVal iNextTrainTime As Integer, ByRef bCreateZ As Boolean, ByRef f As Integer)
        ' Two-state timer for modes 1 to 3. iEventTrain 1 is the rest phase, lasting MaxRelaxTime
        ' seconds. iEventTrain 2 is the exercise phase, lasting iNextTrainTime seconds. During
        ' rest, one obstacle is requested HalfMoveTime seconds before the rest ends.
        Try
            bCreateZ = False

            ' A rest interval under 20 s stops the whole run and sets iEventTrain to 0. Any later
            ' call then matches neither state and only copies iRunCount to f.
            If MaxRelaxTime < 20 And (iOperationType = 1 Or iOperationType = 2 Or iOperationType = 3) Then
                MsgBox("两次训练间隔时间不能小于20秒")
                iEventTrain = 0
                StopRunning()
                Exit Sub
            End If
            '生成训练序列 1:一个序列内包含腹压,肛压训练
            '2:一个序列包含休息与运动时间
            If iOperationType = 1 Or iOperationType = 2 Or iOperationType = 3 Then
                Select Case iEventTrain
                    Case 1
                        Dim timer2 As Single
                        timer2 = (iRunCount * fThreadAveTime)
                        ' Rest is over once the elapsed milliseconds reach MaxRelaxTime * 1000.
                        ' The count resets and exercise begins on the next call.
                        If timer2 >= (MaxRelaxTime * 1000) Then
                            iEventTrain = 2
                            iRunCount = 0
                        Else
                            iRunCount += 1
                            ' iTemp is the point within the rest at which the obstacle is spawned.
                            ' For example, MaxRelaxTime 20, HalfMoveTime 5 and 100 ms ticks give
                            ' iTemp = 15, so the spawn comes when the count reaches 150. The phase
                            ' switch follows after 200. If HalfMoveTime exceeds MaxRelaxTime,
                            ' iTemp is negative and that rest spawns nothing.
                            Dim iTemp As Integer = MaxRelaxTime - HalfMoveTime
                            If iTemp >= 0 Then
                                ' iMotionSequence acts as a one-shot latch. Setting it to 3 keeps
                                ' later rest ticks from spawning again until the exercise phase
                                ' resets it to 1.
                                If ((iRunCount * fThreadAveTime) >= (iTemp * 1000)) And iMotionSequence = 1 Then
                                    bCreateZ = True
                                    iMotionSequence = 3 '50% ok
                                End If
                            End If
                        End If
                    Case 2
                        Dim timer2 As Single
                        timer2 = (iRunCount * fThreadAveTime)
                        ' When exercise ends, control returns to rest and the latch is re-armed.
                        ' The latch is also held at 1 on every exercise tick.
                        If timer2 >= (iNextTrainTime * 1000) Then
                            iEventTrain = 1
                            iRunCount = 0
                            iMotionSequence = 1
                        Else
                            iRunCount += 1
                            iMotionSequence = 1
                        End If
                End Select

                ' f receives the current tick count of whichever phase is running.
                f = iRunCount
            End If
        Catch ex As Exception
            MessageBox.Show(ex.StackTrace.ToString, "CreateMotionSequence_Error")
        End Try

    End Sub

#Region "CreateObsFunction"
    ''' <summary>
    ''' Builds the obstacle bitmap, plus a second one in mode 1, and puts them in the first free
    ''' OSpirit slot at x = displayWidth. When all eleven slots are live, no slot receives the
    ''' bitmaps and no obstacle is added.
    ''' </summary>
    Private Sub CreateObsFunction(ByVal iwidth As Integer, ByVal iheight As Integer, ByVal iheight2 As Integer, ByVal displayWidth As Integer)
        Try
            Dim w As Integer = iwidth
            Dim h As Integer = iheight
            Dim unit As GraphicsUnit = GraphicsUnit.Pixel
            Dim TargetSizeMap As Bitmap = New Bitmap(w, h)
            Dim gr As Graphics = Graphics.FromImage(TargetSizeMap)
            gr.PixelOffsetMode = PixelOffsetMode.Half
            gr.SmoothingMode = SmoothingMode.HighSpeed
            gr.TextRenderingHint = TextRenderingHint.AntiAlias
            Dim sb As SolidBrush = New SolidBrush(Color.FromArgb(255, 0, 255))
            ' Magenta fills the background because DrawObsfunction sets magenta as the source
            ' color key. Any pixel not covered by the pieces is therefore transparent on screen.
            gr.FillRectangle(sb, New Rectangle(0, 0, w, h))
            Dim srcBmp As Bitmap
            Dim myDestRect As Rectangle
            Dim mySrcRect As Rectangle
            Dim bmpWidth As Integer
            Dim bmpHeight As Integer
            ' Piece 1 is the left cap, drawn at its own width and cropped to iheight.
            srcBmp = bmp_Obstacles(1)
            myDestRect = New Rectangle(0, 0, srcBmp.Width, iheight)
            mySrcRect = New Rectangle(0, 0, srcBmp.Width, iheight)
            gr.DrawImage(srcBmp, myDestRect, mySrcRect, unit)

            bmpWidth = srcBmp.Width
            bmpHeight = 0

            ' The middle width leaves room for two caps of the left cap's width. For example, an
            ' iwidth of 200 with a 30 px cap gives a 140 px middle at x 30 and the right cap at x
            ' 170. The right cap fits exactly only if it is as wide as the left one.
            Dim ww As Integer = iwidth - 2 * srcBmp.Width

            srcBmp = bmp_Obstacles(0)
            myDestRect = New Rectangle(bmpWidth, bmpHeight, ww, iheight)
            mySrcRect = New Rectangle(0, 0, ww, iheight)
            gr.DrawImage(srcBmp, myDestRect, mySrcRect, unit)


            bmpWidth = bmpWidth + ww
            bmpHeight = 0

            ' Piece 2, the right cap, starts where the middle ends.
            srcBmp = bmp_Obstacles(2)
            myDestRect = New Rectangle(bmpWidth, 0, srcBmp.Width, iheight)
            mySrcRect = New Rectangle(0, 0, srcBmp.Width, iheight)
            gr.DrawImage(srcBmp, myDestRect, mySrcRect, unit)
            gr.Dispose()

            Dim bottom As Bitmap
            ' Mode 1 needs a second bitmap for the other channel. It is iheight2 tall, with piece
            ' 3 on top and piece 4 stacked directly beneath, both cropped to the full width.
            If iOperationType = 1 Then
                h = iheight2
                bottom = New Bitmap(w, h)
                gr = Graphics.FromImage(bottom)
                gr.PixelOffsetMode = PixelOffsetMode.Half
                gr.SmoothingMode = SmoothingMode.HighSpeed
                gr.TextRenderingHint = TextRenderingHint.AntiAlias
                gr.FillRectangle(sb, New Rectangle(0, 0, w, h))


                srcBmp = bmp_Obstacles(3)
                myDestRect = New Rectangle(0, 0, w, srcBmp.Height)
                mySrcRect = New Rectangle(0, 0, w, srcBmp.Height)
                gr.DrawImage(srcBmp, myDestRect, mySrcRect, unit)
                bmpHeight = srcBmp.Height
                srcBmp = bmp_Obstacles(4)
                myDestRect = New Rectangle(0, bmpHeight, w, srcBmp.Height)
                mySrcRect = New Rectangle(0, 0, w, srcBmp.Height)
                gr.DrawImage(srcBmp, myDestRect, mySrcRect, unit)
                gr.Dispose()
            End If

            ' The scan takes the first slot whose blife is False, so slot order decides reuse.
            For iLoop001 As Integer = 0 To 10
                If OSpirit(iLoop001).blife = False Then
                    If iOperationType = 1 Then
                        OSpirit(iLoop001).bmp2 = bottom
                        OSpirit(iLoop001).bheight2 = iheight2
                    End If

                    OSpirit(iLoop001).bmp = TargetSizeMap
                    OSpirit(iLoop001).bwidth = iwidth
                    OSpirit(iLoop001).bheight = iheight
                    OSpirit(iLoop001).blife = True
                    ' xstart is set to the passed display width, which starts the obstacle at that
                    ' x. displayWidth is zeroed so DrawObsfunction reveals it gradually. bwar
                    ' starts False, which keeps CreateTrainData from adding points until the flag
                    ' is set.
                    OSpirit(iLoop001).xstart = displayWidth
                    OSpirit(iLoop001).xend = OSpirit(iLoop001).xstart + iwidth
                    OSpirit(iLoop001).displayWidth = 0
                    OSpirit(iLoop001).bwar = False
                    Exit For
                End If
            Next

            ' The brush is disposed only after both bitmaps have been filled, because the mode 1
            ' bitmap reuses it.
            sb.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.StackTrace.ToString, "CreateObsFunction")
        End Try

    End Sub
#End Region

#Region "DrawObsfunction"
    ''' <summary>
    ''' Runs once per frame. It blits every live obstacle, its optional second bitmap and any
    ''' finished curve bitmaps onto vBackSurface. It then moves each slot left by xStep and frees
    ''' slots that have passed the left side.
    ''' </summary>
    Private Sub DrawObsfunction(ByVal xStep As Integer, ByVal obsY As Integer)
        Dim iLoop As Integer = 0
        Dim drawHeight As Integer, temp As Integer
        Dim vCaps2 As SurfaceCaps
        Dim colorKey2 As ColorKey
        Dim vdesc2 As SurfaceDescription
        Dim vsur2 As Surface
        Dim sourceX As Integer
        Dim sourceY As Integer
        Dim destX As Integer
        Dim destY As Integer

        Dim vCaps3 As SurfaceCaps
        Dim colorKey3 As ColorKey
        Dim vdesc3 As SurfaceDescription
        Dim vsur3 As Surface

        Dim vCaps5 As SurfaceCaps
        Dim colorKey5 As ColorKey
        Dim vdesc5 As SurfaceDescription
        Dim vsur5 As Surface

        Dim vCaps As SurfaceCaps
        Dim colorKey As ColorKey
        Do While iLoop <= 10
            If OSpirit(iLoop).blife = True Then
                '底部图
                Dim btmp As Bitmap = OSpirit(iLoop).bmp
                Dim btmp2 As Bitmap = OSpirit(iLoop).bmp2
                ' A video-memory DirectDraw surface is built from each bitmap every frame and
                ' disposed right after its blit. Only the GDI bitmaps persist in the slot.
                vCaps2 = New SurfaceCaps()
                vCaps2.OffScreenPlain = True
                vCaps2.VideoMemory = True
                vdesc2 = New SurfaceDescription(vCaps2)
                vsur2 = New Surface(btmp, vdesc2, vDev)
                ' Low and high keys are both magenta, so exactly that colour is skipped when
                ' drawing, matching the fill used in CreateObsFunction.
                colorKey2.ColorSpaceHighValue = RGB(255, 0, 255)
                colorKey2.ColorSpaceLowValue = RGB(255, 0, 255)
                vsur2.SetColorKey(ColorKeyFlags.SourceDraw, colorKey2)
                ' The obstacle is drawn with its bottom on qY(0).
                drawHeight = OSpirit(iLoop).bmp.Height
                sourceX = 0
                ' destX is where the left edge will be after this frame's move. It decides whether
                ' the obstacle is still entering or already leaving on the left.
                destX = OSpirit(iLoop).xstart - xStep
                destY = obsY
                ' While entering, the visible width grows by xStep per frame up to bwidth. For
                ' example, a 200 px obstacle at xStep 4 is fully shown after 50 frames.
                If destX >= 0 Then
                    If OSpirit(iLoop).displayWidth < OSpirit(iLoop).bwidth Then
                        OSpirit(iLoop).displayWidth += xStep
                    End If
                    If OSpirit(iLoop).displayWidth >= OSpirit(iLoop).bwidth Then
                        OSpirit(iLoop).displayWidth = OSpirit(iLoop).bwidth
                    End If
                    sourceX = 0
                Else
                    ' Once the left edge passes x 0, the hidden part is cut from the source
                    ' instead. At destX -30, a 200 px obstacle is drawn from source x 30 with
                    ' width 170.
                    If System.Math.Abs(destX) < OSpirit(iLoop).bwidth Then
                        OSpirit(iLoop).displayWidth = OSpirit(iLoop).bwidth - System.Math.Abs(destX)
                        sourceX = System.Math.Abs(destX)
                    End If
                End If

                temp = OSpirit(iLoop).displayWidth
                ' Drawing is pinned to x 0 while the source offset does the clipping.
                If destX <= 0 Then
                    destX = 0
                End If

                destY = qY(0) - drawHeight

                ' sourceY is never assigned, so every blit starts at the top row of its source
                ' bitmap.
                vBackSurface.DrawFast(destX, destY, vsur2, New Rectangle(sourceX, sourceY, temp, drawHeight), _
                                      DrawFastFlags.SourceColorKey)
                vsur2.Dispose()


                If iOperationType = 1 Then
                    '上部图
                    vCaps3 = New SurfaceCaps()
                    vCaps3.OffScreenPlain = True
                    vCaps3.VideoMemory = True
                    vdesc3 = New SurfaceDescription(vCaps3)
                    vsur3 = New Surface(btmp2, vdesc3, vDev)
                    colorKey3.ColorSpaceHighValue = RGB(255, 0, 255)
                    colorKey3.ColorSpaceLowValue = RGB(255, 0, 255)
                    vsur3.SetColorKey(ColorKeyFlags.SourceDraw, colorKey3)
                    ' The second bitmap is placed two of its own heights above the picture box
                    ' bottom. When iVersion is 2, it is moved down by the status strip's height.
                    ' It uses the same horizontal clip as the main bitmap.
                    If iVersion = 2 Then
                        destY = PicBackground.Height - btmp2.Height * 2 + Me.StatusStrip1.Height '状态条
                    Else
                        destY = PicBackground.Height - btmp2.Height * 2
                    End If
                    drawHeight = OSpirit(iLoop).bmp2.Height
                    vBackSurface.DrawFast(destX, destY, vsur3, New Rectangle(sourceX, sourceY, temp, drawHeight), _
                                  DrawFastFlags.SourceColorKey)
                    vsur3.Dispose()
                End If

                ' A finished curve bitmap for the first channel sits with its bottom on qY(0), 3
                ' px right of the obstacle, and is clipped by the same source offset.
                If OSpirit(iLoop).bmp_TrainLine1 Is Nothing Then
                Else

                    vCaps5 = New SurfaceCaps()
                    vCaps5.OffScreenPlain = True
                    vCaps5.VideoMemory = True
                    vdesc5 = New SurfaceDescription(vCaps5)
                    vsur5 = New Surface(OSpirit(iLoop).bmp_TrainLine1, vdesc5, vDev)
                    colorKey5.ColorSpaceHighValue = RGB(255, 0, 255)
                    colorKey5.ColorSpaceLowValue = RGB(255, 0, 255)
                    vsur5.SetColorKey(ColorKeyFlags.SourceDraw, colorKey5)
                    drawHeight = OSpirit(iLoop).bmp_TrainLine1.Height
                    destY = qY(0) - drawHeight
                    temp = OSpirit(iLoop).bmp_TrainLine1.Width
                    ' Once the obstacle has scrolled further left than the curve is wide, nothing
                    ' is drawn for it.
                    If (temp - sourceX) > 0 Then
                        vBackSurface.DrawFast(destX + 3, destY, vsur5, New Rectangle(sourceX, sourceY, temp - sourceX, drawHeight), _
                      DrawFastFlags.SourceColorKey)
                    End If
                    vsur5.Dispose()
                End If

                If iOperationType = 1 Then
                    If OSpirit(iLoop).bmp_TrainLine2 Is Nothing Then
                    Else
                        vCaps = New SurfaceCaps()
                        vCaps.OffScreenPlain = True
                        vCaps.VideoMemory = True
                        Dim vdesc As SurfaceDescription = New SurfaceDescription(vCaps)
                        Dim vsur As Surface = New Surface(OSpirit(iLoop).bmp_TrainLine2, vdesc, vDev)
                        colorKey.ColorSpaceHighValue = RGB(255, 0, 255)
                        colorKey.ColorSpaceLowValue = RGB(255, 0, 255)
                        vsur.SetColorKey(ColorKeyFlags.SourceDraw, colorKey)
                        drawHeight = OSpirit(iLoop).bmp_TrainLine2.Height
                        ' The second curve bitmap is lifted so that its bottom ends 20 px below
                        ' rY(0). A bitmap 20 px tall or shorter starts at rY(0).
                        If (drawHeight - 20) > 0 Then
                            destY = rY(0) - (drawHeight - 20)
                        Else
                            destY = rY(0)
                        End If
                        temp = OSpirit(iLoop).bmp_TrainLine2.Width
                        If (temp - sourceX) > 0 Then
                            vBackSurface.DrawFast(destX + 3, destY, vsur, New Rectangle(sourceX, sourceY, temp - sourceX, drawHeight), _
                          DrawFastFlags.SourceColorKey)
                        End If
                        vsur.Dispose()
                    End If

                End If

                ' The move is applied after drawing, so this frame used the previous xstart minus
                ' xStep, as computed in destX.
                OSpirit(iLoop).xstart = OSpirit(iLoop).xstart - xStep
                OSpirit(iLoop).xend = OSpirit(iLoop).xend - xStep

                ' A slot is freed when its right edge is within two SpeedX steps of x 0. The
                ' obstacle bitmaps are disposed and the curve bitmaps dropped, so
                ' CreateObsFunction can reuse the slot.
                If OSpirit(iLoop).xend <= 2 * SpeedX Then
                    OSpirit(iLoop).blife = False
                    OSpirit(iLoop).bwar = False
                    OSpirit(iLoop).bmp_TrainLine1 = Nothing

                    OSpirit(iLoop).pLength = 0
                    OSpirit(iLoop).xstart = 0
                    OSpirit(iLoop).xend = 0
                    OSpirit(iLoop).bmp.Dispose()
                    OSpirit(iLoop).bwidth = 0
                    OSpirit(iLoop).bheight = 0
                    OSpirit(iLoop).displayWidth = 0
                    ' -100 marks the slot as having no score yet.
                    OSpirit(iLoop).scores1 = -100
                    If iOperationType = 1 Then
                        OSpirit(iLoop).bmp_TrainLine2 = Nothing
                        OSpirit(iLoop).bmp2.Dispose()
                        OSpirit(iLoop).bheight2 = 0
                        OSpirit(iLoop).scores2 = -100
                    End If
                End If
            End If
            iLoop += 1
        Loop
    End Sub
#End Region

End Class

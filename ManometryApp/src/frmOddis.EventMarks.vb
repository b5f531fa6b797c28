' Runs the calibration countdown, records event markers from the toolbar buttons, and draws the
' pressure wave display. Each marker handler first requires a catheter length. It then writes a
' numeric code at the current frame of DefaultEventArray, and also of eventArray while saving and
' not paused; a frame is a sample index divided by the channel count. RightPicDraw paints the
' right-hand scale, channel tabs and time grid, and fills BaseChannelsValue with each channel's
' baseline. WaveDrawPic redraws the off-screen bitmap and copies it to picDisplayWave, while the
' Paint handler draws dashed channel separators. Calibration is a two-stage sequence held in
' iCalibrationPoint (0 for the low position, 50 for the high one) and driven by Timer1.
Imports System.Data.OleDb
Imports ManometryApp.PatientInfo

Partial Public Class frmOddis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 校准倒计时（5秒）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Convert.ToInt64 rounds rather than truncates, and longTime is added as an offset. With
        ' longTime 0 and 4.6 s elapsed, ss is 5 and n is 0, so a stage ends once more than 4.5 s
        ' have passed.
        If bCalibrationStarted = True Then
            Dim tspt As TimeSpan = System.DateTime.Now - reTime
            Dim ss As Long = Convert.ToInt64(tspt.TotalSeconds)
            ss = longTime + ss
            Dim n As Integer = 5 - CInt(ss)
            Jiaoyan_str = n.ToString + "秒"
            If n <= 0 Then
                ' The timer and bCalibration are stopped before any message box opens, so no
                ' further ticks run while a modal box is waiting.
                Timer1.Enabled = False
                bCalibration = False

                Select Case iCalibrationPoint
                    Case 0
                        ' LowerLocationStop is given the samples collected during the countdown,
                        ' and its text is shown. OK restarts the 5-second countdown from now with
                        ' a reset buffer, and the stage moves to 50 whatever the answer.
                        Dim result As DialogResult = MessageBox.Show(clsclsCalibration.LowerLocationStop(tmpCalibrationArray), _
                                                                    "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        If result = DialogResult.OK Then
                            Timer1.Enabled = True
                            bCalibration = True
                            reTime = System.DateTime.Now
                            tmpCalibrationIndex = 0
                            ' ReDim without Preserve discards the collected samples and leaves one
                            ' slot at index 0.
                            ReDim tmpCalibrationArray(tmpCalibrationIndex)
                        End If
                        iCalibrationPoint = 50
                    Case 50
                        MessageBox.Show(clsclsCalibration.HeightLocationStop(tmpCalibrationArray), _
                                        "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ' CalibrationSuccess is read after HeightLocationStop returns. On failure,
                        ' OK restarts the whole calibration from the low position. Cancel leaves
                        ' the timer stopped and the stage at 50.
                        If Not CalibrationSuccess Then
                            Dim result As DialogResult = MessageBox.Show("校准失败， 请重新校准！", _
                                        "Information", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                            If result = DialogResult.OK Then
                                MessageBox.Show("请把导管放在低位并保持5秒钟。", _
                                        "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                Timer1.Enabled = True
                                bCalibration = True
                                reTime = System.DateTime.Now
                                tmpCalibrationIndex = 0
                                ReDim tmpCalibrationArray(tmpCalibrationIndex)
                                iCalibrationPoint = 0
                            End If
                        Else
                            ' On success, calibration stays off and the timer stays stopped.
                            bCalibration = False
                        End If
                End Select
            End If
        End If
    End Sub

#Region "事件标注"
    Private Sub tspWSwallow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspWSwallow.Click
        ChangeCurrentStatues()
        btnWetSwallow()
    End Sub

    ''' <summary>
    ''' 湿吞
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnWetSwallow()
        ' While the catheter length is 0, no marker is recorded on this click. The user enters the
        ' length in a modal dialog and must click again.
        If catheterLength = 0.0F Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else

            WetSwallow()
            tsp_Cancel.Enabled = True
        End If
    End Sub

    Private Sub WetSwallow()
        Try
            ' The saved stream and the display stream use separate indices. eventArray is written
            ' only while recording and not paused, at the frame of SaveDataIndex.
            ' DefaultEventArray is written at the frame of DisplayDataIndex whenever no exception
            ' has been raised before that line. Code 201 marks a wet swallow; the other handlers
            ' use 202, 203 and 206.
            If dataSaving = True Then
                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 201
                End If
            End If

            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 201
            ' WSwallow stores the running wet-swallow number at the marked frame, so the first
            ' marker holds 1 and the second holds 2.
            WSCount += 1
            WSwallow(Default_Index) = WSCount

            ' timeWS marks a window of savingRate * Event_spantime frames: 1 at the start, 2
            ' inside and 3 at the last frame. With savingRate 10 and Event_spantime 2, frame D
            ' gets 1, D+1 to D+18 get 2 and D+19 gets 3. A window past the array end throws into
            ' the Catch below, after the earlier writes have already been made.
            timeWS(Default_Index) = 1 'wswallow

            For j As Integer = Default_Index + 1 To (Default_Index + savingRate * Event_spantime - 2)
                timeWS(j) = 2
            Next
            timeWS(Default_Index + savingRate * Event_spantime - 1) = 3
        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspWSwallow_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspDSwallow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDSwallow.Click
        ChangeCurrentStatues()
        btnDrySwallow()
    End Sub

    ''' <summary>
    ''' 干吞
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnDrySwallow()
        If catheterLength = 0.0F Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else

            DrySwallow()
            tsp_Cancel.Enabled = True
        End If
    End Sub

    Private Sub DrySwallow()
        Try
            If dataSaving = True Then

                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 202
                End If

            End If

            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 202
            ' Dry swallows are counted like wet ones but get no timeWS window.
            DSCount += 1
            DSwallow(Default_Index) = DSCount
        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspDSwallow_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspSolidFood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSolidFood.Click
        ChangeCurrentStatues()

        If catheterLength = 0.0F Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            SolidFood()
            tsp_Cancel.Enabled = True
        End If
    End Sub

    Private Sub SolidFood()
        Try

            If dataSaving = True Then

                If bPause = False Then
                    ' \ truncates, so 1605 \ 8 marks frame 200, as the swallow handlers do.
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 203
                End If

            End If

            ' Solid food gets only code 203, with no counter or window.
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 203

        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspSolidFood_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tspDeepBreath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDeepBreath.Click

        ChangeCurrentStatues()

        If catheterLength = 0.0F Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            DeepBreath()
            tsp_Cancel.Enabled = True
        End If
    End Sub

    Private Sub DeepBreath()
        Try

            If dataSaving = True Then

                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 206
                End If

            End If

            ' Deep breath uses code 206, with no counter or window.
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 206

        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspSolidFood_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspCustomeInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspCustomeInput.Click
        ChangeCurrentStatues()
        CustomInput()
    End Sub

    Private Sub CustomInput()
        If catheterLength = 0.0F Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else

            ' strCustomerInfo is read after the modal dialog closes, and nothing is recorded
            ' unless it is non-empty.
            instfrmCustomerInformation = New frmCustomerInformation
            instfrmCustomerInformation.ShowDialog()

            Try
                If strCustomerInfo <> "" Then
                    If dataSaving = True Then
                        If Not bPause Then
                            ' A custom note gets code 250 plus its index, and its text is stored
                            ' at that index, so code 250+k refers to strArray(k). The two streams
                            ' count separately because the saved stream skips notes made while
                            ' paused or not recording. A note made while paused advances only
                            ' iCustomerIconNumDefault, so the same text can carry different codes
                            ' in the two streams.
                            eventArray(SaveDataIndex \ CurrentRunChannels) = iCustomerIconNum + 250
                            strArray(iCustomerIconNum) = strCustomerInfo
                            iCustomerIconNum += 1
                        End If
                    End If
                    DefaultEventArray(DisplayDataIndex \ CurrentRunChannels) = iCustomerIconNumDefault + 250
                    strArrayDefaultSaving(iCustomerIconNumDefault) = strCustomerInfo
                    iCustomerIconNumDefault += 1
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "CustomInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
#End Region

#Region "右分页工具"

    ''' <summary>
    ''' Draws into the Graphics passed in and keeps it in gRight. Channel bands share the box height
    ''' minus juliHeight8 equally: with a 600-pixel box, juliHeight8 of 40 and 8 channels, each band
    ''' is 70 pixels. A RunChannels of 0 makes the division throw, and the Catch reports it.
    ''' </summary>
    Private Sub RightPicDraw(ByVal gr As Graphics)
        Try
            gRight = gr
            Dim juliRightWidth As Integer = picDisplayWave.Width
            Dim juliHeight As Integer = picDisplayWave.Height - juliHeight8
            Dim juliChannel As Integer = juliHeight \ RunChannels       '液道间隔高度

            Dim i As Integer
            Dim j As Integer
            Dim halfFontY As Integer
            Dim gridStep As Integer
            Dim arrowY As Integer
            Dim arrowX As Integer

            Dim x2 As Integer
            Dim x1 As Integer
            Dim x0 As Integer

            ' Long ticks start at Width-60 and short ticks at Width-55. Both end on the axis at
            ' Width-50, drawn after the loop, and labels sit at Width-80.
            x2 = picDisplayWave.Width - 80 + 25
            x1 = picDisplayWave.Width - 80 + 30
            x0 = picDisplayWave.Width - 80 + 20
            For i = 0 To RunChannels - 1
                For j = 0 To 4   '刻度个数 
                    ' Tick j sits j quarters up from the band's bottom edge, so j 0 is the bottom
                    ' and j 4 the top. Only j 0 to 3 get labels, showing (j * ValueY) \ 4; a
                    ' ValueY of 200 gives 0, 50, 100, 150.
                    If j = 1 Or j = 2 Then '刻度长度
                        gRight.DrawLine(pen2, x2, (i + 1) * juliChannel - ((juliChannel * j) \ 4), x1, (i + 1) * juliChannel - ((juliChannel * j) \ 4))
                    Else
                        gRight.DrawLine(pen2, x0, (i + 1) * juliChannel - ((juliChannel * j) \ 4), x1, (i + 1) * juliChannel - ((juliChannel * j) \ 4))
                    End If
                    If j <> 4 Then '绘标签数字
                        gRight.DrawString(CStr((j * ValueY) \ 4), font_Mark, kd_brush(i), picDisplayWave.Width - 80, (i + 1) * juliChannel - ((juliChannel * j) \ 4) - 5)
                    End If
                Next
            Next

            gRight.DrawLine(pen3, x1, 0, x1, picDisplayWave.Height)

            Dim rightRectX As Integer
            rightRectX = picDisplayWave.Width - 50
            Dim numberX As Integer
            numberX = picDisplayWave.Width - 40

            ' Each channel gets a 50-pixel coloured tab to the right of the axis, kept in
            ' RightRect, with its 1-based number halfway down the tab.
            For i = 0 To RunChannels - 1
                RightRect(i) = New Rectangle(rightRectX, i * juliChannel, 50, juliChannel)
                gRight.FillRectangle(rectBrush(i), RightRect(i))
                Using numberBrush As New SolidBrush(channelNumber.fColor)
                    gRight.DrawString((i + 1).ToString, font_Mark15, numberBrush, numberX, i * juliChannel + (juliChannel \ 2))
                End Using
            Next

            ' Baselines are the bottom of each band, the same y as the j 0 tick. With 70-pixel
            ' bands they are 70, 140 and so on up to 560.
            halfFontY = juliHeight \ RunChannels
            For i = 0 To RunChannels - 1   '基线位置定位
                BaseChannelsValue(i) = halfFontY * (i + 1)
            Next

            ' The grid spacing and the scale arrow both use gridStep, so each grid step matches the
            ' "20 S" label. gridStep must be at least 1, because a Step of 0 would never end the
            ' loop.
            gridStep = CInt(DisplayPix * 200)

            ' Lines start at the scale's left edge, Width-80, and step left to 0. With a
            ' DisplayPix of 0.5, gridStep is 100, so lines fall at Width-80, Width-180 and so on.
            For i = picDisplayWave.Width - 80 To 0 Step -gridStep '背景时间标尺
                clsgr_draw.Drawbk_line(gRight, i, 0, i, picDisplayWave.Height)
            Next

            arrowY = picDisplayWave.Height - 20
            arrowX = picDisplayWave.Width - 80
            ' The arrow runs one grid step leftward from Width-80, and its label is centred along
            ' it.
            clsgr_draw.DrawArrow_line(gRight, arrowX, arrowY, arrowX - gridStep, arrowY)
            Using scaleFont As New Font("宋体", 8, FontStyle.Regular)
                gRight.DrawString("20 S", scaleFont, Brushes.LightBlue, arrowX - (gridStep \ 2), arrowY)
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "FormPaint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "波形显示"

    ''' <summary>
    ''' 画波形图
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WaveDrawPic()
        Try
            ' The previous Graphics on bmp is disposed before a new one is created, so only one is
            ' held on the bitmap at a time.
            If g IsNot Nothing Then g.Dispose()
            g = Graphics.FromImage(bmp) ' 注意这一句，是将原来的bmp替换
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            ' Paused while saving shows a silver overlay with a notice. Saving and running uses
            ' the configured background. Not saving shows plain silver.
            If bPause And dataSaving = True Then
                g.FillRectangle(Brushes.Silver, rect)
                g.DrawString("暂停中...", font_mark200, Brushes.Red, picDisplayWave.Width \ 4, (picDisplayWave.Height - 200) \ 2)
            ElseIf dataSaving = True And Not bPause Then
                Using bgBrush As New SolidBrush(WaveClr(WaveColorIndex.Background))
                    g.FillRectangle(bgBrush, rect)
                End Using
            Else
                g.FillRectangle(Brushes.Silver, rect)
            End If

            Using labelFont As New Font("宋体", 10, FontStyle.Bold)
                g.DrawString("近端", labelFont, Brushes.Blue, picDisplayWave.Width - 120, 20)
                g.DrawString("远端", labelFont, Brushes.Blue, picDisplayWave.Width - 120, picDisplayWave.Height - 20)
            End Using

            WaveDraw(g) '画出原始波形

            ' The finished bitmap is copied onto the control through a temporary Graphics that is
            ' disposed at End Using. This drawing happens outside the Paint event.
            Using gControl As Graphics = picDisplayWave.CreateGraphics
                gControl.DrawImage(bmp, 0, 0)   '将波形缓冲位图池输出到画图控件上
            End Using
        Catch ex As Exception
            ' Failures are logged to Eventlog with the current date in short date format, with
            ' single quotes in the message doubled to keep the SQL literal closed, and are then
            ' shown to the user.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(System.DateTime.Now, "Short Date") _
                      & "','" & "WaveDrawPic" & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "波形显示出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub picDisplayWave_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picDisplayWave.Paint
        Try
            ' This local g is the Paint event's Graphics and hides the form's g field used by
            ' WaveDrawPic.
            Dim g As Graphics = e.Graphics

            Dim width As Integer = DisplayWaveWidth
            ' Bands here use DisplayWaveHeight rather than the control's height, so the dashed
            ' lines line up with RightPicDraw's baselines when the two heights are equal.
            Dim waveHight As Integer = DisplayWaveHeight - juliHeight8
            Dim band As Integer = waveHight \ RunChannels       '液道间隔高度

            Using pen As New Pen(Color.Red, 1)
                pen.DashStyle = Drawing2D.DashStyle.Dash

                picDisplayWave.BackColor = WaveClr(WaveColorIndex.Background)

                For i As Integer = 0 To RunChannels - 1
                    ' Each dashed line runs along the bottom edge of a channel band, at the same y
                    ' as that channel's baseline.
                    g.DrawLine(pen, 0, (i + 1) * band, DisplayWaveWidth, (i + 1) * band)
                Next
            End Using

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(System.DateTime.Now, "Short Date") _
                      & "','" & "picDisplayWave_Paint" & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, " picDisplayWave_Paint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

End Class

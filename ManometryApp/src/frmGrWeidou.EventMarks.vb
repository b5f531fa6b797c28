' Runs a timed two-point catheter calibration, provides the toolbar buttons that stamp event
' markers into the recorded and displayed sample streams, and draws the wave area with its
' right-hand scale. Timer1_Tick counts down five seconds per calibration point and moves
' iCalibrationPoint from 0 to 50, going back to 0 when a result fails. Each marker button needs a
' nonzero catheterLength. It then writes a code at a per-channel index taken from SaveDataIndex
' (only while saving and not paused) and from DisplayDataIndex. WaveDrawPic renders into the
' shared bmp through the field g, and the Paint handler draws the dashed channel boundaries.
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class frmGrWeidou
    Inherits System.Windows.Forms.Form

    'Declare a object of the class  

    'Declare gr_drw object

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Calibration
        If bCalibrationStarted = True Then
            Dim ts As TimeSpan
            Dim spanSeconds As Long
            Dim Seconds As Int32


            ' The countdown is 5 minus the whole seconds since reTime plus longTime.
            ' Convert.ToInt64 rounds to nearest, so 3.6 s elapsed with longTime 0 gives 4, and
            ' Jiaoyan_str becomes "1秒".
            ts = DateTime.Now - reTime
            spanSeconds = Convert.ToInt64(ts.TotalSeconds)
            spanSeconds = longTime + spanSeconds
            Seconds = 5 - CInt(spanSeconds)
            Jiaoyan_str = Seconds.ToString + "秒"
            If Seconds <= 0 Then
                ' The timer is stopped before any modal box is shown, so that ticks arriving while
                ' the dialog pumps messages do not run this block again.
                Timer1.Enabled = False
                bCalibration = False
                Select Case iCalibrationPoint
                    Case 0

                        ' Point 0 passes the samples gathered so far to LowerLocationStop and
                        ' shows its text. Only after OK does the timer restart, with reTime reset
                        ' and the buffer cut back to a single element for the next point.
                        If (MessageBox.Show(clsclsCalibration.LowerLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK) Then
                            Timer1.Enabled = True
                            bCalibration = True
                            reTime = DateTime.Now
                            tmpCalibrationIndex = 0
                            ReDim tmpCalibrationArray(tmpCalibrationIndex)
                        End If
                        ' This is set whatever the box returned, so the next expiry is always
                        ' handled as point 50.
                        iCalibrationPoint = 50

                    Case 50
                        MessageBox.Show(clsclsCalibration.HeightLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)


                        ' CalibrationSuccess is read after HeightLocationStop has been called. If
                        ' the user picks Cancel, the timer stays off and no further calibration
                        ' step runs.
                        If CalibrationSuccess = False Then
                            If (MessageBox.Show("校准失败， 请重新校准！", "Information", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK) Then
                                MessageBox.Show("请把导管放在低位并保持5秒钟。", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                Timer1.Enabled = True
                                bCalibration = True
                                reTime = DateTime.Now
                                tmpCalibrationIndex = 0
                                ReDim tmpCalibrationArray(tmpCalibrationIndex)
                                ' The retry starts over at point 0 with a fresh five-second window
                                ' and an emptied buffer.
                                iCalibrationPoint = 0
                            End If
                        Else
                            bCalibration = False
                        End If
                End Select

            End If
        End If
     
    End Sub

    Private Sub tspWSwallow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspWSwallow.Click
        Call ChangeCurrentStatues()
        btnWetSwallow()
    End Sub

    ''' <summary>
    ''' If catheterLength is 0, the catheter-length dialog opens modally and nothing is marked. Even
    ''' after that dialog closes, the user has to click the button again.
    ''' </summary>
    Private Sub btnWetSwallow()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()

        Else
            WetSwallow()
            tsp_Cancel.Enabled = True
        End If

    End Sub

    Private Sub WetSwallow()

        Try
            If dataSaving = True Then
                If bPause <> True Then
                    ' Integer division turns the interleaved sample counter into a per-channel
                    ' index. The saved-stream marker is written only while recording runs
                    ' unpaused; the display marker below is always written.
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 201
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 201
            ' WSCount is a running number stored at the marker's display index, so each
            ' wet-swallow mark carries its sequence number.
            WSCount += 1
            WSwallow(Default_Index) = WSCount
            timeWS(Default_Index) = 1
            ' timeWS marks a window of savingRate * Event_spantime samples: 1 at the start, 2 in
            ' between and 3 at the end. With rate 100, span 10 and index 500, that is 1 at 500, 2
            ' for 501 to 1498 and 3 at 1499. An index past the array end raises an exception that
            ' the Catch reports, and the writes made before it stay in place.
            For k As Integer = Default_Index + 1 To Default_Index + savingRate * Event_spantime - 2
                timeWS(k) = 2
            Next
            timeWS(Default_Index + savingRate * Event_spantime - 1) = 3
        Catch exp As Exception
            MessageBox.Show(exp.Message, "tspWSwallow_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
   
    End Sub

    Private Sub tspDSwallow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDSwallow.Click
        Call ChangeCurrentStatues()
        btnDrySwallow()
    End Sub
    Private Sub btnDrySwallow()

        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()

        Else
            DrySwallow()
            tsp_Cancel.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Follows the same pattern as WetSwallow with code 202 and DSCount, but it sets no timeWS
    ''' window.
    ''' </summary>
    Private Sub DrySwallow()

        Try
            If dataSaving = True Then
                If bPause <> True Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 202
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 202
            DSCount += 1
            DSwallow(Default_Index) = DSCount
        Catch exp As Exception
            MessageBox.Show(exp.Message, "tspDSwallow_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub tspSolidFood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSolidFood.Click
        Call ChangeCurrentStatues()

        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()

        Else
            SolidFood()
            tsp_Cancel.Enabled = True
        End If

    End Sub

    Private Sub SolidFood()
        Try
            If dataSaving = True Then
                If bPause <> True Then
                    ' Integer division gives the per-channel sample index, as for the other
                    ' events. For example, 1605 \ 8 gives 200.
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 203
                End If
            End If

            Default_Index = DisplayDataIndex \ CurrentRunChannels

            DefaultEventArray(Default_Index) = 203
        Catch exp As Exception
            MessageBox.Show(exp.Message, "tspSolidFood_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub tspDeepBreath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDeepBreath.Click
        Call ChangeCurrentStatues()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()

        Else
            DeepBreath()
            tsp_Cancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Follows the SolidFood pattern with code 206. The error caption is the same one SolidFood
    ''' uses.
    ''' </summary>
    Private Sub DeepBreath()
        Try
            If dataSaving = True Then
                If bPause <> True Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 206
                End If
            End If

            Default_Index = DisplayDataIndex \ CurrentRunChannels

            DefaultEventArray(Default_Index) = 206
        Catch exp As Exception
            MessageBox.Show(exp.Message, "tspSolidFood_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub tspCustomeInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspCustomeInput.Click
        Call ChangeCurrentStatues()
        CustomInput()
    End Sub

    Private Sub CustomInput()

        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()

        Else
            ' The modal dialog closes before strCustomerInfo is read. If that value is empty, no
            ' marker is written.
            instfrmCustomerInformation = New frmCustomerInformation()
            instfrmCustomerInformation.ShowDialog()

            Try


                If strCustomerInfo <> "" Then
                    If dataSaving = True Then
                        If bPause <> True Then
                            ' The saved and displayed streams keep separate counters, and they
                            ' diverge whenever a custom mark is made while not saving or while
                            ' paused. The code minus 250 gives the index of the text. For example,
                            ' a third saved mark gets code 252 and strArray(2).
                            eventArray(SaveDataIndex \ CurrentRunChannels) = iCustomerIconNum + 250 '保存时,自定义事件标记图标从第250往后排列
                            strArray(iCustomerIconNum) = strCustomerInfo
                            iCustomerIconNum = iCustomerIconNum + 1 '每保存一个自定义事件标记,标记个数自加1
                        End If
                    End If
                    DefaultEventArray(DisplayDataIndex \ CurrentRunChannels) = iCustomerIconNumDefault + 250 '保存时,自定义事件标记图标从第250往后排列
                    strArrayDefaultSaving(iCustomerIconNumDefault) = strCustomerInfo
                    iCustomerIconNumDefault += 1
                End If

            Catch exp As Exception
                MessageBox.Show(exp.Message, "CustomInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    Private Sub RightPicDraw(ByVal gr As Graphics)    '如果在定时器里面画的话，测试的时候会出现重画后以前画的东西被冲掉。

        Try

            gRight = gr
            Dim DisplayWaveWidth As Integer = picDisplayWave.Width
            Dim DisplayWaveHeight As Integer = picDisplayWave.Height - juliHeight8

            Dim distanceY1 As Integer

            ' This is the pixel height of one channel band. With a height of 800 and 8 channels it
            ' is 100, and channel iii occupies 100*iii to 100*(iii+1).
            distanceY1 = DisplayWaveHeight \ RunChannels

            Dim iii As Integer

            Dim intXstart, intXend As Integer
            ' The tick column sits 55 to 60 px from the left of the 80 px right margin. Long ticks
            ' start 5 px further left.
            intXstart = picDisplayWave.Width - 80 + 25
            intXend = picDisplayWave.Width - 80 + 30

            Dim intXstart1, intXend1 As Integer

            intXstart1 = picDisplayWave.Width - 80 + 20

            For iii = 0 To RunChannels - 1

                For j As Integer = 0 To 4
                    ' Within a band of 100 px for channel 0, j = 0 to 4 puts ticks at y 100, 75,
                    ' 50, 25 and 0. Only j = 1 and 2 are short. The j = 4 tick falls on the same y
                    ' as the j = 0 tick of the band above.
                    If j = 1 Or j = 2 Then
                        gRight.DrawLine(pen2, intXstart, distanceY1 * (iii + 1) - (distanceY1 * j \ 4), intXend, distanceY1 * (iii + 1) - (distanceY1 * j \ 4))
                    Else
                        gRight.DrawLine(pen2, intXstart1, distanceY1 * (iii + 1) - (distanceY1 * j \ 4), intXend, distanceY1 * (iii + 1) - (distanceY1 * j \ 4))
                    End If

                    If j <> 4 Then
                        ' The label is (j * ValueY) \ 4 because * binds tighter than \. With
                        ' ValueY 200, j = 3 gives 150, and the label is raised 5 px to centre it
                        ' on the tick.
                        gRight.DrawString(j * ValueY \ 4, font_Mark, kd_brush(iii), picDisplayWave.Width - 80, distanceY1 * (iii + 1) - (distanceY1 * j \ 4) - 5)

                    End If
                Next
            Next

           
            gRight.DrawLine(pen3, intXend, 0, intXend, picDisplayWave.Height)

            Dim ix, ix1 As Integer
            ix = picDisplayWave.Width - 50
            ix1 = picDisplayWave.Width - 40

            For iii = 0 To RunChannels - 1

                ' Each channel gets a 50 px wide coloured box covering its band, with the channel
                ' number drawn at mid-height. The rectangle is recorded in RightRect(iii).
                Dim rec As Rectangle = New Rectangle(ix, iii * distanceY1, 50, distanceY1)
                gRight.FillRectangle(rectBrush(iii), rec)
                RightRect(iii) = rec
                Using numBrush As New Drawing.SolidBrush(channelNumber.fColor)
                    gRight.DrawString((iii + 1).ToString, font_Mark15, numBrush, ix1, iii * distanceY1 + distanceY1 \ 2)
                End Using
            Next

            Dim ddY As Integer 'deltaYR

            ddY = DisplayWaveHeight \ (RunChannels)

            For iii = 0 To RunChannels - 1
                ' This stores the bottom y of each band, the same values the tick loop uses as its
                ' baseline, for example 100, 200 and so on up to 800.
                BaseChannelsValue(iii) = ddY * (iii + 1)
            Next

            ' The grid spacing is DisplayPix * 200 pixels. Vertical lines step leftward from the
            ' margin edge, so the first line always sits at Width - 80.
            Dim nJi As Integer = DisplayPix * 200
            Dim jiliX As Integer

            For jiliX = picDisplayWave.Width - 80 To 0 Step -nJi
                clsgr_draw.Drawbk_line(gRight, jiliX, 0, jiliX, picDisplayWave.Height)
            Next

            Dim jili_Start As Integer = picDisplayWave.Height - 20


            Dim jili_End As Integer = jili_Start

            Dim jili_Start_X As Integer = picDisplayWave.Width - 80

            ' The arrow spans exactly one grid step near the bottom edge and is labelled "20 S" at
            ' its midpoint.
            clsgr_draw.DrawArrow_line(gRight, jili_Start_X, jili_Start, jili_Start_X - nJi, jili_End)   '设置移动点内偏量
            Using scaleFont As New Font("宋体", 8)
                gRight.DrawString("20 S", scaleFont, Brushes.LightBlue, jili_Start_X - nJi \ 2, jili_Start)   '在箭头的中段加标定量
            End Using

        Catch exp As Exception
            MessageBox.Show(exp.Message, "FormPaint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub WaveDrawPic()
        Try

            ' g is a field that lives between calls. It is disposed here, before a new Graphics is
            ' bound to bmp, so only one is ever held.
            If g IsNot Nothing Then g.Dispose()
            g = Graphics.FromImage(bmp)
            g.PixelOffsetMode = PixelOffsetMode.Half
            g.SmoothingMode = SmoothingMode.HighSpeed
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            ' The background shows the state: silver with a red pause text while saving is paused,
            ' the configured background colour while saving runs, and plain silver when not
            ' saving.
            If bPause And dataSaving Then
                g.FillRectangle(Brushes.Silver, rect)
                g.DrawString("暂停中...", font_mark200, Brushes.Red, picDisplayWave.Width \ 4, (picDisplayWave.Height - 200) \ 2)

            ElseIf dataSaving And Not bPause Then '保存数据时,设置背景色为黑色
                Using bgBrush As New SolidBrush(WaveClr(WaveColorIndex.Background))
                    g.FillRectangle(bgBrush, rect)
                End Using
            Else
                g.FillRectangle(Brushes.Silver, rect)

            End If

            Using endFont As New Drawing.Font("宋体", 10, FontStyle.Bold)
                g.DrawString("近端", endFont, Brushes.Blue, picDisplayWave.Width - 120, 20)
                g.DrawString("远端", endFont, Brushes.Blue, picDisplayWave.Width - 120, picDisplayWave.Height - 20)
            End Using

            ' The waves are composed off-screen in bmp and then copied to the control in one
            ' DrawImage, so the control never shows a half-drawn frame.
            WaveDraw(g)

            Using gWave As Graphics = Me.picDisplayWave.CreateGraphics()
                gWave.DrawImage(bmp, 0, 0)
            End Using

        Catch exp As Exception
            ' Single quotes in the message are doubled so that the text stays inside the SQL
            ' string literal when the error is logged to Eventlog.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','WaveDrawPic','" & exp.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(exp.Message, "波形显示出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub picDisplayWave_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picDisplayWave.Paint
        Dim gr As Graphics
        Try
            gr = e.Graphics
            ' The sizes come from Module1 rather than from the control. The boundary lines
            ' therefore follow those stored dimensions even if the picture box has been resized.
            Dim DisplayWaveWidth As Integer = Module1.DisplayWaveWidth
            Dim DisplayWaveHeight As Integer = Module1.DisplayWaveHeight - juliHeight8

            Dim distanceY As Integer
            distanceY = DisplayWaveHeight \ RunChannels

            Dim curPen As New Drawing.Pen(Color.Red, 1)
            curPen.DashStyle = DashStyle.Dash
            Me.picDisplayWave.BackColor = WaveClr(WaveColorIndex.Background)
            Dim iii As Integer


            ' Dashed red lines are drawn at the bottom of each channel band, at the same y values
            ' as BaseChannelsValue.
            For iii = 0 To RunChannels - 1
                gr.DrawLine(curPen, 0, (iii + 1) * distanceY, DisplayWaveWidth, (iii + 1) * distanceY)
            Next
            curPen.Dispose()

        Catch exp As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','picDisplayWave_Paint','" & exp.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(exp.Message, " picDisplayWave_Paint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class

' Draws live multi-channel pressure traces on a picture box and pulls raw samples from a USB
' serial device. Timer2 calls GetPressureData on each tick, which checks the framed replies and
' appends converted samples to tmpData, advancing tmpCount. WaveDraw then reads tmpData from
' CollectDataIndex onward. It keeps only enabled channels and applies baseline and calibration
' into DisplayData, and may also fill a baseline-averaging buffer and SaveData. It then plots
' either right-to-left or as a wrapping left-to-right sweep, adding values, catheter positions,
' time labels and event icons. The save and stop buttons set and clear dataSaving, and stop also
' halts Timer2.
Option Strict Off
Option Explicit On
Partial Public Class frmOddis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns any new raw samples into calibrated display values, then draws one frame onto g. It
    ''' disposes g itself when it finishes and when it leaves early because nothing is running or
    ''' there is no data yet, so the caller must not use g afterwards.
    ''' </summary>
    Private Sub WaveDraw(ByVal g As Graphics)
        '显示图

        Dim WaveWidth As Integer
        Dim ch_height As Integer
        Dim j, i As Integer
        Dim tmpChannel As Integer
        Dim RectChannels As Integer
        Dim tmpIndex As Integer
        Dim tmpBaseChannel As Integer

        Try
            If StartDisplayWave = False Then g.Dispose() : Exit Sub
            RightPicDraw(g)
            WaveWidth = DisplayWaveWidth
            ' Integer height of each channel strip after juliHeight8 is reserved, e.g. Height 600,
            ' juliHeight8 40, RunChannels 8 gives 560 \ 8 = 70 pixels.
            ch_height = (picDisplayWave.Height - juliHeight8) \ RunChannels

            '水平 线  
            For j = 0 To RunChannels - 1
                ' Draws one separator at the bottom of each strip, at y = 70, 140, … in the
                ' example above.
                g.DrawLine(pen1, 0, (j + 1) * ch_height, DisplayWaveWidth, (j + 1) * ch_height)
            Next

            RectChannels = RunChannels
            ' i is how far the raw count runs ahead of the displayed count. The exit below only
            ' happens when there is no surplus and at most two values have been displayed, which
            ' is the startup case. After that the frame is redrawn on every call, even without new
            ' samples.
            i = tmpCount - DisplayDataIndex - 1

            If i <= 0 And DisplayDataIndex <= 2 Then g.Dispose() : Exit Sub '没有新数据
            ' Resumes at the first raw sample not yet consumed. CollectDataIndex advances for
            ' every raw sample, enabled or not, so the next call starts right after this batch.
            tmpIndex = CollectDataIndex

            For j = tmpIndex To tmpData.Length - 1
                ' Raw samples are interleaved by MaxChannels, so e.g. with 8 channels j = 19 is
                ' channel 3. tmpBaseChannel restarts at channel 0 and only counts enabled
                ' channels, so baselineAdd is indexed by position among enabled channels, not by
                ' physical channel.
                tmpChannel = j Mod MaxChannels
                If tmpChannel Mod MaxChannels = 0 Then tmpBaseChannel = 0
                ' Only enabled channels reach DisplayData. Later reads use RunChannels as the
                ' stride per time step, so the number of enabled channels has to match
                ' RunChannels.
                If ChannelsStatus(tmpChannel) = True Then
                    '收集数据
                    If DisplayDataIndex >= NumPoints Then ReDim Preserve DisplayData(DisplayDataIndex)

                    '校准
                    If CalibrationSuccess = True Then
                        ' Calibrated value = (raw − zero offset − baseline correction) / factor
                        ' from GetCalibrationIndex. The current calibration arrays are used after
                        ' a successful calibration, and the initial ini arrays otherwise.
                        DisplayData(DisplayDataIndex) = (tmpData(j) - AverageLow(tmpChannel) - baselineAdd(tmpBaseChannel)) / clsClass1.GetCalibrationIndex(tmpChannel, CalibrationIndex(tmpChannel), (tmpData(j)))
                    Else
                        DisplayData(DisplayDataIndex) = (tmpData(j) - iniAverageLow(tmpChannel) - baselineAdd(tmpBaseChannel)) / clsClass1.GetCalibrationIndex(tmpChannel, iniCalibrationIndex(tmpChannel), (tmpData(j)))
                    End If

                    ' While Timer1 runs, Jiaoyan_str is drawn near the centre, offset by 200
                    ' pixels in each direction.
                    If Timer1.Enabled = True Then
                        Using jiaoyanBrush As New SolidBrush(channelTime.fColor)
                            g.DrawString(Jiaoyan_str, font_mark200, jiaoyanBrush, (picDisplayWave.Width - 200) \ 2, (picDisplayWave.Height - 200) \ 2)
                        End Using
                    End If

                    ' Moves to the next baselineAdd slot only after this one has been used,
                    ' keeping the slot in step with the enabled channel.
                    tmpBaseChannel += 1
                    ' Baseline adjustment collects RunChannels × 50 calibrated values, i.e. 50
                    ' time steps. Once the buffer is full, it averages them per channel position
                    ' and adds the mean to baselineAdd, which shifts all later samples.
                    If bAdjustBaseline = True Then
                        If AdjustBaselineIndex < RunChannels * 50 Then
                            AdjustBaseline(AdjustBaselineIndex) = DisplayData(DisplayDataIndex)
                            AdjustBaselineIndex += 1
                        Else
                            bAdjustBaseline = False
                            ' m runs over the 50 stored steps. With RunChannels 4, baseline(2)
                            ' sums AdjustBaseline(2), (6), …, (198).
                            For m As Integer = 0 To AdjustBaselineIndex \ RunChannels - 1
                                For i = 0 To RunChannels - 1
                                    baseline(i) += AdjustBaseline(m * RunChannels + i)
                                Next
                            Next
                            For i = 0 To RunChannels - 1
                                ' Divides by 50 to get the mean. Because the stored values already
                                ' had baselineAdd removed, the mean is added on top of the
                                ' existing correction.
                                baseline(i) /= 50
                                baselineAdd(i) += baseline(i)
                            Next
                            MessageBox.Show("基线调整成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    ' Saved values are the same calibrated numbers that are displayed, copied only
                    ' while saving and not paused. SaveDataIndex therefore counts saved values,
                    ' and btnStop uses it for fileLength.
                    If dataSaving = True Then
                        If bPause = True Then
                            '珠典手动中 移动罩帽
                        Else
                            If SaveDataIndex >= NumPoints Then ReDim Preserve SaveData(SaveDataIndex)
                            SaveData(SaveDataIndex) = DisplayData(DisplayDataIndex)
                            SaveDataIndex += 1
                        End If
                    End If
                    DisplayDataIndex += 1
                End If
                CollectDataIndex += 1
            Next

            ' Reverse mode puts the newest step at the right edge (Width − 80, leaving a column
            ' for values) and steps back in time by DisplayPix per step.
            If DisplayMode = True Then     '逆向显示
                Dim RightX As Single
                Dim collectDataSpan As Single
                RightX = picDisplayWave.Width - 80
                ' Lowest step index drawn: the number of completed steps minus those that fit on
                ' screen, clamped to 1 so that step j − 1 stays valid. Example: DisplayDataIndex
                ' 4001, 4 channels, RightX 800, DisplayPix 2 gives 1000 − 400 = 600, so j runs
                ' from 999 down to 600.
                collectDataSpan = (DisplayDataIndex - 1) \ RectChannels - (RightX / DisplayPix)
                If collectDataSpan <= 1 Then collectDataSpan = 1

                CurrentDisplayCatheter = catheterLength

                '初始化 y值显示与颜色
                Dim PressureFirstDraw As Boolean = True

                '初始化 y值显示与颜色
                Dim ScaleY1 As Single
                ' Pixels per unit, so 100 units fill one strip, e.g. 560 / 8 / 100 = 0.7. Values
                ' are subtracted from BaseChannelsValue because y grows downward.
                ScaleY1 = (picDisplayWave.Height - juliHeight8) / RectChannels / 100.0


                '起始点
                For j = (DisplayDataIndex - 1) \ RectChannels - 1 To collectDataSpan Step -1
                    For i = 0 To RectChannels - 1   '下一点
                        If RightRectStatus(i) = True Then       '设置有没起始，结束的通道的颜色
                            ' Channels flagged in RightRectStatus are also divided by ScaleY. Each
                            ' segment joins step j at RightX to step j − 1 one DisplayPix to the
                            ' left.
                            g.DrawLine(WaveColor(i), CInt(RightX), CInt(BaseChannelsValue(i) - (DisplayData(j * RectChannels + i) * ScaleY1 / ScaleY)), CInt(RightX - DisplayPix), CInt(BaseChannelsValue(i) - (DisplayData((j) * RectChannels - RectChannels + i) * ScaleY1 / ScaleY)))
                        Else
                            g.DrawLine(WaveColor(i), CInt(RightX), CInt(BaseChannelsValue(i) - DisplayData(j * RectChannels + i) * ScaleY1), CInt(RightX - DisplayPix), CInt(BaseChannelsValue(i) - DisplayData((j) * RectChannels - RectChannels + i) * ScaleY1))
                        End If
                        '显示数值
                        If PressureFirstDraw = True Then
                            Dim pressureValue As Single
                            pressureValue = clsClass1.ConvertToCsng_Point(DisplayData(j * RectChannels + i), 1)
                            ' Prints the newest value of channel i in the right-hand column, in
                            ' the lower quarter of its strip ((ch_height × 3) \ 4).
                            g.DrawString(pressureValue, font_Mark13, mmHg_Brush(i), picDisplayWave.Width - 50, i * ch_height + ch_height * 3 \ 4)
                            If catheterLength > 0 Then
                                Dim CatheterJJUTmp As Single = 0
                                ' Catheter labels are catheterLength minus the running sum of
                                ' CatheterJJU over physical channels 0–7, written only for enabled
                                ' channels and starting from the bottom row. For example, length
                                ' 30 with spacing 1 gives 29, 28, ….
                                Dim CatheterRow As Integer = RunChannels - 1
                                For tmpChannel = 0 To 7
                                    CatheterJJUTmp += CatheterJJU(tmpChannel)
                                    If ChannelsStatus(tmpChannel) = True Then
                                        g.DrawString(CStr(catheterLength - CatheterJJUTmp), font_Mark13, mmHg_Brush(i), picDisplayWave.Width - 40, CatheterRow * ch_height + ch_height \ 4)
                                        CatheterRow -= 1
                                    End If
                                Next
                            End If
                        End If
                    Next

                    ' The value column and catheter labels come only from the first and newest
                    ' step.
                    PressureFirstDraw = False

                    '逆时间显示
                    If j Mod 100 = 0 Then
                        Dim timeText As String
                        ' A time label every 100 steps, placed at that step's x position.
                        timeText = ConvertIntToTime(j)
                        Using timeBrush As New SolidBrush(channelTimeK.fColor)
                            g.DrawString(timeText.ToString, font_Mark13, timeBrush, RightX, picDisplayWave.Height - 20)
                        End Using
                    End If

                    '画事件标记线
                    Dim X8, X As Integer

                    X8 = 0
                    ' Event codes: 201 and 202 are swallows labelled from WSwallow or DSwallow,
                    ' 203 is a mark, 206 is a time cursor, 1–200 are float or pull events, and 250
                    ' and above index strArrayDefaultSaving by X − 250, e.g. 260 gives entry 10.
                    ' Codes 204, 205 and 207–249 draw nothing. The exact codes must stay ahead of
                    ' the range cases.
                    X = DefaultEventArray(j)
                    If DefaultEventArray(j) > 0 Then
                        Dim k As Integer
                        k = DefaultEventArray(j)
                        Select Case k
                            Case 201  '吞咽 开关
                                g.DrawImage(bmp_icon(0), CInt(RightX), X8, bmp_icon(0).Width, bmp_icon(0).Height)  '吞咽
                                g.DrawLine(MarkPen, CInt(RightX + bmp_icon(0).Width \ 2), 20, CInt(RightX + bmp_icon(0).Width \ 2), DisplayWaveHeight - 10)
                                g.DrawString(WSwallow(j).ToString, font_Mark, mark_brush, RightX, X8 + bmp_icon(0).Height)
                            Case 202
                                g.DrawImage(bmp_icon(1), CInt(RightX), X8, bmp_icon(1).Width, bmp_icon(1).Height)  '吞咽
                                g.DrawLine(MarkPen, CInt(RightX + bmp_icon(1).Width \ 2), 20, CInt(RightX + bmp_icon(1).Width \ 2), DisplayWaveHeight - 10)
                                g.DrawString(DSwallow(j).ToString, font_Mark, mark_brush, RightX, X8 + bmp_icon(1).Height)
                            Case 203
                                g.DrawImage(bmp_icon(2), CInt(RightX), X8, bmp_icon(2).Width, bmp_icon(2).Height)   '标记
                            Case 206
                                g.DrawImage(bmp_icon(3), CInt(RightX), X8, bmp_icon(3).Width, bmp_icon(3).Height)    '时间光标
                            Case Is <= 200            '漂浮/下拉
                                If UpDownDropEvent(j) = 1 Then        '漂浮
                                    g.DrawImage(bmp_icon(4), CInt(RightX), X8, bmp_icon(4).Width, bmp_icon(4).Height)
                                    g.DrawLine(MarkPen, CInt(RightX + bmp_icon(4).Width \ 2), 20, CInt(RightX + bmp_icon(4).Width \ 2), DisplayWaveHeight - 10)

                                ElseIf UpDownDropEvent(j) = 2 Then     '下拉
                                    g.DrawImage(bmp_icon(5), CInt(RightX), X8, bmp_icon(5).Width, bmp_icon(5).Height)  '下拉
                                    g.DrawLine(MarkPen, CInt(RightX + bmp_icon(5).Width \ 2), 20, CInt(RightX + bmp_icon(5).Width \ 2), DisplayWaveHeight - 10)
                                End If

                                Dim CatheterJJUTmp As Single = 0
                                Dim CatheterRow As Integer = RunChannels - 1
                                For tmpChannel = 0 To 7
                                    CatheterJJUTmp += CatheterJJU(tmpChannel)
                                    If ChannelsStatus(tmpChannel) = True Then
                                        Using posBrush As New SolidBrush(WaveClr(9))
                                            ' The position label is half the event value minus the
                                            ' cumulative channel spacing, e.g. an event value of
                                            ' 60 with cumulative spacing 2 shows 28.
                                            g.DrawString(((DefaultEventArray(j) / 2) - CatheterJJUTmp).ToString, font_Mark18, posBrush, CInt(RightX), ch_height * CatheterRow + ch_height \ 2)
                                        End Using
                                        CatheterRow -= 1
                                    End If
                                Next

                            Case Is >= 250      '珊典
                                g.DrawImage(bmp_icon(6), CInt(RightX), X8, bmp_icon(6).Width, bmp_icon(6).Height)   '珊典
                                g.DrawString(strArrayDefaultSaving(X - 250).ToString, font_Mark, mark_brush, RightX, X8 + bmp_icon(6).Height)
                        End Select
                    End If

                    ' Moves one step to the left for the next, older sample.
                    RightX -= DisplayPix  '右->左
                Next
            Else
                '正常 正向显示
                Dim DrawRightBorder As Single
                Dim collectDataSpan As Single
                Dim span As Integer
                Dim completeQty As Integer '完成X轴多少个像素点
                Dim completeQty1 As Integer
                Dim completeQty2 As Integer
                Dim LeftDataIndex As Integer
                Dim lstX As Single

                DrawRightBorder = picDisplayWave.Width - 80
                lstX = 0                    '显示上一个点X轴坐标

                ' Guards the division that follows.
                If DisplayPix <= 0 Then                      '不能除以零
                    Exit Sub
                End If
                ' Number of steps that fit across the drawing width. The Single result is rounded
                ' to Integer, e.g. 800 / 3 = 266.67 becomes 267.
                span = DrawRightBorder / DisplayPix
                Dim mypen As Pen
                ' Wide pen for the vertical sweep cursor. Its colour shows whether saving is on.
                If dataSaving = True Then
                    mypen = New Pen(WaveClr(WaveColorIndex.Background), 6)
                Else
                    mypen = New Pen(Color.Silver, 6)
                End If

                '显示最新数据
                completeQty = (DisplayDataIndex - 1) \ RectChannels         '显示点数
                ' Sweep mode wraps like an oscilloscope. Drawing starts one screen behind the
                ' newest step, so older trace stays to the right of the cursor. Example: span 400,
                ' DisplayPix 2, completeQty 1050 gives 2 full screens and a remainder of 250, so
                ' LeftDataIndex is 650 and lstX is 500. The first 150 steps run to x = 800, wrap
                ' to 0, and the last step ends at x = 498.
                If completeQty > span Then
                    completeQty1 = completeQty \ span                     '已显示多少满屏
                    completeQty2 = completeQty - completeQty1 * span      '已显示点的个数，但不满二屏
                    LeftDataIndex = (completeQty1 - 1) * span + completeQty2
                    lstX = completeQty2 * DisplayPix             '已完成
                Else
                    ' With less than one screen of data, drawing starts at the left edge.
                    LeftDataIndex = 0
                    lstX = 0
                End If
                collectDataSpan = (DisplayDataIndex - 1) \ RectChannels - DrawRightBorder / DisplayPix     '超过了范围
                If collectDataSpan <= 1 Then collectDataSpan = 1

                CurrentDisplayCatheter = catheterLength

                '初始化 y值显示与颜色
                Dim PressureFirstDraw As Boolean = True

                Dim ScaleY1 As Single
                ScaleY1 = (picDisplayWave.Height - juliHeight8) / RectChannels / 100.0

                '画压力

                For j = LeftDataIndex To (DisplayDataIndex - 1) \ RectChannels - 1
                    ' Wraps back to x = 0 at the same right border used to compute span.
                    If lstX >= picDisplayWave.Width - 80 Then  '恰好到了最左边
                        lstX = 0
                    End If

                    For i = 0 To RectChannels - 1 '下一点
                        If RightRectStatus(i) = True Then       '设置有没起始，结束的通道的颜色
                            ' Each segment joins step j at lstX to step j + 1 one DisplayPix to
                            ' the right.
                            g.DrawLine(WaveColor(i), CInt(lstX), CInt(BaseChannelsValue(i) - DisplayData(j * RectChannels + i) * ScaleY1 / ScaleY), CInt(lstX + DisplayPix), CInt(BaseChannelsValue(i) - DisplayData((j + 1) * RectChannels + i) * ScaleY1 / ScaleY))
                        Else
                            g.DrawLine(WaveColor(i), CInt(lstX), CInt(BaseChannelsValue(i) - DisplayData(j * RectChannels + i) * ScaleY1), CInt(lstX + DisplayPix), CInt(BaseChannelsValue(i) - DisplayData((j + 1) * RectChannels + i) * ScaleY1))
                        End If

                        ' On the newest step, draws the sweep cursor just past the last point so
                        ' the boundary between new and old trace is visible.
                        If j = (DisplayDataIndex - 1) \ RectChannels - 1 Then g.DrawLine(mypen, CInt(lstX + 3), 0, lstX + 3, picDisplayWave.Height)

                        '显示数值
                        If PressureFirstDraw = True Then
                            Dim pressureValue As Single
                            pressureValue = clsClass1.ConvertToCsng_Point(DisplayData(j * RectChannels + i), 1)
                            g.DrawString(pressureValue, font_Mark13, mmHg_Brush(i), picDisplayWave.Width - 50, i * ch_height + ch_height * 3 \ 4)

                            If catheterLength > 0 Then
                                Dim CatheterJJUTmp As Single = 0
                                Dim CatheterRow As Integer = RunChannels - 1
                                For tmpChannel = 0 To 7
                                    CatheterJJUTmp += CatheterJJU(tmpChannel)
                                    If ChannelsStatus(tmpChannel) = True Then
                                        g.DrawString(CStr(catheterLength - CatheterJJUTmp), font_Mark13, mmHg_Brush(i), picDisplayWave.Width - 40, CatheterRow * ch_height + ch_height \ 4)
                                        CatheterRow -= 1
                                    End If
                                Next
                            End If
                        End If
                    Next
                    ' The value column and catheter labels use the first step drawn in this
                    ' branch.
                    PressureFirstDraw = False

                    '显示时间秒信息
                    If j Mod 100 = 0 Then
                        Dim timeText As String
                        timeText = ConvertIntToTime(j)
                        Using timeBrush As New SolidBrush(channelTimeK.fColor)
                            g.DrawString(timeText.ToString, font_Mark13, timeBrush, lstX, picDisplayWave.Height - 20)
                        End Using
                    End If

                    '画事件标记线
                    Dim X8, X As Integer
                    X8 = 0
                    ' Same event decoding as in reverse mode, anchored at lstX instead of RightX.
                    X = DefaultEventArray(j)

                    If DefaultEventArray(j) > 0 Then
                        Dim k As Integer
                        k = DefaultEventArray(j)
                        Select Case k
                            Case 201  '吞咽
                                g.DrawImage(bmp_icon(0), CInt(lstX), X8, bmp_icon(0).Width, bmp_icon(0).Height)  '吞咽
                                g.DrawLine(MarkPen, CInt(lstX + bmp_icon(0).Width \ 2), 20, CInt(lstX + bmp_icon(0).Width \ 2), DisplayWaveHeight - 10)
                                g.DrawString(WSwallow(j).ToString, font_Mark, mark_brush, lstX, X8 + bmp_icon(0).Height)
                            Case 202
                                g.DrawImage(bmp_icon(1), CInt(lstX), X8, bmp_icon(1).Width, bmp_icon(1).Height)  '吞咽
                                g.DrawLine(MarkPen, CInt(lstX + bmp_icon(1).Width \ 2), 20, CInt(lstX + bmp_icon(1).Width \ 2), DisplayWaveHeight - 10)
                                g.DrawString(DSwallow(j).ToString, font_Mark, mark_brush, lstX, X8 + bmp_icon(1).Height)
                            Case 203
                                g.DrawImage(bmp_icon(2), CInt(lstX), X8, bmp_icon(2).Width, bmp_icon(2).Height)   '标记
                            Case 206
                                g.DrawImage(bmp_icon(3), CInt(lstX), X8, bmp_icon(3).Width, bmp_icon(3).Height)    '时间光标
                            Case Is <= 200        '漂浮/下拉
                                If UpDownDropEvent(j) = 1 Then    '漂浮
                                    g.DrawImage(bmp_icon(4), CInt(lstX), X8, bmp_icon(4).Width, bmp_icon(4).Height)  '漂浮
                                    g.DrawLine(MarkPen, CInt(lstX + bmp_icon(4).Width \ 2), 20, CInt(lstX + bmp_icon(4).Width \ 2), DisplayWaveHeight - 10)
                                ElseIf UpDownDropEvent(j) = 2 Then     '下拉
                                    g.DrawImage(bmp_icon(5), CInt(lstX), X8, bmp_icon(5).Width, bmp_icon(5).Height)  '下拉
                                    g.DrawLine(MarkPen, CInt(lstX + bmp_icon(5).Width \ 2), 20, CInt(lstX + bmp_icon(5).Width \ 2), DisplayWaveHeight - 10)
                                End If
                                Dim CatheterJJUTmp As Single = 0
                                Dim CatheterRow As Integer = RunChannels - 1
                                For tmpChannel = 0 To 7
                                    CatheterJJUTmp += CatheterJJU(tmpChannel)
                                    If ChannelsStatus(tmpChannel) = True Then
                                        Using posBrush As New SolidBrush(WaveClr(9))
                                            g.DrawString(((DefaultEventArray(j) / 2) - CatheterJJUTmp).ToString, font_Mark18, posBrush, CInt(lstX), ch_height * CatheterRow + ch_height \ 2)
                                        End Using
                                        CatheterRow -= 1
                                    End If
                                Next

                            Case Is >= 250      '珊典 
                                g.DrawImage(bmp_icon(6), CInt(lstX), X8, bmp_icon(6).Width, bmp_icon(6).Height)
                                g.DrawString(strArrayDefaultSaving(X - 250).ToString, font_Mark, mark_brush, lstX, X8 + bmp_icon(6).Height)
                        End Select


                    End If
                    ' Next step one DisplayPix to the right. The wrap check at the top of the loop
                    ' resets it.
                    lstX += DisplayPix
                Next
                ' Releases the cursor pen created for this frame.
                mypen.Dispose()
            End If

            '吞咽 静默
            If bWetSwallow = True Then        ' 吞咽 时间
                Dim JingmoTime As Integer
                ' Remaining countdown after a wet swallow, shown bottom-left with an S suffix only
                ' while it is still positive.
                JingmoTime = Event_spantime - Event_CurrentTime
                If JingmoTime > 0 Then
                    g.DrawString(JingmoTime & " S", time_font, time_brush, 0, picDisplayWave.Height - 50)
                End If
            End If
            g.Dispose()

        Catch ex As Exception
            ' Errors are written to the Eventlog table with a short-date timestamp, with single
            ' quotes doubled so the message fits inside the SQL literal, and are then shown to the
            ' user.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','WaveDraw','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "WaveDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each Timer2 tick runs one acquisition or reconnect attempt.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        GetPressureData()
    End Sub
    ''' <summary>
    ''' Works in two states set by LinkDeviceOK. If no device is linked, it tries to open device 0.
    ''' If one is linked, it sends one request and reads one or more 73-byte replies, converting
    ''' each payload into eight samples per 16-byte group appended to tmpData. A failed write closes
    ''' the handle so the next tick reconnects.
    ''' </summary>
    Public Sub GetPressureData()
        Dim LocalFtdiDevices As Boolean
        Dim mSendBuffer() As Byte = {&H55, &H55, 5, 0, 0, 0, &HAA, &HAA}
        ' 73-byte reply buffer, indices 0 to 72.
        Dim mIntBuffer(72) As Byte
        Dim intRxBytes As Integer
        Dim intRxBufferBytes As Integer
        Dim ftStatus As FT_STATUS
        Dim transError As Boolean
        Dim RxBytes As Integer = 10
        Dim TxBytes As Integer = 10
        Dim EventStatus As Integer = 11
        Dim strData As String = ""
        Dim i, j, iii As Integer
        Try
            '数据采集
            If LinkDeviceOK = True Then                '有检测到设备
                ReDim mIntBuffer(72)
                Threading.Thread.Sleep(10)
                FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventStatus)
                ' If more than one reply's worth of bytes is queued, they are read into a
                ' throwaway buffer so the next read starts on a fresh reply.
                If RxBytes > 73 Then
                    Dim readData(RxBytes - 1) As Byte
                    FT_Read(FT_Handle, readData, RxBytes, intRxBytes)
                End If
                ftStatus = FT_Write(FT_Handle, mSendBuffer, 8, 8)
                If ftStatus = FT_STATUS.FT_OK Then
                    ftStatus = FT_Read(FT_Handle, mIntBuffer, 73, intRxBytes)
                    ' A reply is accepted only if its four header bytes and two trailer bytes
                    ' match. A failed frame is skipped, but the loop still reads the remaining
                    ' frames.
                    If mIntBuffer(0) = &H55 And mIntBuffer(1) = &H55 And mIntBuffer(2) = 5 And mIntBuffer(3) = 8 And mIntBuffer(71) = &HAA And mIntBuffer(72) = &HAA Then
                        transError = False
                    Else
                        transError = True
                    End If
                    If ftStatus = FT_STATUS.FT_OK And transError = False Then
                        ' Byte 4 sets how many frames this request yields. Each later frame is
                        ' read with its own call and checked again.
                        intRxBufferBytes = mIntBuffer(4)
                        For i = 0 To intRxBufferBytes - 1
                            If i <> 0 Then
                                ReDim mIntBuffer(72)
                                ftStatus = FT_Read(FT_Handle, mIntBuffer, 73, intRxBytes)
                                transError = Not (mIntBuffer(0) = &H55 And mIntBuffer(1) = &H55 And mIntBuffer(2) = 5 And mIntBuffer(3) = 8 And mIntBuffer(71) = &HAA And mIntBuffer(72) = &HAA)
                            End If
                            If ftStatus = FT_STATUS.FT_OK And transError = False Then
                                ' Byte 5 must equal the frame's sequence number. Byte 6, between
                                ' 16 and 64, gives the payload length, so e.g. 48 gives 3 groups
                                ' and 24 samples.
                                If mIntBuffer(5) = i And mIntBuffer(6) >= 16 And mIntBuffer(6) <= 64 Then '数据填满了
                                    For j = 0 To mIntBuffer(6) \ 16 - 1
                                        '第一版游氏通道
                                        Dim CircleData As Single = tmpCount \ 8

                                        ' Offsets 7, 9, …, 21 give eight big-endian 16-bit values
                                        ' per group. Each has an offset subtracted and is divided
                                        ' by a scale, both chosen by serial number. Example: bytes
                                        ' 0x40 and 0x00 make 16384, and (16384 − 17000) / 107 ≈
                                        ' −5.76.
                                        For iii = 7 To 22 Step 2
                                            ' tmpData grows by one per sample, and tmpCount is
                                            ' both its next index and its total. Samples go in
                                            ' channel order, which is what WaveDraw's j Mod
                                            ' MaxChannels lookup relies on.
                                            ReDim Preserve tmpData(tmpCount)
                                            If FT_Serial_Number = "MDM-A1-232R" Then
                                                Dim AD As Single = (mIntBuffer(j * 16 + iii) * 256 + mIntBuffer(j * 16 + iii + 1)) - 13800
                                                tmpData(tmpCount) = CSng((AD / 93.55))
                                            Else
                                                Dim AD As Single = (mIntBuffer(j * 16 + iii) * 256 + mIntBuffer(j * 16 + iii + 1)) - 17000
                                                tmpData(tmpCount) = CSng((AD / 107.0))
                                            End If
                                            ' Circleindex is the channel 0–7 within the group.
                                            ' During calibration, each sample minus its baseline
                                            ' correction is also appended to tmpCalibrationArray.
                                            Dim Circleindex As Integer = (iii - 7) \ 2
                                            If bCalibration = True Then
                                                ReDim Preserve tmpCalibrationArray(tmpCalibrationIndex)
                                                tmpCalibrationArray(tmpCalibrationIndex) = tmpData(tmpCount) - BaselineAddOf(baselineAdd, Circleindex)
                                                tmpCalibrationIndex += 1
                                            End If
                                            tmpCount += 1
                                        Next
                                    Next
                                End If
                            End If
                        Next
                        ' The first successful request's samples are thrown away. tmpData is reset
                        ' to a single element and tmpCount to 0, so the next sample overwrites
                        ' index 0.
                        If bFirstGetData = True Then
                            tmpCount = 0
                            ReDim tmpData(tmpCount)
                            bFirstGetData = False
                        End If
                    End If
                Else
                    ' A failed write drops the link, and the next tick goes down the reconnect
                    ' branch.
                    FT_Close(FT_Handle)
                    LinkDeviceOK = False
                End If
            Else           '检测通讯口
                ' Up to two attempts to open device 0, 20 ms apart. On success the device is reset
                ' and read and write timeouts are set to 50.
                For iii = 0 To 1
                    ftStatus = FT_Open(0, FT_Handle)
                    If ftStatus = FT_STATUS.FT_OK Then
                        FT_ResetDevice(FT_Handle)
                        FT_SetTimeouts(FT_Handle, 50, 50)
                        LinkDeviceOK = True
                        Exit For
                    Else
                        Threading.Thread.Sleep(20)
                    End If
                Next
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','GetPressureData','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            ' The error message also shows how many bytes the last read returned.
            MessageBox.Show(ex.Message & "数据:" & intRxBytes.ToString, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Maps event codes to Markbmp images: 201 to 0, 202 to 1, 203 to 3 and 206 to 2. Any other
    ''' code returns Nothing.
    ''' </summary>
    Private Function GetMarkBmp(ByVal bmpValue As Integer) As Image
        Try
            Select Case bmpValue
                Case 201
                    GetMarkBmp = Markbmp(0)
                Case 202
                    GetMarkBmp = Markbmp(1)

                Case 203
                    GetMarkBmp = Markbmp(3)
                Case 206
                    GetMarkBmp = Markbmp(2)
                Case Else
            End Select
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','GetMarkBmp','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "GetMarkBmp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub tspBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnSave.Click
        btnSaveClick()
    End Sub
    ''' <summary>
    ''' Only a successful SaveDataF disables Save and sets dataSaving, which makes WaveDraw start
    ''' copying values into SaveData.
    ''' </summary>
    Private Sub btnSaveClick()
        If clsclsSavedata.SaveDataF(OperationType) = True Then
            tspBtnSave.Enabled = False
            dataSaving = True
        End If
    End Sub
    Private Sub tspBtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnStop.Click
        btnStop()
    End Sub
    ''' <summary>
    ''' A disabled Save button is taken as the sign that saving was started. Then fileLength becomes
    ''' the index of the last saved value and the save is confirmed. Afterwards the buttons return
    ''' to their idle state and saving is cleared.
    ''' </summary>
    Private Sub btnStop()
        If tspBtnSave.Enabled = False Then
            fileLength = SaveDataIndex - 1

            clsclsSavedata.Confirmed_SaveData()
        End If
        tspBtnSave.Enabled = False
        tspBtnStart.Enabled = True
        tspBtnStop.Enabled = False
        tspbtnCalibration.Enabled = True
        If dataSaving = True Then
            dataSaving = False
        End If

        ' Stopping Timer2 ends polling. LinkDeviceOK is left as it is, so the next start skips
        ' reconnecting.
        Timer2.Enabled = False
    End Sub

End Class

' Turns raw pressure readings from an acquisition device into scaled, per-channel waveforms and
' draws them with readouts and event markers. GetPressureData runs on each Timer2 tick, polls the
' device, and appends eight channel values per data group to tmpData, advancing tmpCount. WaveDraw
' later converts every raw value from CollectDataIndex onward into DisplayData, keeping only
' enabled channels. It then draws either a scrolling view or a wrap-around sweep view. The Save
' and Stop buttons switch dataSaving, which decides whether converted values are also copied into
' SaveData and how long the saved file is.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Threading
Imports System.Windows.Forms.Control
Imports Microsoft.DirectX.DirectSound
Imports System.Math
Imports System.Drawing.Pen
Imports System.Web

Partial Public Class frmGrWeidou
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one refresh onto g and disposes g at the end of a normal pass, so the caller must not
    ''' use it afterwards. Each call first converts all raw samples that are still pending, so
    ''' drawing always reflects the newest data.
    ''' </summary>
    Private Sub WaveDraw(ByVal g As Graphics)
        Try

            Dim heightFenge, k, j, c As Integer
            Dim CollectDataMod1 As Integer

            Dim CurrentDisplayIndex As Integer
            Dim tmp1, tmp2 As Single
            Dim tmp0 As Single
            Dim pixst As Integer
            Dim yuInit As Single
            Dim bFirst As Boolean
            Dim yc As Integer
            Dim BaselineIndex As Integer
            Dim bmpIndex As Integer
            Dim bmpTag As Integer
            Dim dd As Integer
            Dim j2 As Integer

            If StartDisplayWave Then
                Call RightPicDraw(g)

                Dim waveWidth As Integer = DisplayWaveWidth
                ' Each running channel gets an equal horizontal band of the height, less the
                ' juliHeight8 margin. For example, a height of 808, a margin of 8 and 4 channels
                ' give bands of 200 px, with separators at 200, 400, 600 and 800.
                heightFenge = (picDisplayWave.Height - juliHeight8) \ RunChannels
                For dd = 0 To RunChannels - 1
                    g.DrawLine(pen1, 0, (dd + 1) * heightFenge, DisplayWaveWidth, (dd + 1) * heightFenge)
                Next
                k = RunChannels
                ' When no raw samples are pending beyond those already displayed, and fewer than
                ' three display values exist, there is nothing to plot, so the method returns
                ' after the right-hand panel and separators.
                j = tmpCount - DisplayDataIndex - 1
                If j <= 0 And DisplayDataIndex <= 2 Then
                    g.Dispose()

                    Exit Sub
                End If
                ' CollectDataIndex is the first raw sample not yet converted. It advances for
                ' every sample, even one from a disabled channel, so the next call resumes exactly
                ' where this one stopped.
                CollectDataMod1 = CollectDataIndex
                For c = CollectDataMod1 To tmpData.Length - 1
                    ' tmpData interleaves MaxChannels values per frame, so the remainder gives the
                    ' physical channel. For example, with MaxChannels 8, sample 19 belongs to
                    ' channel 3.
                    yc = c Mod MaxChannels
                    If yc Mod MaxChannels = 0 Then
                        ' BaselineIndex restarts at each frame and counts enabled channels only.
                        ' baselineAdd is indexed by display row here, not by physical channel.
                        BaselineIndex = 0
                    End If
                    ' Only enabled channels produce display values. DisplayData frames are
                    ' therefore RunChannels wide, provided RunChannels equals the number of
                    ' enabled channels.
                    If ChannelsStatus(yc) Then
                        ' Past NumPoints, the array grows by exactly one element per new value.
                        If DisplayDataIndex >= NumPoints Then
                            ReDim Preserve DisplayData(DisplayDataIndex)
                        End If
                        ' Value = (raw − zero offset − baseline shift) / calibration factor, using
                        ' the calibrated set once calibration has succeeded and the initial set
                        ' otherwise. For example, raw 30, offset 5, shift 1 and factor 2 give 12.
                        ' The factor may depend on the raw value, because that value is passed in.
                        If CalibrationSuccess Then
                            DisplayData(DisplayDataIndex) = (tmpData(c) - AverageLow(yc) - baselineAdd(BaselineIndex)) / clsClass1.GetCalibrationIndex(yc, CalibrationIndex(yc), tmpData(c))
                        Else
                            DisplayData(DisplayDataIndex) = (tmpData(c) - iniAverageLow(yc) - baselineAdd(BaselineIndex)) / clsClass1.GetCalibrationIndex(yc, iniCalibrationIndex(yc), tmpData(c))
                        End If

                        ' While Timer1 runs, a prompt string is drawn near the centre of the
                        ' picture, once for each converted value.
                        If Timer1.Enabled Then
                            Using promptBrush As New SolidBrush(channelTime.fColor)
                                g.DrawString(Jiaoyan_str, font_mark200, promptBrush, (picDisplayWave.Width - 200) \ 2, (picDisplayWave.Height - 200) \ 2)
                            End Using
                        End If
                        BaselineIndex += 1
                        ' Baseline adjustment collects RunChannels × 50 converted values, which is
                        ' 50 frames. It then sums each row's 50 values into baseline, divides by
                        ' 50, and adds that average to the row's baselineAdd. Later frames are
                        ' then shifted down by the average. baseline is added to rather than
                        ' cleared here, so anything it held beforehand is included in the result.
                        If bAdjustBaseline = True Then
                            If AdjustBaselineIndex < RunChannels * 50 Then
                                AdjustBaseline(AdjustBaselineIndex) = DisplayData(DisplayDataIndex)
                                AdjustBaselineIndex += 1
                            Else
                                bAdjustBaseline = False
                                For dd = 0 To AdjustBaselineIndex \ RunChannels - 1
                                    For j2 = 0 To RunChannels - 1
                                        baseline(j2) += AdjustBaseline(dd * RunChannels + j2)
                                    Next
                                Next
                                For dd = 0 To RunChannels - 1
                                    baseline(dd) = baseline(dd) / 50
                                    baselineAdd(dd) += baseline(dd)
                                Next
                                MessageBox.Show("基线调整成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                        ' While saving, every converted value is copied unless paused. Values that
                        ' arrive during a pause are dropped, not buffered.
                        If dataSaving Then
                            If bPause Then

                            Else
                                If SaveDataIndex >= NumPoints Then
                                    ReDim Preserve SaveData(SaveDataIndex)
                                End If
                                SaveData(SaveDataIndex) = DisplayData(DisplayDataIndex)
                                SaveDataIndex += 1
                            End If
                        End If
                        ' DisplayDataIndex counts converted values of enabled channels only.
                        ' (DisplayDataIndex − 1) \ k is therefore the index of the newest frame.
                        DisplayDataIndex += 1
                    End If
                    CollectDataIndex += 1
                Next

                ' Scrolling view: the newest frame sits at x = width − 80 and older frames step
                ' left by DisplayPix each. tmp2 is the oldest frame that still fits, clamped to 1
                ' so that frame dd − 1 is never negative. For example, width 880 gives tmp1 800;
                ' with DisplayPix 2, that is 400 frames, so a newest frame of 1000 gives tmp2 600.
                If DisplayMode Then
                    tmp1 = picDisplayWave.Width - 80
                    tmp2 = (DisplayDataIndex - 1) \ k - tmp1 / DisplayPix
                    If tmp2 <= 1 Then
                        tmp2 = 1
                    End If

                    CurrentDisplayCatheter = catheterLength
                    Dim bFirstAdd As Boolean = True
                    ' Pixels per unit: each band spans 100 units at scale 1. For example, a 200 px
                    ' band gives 2 px per unit.
                    yuInit = (picDisplayWave.Height - juliHeight8) / k / 100

                    ' Each segment joins frame dd at tmp1 to frame dd − 1 at tmp1 − DisplayPix. y
                    ' = BaseChannelsValue(row) − value × yuInit, so higher values are drawn higher
                    ' up. Rows flagged in RightRectStatus are additionally divided by ScaleY.
                    For dd = (DisplayDataIndex - 1) \ k - 1 To tmp2 Step -1
                        Dim cj As Single
                        For j2 = 0 To k - 1
                            If RightRectStatus(j2) Then

                                g.DrawLine(WaveColor(j2), CInt(tmp1), CInt(BaseChannelsValue(j2) - DisplayData(dd * k + j2) * yuInit / ScaleY), CInt(tmp1 - DisplayPix), CInt(BaseChannelsValue(j2) - DisplayData((dd - 1) * k + j2) * yuInit / ScaleY))
                            Else
                                g.DrawLine(WaveColor(j2), CInt(tmp1), CInt(BaseChannelsValue(j2) - DisplayData(dd * k + j2) * yuInit), CInt(tmp1 - DisplayPix), CInt(BaseChannelsValue(j2) - DisplayData((dd - 1) * k + j2) * yuInit))
                            End If

                            ' Numeric readouts are printed only for the first frame drawn, which
                            ' is the newest in this view. There is one per row, at three-quarters
                            ' of the band height on the right edge.
                            If bFirstAdd Then
                                tmp0 = clsClass1.ConvertToCsng_Point(DisplayData(dd * k + j2), 1)   '20141014
                                g.DrawString(tmp0.ToString, font_Mark13, mmHg_Brush(j2), picDisplayWave.Width - 50, j2 * heightFenge + heightFenge * 3 \ 4)


                                ' Position labels accumulate CatheterJJU over the eight physical
                                ' channels and print catheterLength minus the running total for
                                ' each enabled channel, filling rows from the bottom up. For
                                ' example, length 50 and spacings 3 and 5 label the bottom row 47
                                ' and the next row up 42.
                                If catheterLength > 0 Then
                                    cj = 0
                                    Dim rowIndex As Integer = RunChannels - 1
                                    For c = 0 To 7
                                        cj = cj + CatheterJJU(c)
                                        If ChannelsStatus(c) Then
                                            g.DrawString((catheterLength - cj).ToString, font_Mark13, mmHg_Brush(j2), picDisplayWave.Width - 40, rowIndex * heightFenge + heightFenge \ 4)
                                            rowIndex -= 1
                                        End If
                                    Next
                                End If

                            End If


                        Next

                        bFirstAdd = False
                        ' A time label is drawn under every hundredth frame index, at that frame's
                        ' x position.
                        If dd Mod 100 = 0 Then
                            Dim timeText As String

                            timeText = ConvertIntToTime(dd)

                            Using timeBrush As New SolidBrush(channelTimeK.fColor)
                                g.DrawString(timeText.ToString, font_Mark13, timeBrush, tmp1, picDisplayWave.Height - 20)
                            End Using
                        End If


                        ' DefaultEventArray holds one event code per frame, and 0 means no event.
                        ' Codes 204, 205 and 207–249 match no case and draw nothing.
                        bmpIndex = 0
                        bmpTag = DefaultEventArray(dd)
                        If DefaultEventArray(dd) > 0 Then
                            Select Case DefaultEventArray(dd)
                                Case 201 '进餐
                                    g.DrawImage(bmp_icon(0), CInt(tmp1), bmpIndex, bmp_icon(0).Width, bmp_icon(0).Height)
                                    g.DrawLine(MarkPen, CInt(tmp1 + bmp_icon(0).Width \ 2), 20, CInt(tmp1 + bmp_icon(0).Width \ 2), DisplayWaveHeight - 10)
                                    g.DrawString(WSwallow(dd).ToString, font_Mark, mark_brush, tmp1, bmpIndex + bmp_icon(0).Height)

                                Case 202 '餐后
                                    g.DrawImage(bmp_icon(1), CInt(tmp1), bmpIndex, bmp_icon(1).Width, bmp_icon(1).Height)
                                    g.DrawLine(MarkPen, CInt(tmp1 + bmp_icon(1).Width \ 2), 20, CInt(tmp1 + bmp_icon(1).Width \ 2), DisplayWaveHeight - 10)
                                    g.DrawString(DSwallow(dd).ToString, font_Mark, mark_brush, tmp1, bmpIndex + bmp_icon(1).Height)
                                Case 203 '体位
                                    g.DrawImage(bmp_icon(2), CInt(tmp1), bmpIndex, bmp_icon(2).Width, bmp_icon(2).Height)

                                Case 206
                                    g.DrawImage(bmp_icon(3), CInt(tmp1), bmpIndex, bmp_icon(3).Width, bmp_icon(3).Height)

                                ' Codes 1–200 draw an entry or exit icon and line according to
                                ' UpDownDropEvent. They then label each enabled row with code ×
                                ' 0.5 minus the cumulative spacing. For example, code 100 with a
                                ' first spacing of 3 gives 47 on the bottom row.
                                Case Is <= 200 '引导线
                                    If UpDownDropEvent(dd) = 1 Then    '进入

                                        g.DrawImage(bmp_icon(4), CInt(tmp1), bmpIndex, bmp_icon(4).Width, bmp_icon(4).Height)
                                        g.DrawLine(MarkPen, CInt(tmp1 + bmp_icon(4).Width \ 2), 20, CInt(tmp1 + bmp_icon(4).Width \ 2), DisplayWaveHeight - 10)
                                    ElseIf UpDownDropEvent(dd) = 2 Then  '离开

                                        g.DrawImage(bmp_icon(5), CInt(tmp1), bmpIndex, bmp_icon(5).Width, bmp_icon(5).Height)
                                        g.DrawLine(MarkPen, CInt(tmp1 + bmp_icon(5).Width \ 2), 20, CInt(tmp1 + bmp_icon(5).Width \ 2), DisplayWaveHeight - 10)
                                    End If

                                    '距离标记 7.26
                                    Dim ttmp As Single = 0
                                    Dim rowIndex As Integer = RunChannels - 1
                                    For c = 0 To 7
                                        ttmp = ttmp + CatheterJJU(c)
                                        If ChannelsStatus(c) Then
                                            Using posBrush As New SolidBrush(WaveClr(9))
                                                g.DrawString((DefaultEventArray(dd) * 0.5 - ttmp).ToString, font_Mark18, posBrush, CInt(tmp1), heightFenge * rowIndex + heightFenge \ 2)
                                            End Using
                                            rowIndex -= 1
                                        End If
                                    Next

                                ' Codes of 250 and above index strArrayDefaultSaving from 250. For
                                ' example, code 252 shows entry 2.
                                Case Is >= 250
                                    g.DrawImage(bmp_icon(6), CInt(tmp1), bmpIndex, bmp_icon(6).Width, bmp_icon(6).Height)
                                    g.DrawString(strArrayDefaultSaving(bmpTag - 250).ToString, font_Mark, mark_brush, tmp1, bmpIndex + bmp_icon(6).Height)
                            End Select
                        End If

                        ' Moves one frame further left for the next, older frame.
                        tmp1 -= DisplayPix
                    Next
                Else
                    ' Sweep view: the plot area holds pixst frames and the trace wraps back to x =
                    ' 0 when it reaches the right edge. With tmp1 800 and DisplayPix 2, pixst is
                    ' 400. A newest frame of 1000 then gives j = 2 and c = 200, so drawing starts
                    ' at frame 600 at x = 400, wraps to 0 at frame 800, and ends at frame 999 at x
                    ' = 398.
                    tmp1 = picDisplayWave.Width - 80
                    tmp2 = 0
                    ' Guards the divisions by DisplayPix that follow.
                    If DisplayPix <= 0 Then Exit Sub
                    pixst = tmp1 / DisplayPix
                    If (DisplayDataIndex - 1) \ k > pixst Then
                        j = (DisplayDataIndex - 1) \ k \ pixst
                        c = (DisplayDataIndex - 1) \ k - j * pixst
                        CurrentDisplayIndex = (j - 1) * pixst + c
                        tmp2 = c * DisplayPix
                    Else
                        CurrentDisplayIndex = 0
                        tmp2 = 0
                    End If
                    tmp0 = (DisplayDataIndex - 1) \ k - tmp1 / DisplayPix
                    If tmp0 <= 1 Then
                        tmp0 = 1
                    End If

                    CurrentDisplayCatheter = catheterLength
                    bFirst = True

                    yuInit = (picDisplayWave.Height - juliHeight8) / k / 100
                    ' The loop stops one frame before the newest because each segment also reads
                    ' frame j + 1.
                    Dim ptr As Integer = (DisplayDataIndex - 1) \ k - 1
                    Dim p As Pen
                    ' A 6 px bar is drawn just after the newest point, covering the seam between
                    ' the new sweep and the old one. It takes the background colour while saving
                    ' and silver otherwise.
                    If dataSaving Then
                        p = New Pen(WaveClr(WaveColorIndex.Background), 6)
                    Else
                        p = New Pen(Color.Silver, 6)
                    End If

                    For j = CurrentDisplayIndex To ptr
                        ' Wraps to the left edge once the plot width is reached.
                        If tmp2 >= picDisplayWave.Width - 80 Then
                            tmp2 = 0
                        End If
                        For c = 0 To k - 1
                            If RightRectStatus(c) Then

                                g.DrawLine(WaveColor(c), CInt(tmp2), CInt(BaseChannelsValue(c) - DisplayData(j * k + c) * yuInit / ScaleY), CInt(tmp2 + DisplayPix), CInt(BaseChannelsValue(c) - DisplayData((j + 1) * k + c) * yuInit / ScaleY))
                            Else

                                g.DrawLine(WaveColor(c), CInt(tmp2), CInt(BaseChannelsValue(c) - DisplayData(j * k + c) * yuInit), CInt(tmp2 + DisplayPix), CInt(BaseChannelsValue(c) - DisplayData((j + 1) * k + c) * yuInit))
                            End If
                            If j = ptr Then
                                g.DrawLine(p, CInt(tmp2 + 3), 0, tmp2 + 3, picDisplayWave.Height)
                            End If
                            ' In this view, readouts come from frame CurrentDisplayIndex, the
                            ' first frame of the pass, and not from the newest frame.
                            If (bFirst = True) Then
                                tmp0 = clsClass1.ConvertToCsng_Point(DisplayData(j * k + c), 1)
                                g.DrawString(tmp0.ToString, font_Mark13, mmHg_Brush(c), picDisplayWave.Width - 50, c * heightFenge + heightFenge * 3 \ 4)

                                Dim ttmp As Single
                                If catheterLength > 0 Then
                                    ttmp = 0
                                    Dim rowIndex As Integer = RunChannels - 1
                                    For c1 As Integer = 0 To 7
                                        ttmp = ttmp + CatheterJJU(c1)
                                        If ChannelsStatus(c1) Then
                                            g.DrawString((catheterLength - ttmp).ToString, font_Mark13, mmHg_Brush(c), picDisplayWave.Width - 40, rowIndex * heightFenge + heightFenge \ 4)
                                            rowIndex -= 1
                                        End If
                                    Next
                                End If
                            End If
                        Next

                        bFirst = False


                        ' A time label is drawn every hundred frames, as in the scrolling view.
                        If (j Mod 100 = 0) Then
                            Dim timeText As String

                            timeText = ConvertIntToTime(j)

                            Using timeBrush As New SolidBrush(channelTimeK.fColor)
                                g.DrawString(timeText.ToString, font_Mark13, timeBrush, tmp2, picDisplayWave.Height - 20)
                            End Using
                        End If

                        ' These event markers follow the same code ranges as the scrolling view,
                        ' drawn at the sweep position tmp2.
                        bmpIndex = 0
                        bmpTag = DefaultEventArray(j)
                        If DefaultEventArray(j) > 0 Then
                            Select Case DefaultEventArray(j)
                                Case 201 '进餐
                                    g.DrawImage(bmp_icon(0), CInt(tmp2), bmpIndex, bmp_icon(0).Width, bmp_icon(0).Height)
                                    g.DrawLine(MarkPen, CInt(tmp2 + bmp_icon(0).Width \ 2), 20, CInt(tmp2 + bmp_icon(0).Width \ 2), DisplayWaveHeight - 10)
                                    g.DrawString(WSwallow(j).ToString, font_Mark, mark_brush, tmp2, bmpIndex + bmp_icon(0).Height)

                                Case 202 '餐后
                                    g.DrawImage(bmp_icon(1), CInt(tmp2), bmpIndex, bmp_icon(1).Width, bmp_icon(1).Height)
                                    g.DrawLine(MarkPen, CInt(tmp2 + bmp_icon(1).Width \ 2), 20, CInt(tmp2 + bmp_icon(1).Width \ 2), DisplayWaveHeight - 10)
                                    g.DrawString(DSwallow(j).ToString, font_Mark, mark_brush, tmp2, bmpIndex + bmp_icon(1).Height)
                                Case 203 '体位
                                    g.DrawImage(bmp_icon(2), CInt(tmp2), bmpIndex, bmp_icon(2).Width, bmp_icon(2).Height)

                                Case 206
                                    g.DrawImage(bmp_icon(3), CInt(tmp2), bmpIndex, bmp_icon(3).Width, bmp_icon(3).Height)

                                Case Is <= 200 '引导线
                                    If UpDownDropEvent(j) = 1 Then    '进入

                                        g.DrawImage(bmp_icon(4), CInt(tmp2), bmpIndex, bmp_icon(4).Width, bmp_icon(4).Height)
                                        g.DrawLine(MarkPen, CInt(tmp2 + bmp_icon(4).Width \ 2), 20, CInt(tmp2 + bmp_icon(4).Width \ 2), DisplayWaveHeight - 10)
                                    ElseIf UpDownDropEvent(j) = 2 Then  '离开

                                        g.DrawImage(bmp_icon(5), CInt(tmp2), bmpIndex, bmp_icon(5).Width, bmp_icon(5).Height)
                                        g.DrawLine(MarkPen, CInt(tmp2 + bmp_icon(5).Width \ 2), 20, CInt(tmp2 + bmp_icon(5).Width \ 2), DisplayWaveHeight - 10)
                                    End If
                                    Dim ttmp As Single = 0
                                    Dim rowIndex As Integer = RunChannels - 1
                                    For c = 0 To 7
                                        ttmp = ttmp + CatheterJJU(c)
                                        If ChannelsStatus(c) Then
                                            Using posBrush As New SolidBrush(WaveClr(9))
                                                g.DrawString((DefaultEventArray(j) * 0.5 - ttmp).ToString, font_Mark18, posBrush, CInt(tmp2), heightFenge * rowIndex + heightFenge \ 2)
                                            End Using
                                            rowIndex -= 1
                                        End If
                                    Next

                                Case Is >= 250
                                    g.DrawImage(bmp_icon(6), CInt(tmp2), bmpIndex, bmp_icon(6).Width, bmp_icon(6).Height)
                                    g.DrawString(strArrayDefaultSaving(bmpTag - 250).ToString, font_Mark, mark_brush, tmp2, bmpIndex + bmp_icon(6).Height)

                            End Select
                        End If

                        ' Advances to the next, newer frame.
                        tmp2 = tmp2 + DisplayPix

                    Next ' j
                    p.Dispose()
                End If

                ' During a timed event, the remaining time (Event_spantime − Event_CurrentTime) is
                ' shown at the lower left, but only while it is positive.
                If bWetSwallow Then
                    Dim t_ms As Integer = Event_spantime - Event_CurrentTime
                    If t_ms > 0 Then
                        g.DrawString(t_ms & " S", time_font, time_brush, 0, picDisplayWave.Height - 50)
                    End If

                End If

            End If
            g.Dispose()
        Catch ev As Exception
            ' The failure is logged to the Eventlog table, with single quotes in the message
            ' doubled so they fit inside the SQL literal, and then shown to the user.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format$(Date.Now, "Short Date") & "','" & "WaveDraw" & "','" & Replace(ev.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ev.Message, "WaveDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Each tick runs one poll of the device.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        GetPressureData()

    End Sub
    ''' <summary>
    ''' When linked, sends an eight-byte request and reads 73-byte replies, each checked against
    ''' fixed header and trailer bytes. Byte 4 gives the number of frames. Every valid frame adds 8
    ''' to 32 values to tmpData. When not linked, it tries to open the device instead, so polling
    ''' reconnects on a later tick.
    ''' </summary>
    Public Sub GetPressureData()
        Dim bTwo As Boolean = False
        Dim bg(7) As Byte
        'read
        bg(0) = &H55
        bg(1) = &H55
        bg(2) = &H5
        bg(3) = 0
        bg(4) = 0
        bg(5) = 0
        bg(6) = &HAA
        bg(7) = &HAA
        Dim RBuf(72) As Byte
        Dim byteRead As Integer

        Dim ftState As FT_STATUS
        Dim bNg As Boolean = False
        Dim RxBytes As Integer = 10
        Dim TxBytes As Integer = 10
        Dim EventStatus As Integer = 11
        Dim strXueWurenData As String = ""
        Try
            If LinkDeviceOK Then
                RBuf = New Byte(72) {}
                ' After a short pause, anything pending beyond one reply's length is read off and
                ' discarded, so the next read begins with the reply to this request.
                System.Threading.Thread.Sleep(10)
                FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventStatus)
                Dim bb() As Byte
                If RxBytes > 73 Then

                    ReDim bb(RxBytes - 1)
                    FT_Read(FT_Handle, bb, RxBytes, byteRead)

                End If

                ' If the request cannot be written, the handle is closed and LinkDeviceOK is
                ' cleared, so the next tick tries to reconnect.
                ftState = FT_Write(FT_Handle, bg, 8, 8)
                If ftState = FT_STATUS.FT_OK Then
                    ftState = FT_Read(FT_Handle, RBuf, 73, byteRead)

                    If RBuf(0) = &H55 And RBuf(1) = &H55 And RBuf(2) = &H5 And RBuf(3) = 8 And RBuf(71) = 170 And RBuf(72) = 170 Then
                        bNg = False
                    Else
                        bNg = True
                    End If

                    If ftState = FT_STATUS.FT_OK AndAlso Not bNg Then
                        Dim j, jjj As Integer
                        jjj = RBuf(4)
                        For j = 0 To jjj - 1  '帧数

                            ' The first frame is already in RBuf. Each later frame needs its own
                            ' 73-byte read and the same header and trailer check.
                            If j <> 0 Then
                                ReDim RBuf(72)
                                ftState = FT_Read(FT_Handle, RBuf, 73, byteRead)
                                bNg = Not (RBuf(0) = &H55 And RBuf(1) = &H55 And RBuf(2) = &H5 And RBuf(3) = 8 And RBuf(71) = 170 And RBuf(72) = 170)
                            End If
                            If ftState = FT_STATUS.FT_OK AndAlso Not bNg Then
                                ' A frame is used only if its index byte matches its position and
                                ' it holds one to four groups.
                                If RBuf(5) = j And RBuf(6) >= &H10 And RBuf(6) <= &H40 Then

                                    ' Byte 6 ÷ 16 gives the number of 16-byte groups, from 1 to 4.
                                    ' Each group holds eight values starting at offset 7 + 16·jj,
                                    ' stored high byte first, which makes one interleaved frame of
                                    ' eight channels.
                                    For jj = 0 To (RBuf(6) \ &H10) - 1  ' 0~ 7
                                        Dim k As Single = tmpCount \ 8
                                        For c As Integer = 7 To 21 Step 2
                                            ReDim Preserve tmpData(tmpCount)

                                            If FT_Serial_Number = "MDM-A1-232R" Then
                                                ' The offset and divisor depend on the device serial
                                                ' number. In the other branch, for example, bytes
                                                ' 0x43 and 0x68 give 17256, minus 17000 is 256, and
                                                ' 256 ÷ 107 ≈ 2.39.
                                                Dim tmp1 As Single = (RBuf(jj * 16 + c) * 256 + RBuf(jj * 16 + c + 1)) - 13800
                                                tmpData(tmpCount) = tmp1 / 93.55   '10mmhg  mv/mmHg (0.1070697556934794756232406030361) 
                                            Else

                                                ''新采集器 
                                                Dim tmp1 As Single = (RBuf(jj * 16 + c) * 256 + RBuf(jj * 16 + c + 1)) - 17000   '10mmhg  mv/mmHg (0.1070697556934794756232406030361) 
                                                tmpData(tmpCount) = tmp1 / 107
                                            End If
                                            ' c runs 7, 9, …, 21, which maps to channels 0 to 7.
                                            Dim jj1 As Integer = (c - 7) \ 2
                                            ' During calibration, each value, less its channel's
                                            ' baseline shift, is also collected for later use.
                                            If bCalibration Then
                                                ReDim Preserve tmpCalibrationArray(tmpCalibrationIndex)
                                                ' Here baselineAdd is indexed by display row, so the
                                                ' row of physical channel jj1 is found first.
                                                tmpCalibrationArray(tmpCalibrationIndex) = tmpData(tmpCount) - BaselineAddOf(baselineAdd, jj1)
                                                tmpCalibrationIndex += 1
                                            End If
                                            tmpCount += 1
                                        Next

                                    Next
                                End If
                            End If
                        Next
                        ' On the first successful batch, the collected values are thrown away:
                        ' tmpCount goes back to 0 and tmpData is reallocated with a single
                        ' element.
                        If bFirstGetData Then
                            tmpCount = 0

                            ReDim tmpData(tmpCount)
                            bFirstGetData = False
                        End If
                    End If
                Else
                    FT_Close(FT_Handle)
                    LinkDeviceOK = False
                End If
            Else
                ' Makes at most two attempts to open device 0, 20 ms apart. A successful attempt
                ' resets the device and sets 50 ms read and write timeouts before marking the link
                ' as up.
                For j2 As Integer = 0 To 1

                    ftState = FT_Open(0, FT_Handle)

                    If ftState = FT_STATUS.FT_OK Then

                        FT_ResetDevice(FT_Handle)
                        FT_SetTimeouts(FT_Handle, 50, 50)

                        LinkDeviceOK = True

                        Exit For


                    End If
                    System.Threading.Thread.Sleep(20)

                Next

            End If




        Catch ex As Exception
            ' Logged like the drawing errors; the message box also reports the last byte count
            ' read.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format$(Date.Now, "Short Date") & "','" & "GetPressureData" & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message & "数据:" & byteRead.ToString, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Maps event codes to entries of Markbmp; note that 203 maps to entry 3 and 206 maps to entry
    ''' 2. Any other code returns Nothing.
    ''' </summary>
    Private Function GetMarkBmp(ByVal bmpValue As Integer) As Image
        Try
            Select Case bmpValue
                Case 201
                    Return (Markbmp(0))
                Case 202
                    Return (Markbmp(1))
                Case 203
                    Return (Markbmp(3))
                Case 206
                    Return (Markbmp(2))
            End Select
        Catch ev As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format$(Date.Now, "Short Date") & "','" & "GetMarkBmp" & "','" & Replace(ev.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ev.Message, "GetMarkBmp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Nothing
    End Function

    Private Sub tspBtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBtnSave.Click

        btnSaveClick()
    End Sub

    ''' <summary>
    ''' Sets dataSaving only when SaveDataF succeeds, which makes WaveDraw start copying converted
    ''' values into SaveData. The Save button is disabled at the same time.
    ''' </summary>
    Private Sub btnSaveClick()


        If clsclsSavedata.SaveDataF(OperationType) Then
            tspBtnSave.Enabled = False
            dataSaving = True
        End If
    End Sub

    Private Sub tspBtnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBtnStop.Click
        btnStop()
    End Sub
    ''' <summary>
    ''' A disabled Save button is taken to mean saving was started. The saved length is then set to
    ''' the index of the last stored value (SaveDataIndex − 1) before the save is confirmed.
    ''' </summary>
    Private Sub btnStop()
        If tspBtnSave.Enabled = False Then '已经保存数据
            fileLength = SaveDataIndex - 1
            clsclsSavedata.Confirmed_SaveData()
        End If
        tspBtnSave.Enabled = False
        tspBtnStart.Enabled = True
        tspBtnStop.Enabled = False
        tspbtnCalibration.Enabled = True
        If dataSaving Then
            dataSaving = False
        End If
        ' Stopping Timer2 ends device polling; the device handle is left open.
        Timer2.Enabled = False

    End Sub

End Class

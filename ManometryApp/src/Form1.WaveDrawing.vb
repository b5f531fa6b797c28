' Turns raw pressure samples into calibrated per-channel waveforms, polls the acquisition device,
' and records save, stop and catheter-move actions for a form that shows these waves live. Each
' WaveDraw call converts the not-yet-converted whole frames of tmpData into DisplayData, and also
' into SaveData while saving is on and not paused. It then draws the latest steps either as a
' strip scrolling leftward or as a left-to-right sweep that wraps at the margin. Timer2_Tick feeds
' GetPressureData, which writes a request and appends the reply bytes to bioFeedbackData. The save
' and stop handlers set dataSaving, and CatheterUp writes event codes; WaveDraw reads both. These
' methods share the counters DisplayDataIndex, SaveDataIndex and CollectDataIndex, so each one's
' position stays in step with the others.
Imports YZ_PACS
Imports System.Threading
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "变量定义"
    '****************相邻吞咽幅值
    '********************调整基线***********
    '*************************************
    '***********注水算法
    '湿吞咽质量监控时显示-注水区压力曲线时使用
    '***********************************
#End Region

    ''' <summary>
    ''' 绘制波形
    ''' </summary>
    ''' <param name="g"></param>
    ''' <remarks></remarks>
    Private Sub WaveDraw(ByVal g As Graphics)
        Dim CurrentLeft As Integer
        Dim baseheight As Integer
        Dim ChIndex As Integer
        Dim BaseEventWidth As Integer
        Dim DataTmpIndex As Integer
        Dim BaselineIndex As Integer
        Dim EventValue As Integer
        Try
            ' Nothing is drawn until StartDisplayWave is set, but g is still disposed on this
            ' exit, as on the normal exit, so WaveDraw always takes ownership of the Graphics it
            ' is given.
            If StartDisplayWave = False Then
                g.Dispose()
                Exit Sub
            End If
            ' RightPicDraw runs before any wave line, so the waves and labels below are painted
            ' over whatever it draws.
            RightPicDraw(g)

            CurrentLeft = DisplayWaveWidth
            ' Each running channel gets an equal band of the picture height minus juliHeight8,
            ' using integer division; for example, 620 - 20 = 600 over 6 channels gives 100 px per
            ' band.
            baseheight = (picDisplayWave.Height - juliHeight8) \ RunChannels
            For ChIndex = 0 To RunChannels - 1
                g.DrawLine(pen1, 0, (ChIndex + 1) * baseheight, DisplayWaveWidth, (ChIndex + 1) * baseheight)
            Next
            ' DisplayData holds one value per running channel per time step, interleaved, so step
            ' i occupies DisplayData(i*BaseEventWidth) through DisplayData(i*BaseEventWidth +
            ' BaseEventWidth - 1).
            BaseEventWidth = RunChannels
            ' The method leaves early only when there is no surplus over tmpCount and at most 2
            ' values have been converted; for example, tmpCount 3 and DisplayDataIndex 2 give
            ' iCount 0 and exit. Both sides of And are evaluated.
            Dim iCount As Integer = tmpCount - DisplayDataIndex - 1
            If iCount <= 0 And DisplayDataIndex <= 2 Then
                g.Dispose()
                Exit Sub
            End If

            ' CollectDataIndex is rounded down to a frame boundary so conversion always starts at
            ' channel 0 of a frame; with MaxChannels 8, 21 becomes 16.
            While CollectDataIndex Mod MaxChannels <> 0
                CollectDataIndex = CollectDataIndex - 1
            End While
            Dim ii As Integer
            ii = CollectDataIndex
            Dim jj As Integer
            jj = tmpData.Length
            ' The end is trimmed to whole frames so a partial trailing frame is not converted; a
            ' length of 100 with 8 channels stops at 96.
            While jj Mod MaxChannels <> 0
                jj = jj - 1
            End While

            ' Each tmpData element is one raw channel of one frame; the channel is the position
            ' within the frame.
            For DataTmpIndex = ii To jj - 1
                ChIndex = DataTmpIndex Mod MaxChannels
                ' BaselineIndex restarts at each frame and counts only enabled channels, so
                ' baselineAdd is indexed by display position rather than by raw channel.
                If ChIndex Mod MaxChannels = 0 Then
                    BaselineIndex = 0
                End If
                ' Disabled channels produce no DisplayData value, but CollectDataIndex still
                ' advances past them below.
                If ChannelsStatus(ChIndex) = True Then
                    'inc datasize 1
                    If DisplayDataIndex >= NumPoints Then
                        ' Past NumPoints, the array grows one element at a time, with an upper
                        ' bound of exactly DisplayDataIndex so the new value fits.
                        ReDim Preserve DisplayData(DisplayDataIndex)
                    End If
                    ' A selector of 0 is replaced by 1 before it is passed to GetCalibrationIndex
                    ' on the uncalibrated path.
                    If iniCalibrationIndex(ChIndex) = 0 Then
                        iniCalibrationIndex(ChIndex) = 1
                    End If
                    ' Both branches take the raw count minus the channel zero offset and the
                    ' accumulated baseline correction, then divide by the value
                    ' GetCalibrationIndex returns; only the offset and selector arrays differ.
                    If CalibrationSuccess Then
                        '标定成功时，数据显示计算直接加上检定参数
                        '数据=(原通道硬件数据-检定时测量的零点值[同检定时通道的压力值])*系数
                        DisplayData(DisplayDataIndex) = (tmpData(DataTmpIndex) - AverageLow(ChIndex) - baselineAdd(BaselineIndex)) / clsClass1.GetCalibrationIndex(ChIndex, CalibrationIndex(ChIndex), tmpData(DataTmpIndex))
                    Else
                        '数据=(原通道硬件数据-检定时测量的零点值[同检定时通道的压力值])*系数
                        DisplayData(DisplayDataIndex) = (tmpData(DataTmpIndex) - iniAverageLow(ChIndex) - baselineAdd(BaselineIndex)) / clsClass1.GetCalibrationIndex(ChIndex, iniCalibrationIndex(ChIndex), tmpData(DataTmpIndex))
                    End If
                    '绘制"请标定文字"
                    If Timer1.Enabled Then
                        ' The prompt is centred by offsetting the picture's midpoint by 200 px in
                        ' each direction. It is drawn inside the sample loop, so it is repeated
                        ' once for each converted value.
                        Using promptBrush As New SolidBrush(channelTime.fColor)
                            g.DrawString(Jiaoyan_str, font_mark200, promptBrush, (picDisplayWave.Width - 200) \ 2, (picDisplayWave.Height - 200) \ 2)
                        End Using
                    End If

                    BaselineIndex = BaselineIndex + 1
                    '调整基线
                    If bAdjustBaseline Then
                        ' RunChannels * 50 values means 50 complete frames are collected; with 6
                        ' channels that is 300 values.
                        If AdjustBaselineIndex < (RunChannels * 50) Then
                            AdjustBaseline(AdjustBaselineIndex) = DisplayData(DisplayDataIndex)
                            AdjustBaselineIndex += 1
                        Else
                            ' Clearing the flag first means the averaging below runs once per
                            ' adjustment request.
                            bAdjustBaseline = False
                            ' AdjustBaselineIndex \ RunChannels is 50 here, so this sums each
                            ' channel's 50 samples. baseline(j) is added to rather than assigned.
                            For i As Integer = 0 To (AdjustBaselineIndex \ RunChannels) - 1
                                For j As Integer = 0 To RunChannels - 1
                                    baseline(j) += AdjustBaseline(i * RunChannels + j)
                                Next
                            Next
                            For ind As Integer = 0 To RunChannels - 1
                                ' Dividing by 50 turns each sum into the mean of the 50 collected
                                ' frames.
                                baseline(ind) = baseline(ind) / 50

                                If CalibrationSuccess = True Then
                                    ' The mean is multiplied by the calibration factor of the raw
                                    ' channel behind display position ind, because baselineAdd is
                                    ' subtracted from raw counts before the division in the
                                    ' conversion step.
                                    baselineAdd(ind) += baseline(ind) * CalibrationIndex(RawChannelAt(ind))
                                Else
                                    baselineAdd(ind) += baseline(ind) * iniCalibrationIndex(RawChannelAt(ind))
                                End If
                            Next
                            ' Re-enabling the baseline button after the averaging makes it
                            ' possible to request another adjustment.
                            tspBtnBaseline.Enabled = True
                            MessageBox.Show("基线调整成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    ' SaveData mirrors DisplayData value for value only while saving and not
                    ' paused, and it grows the same way past NumPoints.
                    If dataSaving Then
                        If bPause = False Then
                            If SaveDataIndex >= NumPoints Then
                                ReDim Preserve SaveData(SaveDataIndex)
                            End If
                            SaveData(SaveDataIndex) = DisplayData(DisplayDataIndex)
                            SaveDataIndex += 1
                        End If
                    End If
                    ' DisplayDataIndex counts values, not frames; one step is RunChannels values.
                    DisplayDataIndex += 1

                End If

                ' The index advances for every raw element, so the next call resumes right after
                ' the last converted frame.
                CollectDataIndex += 1
            Next

            ' In scrolling mode, the newest step is drawn at the right edge and older steps are
            ' drawn further left.
            If DisplayMode Then '左起连续波形
                Dim DateEndX As Single
                Dim tmpdatastartPtr As Single
                ' An 80 px right margin is kept free for the value and catheter labels drawn at
                ' Width - 50 and Width - 40.
                DateEndX = picDisplayWave.Width - 80
                ' The oldest visible step is the newest step minus the number of DisplayPix-wide
                ' steps that fit. For example, DisplayDataIndex 6001 with 6 channels gives step
                ' 1000; a width of 880 gives 800 px, which at 2 px per step starts at 600. The
                ' start is clamped to 1 so that i - 1 stays at 0 or more.
                tmpdatastartPtr = (DisplayDataIndex - 1) \ BaseEventWidth - DateEndX / DisplayPix
                If tmpdatastartPtr <= 1 Then
                    tmpdatastartPtr = 1
                End If
                CurrentDisplayCatheter = catheterLength
                Dim DsiplayInterval As Boolean = True
                Dim ScaleYCsng As Single
                ' One band height spans 100 data units; with a 100 px band, one unit is 1 px.
                ScaleYCsng = ((picDisplayWave.Height - juliHeight8) / BaseEventWidth) / 100
                ' Walking backward, each pass draws the segment from step i at DateEndX to step i
                ' - 1 one DisplayPix to the left.
                For i As Integer = (DisplayDataIndex - 1) \ BaseEventWidth - 1 To tmpdatastartPtr Step -1
                    For index As Integer = 0 To BaseEventWidth - 1
                        Using wavePen As New Pen(WaveClr(index), 2)
                            If RightRectStatus(index) = True Then
                                ' y is the channel's base line minus the scaled value, so higher
                                ' pressure draws higher on screen. Channels flagged in
                                ' RightRectStatus are also divided by ScaleY.
                                g.DrawLine(wavePen, CInt(DateEndX), CInt(BaseChannelsValue(index) - DisplayData(i * BaseEventWidth + index) * ScaleYCsng / ScaleY), CInt(DateEndX - DisplayPix), CInt(BaseChannelsValue(index) - DisplayData(((i - 1) * BaseEventWidth) + index) * ScaleYCsng / ScaleY))
                            Else
                                g.DrawLine(wavePen, CInt(DateEndX), CInt(BaseChannelsValue(index) - DisplayData(i * BaseEventWidth + index) * ScaleYCsng), CInt(DateEndX - DisplayPix), CInt(BaseChannelsValue(index) - DisplayData(((i - 1) * BaseEventWidth) + index) * ScaleYCsng))
                            End If
                        End Using
                        ' The flag is true only on the first outer pass, which is the newest step,
                        ' so the numeric readout shows each channel's latest value.
                        If DsiplayInterval Then
                            Dim tmpValue As Single
                            tmpValue = clsClass1.ConvertToCsng_Point(DisplayData(i * BaseEventWidth + index), 1)
                            ' The readout sits in the right margin, three quarters of the way down
                            ' the channel's band.
                            g.DrawString(tmpValue, font_Mark13, mmHg_Brush(index), picDisplayWave.Width - 50, index * baseheight + baseheight * 3 \ 4)

                            ' Spacings in CatheterJJU are summed over all 8 raw channels, but only
                            ' enabled channels get a label, filled from the bottom band upward.
                            ' For example, a length of 40 with spacing 3 and channels 0 and 2
                            ' enabled gives 37 on the bottom row and 31 on the row above.
                            If catheterLength > 0 Then
                                Dim tmpcatheter As Single = 0
                                Dim CatheterRow As Integer = RunChannels - 1
                                For K As Integer = 0 To 7
                                    tmpcatheter += CatheterJJU(K)
                                    If ChannelsStatus(K) Then
                                        g.DrawString(catheterLength - tmpcatheter, font_Mark13, mmHg_Brush(index), picDisplayWave.Width - 40, CatheterRow * baseheight + baseheight \ 4)
                                        CatheterRow -= 1
                                    End If
                                Next
                            End If
                        End If

                    Next
                    DsiplayInterval = False
                    ' A time label is drawn every 100 steps, with text from ConvertIntToTime of
                    ' the step index.
                    If i Mod 100 = 0 Then
                        Dim tmpsecond As String
                        tmpsecond = ConvertIntToTime(i)
                        Using timeBrush As New SolidBrush(channelTimeK.fColor)
                            g.DrawString(tmpsecond.ToString, font_Mark13, timeBrush, DateEndX, picDisplayWave.Height - 20)
                        End Using
                    End If
                    ChIndex = 0
                    ' Events are keyed by step index. Codes 201 and 202 draw an icon, a vertical
                    ' mark line and a count; 203 and 206 draw an icon only. Codes 1 to 200 are
                    ' catheter positions, and codes from 250 up index strArrayDefaultSaving. Codes
                    ' 204, 205 and 207 to 249 draw nothing.
                    EventValue = DefaultEventArray(i)
                    If DefaultEventArray(i) > 0 Then
                        Select Case DefaultEventArray(i)
                            Case 201
                                g.DrawImage(bmp_icon(0), CInt(DateEndX), ChIndex, bmp_icon(0).Width, bmp_icon(0).Height)
                                g.DrawLine(MarkPen, CInt(DateEndX + (bmp_icon(0).Width \ 2)), 20, CInt(DateEndX + (bmp_icon(0).Width \ 2)), DisplayWaveHeight - 10)
                                g.DrawString(WSwallow(i).ToString, font_Mark, mark_brush, DateEndX, ChIndex + bmp_icon(0).Height)
                            Case 202
                                g.DrawImage(bmp_icon(1), CInt(DateEndX), ChIndex, bmp_icon(1).Width, bmp_icon(1).Height)
                                g.DrawLine(MarkPen, CInt(DateEndX + (bmp_icon(1).Width \ 2)), 20, CInt(DateEndX + (bmp_icon(1).Width \ 2)), DisplayWaveHeight - 10)
                                g.DrawString(DSwallow(i).ToString, font_Mark, mark_brush, DateEndX, ChIndex + bmp_icon(1).Height)
                            Case 203
                                g.DrawImage(bmp_icon(2), CInt(DateEndX), ChIndex, bmp_icon(2).Width, bmp_icon(2).Height)
                            Case 206
                                g.DrawImage(bmp_icon(3), CInt(DateEndX), ChIndex, bmp_icon(3).Width, bmp_icon(3).Height)
                            ' The specific codes are tested first, so this branch only catches
                            ' positive codes up to 200, such as the catheterLength * 2 values
                            ' written by CatheterUp.
                            Case Is <= 200
                                ''''''上下移动事件标注
                                '币标箭头事件
                                If UpDownDropEvent(i) = 1 Then '上移
                                    g.DrawImage(bmp_icon(4), CInt(DateEndX), ChIndex, bmp_icon(4).Width, bmp_icon(4).Height)
                                    g.DrawLine(MarkPen, CInt(DateEndX + (bmp_icon(4).Width \ 2)), 20, CInt(DateEndX + (bmp_icon(4).Width \ 2)), DisplayWaveHeight - 10)
                                ElseIf UpDownDropEvent(i) = 2 Then '下移
                                    g.DrawImage(bmp_icon(5), CInt(DateEndX), ChIndex, bmp_icon(5).Width, bmp_icon(5).Height)
                                    g.DrawLine(MarkPen, CInt(DateEndX + (bmp_icon(5).Width \ 2)), 20, CInt(DateEndX + (bmp_icon(5).Width \ 2)), DisplayWaveHeight - 10)
                                End If
                                Dim tmpcatheter As Single = 0
                                Dim CatheterRow As Integer = RunChannels - 1
                                For K As Integer = 0 To 7
                                    tmpcatheter += CatheterJJU(K)
                                    If ChannelsStatus(K) Then
                                        Using posBrush As New SolidBrush(WaveClr(9))
                                            ' Halving undoes the doubling in CatheterUp, and
                                            ' subtracting the running spacing gives each enabled
                                            ' sensor's position; a stored 80 with spacings of 3
                                            ' gives 37, then 34.
                                            g.DrawString((DefaultEventArray(i) / 2 - tmpcatheter).ToString, font_Mark18, posBrush, CInt(DateEndX), baseheight * CatheterRow + baseheight \ 2)
                                        End Using
                                        CatheterRow -= 1
                                    End If
                                Next
                            Case Is >= 250
                                g.DrawImage(bmp_icon(6), CInt(DateEndX), ChIndex, bmp_icon(6).Width, bmp_icon(6).Height)
                                g.DrawString(strArrayDefaultSaving(EventValue - 250).ToString, font_Mark, mark_brush, DateEndX, ChIndex + bmp_icon(6).Height)
                        End Select
                    End If
                    ' The next older step is drawn one step width to the left.
                    DateEndX -= DisplayPix
                Next
            Else '******不是左起连续******
                ' In sweep mode, the wave is drawn left to right from a starting x and wraps to 0
                ' at the right margin, overwriting the oldest data.
                Dim tmpDateEndX As Single
                Dim tmpdatastartPtr As Single
                Dim tmpdatastartValue As Single
                Dim tmpdatastartIndex As Integer
                tmpDateEndX = picDisplayWave.Width - 80
                tmpdatastartPtr = 0
                ' Without this guard, the division by DisplayPix below would fail.
                If DisplayPix <= 0 Then
                    Exit Sub
                End If
                ' Assigning a Single to an Integer rounds; 800 / 3 = 266.67 gives 267 steps per
                ' screen.
                Dim StartX As Integer = tmpDateEndX / DisplayPix
                Dim StartPtr As Integer
                Dim Startmod As Integer
                Dim datastartPtr As Integer
                datastartPtr = (DisplayDataIndex - 1) \ BaseEventWidth
                ' With more data than fits on one screen, drawing starts one screen back, at an x
                ' chosen so the sweep meets the newest step. For example, step 1000 with StartX
                ' 400 gives StartPtr 2, Startmod 200, start index 600 and start x 400 at 2 px per
                ' step. Steps 600 to 799 fill x 400 to 798, wrap, and step 999 lands at x 398.
                If datastartPtr > StartX Then
                    StartPtr = datastartPtr \ StartX
                    Startmod = datastartPtr - StartPtr * StartX
                    tmpdatastartIndex = (StartPtr - 1) * StartX + Startmod
                    tmpdatastartPtr = Startmod * DisplayPix
                Else
                    tmpdatastartIndex = 0
                    tmpdatastartPtr = 0
                End If
                tmpdatastartValue = (DisplayDataIndex - 1) \ BaseEventWidth - tmpDateEndX / DisplayPix
                If tmpdatastartValue <= 1 Then
                    tmpdatastartValue = 1
                End If
                CurrentDisplayCatheter = catheterLength
                Dim DsiplayInterval As Boolean = True
                Dim ScaleYCsng As Single
                ScaleYCsng = ((picDisplayWave.Height - juliHeight8) / BaseEventWidth) / 100
                Dim tmpPen As Pen
                ' The cursor pen is 6 px wide and takes the background colour while saving, or
                ' silver otherwise. It is drawn only at the final step and disposed after the
                ' loop.
                If dataSaving Then
                    tmpPen = New Pen(WaveClr(WaveColorIndex.Background), 6)
                Else
                    tmpPen = New Pen(Color.Silver, 6)
                End If
                For i As Integer = tmpdatastartIndex To (DisplayDataIndex - 1) \ BaseEventWidth - 1

                    ' Reaching the 80 px right margin sends the sweep back to x = 0.
                    If tmpdatastartPtr >= picDisplayWave.Width - 80 Then
                        tmpdatastartPtr = 0
                    End If
                    For index As Integer = 0 To BaseEventWidth - 1
                        Using wavePen As New Pen(WaveClr(index), 2)
                        If RightRectStatus(index) = True Then

                            ' Unlike scrolling mode, each segment runs forward from step i to step
                            ' i + 1.
                            g.DrawLine(wavePen, CInt(tmpdatastartPtr), CInt(BaseChannelsValue(index) - DisplayData(i * BaseEventWidth + index) * ScaleYCsng / ScaleY), CInt(tmpdatastartPtr + DisplayPix), CInt(BaseChannelsValue(index) - DisplayData((i + 1) * BaseEventWidth + index) * ScaleYCsng / ScaleY))
                        Else
                            g.DrawLine(wavePen, CInt(tmpdatastartPtr), CInt(BaseChannelsValue(index) - DisplayData(i * BaseEventWidth + index) * ScaleYCsng), CInt(tmpdatastartPtr + DisplayPix), CInt(BaseChannelsValue(index) - DisplayData((i + 1) * BaseEventWidth + index) * ScaleYCsng))
                        End If
                        End Using
                        ' This is true only on the last step, so the vertical cursor bar marks the
                        ' current sweep position, 3 px right of its x.
                        If i = ((DisplayDataIndex - 1) \ BaseEventWidth) - 1 Then
                            g.DrawLine(tmpPen, CInt(tmpdatastartPtr + 3), 0, tmpdatastartPtr + 3, picDisplayWave.Height)
                        End If
                        If DsiplayInterval Then
                            Dim tmpValue As Single
                            tmpValue = clsClass1.ConvertToCsng_Point(DisplayData(i * BaseEventWidth + index), 1)

                            g.DrawString(tmpValue, font_Mark13, mmHg_Brush(index), picDisplayWave.Width - 50, index * baseheight + baseheight * 3 \ 4)
                            If catheterLength > 0 Then
                                Dim tmpcatheter As Single = 0
                                Dim CatheterRow As Integer = RunChannels - 1
                                For K As Integer = 0 To 7
                                    tmpcatheter += CatheterJJU(K)
                                    If ChannelsStatus(K) Then
                                        g.DrawString(catheterLength - tmpcatheter, font_Mark13, mmHg_Brush(index), picDisplayWave.Width - 40, CatheterRow * baseheight + baseheight \ 4)
                                        CatheterRow -= 1
                                    End If
                                Next
                            End If
                        End If
                    Next
                    DsiplayInterval = False
                    If i Mod 100 = 0 Then
                        Dim tmpsecond As String
                        tmpsecond = ConvertIntToTime(i)
                        Using timeBrush As New SolidBrush(channelTimeK.fColor)
                            g.DrawString(tmpsecond.ToString, font_Mark13, timeBrush, tmpdatastartPtr, picDisplayWave.Height - 20)
                        End Using
                    End If
                    ChIndex = 0
                    EventValue = DefaultEventArray(i)
                    If DefaultEventArray(i) > 0 Then
                        Select Case DefaultEventArray(i)
                            Case 201
                                g.DrawImage(bmp_icon(0), CInt(tmpdatastartPtr), ChIndex, bmp_icon(0).Width, bmp_icon(0).Height)
                                g.DrawLine(MarkPen, CInt(tmpdatastartPtr + (bmp_icon(0).Width \ 2)), 20, CInt(tmpdatastartPtr + (bmp_icon(0).Width \ 2)), DisplayWaveHeight - 10)
                                g.DrawString(WSwallow(i).ToString, font_Mark, mark_brush, tmpdatastartPtr, ChIndex + bmp_icon(0).Height)
                            Case 202
                                g.DrawImage(bmp_icon(1), CInt(tmpdatastartPtr), ChIndex, bmp_icon(1).Width, bmp_icon(1).Height)
                                g.DrawLine(MarkPen, CInt(tmpdatastartPtr + (bmp_icon(1).Width \ 2)), 20, CInt(tmpdatastartPtr + (bmp_icon(1).Width \ 2)), DisplayWaveHeight - 10)
                                g.DrawString(DSwallow(i).ToString, font_Mark, mark_brush, tmpdatastartPtr, ChIndex + bmp_icon(1).Height)
                            Case 203
                                g.DrawImage(bmp_icon(2), CInt(tmpdatastartPtr), ChIndex, bmp_icon(2).Width, bmp_icon(2).Height)
                            Case 206
                                g.DrawImage(bmp_icon(3), CInt(tmpdatastartPtr), ChIndex, bmp_icon(3).Width, bmp_icon(3).Height)
                            Case Is <= 200
                                ''''''上下移动事件标注
                                '币标箭头事件
                                If UpDownDropEvent(i) = 1 Then '上移
                                    g.DrawImage(bmp_icon(4), CInt(tmpdatastartPtr), ChIndex, bmp_icon(4).Width, bmp_icon(4).Height)
                                    g.DrawLine(MarkPen, CInt(tmpdatastartPtr + (bmp_icon(4).Width \ 2)), 20, CInt(tmpdatastartPtr + (bmp_icon(4).Width \ 2)), DisplayWaveHeight - 10)
                                ElseIf UpDownDropEvent(i) = 2 Then '下移
                                    g.DrawImage(bmp_icon(5), CInt(tmpdatastartPtr), ChIndex, bmp_icon(5).Width, bmp_icon(5).Height)
                                    g.DrawLine(MarkPen, CInt(tmpdatastartPtr + (bmp_icon(5).Width \ 2)), 20, CInt(tmpdatastartPtr + (bmp_icon(5).Width \ 2)), DisplayWaveHeight - 10)
                                End If

                                Dim tmpcatheter As Single = 0
                                Dim CatheterRow As Integer = RunChannels - 1
                                For K As Integer = 0 To 7
                                    tmpcatheter += CatheterJJU(K)
                                    If ChannelsStatus(K) Then
                                        Using posBrush As New SolidBrush(WaveClr(9))
                                            g.DrawString((DefaultEventArray(i) / 2 - tmpcatheter).ToString, font_Mark18, posBrush, CInt(tmpdatastartPtr), baseheight * CatheterRow + baseheight \ 2)
                                        End Using
                                        CatheterRow -= 1
                                    End If
                                Next
                            Case Is >= 250
                                g.DrawImage(bmp_icon(6), CInt(tmpdatastartPtr), ChIndex, bmp_icon(6).Width, bmp_icon(6).Height)
                                g.DrawString(strArrayDefaultSaving(EventValue - 250).ToString, font_Mark, mark_brush, tmpdatastartPtr, ChIndex + bmp_icon(6).Height)

                        End Select
                    End If
                    ' The x position advances one step width per step; the wrap check at the top
                    ' of the loop brings it back to 0.
                    tmpdatastartPtr += DisplayPix
                Next
                tmpPen.Dispose()
            End If
            ''''''''''''''''''''''''''''''''''''''''''''坚持时间(湿吞咽质量监控)"一次有水吞咽模式"
            If bWetSwallow Then
                Dim RecordTime As Integer
                RecordTime = Event_spantime - Event_CurrentTime
                If RecordTime > 0 Then
                    g.DrawString(RecordTime & " S", time_font, time_brush, 0, picDisplayWave.Height - 50)
                End If
            End If


            g.Dispose()

        Catch ex As Exception
            ' Each handler logs the date, module name and message to the Eventlog table, doubling
            ' single quotes so the message stays inside its SQL string literal, then shows the
            ' error.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','WaveDraw','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "WaveDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    ''' <summary>
    ''' 计时器2-定时20ms接受一次数据
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' The device description selects the read routine; any other description does nothing on
        ' this tick.
        If FT_Description = "GAP-24A" Then
            clsClass1.Get24PressureData()
        ElseIf FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
            GetPressureData()
        End If
    End Sub


    ''' <summary>
    ''' 接受15通道新驱动压力数据
    ''' </summary>
    ''' <remarks></remarks>
    Sub GetPressureData()
        Dim StartGetCom As Boolean = False
        ' The same fixed 8-byte request is written on every tick.
        Dim strCom() As Byte = {&H55, &H55, &H5, &H0, &H0, &H0, &HAA, &HAA}
        Dim tmpRData(72) As Byte
        Dim bytesReaded As Integer = 0
        Dim status As FT_STATUS
        Dim start_data As Boolean = False
        Dim param1 As Integer = 10
        Dim param2 As Integer = 10
        Dim param3 As Integer = 11
        Dim ss_ As String = ""
        Try

            ' While unlinked, the tick only attempts a connection; reading resumes on a later tick
            ' once LinkDeviceOK is true.
            If LinkDeviceOK Then

                ' When iVersion is 1, RtTankPressure runs before the request, followed by a 30 ms
                ' pause.
                If iVersion = 1 Then
                    RtTankPressure()
                    Thread.Sleep(30)
                End If
                ' The 30 ms sleep after writing gives the reply time to arrive before the receive
                ' queue is checked; it blocks the calling thread.
                status = FT_Write(FT_Handle, strCom, 8, 8)
                Thread.Sleep(30)
                If status = FT_STATUS.FT_OK Then
                    '将上次的清空，以免取到残留的数据造成不准
                    ReDim tmpRData(72)
                    ' The first out parameter receives the number of bytes waiting in the receive
                    ' queue.
                    FT_GetStatus(FT_Handle, param1, param2, param3)
                    ' The buffer is sized to exactly the waiting count; a count of 0 gives an
                    ' empty array, and the read is skipped.
                    ReDim tmpRData(param1 - 1)
                    If param1 > 0 Then
                        FT_Read(FT_Handle, tmpRData, param1, bytesReaded)
                        ' On the first read, the batch is discarded and all buffer counters
                        ' restart at 0.
                        If first_read = 1 Then
                            bytesReaded = 0
                            data_index = 0
                            bioFeedbackDataIndex = 0
                            DisplayDataIndex = 0
                            first_read = 0
                        End If
                    End If

                    '并保存数组
                    If bytesReaded > 0 Then
                        ' A batch that would overflow bioFeedbackData restarts writing at 0
                        ' instead of splitting; with a length of 1000, index 980 and 40 bytes, the
                        ' bytes go to 0 through 39.
                        If (bytesReaded + bioFeedbackDataIndex) > bioFeedbackData.Length Then
                            data_index = 0
                            bioFeedbackDataIndex = 0
                        End If
                        For i As Integer = 0 To bytesReaded - 1
                            bioFeedbackData(bioFeedbackDataIndex) = tmpRData(i)
                            bioFeedbackDataIndex += 1
                        Next
                    End If
                Else
                    ' A failed write closes the handle and clears the link flag, so the next tick
                    ' takes the reconnect path.
                    FT_Close(FT_Handle)
                    LinkDeviceOK = False
                End If
            Else
                Linkdevice_FT245R(hardstr)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','GetPressureData','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message & "数据:" & bytesReaded.ToString, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' 得到标注图片对象
    ''' </summary>
    ''' <param name="bmpValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMarkBmp(ByVal bmpValue As Integer) As Image
        Try
            ' Codes map to Markbmp as follows: 203 goes to slot 3 and 206 to slot 2, unlike the
            ' bmp_icon order in WaveDraw. Any other code leaves the function's default Nothing as
            ' the result.
            Select Case bmpValue
                Case 201 '液量吞咽 "W"
                    GetMarkBmp = Markbmp(0)
                Case 202 '干吞咽 "D"
                    GetMarkBmp = Markbmp(1)
                Case 203 '云南刺激标注 "M"
                    GetMarkBmp = Markbmp(3)
                Case 206 '唾液吞咽 "S"
                    GetMarkBmp = Markbmp(2)
            End Select
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','GetMarkBmp','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "GetMarkBmp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function


    ''' <summary>
    ''' 保存数据
    ''' </summary>
    ''' <param name="sender">产生事件的控件</param>
    ''' <param name="e">保存信息</param>
    ''' <remarks></remarks>
    Private Sub tspBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnSave.Click
        btnSaveClick()
    End Sub
    Private Sub btnSaveClick()
        ' Saving starts only when SaveDataF returns True. The disabled save button is the flag
        ' btnStop checks.
        If clsclsSavedata.SaveDataF(OperationType) Then '弹出保存文件对话框
            tspBtnSave.Enabled = False
            dataSaving = True
        End If
    End Sub
    ''' <summary>
    ''' 停止
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tspBtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnStop.Click
        btnStop()
    End Sub
    Private Sub btnStop()
        ' A disabled save button marks a save in progress; fileLength becomes the last SaveData
        ' index written before the data is confirmed.
        If tspBtnSave.Enabled = False Then
            fileLength = SaveDataIndex - 1
            clsclsSavedata.Confirmed_SaveData()
        End If

        tspBtnSave.Enabled = False
        tspBtnStart.Enabled = True
        tspBtnStop.Enabled = False
        tspbtnCalibration.Enabled = True
        fToolstripbtnState(False)
        If dataSaving = True Then
            dataSaving = False
        End If
        ' Stopping Timer2 ends device polling, so no new bytes reach bioFeedbackData.
        Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' 向上移动导管
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CatheterUp()
        Try
            ChangeCurrentStatues()
            ' With no length set, a dialog asks for one, and the event is still recorded afterward
            ' with whatever catheterLength then holds.
            If catheterLength = 0 Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength
                instfrmCatheterLength.ShowDialog()
            Else
                ' For example, 40 - 5 gives 35.
                catheterLength -= DropCatheterValue
            End If
            If dataSaving = True Then
                If bPause = False Then
                    ' The save event goes at SaveData's current step, SaveDataIndex \ RunChannels,
                    ' doubled; 35 becomes 70, which WaveDraw halves back. Lengths up to 100 stay
                    ' within the 1 to 200 position branch.
                    eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2 '单位cm-MMHG
                End If
            End If
            ' DisplayDataIndex \ RunChannels is the step WaveDraw uses as i, so the label and the
            ' up-arrow flag of 1 (icon 4) appear at the current step.
            DefaultEventArray(DisplayDataIndex \ RunChannels) = catheterLength * 2
            '上移标志=1
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = 1 '正常波形上移、下移
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','CatheterUp','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CatheterUp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class

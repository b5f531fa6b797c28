' Turns raw multi-channel pressure readings from a device reached through the FT_ calls into a
' live wave display. On each Timer2 tick, GetPressureData requests frames, checks their framing
' and appends converted samples to tmpData, advancing tmpCount. WaveDraw then reads tmpData from
' CollectDataIndex onward, corrects and calibrates the samples of enabled channels into
' DisplayData (and SaveData while recording), and paints them. Painting either scrolls from the
' right edge or sweeps left to right behind a cursor, with value labels, catheter positions, time
' marks and event icons. Both methods share tmpData, tmpCount and baselineAdd, so a sample is
' drawn only after it has been collected.
Imports ADODB

Imports System.IO.Ports

Imports System.Threading


Imports System.Data.OleDb


Imports System.DateTime

Imports Microsoft.DirectX.DirectSound

Imports System.Drawing.Drawing2D

Imports System.Drawing.Imaging.Encoder

Imports System.Drawing.Imaging

Imports System.Runtime.InteropServices

Partial Public Class frmANOJiechang
    Inherits System.Windows.Forms.Form

    '基线相关

    '盆底提示文字

    '校验画面上提示的字

    Private Sub WaveDraw(ByVal g As Graphics)
        ' WaveDraw disposes the Graphics it is given on the normal path, on the early exit when
        ' nothing new exists and in the error handler, so the caller must not use g after the
        ' call.
        Try
            ' When the display is off nothing is painted, but g is still disposed at the end.
            If StartDisplayWave = True Then
                Dim ychannelsHight As Integer
                Dim _RunChannels As Integer
                Dim i As Integer
                Dim j As Integer
                Dim p As Integer

                ' The right-hand panel is painted first, so the separators and waves below are
                ' drawn over it.
                RightPicDraw(g)

                '显示波形
                Dim iii As Integer
                Dim index As Integer
                Dim index1 As Integer
                Dim index2 As Integer
                Dim index3 As Integer

                ' Each running channel gets an equal band of the area above the bottom margin; for
                ' example, a height of 640, a juliHeight8 of 40 and 4 channels give 150 px per
                ' band, using integer division.
                ychannelsHight = (picDisplayWave.Height - juliHeight8) \ RunChannels

                ' One horizontal separator is drawn under each band, at y = 150, 300, 450 and 600
                ' in the example above.
                For p = 0 To RunChannels - 1
                    g.DrawLine(pen1, 0, (p + 1) * ychannelsHight, DisplayWaveWidth, (p + 1) * ychannelsHight)
                Next
                _RunChannels = RunChannels
                ' Returns early only when both checks hold: no raw samples beyond those already
                ' shown, and at most two display values so far (for example tmpCount 1 with
                ' DisplayDataIndex 0).
                index2 = tmpCount - DisplayDataIndex - 1
                If index2 <= 0 And DisplayDataIndex <= 2 Then
                    g.Dispose()
                    Exit Sub
                End If

                ' CollectDataIndex marks the first raw sample not yet converted, so each call
                ' processes only samples appended since the previous call.
                index3 = CollectDataIndex
                iii = 0
                For index = index3 To tmpData.Length - 1
                    ' Raw samples are interleaved one value per channel, so the position modulo
                    ' MaxChannels gives the hardware channel, and a result of 0 marks the start of
                    ' a new frame.
                    index1 = index Mod MaxChannels

                    If index1 Mod MaxChannels = 0 Then
                        ' iii counts enabled channels within the current frame, so baselineAdd is
                        ' indexed by display position rather than by hardware channel.
                        iii = 0
                    End If
                    ' Samples of disabled channels are skipped but still advance CollectDataIndex,
                    ' so DisplayData holds only enabled channels, row by row.
                    If ChannelsStatus(index1) Then
                        ' Below NumPoints the preallocated array is used; past it, DisplayData
                        ' grows by one element per sample.
                        If DisplayDataIndex >= NumPoints Then
                            ReDim Preserve DisplayData(DisplayDataIndex)
                        End If
                        If CalibrationSuccess = True Then
                            ' Value = (raw − zero offset − baseline correction) / calibration
                            ' factor for this channel and raw value. The calibrated offsets and
                            ' factors are used after a successful calibration, and the initial
                            ' ones otherwise.
                            DisplayData(DisplayDataIndex) = (tmpData(index) - AverageLow(index1) - baselineAdd(iii)) / _
                             clsClass1.GetCalibrationIndex(index1, CalibrationIndex(index1), tmpData(index))
                        Else
                            DisplayData(DisplayDataIndex) = (tmpData(index) - iniAverageLow(index1) - baselineAdd(iii)) / _
                              clsClass1.GetCalibrationIndex(index1, iniCalibrationIndex(index1), tmpData(index))
                        End If

                        '未校验文字提示
                        If Timer1.Enabled = True Then
                            ' While Timer1 runs, the calibration prompt is drawn roughly centred,
                            ' offset by 200 px in each direction.
                            Using promptBrush As New System.Drawing.SolidBrush(channelTime.fColor)
                                g.DrawString(Jiaoyan_str, font_mark200, promptBrush, _
                                             (picDisplayWave.Width - 200) \ 2, (picDisplayWave.Height - 200) \ 2)
                            End Using
                        End If

                        iii = iii + 1

                        '如果需要调整基线
                        If bAdjustBaseline = True Then
                            ' Baseline adjustment collects 50 rows of display values; with 4
                            ' running channels that is 200 samples, stored row by row.
                            If AdjustBaselineIndex < RunChannels * 50 Then
                                AdjustBaseline(AdjustBaselineIndex) = DisplayData(DisplayDataIndex)
                                AdjustBaselineIndex += 1
                            Else
                                bAdjustBaseline = False
                                ' Sums the 50 stored values of each channel. The sample at
                                ' i*RunChannels + j belongs to channel j, because the rows were
                                ' stored in channel order.
                                For i = 0 To AdjustBaselineIndex \ RunChannels - 1
                                    For j = 0 To RunChannels - 1
                                        baseline(j) += AdjustBaseline(i * RunChannels + j)
                                    Next
                                Next
                                For j = 0 To RunChannels - 1
                                    ' Divides by 50 to get each channel's mean and adds it to
                                    ' baselineAdd, so every later sample of that channel is
                                    ' shifted down by this mean.
                                    baseline(j) = baseline(j) / 50
                                    baselineAdd(j) = baselineAdd(j) + baseline(j)
                                Next
                                MessageBox.Show("基线调整成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If

                        ' While recording and not paused, each corrected value is copied to
                        ' SaveData in the same row-by-row layout as DisplayData, growing the array
                        ' past NumPoints one element at a time.
                        If dataSaving = True Then
                            If bPause = False Then
                                If SaveDataIndex >= NumPoints Then
                                    ReDim Preserve SaveData(SaveDataIndex)
                                End If
                                SaveData(SaveDataIndex) = DisplayData(DisplayDataIndex)
                                SaveDataIndex += 1
                            End If
                        End If
                        ' DisplayDataIndex advances only for enabled channels, so DisplayDataIndex
                        ' \ RunChannels counts complete display rows.
                        DisplayDataIndex += 1

                    End If
                    CollectDataIndex += 1
                Next

                ' Scroll mode places the newest row at the right edge of the wave area (width −
                ' 80, leaving room for labels) and walks back in time towards the left.
                If DisplayMode = True Then
                    Dim posX As Single = picDisplayWave.Width - 80
                    ' The first row shown is the newest complete row; endIndex is the oldest row
                    ' that still fits. For example, 2001 stored values over 4 channels give 500
                    ' rows, and a posX of 800 with DisplayPix 2 fits 400 rows, so n runs from 499
                    ' down to 100.
                    Dim endIndex As Single = (DisplayDataIndex - 1) \ _RunChannels - posX / DisplayPix
                    ' Keeping endIndex at 1 or more ensures that row n−1, read for each segment,
                    ' is never negative.
                    If endIndex <= 1 Then endIndex = 1
                    CurrentDisplayCatheter = catheterLength
                    Dim firstColumn As Boolean = True
                    ' yScale maps 100 pressure units to one band height; in the example above,
                    ' 600/4/100 = 1.5 px per unit, so a value of 20 is drawn 30 px above
                    ' BaseChannelsValue.
                    Dim yScale As Single = (picDisplayWave.Height - juliHeight8) / _RunChannels / 100
                    ' _origListPoint is rebuilt from the newest row only. It holds one point per
                    ' channel, with x as the value rounded to one decimal and y at the centre of
                    ' the channel's r_H-high row, bracketed by zero points above the first channel
                    ' and below the last.
                    _origListPoint.Clear()
                    For n As Integer = (DisplayDataIndex - 1) \ _RunChannels - 1 To CInt(endIndex) Step -1
                        If n = (DisplayDataIndex - 1) \ _RunChannels - 1 Then
                            For j = 0 To _RunChannels - 1
                                If j = 0 Then
                                    _origListPoint.Add(New PointF(0, 0))
                                    ' Multiplying by 10, converting to an integer and dividing by
                                    ' 10 keeps one decimal; for example, 12.34 becomes 123 and
                                    ' then 12.3.
                                    _origListPoint.Add(New PointF(CInt(DisplayData(n * _RunChannels + j) * 10) / 10, r_H * (j + 0.5)))
                                ElseIf j = _RunChannels - 1 Then
                                    _origListPoint.Add(New PointF(CInt(DisplayData(n * _RunChannels + j) * 10) / 10, r_H * (j + 0.5)))
                                    _origListPoint.Add(New PointF(0, r_H * (j + 1.5)))
                                Else
                                    _origListPoint.Add(New PointF(CInt(DisplayData(n * _RunChannels + j) * 10) / 10, r_H * (j + 0.5)))
                                End If
                            Next
                        End If
                        ' Each channel gets a 2 px segment joining this row at posX to the older
                        ' row one step to the left.
                        For j = 0 To _RunChannels - 1
                            Using wavePen As New Pen(WaveClr(j), 2)
                                If RightRectStatus(j) Then
                                    ' Channels whose RightRectStatus flag is set are additionally
                                    ' divided by ScaleY, which changes their vertical scale
                                    ' independently of the other channels.
                                    g.DrawLine(wavePen, CInt(posX), CInt(BaseChannelsValue(j) - DisplayData(n * _RunChannels + j) * yScale / ScaleY), _
                                               CInt(posX - DisplayPix), CInt(BaseChannelsValue(j) - DisplayData((n - 1) * _RunChannels + j) * yScale / ScaleY))
                                Else
                                    g.DrawLine(wavePen, CInt(posX), CInt(BaseChannelsValue(j) - DisplayData(n * _RunChannels + j) * yScale), _
                                               CInt(posX - DisplayPix), CInt(BaseChannelsValue(j) - DisplayData((n - 1) * _RunChannels + j) * yScale))
                                End If
                            End Using
                            ' Only the first row drawn (the newest, in this mode) writes the
                            ' numeric value of each channel near the right edge, three quarters
                            ' down its band.
                            If firstColumn Then
                                Dim value As Single = clsClass1.ConvertToCsng_Point(DisplayData(n * _RunChannels + j), 1)
                                g.DrawString(CStr(value), font_Mark13, mmHg_Brush(j), picDisplayWave.Width - 50, j * ychannelsHight + ychannelsHight * 3 \ 4)
                                If catheterLength > 0 Then
                                    Dim jjuSum As Single = 0
                                    Dim row As Integer = 0
                                    ' Catheter positions are catheterLength minus the cumulative
                                    ' CatheterJJU spacing up to each channel, and only enabled
                                    ' channels are written; for example, a length of 30 with a
                                    ' spacing of 1 per channel labels enabled channels 0 and 2 as
                                    ' 29 and 27.
                                    For c As Integer = 0 To 7
                                        jjuSum += CatheterJJU(c)
                                        If ChannelsStatus(c) Then
                                            g.DrawString(CStr(catheterLength - jjuSum), font_Mark13, mmHg_Brush(j), picDisplayWave.Width - 40, row * ychannelsHight + ychannelsHight \ 4)
                                            row += 1
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        firstColumn = False
                        ' A time label is drawn under every hundredth row.
                        If n Mod 100 = 0 Then
                            Dim timeText As String = ConvertIntToTime(n)
                            Using timeBrush As New SolidBrush(channelTimeK.fColor)
                                g.DrawString(timeText.ToString(), font_Mark13, timeBrush, posX, picDisplayWave.Height - 20)
                            End Using
                        End If
                        Dim markTop As Integer = 0
                        Dim eventValue As Integer = DefaultEventArray(n)
                        If DefaultEventArray(n) > 0 Then
                            ' Event codes are matched in order, and the ranges do not overlap.
                            ' Positive codes outside every listed case, such as 201–219, 225–249,
                            ' 900–999 or above 2199, draw nothing.
                            Select Case DefaultEventArray(n)
                                Case 220
                                    g.DrawImage(bmp_icon(0), CInt(posX), markTop, bmp_icon(0).Width, bmp_icon(0).Height)
                                Case 221
                                    g.DrawImage(bmp_icon(1), CInt(posX), markTop, bmp_icon(1).Width, bmp_icon(1).Height)
                                    g.DrawLine(MarkPen, CInt(posX + bmp_icon(1).Width \ 2), 20, CInt(posX + bmp_icon(1).Width \ 2), DisplayWaveHeight - 10)
                                    ' Codes 221 and 222 also draw a vertical marker line through
                                    ' the waves, plus the row's squeeze or strain count under the
                                    ' icon.
                                    g.DrawString(SqueezeCount(n).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(1).Height)
                                Case 222
                                    g.DrawImage(bmp_icon(2), CInt(posX), markTop, bmp_icon(2).Width, bmp_icon(2).Height)
                                    g.DrawLine(MarkPen, CInt(posX + bmp_icon(2).Width \ 2), 20, CInt(posX + bmp_icon(2).Width \ 2), DisplayWaveHeight - 10)
                                    g.DrawString(StrainCount(n).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(2).Height)
                                Case 223
                                    g.DrawImage(bmp_icon(3), CInt(posX), markTop, bmp_icon(3).Width, bmp_icon(3).Height)
                                Case 224
                                    g.DrawImage(bmp_icon(4), CInt(posX), markTop, bmp_icon(4).Width, bmp_icon(4).Height)
                                ' For codes 250–299, the code minus 250 selects the label from
                                ' strArrayDefaultSaving, so 250 shows entry 0.
                                Case 250 To 299
                                    g.DrawImage(bmp_icon(13), CInt(posX), markTop, bmp_icon(13).Width, bmp_icon(13).Height)
                                    g.DrawString(strArrayDefaultSaving(eventValue - 250).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(13).Height)
                                ' Codes 300–599 and 600–899 show the offset value followed by a
                                ' fixed text suffix. For example, 345 shows 45 with the 无感觉
                                ' suffix.
                                Case 300 To 599
                                    g.DrawImage(bmp_icon(6), CInt(posX), markTop, bmp_icon(6).Width, bmp_icon(6).Height)
                                    g.DrawString((DefaultEventArray(n) - 300).ToString() & "无感觉", font_Mark10, mark_brush, posX, markTop + bmp_icon(6).Height)
                                Case 600 To 899
                                    g.DrawImage(bmp_icon(5), CInt(posX), markTop, bmp_icon(5).Width, bmp_icon(5).Height)
                                    g.DrawString((DefaultEventArray(n) - 600).ToString() & "有感觉", font_Mark10, mark_brush, posX, markTop + bmp_icon(5).Height)
                                ' Each range from 1000 to 2199 has its own icon and shows the code
                                ' minus the start of its range; for example, 1350 shows 50 beside
                                ' icon 8.
                                Case 1000 To 1299
                                    g.DrawImage(bmp_icon(7), CInt(posX), markTop, bmp_icon(7).Width, bmp_icon(7).Height)
                                    g.DrawString((DefaultEventArray(n) - 1000).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(7).Height)
                                Case 1300 To 1599
                                    g.DrawImage(bmp_icon(8), CInt(posX), markTop, bmp_icon(8).Width, bmp_icon(8).Height)
                                    g.DrawString((DefaultEventArray(n) - 1300).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(8).Height)
                                Case 1600 To 1899
                                    g.DrawImage(bmp_icon(9), CInt(posX), markTop, bmp_icon(9).Width, bmp_icon(9).Height)
                                    g.DrawString((DefaultEventArray(n) - 1600).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(9).Height)
                                Case 1900 To 2199
                                    g.DrawImage(bmp_icon(10), CInt(posX), markTop, bmp_icon(10).Width, bmp_icon(10).Height)
                                    g.DrawString((DefaultEventArray(n) - 1900).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(10).Height)
                                ' Only codes 1–200 reach this case, because zero and negative
                                ' codes are excluded above. UpDownDropEvent selects an up or down
                                ' marker with a line.
                                Case Is <= 200
                                    If UpDownDropEvent(n) = 1 Then
                                        g.DrawImage(bmp_icon(11), CInt(posX), markTop, bmp_icon(11).Width, bmp_icon(11).Height)
                                        g.DrawLine(MarkPen, CInt(posX + bmp_icon(11).Width \ 2), 20, CInt(posX + bmp_icon(11).Width \ 2), DisplayWaveHeight - 10)
                                    ElseIf UpDownDropEvent(n) = 2 Then
                                        g.DrawImage(bmp_icon(12), CInt(posX), markTop, bmp_icon(12).Width, bmp_icon(12).Height)
                                        g.DrawLine(MarkPen, CInt(posX + bmp_icon(12).Width \ 2), 20, CInt(posX + bmp_icon(12).Width \ 2), DisplayWaveHeight - 10)
                                    End If
                                    ' Each enabled channel's position is written as code/2 minus
                                    ' its cumulative catheter spacing; for example, code 80 with a
                                    ' spacing of 1 gives 39 for channel 0.
                                    Dim jjuSum As Single = 0
                                    Dim row As Integer = 0
                                    For c As Integer = 0 To 7
                                        jjuSum += CatheterJJU(c)
                                        If ChannelsStatus(c) Then
                                            Using posBrush As New SolidBrush(WaveClr(9))
                                                g.DrawString((DefaultEventArray(n) / 2 - jjuSum).ToString(), font_Mark18, posBrush, CInt(posX), ychannelsHight * row + ychannelsHight \ 2)
                                            End Using
                                            row += 1
                                        End If
                                    Next
                            End Select
                        End If
                        ' Moving left by DisplayPix per row matches the step used for each
                        ' segment's left end.
                        posX -= DisplayPix
                    Next
                Else
                    ' Sweep mode keeps the display still and overwrites it page by page from left
                    ' to right, with the newest data marked by a cursor.
                    Dim waveWidth As Single = picDisplayWave.Width - 80
                    Dim posX As Single = 0
                    ' A zero or negative step would make the page length undefined, so drawing
                    ' stops here.
                    If DisplayPix <= 0 Then Exit Sub
                    Dim samplesPerPage As Integer = CInt(waveWidth / DisplayPix)
                    Dim pages As Integer
                    Dim remainder As Integer
                    Dim startIndex As Integer
                    Dim sampleCount As Integer = (DisplayDataIndex - 1) \ _RunChannels
                    ' When more rows exist than fit on a page, the last full page's worth is
                    ' drawn, starting at the column where the current partial page left off. For
                    ' example, 1050 rows with 400 per page and DisplayPix 2 give startIndex 650
                    ' and posX 500.
                    If sampleCount > samplesPerPage Then
                        pages = sampleCount \ samplesPerPage
                        remainder = sampleCount - pages * samplesPerPage
                        ' Continuing that example, rows 650–799 fill x = 500–798, posX then wraps
                        ' to 0, and rows 800–1049 fill x = 0–498, so the newest row ends up left
                        ' of the older page.
                        startIndex = (pages - 1) * samplesPerPage + remainder
                        posX = remainder * DisplayPix
                    Else
                        startIndex = 0
                        posX = 0
                    End If
                    CurrentDisplayCatheter = catheterLength
                    Dim firstColumn As Boolean = True
                    Dim yScale As Single = (picDisplayWave.Height - juliHeight8) / _RunChannels / 100
                    Dim lastIndex As Integer = (DisplayDataIndex - 1) \ _RunChannels - 1
                    Dim cursorPen As Pen
                    ' The cursor bar uses the background colour while recording and silver
                    ' otherwise.
                    If dataSaving = True Then
                        cursorPen = New Pen(WaveClr(WaveColorIndex.Background), 6)
                    Else
                        cursorPen = New Pen(Color.Silver, 6)
                    End If
                    _origListPoint.Clear()
                    For n As Integer = startIndex To lastIndex
                        ' Wraps back to the left edge when the next column would enter the 80 px
                        ' label strip.
                        If posX >= picDisplayWave.Width - 80 Then posX = 0
                        If n = (DisplayDataIndex - 1) \ _RunChannels - 1 Then
                            For j = 0 To _RunChannels - 1
                                If j = 0 Then
                                    _origListPoint.Add(New PointF(0, 0))
                                    _origListPoint.Add(New PointF(CInt(DisplayData(n * _RunChannels + j) * 10) / 10, r_H * (j + 0.5)))
                                ElseIf j = _RunChannels - 1 Then
                                    _origListPoint.Add(New PointF(CInt(DisplayData(n * _RunChannels + j) * 10) / 10, r_H * (j + 0.5)))
                                    _origListPoint.Add(New PointF(0, r_H * (j + 1.5)))
                                Else
                                    _origListPoint.Add(New PointF(CInt(DisplayData(n * _RunChannels + j) * 10) / 10, r_H * (j + 0.5)))
                                End If
                            Next
                        End If
                        For j = 0 To _RunChannels - 1
                            Using wavePen As New Pen(WaveClr(j), 2)
                                If RightRectStatus(j) Then
                                    ' In this mode each segment joins row n to the next row, drawn
                                    ' one step to the right.
                                    g.DrawLine(wavePen, CInt(posX), CInt(BaseChannelsValue(j) - DisplayData(n * _RunChannels + j) * yScale / ScaleY), _
                                               CInt(posX + DisplayPix), CInt(BaseChannelsValue(j) - DisplayData((n + 1) * _RunChannels + j) * yScale / ScaleY))
                                Else
                                    g.DrawLine(wavePen, CInt(posX), CInt(BaseChannelsValue(j) - DisplayData(n * _RunChannels + j) * yScale), _
                                               CInt(posX + DisplayPix), CInt(BaseChannelsValue(j) - DisplayData((n + 1) * _RunChannels + j) * yScale))
                                End If
                            End Using
                            ' The 6 px cursor bar is drawn at the newest row, just right of its
                            ' column.
                            If n = lastIndex Then g.DrawLine(cursorPen, CInt(posX + 3), 0, posX + 3, picDisplayWave.Height)
                            ' Here the first row drawn is startIndex, the oldest row on the page,
                            ' so the value labels show that row rather than the newest.
                            If firstColumn Then
                                Dim value As Single = clsClass1.ConvertToCsng_Point(DisplayData(n * _RunChannels + j), 1)
                                g.DrawString(CStr(value), font_Mark13, mmHg_Brush(j), picDisplayWave.Width - 50, j * ychannelsHight + ychannelsHight * 3 \ 4)
                                If catheterLength > 0 Then
                                    Dim jjuSum As Single = 0
                                    Dim row As Integer = 0
                                    For c As Integer = 0 To 7
                                        jjuSum += CatheterJJU(c)
                                        If ChannelsStatus(c) Then
                                            g.DrawString(CStr(catheterLength - jjuSum), font_Mark13, mmHg_Brush(j), picDisplayWave.Width - 40, row * ychannelsHight + ychannelsHight \ 4)
                                            row += 1
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        firstColumn = False
                        If n Mod 100 = 0 Then
                            Dim timeText As String = ConvertIntToTime(n)
                            Using timeBrush As New SolidBrush(channelTimeK.fColor)
                                g.DrawString(timeText.ToString(), font_Mark13, timeBrush, posX, picDisplayWave.Height - 20)
                            End Using
                        End If
                        Dim markTop As Integer = 0
                        Dim eventValue As Integer = DefaultEventArray(n)
                        If DefaultEventArray(n) > 0 Then
                            ' Event codes use the same mapping as in scroll mode, drawn at this
                            ' row's column.
                            Select Case DefaultEventArray(n)
                                Case 220
                                    g.DrawImage(bmp_icon(0), CInt(posX), markTop, bmp_icon(0).Width, bmp_icon(0).Height)
                                Case 221
                                    g.DrawImage(bmp_icon(1), CInt(posX), markTop, bmp_icon(1).Width, bmp_icon(1).Height)
                                    g.DrawLine(MarkPen, CInt(posX + bmp_icon(1).Width \ 2), 20, CInt(posX + bmp_icon(1).Width \ 2), DisplayWaveHeight - 10)
                                    g.DrawString(SqueezeCount(n).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(1).Height)
                                Case 222
                                    g.DrawImage(bmp_icon(2), CInt(posX), markTop, bmp_icon(2).Width, bmp_icon(2).Height)
                                    g.DrawLine(MarkPen, CInt(posX + bmp_icon(2).Width \ 2), 20, CInt(posX + bmp_icon(2).Width \ 2), DisplayWaveHeight - 10)
                                    g.DrawString(StrainCount(n).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(2).Height)
                                Case 223
                                    g.DrawImage(bmp_icon(3), CInt(posX), markTop, bmp_icon(3).Width, bmp_icon(3).Height)
                                Case 224
                                    g.DrawImage(bmp_icon(4), CInt(posX), markTop, bmp_icon(4).Width, bmp_icon(4).Height)
                                Case 250 To 299
                                    g.DrawImage(bmp_icon(13), CInt(posX), markTop, bmp_icon(13).Width, bmp_icon(13).Height)
                                    g.DrawString(strArrayDefaultSaving(eventValue - 250).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(13).Height)
                                Case 300 To 599
                                    g.DrawImage(bmp_icon(6), CInt(posX), markTop, bmp_icon(6).Width, bmp_icon(6).Height)
                                    g.DrawString((DefaultEventArray(n) - 300).ToString() & "无感觉", font_Mark10, mark_brush, posX, markTop + bmp_icon(6).Height)
                                Case 600 To 899
                                    g.DrawImage(bmp_icon(5), CInt(posX), markTop, bmp_icon(5).Width, bmp_icon(5).Height)
                                    g.DrawString((DefaultEventArray(n) - 600).ToString() & "有感觉", font_Mark10, mark_brush, posX, markTop + bmp_icon(5).Height)
                                Case 1000 To 1299
                                    g.DrawImage(bmp_icon(7), CInt(posX), markTop, bmp_icon(7).Width, bmp_icon(7).Height)
                                    g.DrawString((DefaultEventArray(n) - 1000).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(7).Height)
                                Case 1300 To 1599
                                    g.DrawImage(bmp_icon(8), CInt(posX), markTop, bmp_icon(8).Width, bmp_icon(8).Height)
                                    g.DrawString((DefaultEventArray(n) - 1300).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(8).Height)
                                Case 1600 To 1899
                                    g.DrawImage(bmp_icon(9), CInt(posX), markTop, bmp_icon(9).Width, bmp_icon(9).Height)
                                    g.DrawString((DefaultEventArray(n) - 1600).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(9).Height)
                                Case 1900 To 2199
                                    g.DrawImage(bmp_icon(10), CInt(posX), markTop, bmp_icon(10).Width, bmp_icon(10).Height)
                                    g.DrawString((DefaultEventArray(n) - 1900).ToString(), font_Mark10, mark_brush, posX, markTop + bmp_icon(10).Height)
                                Case Is <= 200
                                    If UpDownDropEvent(n) = 1 Then
                                        g.DrawImage(bmp_icon(11), CInt(posX), markTop, bmp_icon(11).Width, bmp_icon(11).Height)
                                        g.DrawLine(MarkPen, CInt(posX + bmp_icon(11).Width \ 2), 20, CInt(posX + bmp_icon(11).Width \ 2), DisplayWaveHeight - 10)
                                    ElseIf UpDownDropEvent(n) = 2 Then
                                        g.DrawImage(bmp_icon(12), CInt(posX), markTop, bmp_icon(12).Width, bmp_icon(12).Height)
                                        g.DrawLine(MarkPen, CInt(posX + bmp_icon(12).Width \ 2), 20, CInt(posX + bmp_icon(12).Width \ 2), DisplayWaveHeight - 10)
                                    End If
                                    Dim jjuSum As Single = 0
                                    Dim row As Integer = 0
                                    For c As Integer = 0 To 7
                                        jjuSum += CatheterJJU(c)
                                        If ChannelsStatus(c) Then
                                            Using posBrush As New SolidBrush(WaveClr(9))
                                                g.DrawString((DefaultEventArray(n) / 2 - jjuSum).ToString(), font_Mark18, posBrush, CInt(posX), ychannelsHight * row + ychannelsHight \ 2)
                                            End Using
                                            row += 1
                                        End If
                                    Next
                            End Select
                        End If
                        ' Steps right one column per row; the wrap check at the top of the loop
                        ' keeps posX inside the wave area.
                        posX += DisplayPix
                    Next
                    ' The cursor pen is created once per paint and released after the loop.
                    cursorPen.Dispose()
                End If

                '标记事件
                If bMarkEvent = True Then
                    ' While an event is being marked, the remaining seconds are shown at the
                    ' bottom left, and nothing is shown once the span reaches zero.
                    Dim span As Integer = Event_spanTime - Event_CurrentTime
                    If span > 0 Then
                        g.DrawString(span & " S", time_font, time_brush, 0, picDisplayWave.Height - 50)
                    End If

                End If
            End If

            g.Dispose()
        Catch ex As Exception
            g.Dispose()
            ' Logs the date and the error message to the Eventlog table, doubling single quotes so
            ' the message fits inside the SQL string literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & _
                             "','WaveDraw','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "WaveDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick makes one device request through GetPressureData, so the sampling pace follows the
    ''' timer interval.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        GetPressureData()
    End Sub

    ''' <summary>
    ''' Requests one reply of 73-byte frames and appends its 8-channel samples to tmpData, as in
    ''' frmOddis; the first reply after StartRecord is dropped. Without a link it only reopens the
    ''' device.
    ''' </summary>
    Private Sub GetPressureData()
        ' The fixed 8-byte request begins with 55 55 and ends with AA AA, the same markers that
        ' are checked in the reply.
        Dim mSendBuffer() As Byte = {&H55, &H55, 5, 0, 0, 0, &HAA, &HAA}
        Dim mIntBuffer(72) As Byte
        Dim intRxBytes As Integer
        Dim ftStatus As FT_STATUS
        Dim RxBytes As Integer = 10
        Dim TxBytes As Integer = 10
        Dim EventStatus As Integer = 11
        Try
            If LinkDeviceOK = True Then
                ' Any bytes already waiting are read and discarded before the request, so the next
                ' read starts at the reply's header.
                Threading.Thread.Sleep(10)
                FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventStatus)
                If RxBytes > 0 Then
                    Dim readData(RxBytes - 1) As Byte
                    FT_Read(FT_Handle, readData, RxBytes, intRxBytes)
                End If
                ' A failed write closes the handle and clears LinkDeviceOK, so the next tick goes
                ' to the reopen branch.
                ftStatus = FT_Write(FT_Handle, mSendBuffer, 8, 8)
                If ftStatus = FT_STATUS.FT_OK Then
                    ftStatus = FT_Read(FT_Handle, mIntBuffer, 73, intRxBytes)
                    ' The first 73-byte reply must carry the 55 55 05 08 header and the AA AA
                    ' trailer; otherwise the whole tick adds nothing.
                    If ftStatus = FT_STATUS.FT_OK And mIntBuffer(0) = &H55 And mIntBuffer(1) = &H55 And mIntBuffer(2) = 5 And mIntBuffer(3) = 8 And mIntBuffer(71) = &HAA And mIntBuffer(72) = &HAA Then
                        ' Byte 4 gives the number of frames in this reply; the first has already
                        ' been read, and each further frame is read into a fresh 73-byte buffer.
                        Dim iFrames As Integer = mIntBuffer(4)
                        For i As Integer = 0 To iFrames - 1
                            If i <> 0 Then
                                ReDim mIntBuffer(72)
                                ftStatus = FT_Read(FT_Handle, mIntBuffer, 73, intRxBytes)
                            End If
                            ' Each frame must repeat the framing markers, carry its own sequence
                            ' number i in byte 5, and report a payload length between 16 and 64 in
                            ' byte 6.
                            If ftStatus = FT_STATUS.FT_OK And mIntBuffer(0) = &H55 And mIntBuffer(1) = &H55 And mIntBuffer(2) = 5 And mIntBuffer(3) = 8 And mIntBuffer(71) = &HAA And mIntBuffer(72) = &HAA And mIntBuffer(5) = i And mIntBuffer(6) >= 16 And mIntBuffer(6) <= 64 Then
                                ' The payload is read in 16-byte groups (one to four per frame),
                                ' starting at byte 7. A 64-byte payload ends at byte 70, just
                                ' before the trailer.
                                For j As Integer = 0 To mIntBuffer(6) \ 16 - 1
                                    ' Each group holds eight two-byte values at offsets 7, 9, …,
                                    ' 21, appended in channel order, which is the interleaving
                                    ' WaveDraw splits with its modulus.
                                    For iii As Integer = 7 To 21 Step 2
                                        ReDim Preserve tmpData(tmpCount)
                                        ' Each value is big-endian; for example, bytes 0x42 and
                                        ' 0x68 give 66*256 + 104 = 17000.
                                        Dim AD As Single = mIntBuffer(j * 16 + iii) * 256 + mIntBuffer(j * 16 + iii + 1)
                                        ' Raw counts are converted linearly with a pair of
                                        ' constants chosen by device serial number; for example,
                                        ' with the second pair 17107 becomes (17107 − 17000)/107 =
                                        ' 1.0 and 17000 becomes 0.
                                        If FT_Serial_Number = "MDM-A1-232R" Then
                                            tmpData(tmpCount) = (AD - 13800) / 93.55
                                        Else
                                            tmpData(tmpCount) = (AD - 17000) / 107.0
                                        End If
                                        ' During calibration each converted sample is also stored
                                        ' minus the baseline correction for its channel, where
                                        ' (iii − 7) \ 2 yields the channel number 0 to 7.
                                        If bCalibration = True Then
                                            ReDim Preserve tmpCalibrationArray(tmpCalibrationIndex)
                                            tmpCalibrationArray(tmpCalibrationIndex) = tmpData(tmpCount) - BaselineAddOf(baselineAdd, (iii - 7) \ 2)
                                            tmpCalibrationIndex += 1
                                        End If
                                        tmpCount += 1
                                    Next
                                Next
                            End If
                        Next
                        ' While bFirstGetData is set, all samples gathered by this reply are
                        ' discarded and tmpData is reset to a single slot, so collection restarts
                        ' at index 0.
                        If bFirstGetData = True Then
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
                ' Without a link, device 0 is opened up to twice, 20 ms apart. On success it is
                ' reset and given 50 ms read and write timeouts, and data is read only from the
                ' next tick.
                For iii As Integer = 0 To 1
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
            ' Errors are logged together with the byte count of the last read and shown to the
            ' user; the link state is left as it was.
            clsClass1.WriteEventlog("GetPressureData", ex.Message)
            MessageBox.Show(ex.Message & "数据:" & intRxBytes.ToString, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class

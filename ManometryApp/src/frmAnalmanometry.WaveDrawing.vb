' Turns newly collected multi-channel pressure samples into display values and paints them onto
' the wave picture box, one horizontal strip per running channel. WaveDraw first walks the raw
' buffer tmpData from CollectDataIndex and keeps only enabled hardware channels. For each kept
' value it applies the zero offset, baseline shift and calibration divisor, or stores the value
' unchanged for an MEDGT device, and appends the result to DisplayData and, while recording, to
' SaveData. A requested baseline adjustment gathers 50 frames here and folds their per-channel
' average into baselineAdd. It then renders DisplayData as a scrolling trace or as a wrapping
' sweep, with value and catheter labels, time ticks and per-frame event markers from
' DefaultEventArray. Form-level fields carry all of this state between calls, so each call
' continues where the previous one stopped.
Imports System
Imports System.IO             ' Needed for Stream objects
Imports System.String
Imports System.Math
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading.Timer
Imports System.Threading.Thread
Imports System.IntPtr
Imports ManometryApp.ModulTcpSql
Imports ManometryApp.ModuleFindSN
Imports ManometryApp.ModElec
Imports ManometryApp.ModWrite

Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per repaint with the Graphics to draw on. It disposes that Graphics on the normal,
    ''' early-exit and error paths, so the caller must not use g afterwards. DisplayData holds
    ''' frames of RunChannels values, so channel c of frame n sits at n * RunChannels + c.
    ''' </summary>
    Private Sub WaveDraw(ByVal g As Graphics)
        Try
            ' Until display is started nothing is drawn, not even the strip grid.
            If Not StartDisplayWave Then
                g.Dispose()
                Return
            End If
            RightPicDraw(g)
            Dim i As Integer
            Dim iWidth%, iHeight%
            iWidth = DisplayWaveWidth
            iHeight = DisplayWaveHeight
            Dim ChannalH As Integer
            ' Each running channel gets an equal strip of the height left after juliHeight8, and
            ' integer division drops the remainder, e.g. (640 - 40) \ 3 = 200 px. The loop then
            ' rules the lower edge of each strip.
            ChannalH = (picDisplayWave.Height - juliHeight8) \ RunChannels
            For i = 0 To RunChannels - 1
                g.DrawLine(pen1, 0, (i + 1) * ChannalH, DisplayWaveWidth, (i + 1) * ChannalH)
            Next
            Dim j, restCount, datSub, tmpEnd, tmpSave, tmpSubCount As Integer
            Dim AddX As Single
            j = RunChannels
            ' restCount is the number of entries beyond the display cursor. With nothing left and
            ' at most two values displayed, the call ends before any conversion.
            restCount = (tmpCount - DisplayDataIndex) - 1
            If restCount <= 0 And DisplayDataIndex <= 2 Then
                g.Dispose()
                Exit Sub
            End If
            Dim TempCount As Integer = 0
            ' CollectDataIndex is moved back to a frame start of MaxChannels values, so i Mod
            ' MaxChannels below is the hardware channel. For example, with MaxChannels 8 a cursor
            ' left at 21 moves back to 16.
            While CollectDataIndex Mod MaxChannels <> 0
                CollectDataIndex -= 1
            End While
            tmpSave = CollectDataIndex
            ' The scan ends at tmpData.Length rounded down to whole frames, so a trailing partial
            ' frame is not converted. For example, a length of 1030 with MaxChannels 8 stops
            ' before index 1024.
            Dim SDataEndI As Integer = tmpData.Length
            While SDataEndI Mod MaxChannels <> 0
                SDataEndI -= 1
            End While
            tmpSubCount = 0
            ' CollectDataIndex advances once per raw value, enabled or not, so after the loop it
            ' equals SDataEndI and the next call resumes there.
            For i = tmpSave To SDataEndI - 1
                ' tmpEnd is the hardware channel of value i. tmpSubCount counts the enabled
                ' channels already seen in this frame and resets at each frame start, so it is the
                ' channel's display position.
                tmpEnd = i Mod MaxChannels
                If tmpEnd Mod MaxChannels = 0 Then
                    tmpSubCount = 0
                End If
                ' Disabled channels are skipped entirely. The drawing code uses RunChannels as the
                ' frame stride, so it relies on RunChannels matching the number of enabled entries
                ' in ChannelsStatus.
                If ChannelsStatus(tmpEnd) = True Then
                    ' When full, the buffer is resized with its contents kept to upper bound
                    ' 9216000, i.e. 9,216,001 entries. This is a fixed size, not a growth factor.
                    If DisplayDataIndex >= DisplayData.Length Then
                        ReDim Preserve DisplayData(9216000)
                    End If
                    ' For a device whose description is "MEDGT", the value is stored here without
                    ' offset or divisor.
                    If ModulFtd2XX.FT_Description = "MEDGT" Then
                        DisplayData(DisplayDataIndex) = tmpData(i)
                    Else
                        ' Otherwise the value becomes (raw - zero offset - baseline shift) divided
                        ' by the result of GetCalibrationIndex. The calibrated tables are used
                        ' after a successful calibration and the initial tables otherwise. The
                        ' shift is looked up by display position. Example: raw 1200, offset 200,
                        ' shift 0 and a divisor of 4 give 250.
                        If CalibrationSuccess Then
                            ' A stored index of zero is replaced with 1 and written back before it
                            ' is passed on. The initial table below gets the same treatment.
                            If CalibrationIndex(tmpEnd) = 0 Then CalibrationIndex(tmpEnd) = 1S
                            DisplayData(DisplayDataIndex) = (tmpData(i) - AverageLow(tmpEnd) - baselineAdd(tmpSubCount)) / clsClass1.GetCalibrationIndex(tmpEnd, CalibrationIndex(tmpEnd), tmpData(i))
                        Else
                            If iniCalibrationIndex(tmpEnd) = 0 Then iniCalibrationIndex(tmpEnd) = 1S
                            DisplayData(DisplayDataIndex) = (tmpData(i) - iniAverageLow(tmpEnd) - baselineAdd(tmpSubCount)) / clsClass1.GetCalibrationIndex(tmpEnd, iniCalibrationIndex(tmpEnd), tmpData(i))
                        End If
                    End If
                    ' While Timer1 runs, the prompt string Jiaoyan_str is drawn near the centre of
                    ' the picture, offset by half of a 200 px box. It is drawn again for each
                    ' enabled value converted in this call.
                    If Timer1.Enabled Then
                        Using promptBrush As New SolidBrush(channelTime.fColor)
                            g.DrawString(Jiaoyan_str, font_mark200, promptBrush, (picDisplayWave.Width - 200) \ 2, (picDisplayWave.Height - 200) \ 2)
                        End Using
                    End If
                    ' The display position advances only for enabled channels, keeping it aligned
                    ' with baselineAdd's order.
                    tmpSubCount += 1
                    ' Baseline adjustment gathers RunChannels * 50 converted values, that is 50
                    ' whole frames, and then averages them per display position. For example, 3
                    ' channels collect 150 values, and baseline(1) sums entries 1, 4, ... 148. The
                    ' value that arrives once the buffer is full triggers the average and is not
                    ' itself included.
                    If bAdjustBaseline Then
                        If ModulFtd2XX.FT_Description = "MEDGT" Then
                            If AdjustBaselineIndex < RunChannels * 50 Then
                                ' For MEDGT, each value is divided by the temperature-corrected
                                ' factor k + KT * (T - 21) and then shifted by t times the
                                ' temperature change since the last baseline, where T is
                                ' fRealtimeT.
                                AdjustBaseline(AdjustBaselineIndex) = CSng((DisplayData(DisplayDataIndex) / (m_SolidCP.k(tmpEnd) + KT * (m_SolidCP.fRealtimeT - 21)) + (m_SolidCP.fRealtimeT - m_SolidCP.fTbaseline) * m_SolidCP.t(tmpEnd)))
                                AdjustBaselineIndex += 1
                            Else
                                Dim j1, j2 As Integer
                                ' j1 counts the frames in the buffer, exactly 50 once it is full.
                                ' j2 is the display position, so entry j1 * RunChannels + j2
                                ' belongs to channel j2.
                                For j1 = 0 To (AdjustBaselineIndex \ RunChannels) - 1
                                    For j2 = 0 To RunChannels - 1
                                        baseline(j2) += AdjustBaseline(j1 * RunChannels + j2)
                                    Next
                                Next
                                Dim k As Integer
                                For k = 0 To RunChannels - 1
                                    ' Dividing by the fixed 50 matches the number of frames
                                    ' collected above.
                                    baseline(k) = baseline(k) / 50
                                    If CalibrationSuccess Then
                                        ' Convert the average back to raw units and accumulate it,
                                        ' so later samples on this channel are shifted by it
                                        ' before the gain is applied. Example: an average of 2.0
                                        ' with index 1.5 adds 3.0. DealwithMEDGT_Data subtracts it
                                        ' by hardware channel.
                                        baselineAdd(RawChannelAt(k)) += baseline(k) * CalibrationIndex(RawChannelAt(k))
                                    Else
                                        ' Without a successful calibration, the initial index
                                        ' table converts the average instead.
                                        baselineAdd(RawChannelAt(k)) += baseline(k) * iniCalibrationIndex(RawChannelAt(k))
                                    End If
                                Next
                                ' The current temperature becomes the reference for the drift term
                                ' in later runs. Clearing bAdjustBaseline stops collection, and
                                ' the toolbar button is re-enabled for another run.
                                m_SolidCP.fTbaseline = m_SolidCP.fRealtimeT
                                bAdjustBaseline = False
                                tspBtnBaseline.Enabled = True
                                MessageBox.Show("固态测压基线调整成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' Other devices buffer the converted value unchanged.
                            If AdjustBaselineIndex < RunChannels * 50 Then
                                AdjustBaseline(AdjustBaselineIndex) = DisplayData(DisplayDataIndex)
                                AdjustBaselineIndex += 1
                            Else
                                bAdjustBaseline = False
                                Dim j1, j2 As Integer
                                For j1 = 0 To (AdjustBaselineIndex \ RunChannels) - 1
                                    For j2 = 0 To RunChannels - 1
                                        baseline(j2) += AdjustBaseline(j1 * RunChannels + j2)
                                    Next
                                Next
                                Dim k As Integer
                                For k = 0 To RunChannels - 1
                                    baseline(k) = baseline(k) / 50
                                    If CalibrationSuccess Then
                                        ' Here the shift accumulates by display position k, the
                                        ' same index the conversion above subtracts through
                                        ' tmpSubCount. The calibration index is still looked up by
                                        ' hardware channel through RawChannelAt.
                                        baselineAdd(k) += baseline(k) * CalibrationIndex(RawChannelAt(k))
                                    Else
                                        baselineAdd(k) += baseline(k) * iniCalibrationIndex(RawChannelAt(k))
                                    End If
                                Next
                                tspBtnBaseline.Enabled = True
                                MessageBox.Show("基线调整成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                    ' Values are copied to SaveData only while saving is on and not paused.
                    ' DisplayData receives them either way, so the trace keeps moving during a
                    ' pause.
                    If dataSaving Then
                        If Not bPause Then
                            ' The save buffer uses the same fixed resize as DisplayData.
                            If SaveDataIndex >= SaveData.Length Then
                                ReDim Preserve SaveData(9216000)
                            End If
                            SaveData(SaveDataIndex) = DisplayData(DisplayDataIndex)
                            SaveDataIndex += 1
                        End If
                    End If
                    ' DisplayDataIndex moves only for stored values, so it counts enabled-channel
                    ' values at RunChannels per frame.
                    DisplayDataIndex += 1
                End If
                CollectDataIndex += 1
            Next
            Dim ChannalPointantD As Integer
            ' Scrolling mode draws frames from the newest back to older ones, right to left. It
            ' starts 80 px from the right edge, which is left free for the labels.
            If DisplayMode = True Then
                Const GRID_WIDTH As Integer = 10
                Const GRID_HEIGHT As Integer = 10
                Dim imageWidth As Single = picDisplayWave.Width - 80
                ' Overplus is the oldest frame that still fits: the frame count minus the number
                ' of DisplayPix steps in imageWidth. Example: 3001 values over 3 channels give
                ' 1000 frames, and 800 px at 2 px per frame fits 400, so frames 999 down to 600
                ' are drawn. The clamp to 1 keeps Datanum - 1 at frame 0 or above.
                Dim Overplus As Single = (DisplayDataIndex - 1) \ j - imageWidth / DisplayPix
                If Overplus <= 1 Then Overplus = 1
                CurrentDisplayCatheter = catheterLength
                Dim isCatheterDisplay As Boolean = True
                ' YK_Value makes 100 display units span one strip, e.g. (640 - 40) / 3 / 100 = 2
                ' px per unit.
                Dim YK_Value As Single = (picDisplayWave.Height - juliHeight8) / j / 100
                ' The outline list is rebuilt on every call from the newest frame only.
                _origListPoint.Clear()
                ' The first frame drawn is one below (DisplayDataIndex - 1) \ j, e.g. frame 999
                ' for 3001 values over 3 channels.
                ChannalPointantD = (DisplayDataIndex - 1) \ j - 1
                For Datanum As Integer = ChannalPointantD To Overplus Step -1
                    ' The outline for the newest frame starts at (0, 0) and adds one point per
                    ' channel: the value rounded to a tenth (12.34 becomes 12.3) at the middle of
                    ' row r_H. It closes at x 0, one row below the last channel.
                    If Datanum = (DisplayDataIndex - 1) \ j - 1 Then
                        Dim RightCN As Integer = 0
                        Dim m_ChannNum As Integer = 0
                        For RightCN = 0 To j - 1
                            Dim aa As Integer = 0
                            If RightCN = 0 Then
                                _origListPoint.Add(New PointF(0, 0))
                                _origListPoint.Add(New PointF(CInt(DisplayData(Datanum * j + RightCN) * 10) / 10, r_H * (RightCN + 0.5)))
                            ElseIf RightCN = j - 1 Then
                                _origListPoint.Add(New PointF(CInt(DisplayData(Datanum * j + RightCN) * 10) / 10, r_H * (RightCN + 0.5)))
                                _origListPoint.Add(New PointF(0, r_H * (RightCN + 1.5)))
                            Else
                                _origListPoint.Add(New PointF(CInt(DisplayData(Datanum * j + RightCN) * 10) / 10, r_H * (RightCN + 0.5)))
                            End If
                        Next
                    End If


                    ' Each channel draws one segment, from this frame at imageWidth to the
                    ' previous frame DisplayPix to the left. y is the channel's base value minus
                    ' the value times YK_Value, further divided by ScaleY when RightRectStatus is
                    ' set for that channel.
                    For ContentJ As Integer = 0 To j - 1
                        Using wavePen As New Pen(WaveClr(ContentJ), 2)
                            If RightRectStatus(ContentJ) Then
                                g.DrawLine(wavePen, CInt(imageWidth), CInt(BaseChannelsValue(ContentJ) - DisplayData(Datanum * j + ContentJ) * YK_Value / ScaleY), CInt(imageWidth - DisplayPix), CInt(BaseChannelsValue(ContentJ) - DisplayData((Datanum - 1) * j + ContentJ) * YK_Value / ScaleY))
                            Else
                                g.DrawLine(wavePen, CInt(imageWidth), CInt(BaseChannelsValue(ContentJ) - DisplayData(Datanum * j + ContentJ) * YK_Value), CInt(imageWidth - DisplayPix), CInt(BaseChannelsValue(ContentJ) - DisplayData((Datanum - 1) * j + ContentJ) * YK_Value))
                            End If
                        End Using
                        ' On the first, newest frame only, each channel's value passed through
                        ' ConvertToCsng_Point is printed in the margin, three quarters of the way
                        ' down its strip.
                        If isCatheterDisplay Then
                            Dim fValueAdjust As Single = clsClass1.ConvertToCsng_Point(DisplayData(Datanum * j + ContentJ), 1)
                            g.DrawString(fValueAdjust, font_Mark13, mmHg_Brush(ContentJ), picDisplayWave.Width - 50, ContentJ * ChannalH + (ChannalH * 3 \ 4))
                            ' With a catheter length set, the loop walks the hardware channels 0
                            ' to 7 and sums their CatheterJJU spacings. For each enabled channel
                            ' it prints the length minus the running sum in the next strip row.
                            ' For example, length 30 with spacings 1 and 1 prints 29, then 28.
                            If catheterLength > 0S Then
                                Dim TotalCat As Single = 0
                                Dim LI As Integer = 0
                                Dim cLI As Integer = 0
                                Do
                                    TotalCat += CatheterJJU(cLI)
                                    If ChannelsStatus(cLI) Then
                                        g.DrawString(catheterLength - TotalCat, font_Mark13, mmHg_Brush(ContentJ), picDisplayWave.Width - 40, LI * ChannalH + (ChannalH) \ 4)
                                        LI += 1
                                    End If
                                    cLI += 1
                                Loop While cLI <= 7
                            End If
                        End If
                    Next
                    ' Clearing the flag after the first pass limits the value and catheter labels
                    ' to the newest frame.
                    isCatheterDisplay = False
                    ' Every 100th frame gets a time label from ConvertIntToTime, printed at its x
                    ' position near the bottom.
                    If (Datanum) Mod 100 = 0 Then
                        Dim s As String
                        s = ConvertIntToTime(Datanum)
                        Using timeBrush As New SolidBrush(channelTimeK.fColor)
                            g.DrawString(s.ToString, font_Mark13, timeBrush, imageWidth, picDisplayWave.Height - 20)
                        End Using
                    End If
                    Dim mark_height As Integer = 0
                    Dim eventType As Integer = DefaultEventArray(Datanum)

                    ' Codes 220 to 224 draw icons 0 to 4 at the top. Codes 221 and 222 also add a
                    ' vertical marker and that frame's SqueezeCount or StrainCount.
                    If DefaultEventArray(Datanum) > 0 Then
                        Select Case DefaultEventArray(Datanum)
                            Case 220
                                g.DrawImage(bmp_icon(0), CInt(imageWidth), mark_height, bmp_icon(0).Width, bmp_icon(0).Height)
                            Case 221
                                g.DrawImage(bmp_icon(1), CInt(imageWidth), mark_height, bmp_icon(1).Width, bmp_icon(1).Height)
                                ' The marker is centred on the icon and runs from y 20 to 10 px
                                ' above the display height.
                                g.DrawLine(MarkPen, CInt(imageWidth + bmp_icon(1).Width \ 2), 20, CInt(imageWidth + bmp_icon(1).Width \ 2), DisplayWaveHeight - 10)
                                g.DrawString(SqueezeCount(Datanum).ToString, font_Mark10, mark_brush, imageWidth, mark_height + bmp_icon(1).Height)
                            Case 222
                                g.DrawImage(bmp_icon(2), CInt(imageWidth), mark_height, bmp_icon(2).Width, bmp_icon(2).Height)
                                g.DrawLine(MarkPen, CInt(imageWidth + bmp_icon(2).Width \ 2), 20, CInt(imageWidth + bmp_icon(2).Width \ 2), DisplayWaveHeight - 10)
                                g.DrawString(StrainCount(Datanum).ToString, font_Mark10, mark_brush, imageWidth, mark_height + bmp_icon(2).Height)

                            Case 223
                                g.DrawImage(bmp_icon(3), CInt(imageWidth), mark_height, bmp_icon(3).Width, bmp_icon(3).Height)

                            Case 224
                                g.DrawImage(bmp_icon(4), CInt(imageWidth), mark_height, bmp_icon(4).Width, bmp_icon(4).Height)

                            ' Codes 250 to 299 show the strArrayDefaultSaving entry at code - 250,
                            ' e.g. code 252 shows entry 2.
                            Case 250 To 299
                                g.DrawImage(bmp_icon(13), CInt(imageWidth), mark_height, bmp_icon(13).Width, bmp_icon(13).Height)
                                g.DrawString(strArrayDefaultSaving(eventType - 250).ToString, font_Mark10, mark_brush, imageWidth, mark_height + bmp_icon(13).Height)

                            ' Codes 300 to 599 and 600 to 899 print the code minus 300 or 600
                            ' followed by a fixed text for each range, e.g. code 350 shows 50.
                            Case 300 To 599
                                g.DrawImage(bmp_icon(6), CInt(imageWidth), mark_height, bmp_icon(6).Width, bmp_icon(6).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 300 & "无感觉", font_Mark10, mark_brush, imageWidth, mark_height + bmp_icon(6).Height)
                            Case 600 To 899
                                g.DrawImage(bmp_icon(5), CInt(imageWidth), mark_height, bmp_icon(5).Width, bmp_icon(5).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 600 & "有感觉", font_Mark10, mark_brush, imageWidth, mark_height + bmp_icon(5).Height)
                            ' Each range from 1000 to 2199 has its own icon, 7 to 10, and shows
                            ' the code minus the range start, e.g. code 1305 shows 5 under icon 8.
                            Case 1000 To 1299
                                g.DrawImage(bmp_icon(7), CInt(imageWidth), mark_height, bmp_icon(7).Width, bmp_icon(7).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 1000, font_Mark10, mark_brush, imageWidth, mark_height + bmp_icon(7).Height)
                            Case 1300 To 1599
                                g.DrawImage(bmp_icon(8), CInt(imageWidth), mark_height, bmp_icon(8).Width, bmp_icon(8).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 1300, font_Mark10, mark_brush, imageWidth, mark_height + bmp_icon(8).Height)
                            Case 1600 To 1899
                                g.DrawImage(bmp_icon(9), CInt(imageWidth), mark_height, bmp_icon(9).Width, bmp_icon(9).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 1600, font_Mark10, mark_brush, imageWidth, mark_height + bmp_icon(9).Height)
                            Case 1900 To 2199
                                g.DrawImage(bmp_icon(10), CInt(imageWidth), mark_height, bmp_icon(10).Width, bmp_icon(10).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 1900, font_Mark10, mark_brush, imageWidth, mark_height + bmp_icon(10).Height)
                            ' Codes 1 to 200 draw an up or down marker when UpDownDropEvent is 1
                            ' or 2. For each enabled hardware channel they print half the code
                            ' minus the cumulative catheter spacing, e.g. code 40 with spacings 1
                            ' and 1 gives 19 and 18. Codes outside all listed ranges draw no
                            ' marker.
                            Case 1 To 200
                                If UpDownDropEvent(Datanum) = 1 Then
                                    g.DrawImage(bmp_icon(11), CInt(imageWidth), mark_height, bmp_icon(11).Width, bmp_icon(11).Height)
                                    g.DrawLine(MarkPen, CInt(imageWidth + bmp_icon(11).Width \ 2), 20, CInt(imageWidth + bmp_icon(11).Width \ 2), DisplayWaveHeight - 10)

                                ElseIf UpDownDropEvent(Datanum) = 2 Then
                                    g.DrawImage(bmp_icon(12), CInt(imageWidth), mark_height, bmp_icon(12).Width, bmp_icon(12).Height)
                                    g.DrawLine(MarkPen, CInt(imageWidth + bmp_icon(12).Width \ 2), 20, CInt(imageWidth + bmp_icon(12).Width \ 2), DisplayWaveHeight - 10)
                                End If
                                Dim catheterTotal As Single = 0
                                Dim m As Integer = 0
                                Dim index As Integer = 0
                                Do
                                    catheterTotal += CatheterJJU(index)
                                    If ChannelsStatus(index) Then
                                        Using posBrush As New SolidBrush(WaveClr(9))
                                            g.DrawString((DefaultEventArray(Datanum) / 2 - catheterTotal).ToString, font_Mark18, posBrush, CInt(imageWidth), ChannalH * m + ChannalH \ 2)
                                        End Using
                                        m += 1
                                    End If
                                    index += 1
                                Loop While index <= 7
                        End Select
                    End If
                    ' Step one frame width left for the next, older frame.
                    imageWidth -= DisplayPix
                Next
            Else
                ' Sweep mode draws frames left to right, and the x position wraps back to 0 each
                ' time the trace area fills.
                Const GRID_WIDTH As Integer = 10
                Const GRID_HEIGHT As Integer = 10
                Dim imageWidth As Single = picDisplayWave.Width - 80
                Dim Passed_Width As Single = 0
                ' A step of zero or less is refused here, before it is used as a divisor.
                If DisplayPix <= 0 Then Return
                ' maxNum is the number of frames that fit across the area. Assigning the Single
                ' quotient to Integer rounds it.
                Dim maxNum As Integer = imageWidth / DisplayPix
                Dim firstNum As Integer = (DisplayDataIndex - 1) \ j
                Dim lastNum As Integer
                ' Once there are more frames than fit, drawing starts one screen width before the
                ' newest frame, and Passed_Width starts where that frame falls in the current
                ' sweep. Example: maxNum 400 and 1000 frames give Times 2, lastNum1 200 and
                ' lastNum 600. At 2 px per frame, frames 600 to 799 fill x 400 to 798, then frame
                ' 800 wraps to x 0.
                If firstNum > maxNum Then
                    Dim Times As Integer = firstNum \ maxNum
                    Dim lastNum1 As Integer = (firstNum - Times * maxNum)
                    lastNum = (Times - 1) * maxNum + lastNum1
                    Passed_Width = lastNum1 * DisplayPix
                Else
                    ' Until the first sweep is full, drawing starts at frame 0 and x 0.
                    lastNum = 0
                    Passed_Width = 0
                End If
                Dim Overplus As Single = (DisplayDataIndex - 1) \ j - imageWidth / DisplayPix
                If Overplus <= 1 Then Overplus = 1
                CurrentDisplayCatheter = catheterLength
                Dim isCatheterDisplay As Boolean = True
                Dim YK_Value As Single = (picDisplayWave.Height - juliHeight8) / j / 100
                ChannalPointantD = (DisplayDataIndex - 1) \ j - 1
                Dim p As Pen
                ' The clearing bar's pen is 6 px wide. It uses the background colour while saving
                ' and silver otherwise.
                If dataSaving Then
                    p = New Pen(WaveClr(WaveColorIndex.Background), 6)
                Else
                    p = New Pen(Color.Silver, 6)
                End If
                _origListPoint.Clear()
                For Datanum As Integer = lastNum To ChannalPointantD
                    ' The x position wraps to the left edge on reaching the label margin.
                    If Passed_Width >= picDisplayWave.Width - 80 Then
                        Passed_Width = 0
                    End If
                    ' The outline points are built the same way as in scrolling mode.
                    If Datanum = (DisplayDataIndex - 1) \ j - 1 Then
                        Dim RightCN As Integer = 0
                        Dim m_ChannNum As Integer = 0
                        For RightCN = 0 To j - 1
                            Dim aa As Integer = 0
                            If RightCN = 0 Then
                                _origListPoint.Add(New PointF(0, 0))
                                _origListPoint.Add(New PointF(CInt(DisplayData(Datanum * j + RightCN) * 10) / 10, r_H * (RightCN + 0.5)))
                            ElseIf RightCN = j - 1 Then
                                _origListPoint.Add(New PointF(CInt(DisplayData(Datanum * j + RightCN) * 10) / 10, r_H * (RightCN + 0.5)))
                                _origListPoint.Add(New PointF(0, r_H * (RightCN + 1.5)))
                            Else
                                _origListPoint.Add(New PointF(CInt(DisplayData(Datanum * j + RightCN) * 10) / 10, r_H * (RightCN + 0.5)))
                            End If
                        Next
                    End If

                    ' Here each segment runs forward, from this frame at Passed_Width to the next
                    ' frame DisplayPix to the right.
                    For ContentJ As Integer = 0 To j - 1
                        Using wavePen As New Pen(WaveClr(ContentJ), 2)
                            If RightRectStatus(ContentJ) Then
                                g.DrawLine(wavePen, CInt(Passed_Width), CInt(BaseChannelsValue(ContentJ) - DisplayData(Datanum * j + ContentJ) * YK_Value / ScaleY), CInt(Passed_Width + DisplayPix), CInt(BaseChannelsValue(ContentJ) - DisplayData((Datanum + 1) * j + ContentJ) * YK_Value / ScaleY))
                            Else
                                g.DrawLine(wavePen, CInt(Passed_Width), CInt(BaseChannelsValue(ContentJ) - DisplayData(Datanum * j + ContentJ) * YK_Value), CInt(Passed_Width + DisplayPix), CInt(BaseChannelsValue(ContentJ) - DisplayData((Datanum + 1) * j + ContentJ) * YK_Value))
                            End If
                        End Using
                        ' At the newest frame, a 6 px bar drawn 3 px right of the write position
                        ' separates the new sweep from the old trace beyond it.
                        If Datanum = ChannalPointantD Then g.DrawLine(p, CInt(Passed_Width + 3), 0, CSng(Passed_Width + 3), picDisplayWave.Height)

                        ' In sweep mode the labels are drawn on the pass for the newest sample.
                        If Datanum = ChannalPointantD Then
                            Dim fValueAdjust As Single = clsClass1.ConvertToCsng_Point(DisplayData(Datanum * j + ContentJ), 1)
                            g.DrawString(fValueAdjust, font_Mark13, mmHg_Brush(ContentJ), picDisplayWave.Width - 50, ContentJ * ChannalH + (ChannalH * 3 \ 4))
                            If catheterLength > 0S Then
                                Dim TotalCat As Single = 0
                                Dim LI As Integer = 0
                                Dim cLI As Integer = 0
                                Do
                                    TotalCat += CatheterJJU(cLI)
                                    If ChannelsStatus(cLI) Then
                                        g.DrawString(catheterLength - TotalCat, font_Mark13, mmHg_Brush(ContentJ), picDisplayWave.Width - 40, LI * ChannalH + (ChannalH \ 4))
                                        LI += 1
                                    End If
                                    cLI += 1
                                Loop While cLI <= 7
                            End If
                        End If
                    Next
                    isCatheterDisplay = False
                    ' Time labels and event markers below use the same codes as scrolling mode,
                    ' placed at the sweep x position.
                    If (Datanum) Mod 100 = 0 Then
                        Dim s As String
                        s = ConvertIntToTime(Datanum)
                        Using timeBrush As New SolidBrush(channelTimeK.fColor)
                            g.DrawString(s.ToString, font_Mark13, timeBrush, Passed_Width, picDisplayWave.Height - 20)
                        End Using
                    End If
                    Dim mark_height As Integer = 0
                    Dim eventType As Integer = DefaultEventArray(Datanum)
                    If DefaultEventArray(Datanum) > 0 Then
                        Select Case DefaultEventArray(Datanum)
                            Case 220
                                g.DrawImage(bmp_icon(0), CInt(Passed_Width), mark_height, bmp_icon(0).Width, bmp_icon(0).Height)
                            Case 221
                                g.DrawImage(bmp_icon(1), CInt(Passed_Width), mark_height, bmp_icon(1).Width, bmp_icon(1).Height)
                                g.DrawLine(MarkPen, CInt(Passed_Width + bmp_icon(1).Width \ 2), 20, CInt(Passed_Width + bmp_icon(1).Width \ 2), DisplayWaveHeight - 10)
                                g.DrawString(SqueezeCount(Datanum).ToString, font_Mark10, mark_brush, Passed_Width, mark_height + bmp_icon(1).Height)
                            Case 222
                                g.DrawImage(bmp_icon(2), CInt(Passed_Width), mark_height, bmp_icon(2).Width, bmp_icon(2).Height)
                                g.DrawLine(MarkPen, CInt(Passed_Width + bmp_icon(2).Width \ 2), 20, CInt(Passed_Width + bmp_icon(2).Width \ 2), DisplayWaveHeight - 10)
                                g.DrawString(StrainCount(Datanum).ToString, font_Mark10, mark_brush, Passed_Width, mark_height + bmp_icon(2).Height)

                            Case 223
                                g.DrawImage(bmp_icon(3), CInt(Passed_Width), mark_height, bmp_icon(3).Width, bmp_icon(3).Height)
                            Case 224
                                g.DrawImage(bmp_icon(4), CInt(Passed_Width), mark_height, bmp_icon(4).Width, bmp_icon(4).Height)


                            Case 250 To 299
                                g.DrawImage(bmp_icon(13), CInt(Passed_Width), mark_height, bmp_icon(13).Width, bmp_icon(13).Height)
                                g.DrawString(strArrayDefaultSaving(eventType - 250).ToString, font_Mark10, mark_brush, Passed_Width, mark_height + bmp_icon(13).Height)

                            Case 300 To 599
                                g.DrawImage(bmp_icon(6), CInt(Passed_Width), mark_height, bmp_icon(6).Width, bmp_icon(6).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 300 & "无感觉", font_Mark10, mark_brush, Passed_Width, mark_height + bmp_icon(6).Height)
                            Case 600 To 899
                                g.DrawImage(bmp_icon(5), CInt(Passed_Width), mark_height, bmp_icon(5).Width, bmp_icon(5).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 600 & "有感觉", font_Mark10, mark_brush, Passed_Width, mark_height + bmp_icon(5).Height)
                            Case 1000 To 1299
                                g.DrawImage(bmp_icon(7), CInt(Passed_Width), mark_height, bmp_icon(7).Width, bmp_icon(7).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 1000, font_Mark10, mark_brush, Passed_Width, mark_height + bmp_icon(7).Height)
                            Case 1300 To 1599
                                g.DrawImage(bmp_icon(8), CInt(Passed_Width), mark_height, bmp_icon(8).Width, bmp_icon(8).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 1300, font_Mark10, mark_brush, Passed_Width, mark_height + bmp_icon(8).Height)
                            Case 1600 To 1899
                                g.DrawImage(bmp_icon(9), CInt(Passed_Width), mark_height, bmp_icon(9).Width, bmp_icon(9).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 1600, font_Mark10, mark_brush, Passed_Width, mark_height + bmp_icon(9).Height)
                            Case 1900 To 2199
                                g.DrawImage(bmp_icon(10), CInt(Passed_Width), mark_height, bmp_icon(10).Width, bmp_icon(10).Height)
                                g.DrawString(DefaultEventArray(Datanum) - 1900, font_Mark10, mark_brush, Passed_Width, mark_height + bmp_icon(10).Height)
                            Case 1 To 200
                                If UpDownDropEvent(Datanum) = 1 Then
                                    g.DrawImage(bmp_icon(11), CInt(Passed_Width), mark_height, bmp_icon(11).Width, bmp_icon(11).Height)
                                    g.DrawLine(MarkPen, CInt(Passed_Width + bmp_icon(11).Width \ 2), 20, CInt(Passed_Width + bmp_icon(11).Width \ 2), DisplayWaveHeight - 10)

                                ElseIf UpDownDropEvent(Datanum) = 2 Then
                                    g.DrawImage(bmp_icon(12), CInt(Passed_Width), mark_height, bmp_icon(12).Width, bmp_icon(12).Height)
                                    g.DrawLine(MarkPen, CInt(Passed_Width + bmp_icon(12).Width \ 2), 20, CInt(Passed_Width + bmp_icon(12).Width \ 2), DisplayWaveHeight - 10)
                                End If
                                Dim catheterTotal As Single = 0
                                Dim m As Integer = 0
                                Dim index As Integer = 0
                                Do
                                    catheterTotal += CatheterJJU(index)
                                    If ChannelsStatus(index) Then
                                        Using posBrush As New SolidBrush(WaveClr(9))
                                            g.DrawString((DefaultEventArray(Datanum) / 2 - catheterTotal).ToString, font_Mark18, posBrush, CInt(Passed_Width), ChannalH * m + ChannalH \ 2)
                                        End Using
                                        m += 1
                                    End If
                                    index += 1
                                Loop While index <= 7
                        End Select
                    End If
                    ' Advance x by one frame width.
                    Passed_Width += DisplayPix
                Next
                ' The bar pen is created on each call and released here.
                p.Dispose()
            End If
            ' While an event is being marked, the seconds left (Event_spanTime -
            ' Event_CurrentTime) are shown bottom-left, and only when positive.
            If bMarkEvent Then
                Dim mytime As Integer = Event_spanTime - Event_CurrentTime
                If mytime > 0 Then g.DrawString(mytime & " S", time_font, time_brush, 0, picDisplayWave.Height - 50)
            End If
            g.Dispose()
        Catch exp As Exception
            ' Any exception disables TimerRecord, releases g and shows the stack trace in a
            ' message box.
            TimerRecord.Enabled = False
            g.Dispose()
            MessageBox.Show(exp.StackTrace.ToString, "WaveDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class

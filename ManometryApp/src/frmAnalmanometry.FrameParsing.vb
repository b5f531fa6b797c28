' Decodes raw device bytes buffered in bioFeedbackData into samples appended to tmpData, choosing
' a frame layout from the FT_Description string, and also runs the form's display reset, closing,
' axis-scale controls, keyboard shortcuts, resource release and toolbar state. DataDispose shares
' its read cursor data_index and the sample count tmpCount with iniAnoToolBar_stautes, which sets
' both back to zero so parsing restarts at byte 0. Frames that have not fully arrived are left in
' place, and the next DataDispose call parses them again. Closing stops every timer before
' FormClosed releases the drawing resources.
Imports System.Drawing.Drawing2D
Imports ManoRpt
Imports System.Math
Imports System.Windows.Forms
Imports Microsoft.DirectX.DirectDraw


Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' data_num is the number of valid bytes in bioFeedbackData. Parsing resumes at data_index and
    ''' advances it frame by frame. Each decoded sample is appended at tmpData(tmpCount). While
    ''' bCalibration is set, the same sample minus its channel's baseline offset is also appended to
    ''' tmpCalibrationArray.
    ''' </summary>
    Public Sub DataDispose(ByVal data_num As Long)
        Try
            If FT_Description = "GAP-24A" Then
                ' GAP-24A decoding is handed to clsClass1 and only runs once the receive buffer
                ' exists.
                If bioFeedbackData Is Nothing Then Return
                clsClass1.ExplainDataGAP24A(data_num, tmpData, tmpCount, baselineAdd)
            ElseIf (FT_Description = "USB MDG-08A") Then
                Dim i As Integer
                ' m_ProtecolDataLength keeps the last frame length seen, across calls, so the loop
                ' continues only while a frame of that length would still fit inside both data_num
                ' and the buffer.
                Do While ((data_index + m_ProtecolDataLength) < data_num And (data_index + m_ProtecolDataLength) < bioFeedbackData.Length)
                    ' Header 55 55 04 is followed by a length byte. Length 16 gives a 23-byte
                    ' frame and 18 a 25-byte frame. Any other length byte keeps the previous frame
                    ' length.
                    If (bioFeedbackData(data_index) = &H55 And bioFeedbackData(data_index + 1) = &H55 And bioFeedbackData(data_index + 2) = &H4) Then
                        Select Case bioFeedbackData(data_index + 3)
                            Case 16
                                m_ProtecolDataLength = 22
                            Case 18
                                m_ProtecolDataLength = 24
                        End Select
                        ' The frame is incomplete, so the loop stops without moving data_index and
                        ' the header is parsed again on the next call.
                        If (data_index + m_ProtecolDataLength) >= data_num Then Exit Do

                        ' i points just past the length-byte region, so the AA AA trailer is
                        ' expected at i+1 and i+2. For example, at data_index 0 with length byte
                        ' 16, i is 20 and the trailer sits at bytes 21 and 22.
                        i = data_index + 3 + bioFeedbackData(data_index + 3) + 1
                        If (bioFeedbackData(data_index + 2) = 4 And bioFeedbackData(i + 1) = &HAA And bioFeedbackData(i + 2) = &HAA) Then
                            Dim TotalDataLength As Integer
                            Dim PayloadDataBegin As Integer
                            Dim PayloadDataEnd As Integer
                            ' The payload is always 16 bytes, which is eight big-endian 16-bit
                            ' samples starting at byte 4, whether the length byte is 16 or 18.
                            TotalDataLength = 16
                            PayloadDataBegin = data_index + 4
                            PayloadDataEnd = PayloadDataBegin + TotalDataLength - 1
                            ' Samples are taken only when the length byte is a multiple of 16 or
                            ' 18. A frame whose trailer matched still advances data_index even if
                            ' no samples are taken.
                            If (bioFeedbackData(data_index + 3) Mod (16) = 0 Or bioFeedbackData(data_index + 3) Mod (18) = 0) = True Then
                                For command_i As Integer = PayloadDataBegin To PayloadDataEnd Step 2
                                    ' Grows tmpData to exactly tmpCount+1 elements, keeping
                                    ' earlier samples, so the new value fits at index tmpCount.
                                    ReDim Preserve tmpData(0 To tmpCount)
                                    Dim prestmp As Single
                                    prestmp = (CSng(bioFeedbackData(command_i)) * 256 + CSng(bioFeedbackData(command_i + 1)))
                                    ' The scale factor works out to 0.105 per count. For example,
                                    ' bytes 01 00 give 256, and 256 × 1.4 × 1.2 / 16 = 26.88.
                                    tmpData(tmpCount) = prestmp * 1.4 * 1.2 / 16
                                    ' Gives the channel number 0 to 7 from the sample's offset in
                                    ' the payload, which picks its baseline offset.
                                    Dim tmpbaselineAddNo As Integer = (command_i - PayloadDataBegin) \ 2
                                    If bCalibration = True Then
                                        ReDim Preserve tmpCalibrationArray(0 To tmpCalibrationIndex)
                                        tmpCalibrationArray(tmpCalibrationIndex) = tmpData(tmpCount) - BaselineAddOf(baselineAdd, tmpbaselineAddNo)
                                        tmpCalibrationIndex = tmpCalibrationIndex + 1
                                    End If
                                    tmpCount += 1
                                Next
                            End If
                            ' Length-18 frames carry two more big-endian bytes after the payload,
                            ' shown divided by ten. For example, 01 2C is 300, displayed as 30.0.
                            ' A length-16 frame hides the T labels if they are visible.
                            If bioFeedbackData(data_index + 3) = 18 Then
                                Dim RealtimeT As Single
                                RealtimeT = (CInt(bioFeedbackData(PayloadDataEnd + 1)) * 256 + CInt(bioFeedbackData(PayloadDataEnd + 2))) / 10
                                tspStatusTvalue.Text = Format(RealtimeT, "0.0")
                            ElseIf bioFeedbackData(data_index + 3) = 16 And tspStatusT.Visible = True Then
                                tspStatusT.Visible = False
                                tspStatusTvalue.Visible = False
                            End If

                            ' The unary plus has no effect. This skips m_ProtecolDataLength+1
                            ' bytes, for example 23 for a length-16 frame, which lands on the next
                            ' header.
                            data_index = +data_index + (m_ProtecolDataLength + 1)                         'Implement for next Frame
                        Else
                            ' The header matched but the trailer did not, so the parser slides one
                            ' byte to resynchronise.
                            data_index = +data_index + 1
                        End If
                    Else
                        data_index = +data_index + 1
                    End If
                Loop
            ElseIf FT_Description = "MEDGT" Then
                Dim DataType As String = ""
                ' MEDGT decoding is delegated. The T label then shows the realtime value, followed
                ' by "/baseline" only when the baseline is positive.
                clsClass1.DealwithMEDGT_Data(bioFeedbackData, data_num, DataType, tmpData, tmpCount, baselineAdd)
                If m_SolidCP.fTbaseline > 0 Then
                    tspStatusTvalue.Text = Format(m_SolidCP.fRealtimeT, "0.0") & "/" & Format(m_SolidCP.fTbaseline, "0.0")
                Else
                    tspStatusTvalue.Text = Format(m_SolidCP.fRealtimeT, "0.0")
                End If

            Else
                ' Default protocol: every frame starts 55 55 with its type in byte 2. The buffer
                ' check reserves 73 bytes for the largest frame, so even short frames are parsed
                ' only while that much room remains.
                Do While ((data_index + 8) < data_num) And (data_index + 72 < bioFeedbackData.Length)
                    If (bioFeedbackData(data_index) = &H55 And bioFeedbackData(data_index + 1) = &H55) Then
                        ' A type-5 data frame spans 73 bytes. If it has not all arrived, parsing
                        ' stops here and the frame is kept for the next call.
                        If (bioFeedbackData(data_index + 2) = &H5 And bioFeedbackData(data_index + 3) = 8 And data_index + 72 >= data_num) Then
                            Exit Do
                        ElseIf (bioFeedbackData(data_index + 2) = &H5 And bioFeedbackData(data_index + 3) = 8 And bioFeedbackData(data_index + 71) = &HAA And bioFeedbackData(data_index + 72) = &HAA) Then

                            Dim tmpbaselineAddNo As Integer
                            ' Byte 6 divided by 16 gives the number of 16-byte groups, each
                            ' holding eight samples. For example, 0x40 gives 4 groups, which are
                            ' bytes 7 to 70, ending just before the AA AA trailer at bytes 71 and
                            ' 72. Values below 0x10 give no samples, but the frame is still
                            ' consumed.
                            If (bioFeedbackData(data_index + 6) >= &H10) = True Then
                                For channel_i As Integer = 0 To (bioFeedbackData(data_index + 6) \ 16 - 1)
                                    ' Each group restarts at baseline offset 0, so its eight
                                    ' samples use offsets 0 to 7. The counter advances only while
                                    ' calibrating.
                                    tmpbaselineAddNo = 0
                                    For command_i As Integer = data_index + 7 + channel_i * 16 To data_index + channel_i * 16 + 21 Step 2
                                        ReDim Preserve tmpData(0 To tmpCount)
                                        Dim prestmp As Single
                                        Dim tmp As Single
                                        ' MDM-A1-232R readings use (raw−13800)/93.55, so a raw
                                        ' value of 23155 gives 100. Other units use
                                        ' (raw−17000)/107, so 27700 gives 100.
                                        If FT_Serial_Number = "MDM-A1-232R" Then
                                            prestmp = (CSng(bioFeedbackData(command_i)) * 256 + CSng(bioFeedbackData(command_i + 1))) - 13800
                                            tmpData(tmpCount) = prestmp / 93.55
                                        Else

                                            tmp = (CSng(bioFeedbackData(command_i)) * 256 + CSng(bioFeedbackData(command_i + 1))) - 17000
                                            tmpData(tmpCount) = tmp / 107.0
                                        End If
                                        If bCalibration = True Then
                                            ReDim Preserve tmpCalibrationArray(0 To tmpCalibrationIndex)
                                            tmpCalibrationArray(tmpCalibrationIndex) = tmpData(tmpCount) - BaselineAddOf(baselineAdd, tmpbaselineAddNo)
                                            tmpCalibrationIndex = tmpCalibrationIndex + 1
                                            tmpbaselineAddNo = tmpbaselineAddNo + 1
                                        End If
                                        tmpCount = tmpCount + 1
                                    Next
                                Next
                            End If
                            ' Skips the whole 73-byte data frame.
                            data_index = data_index + 73

                        ElseIf (bioFeedbackData(data_index + 2) = &H6 And bioFeedbackData(data_index + 6) = &HAA And bioFeedbackData(data_index + 7) = &HAA) Then  '获取时时管压力
                            ' Bytes 4 and 5 form a big-endian reading inside an 8-byte frame
                            ' ending AA AA.
                            RealTimeTankPressure = (CInt(bioFeedbackData(data_index + 4)) * 256 + CInt(bioFeedbackData(data_index + 5)))
                            ' A reading within ±2 of CurrentPressure shows CurrentPressure itself,
                            ' which steadies the label. For example, with a target of 40, a
                            ' reading of 41 shows 40 and a reading of 43 shows 43.
                            If RealTimeTankPressure <= CurrentPressure + 2 And RealTimeTankPressure >= CurrentPressure - 2 Then
                                tspTankRealtime.Text = CurrentPressure.ToString
                            Else
                                tspTankRealtime.Text = (RealTimeTankPressure \ 1).ToString
                            End If
                            data_index = data_index + 8

                        ElseIf (bioFeedbackData(data_index + 2) = &H14 And bioFeedbackData(data_index + 6) = &HAA And bioFeedbackData(data_index + 7) = &HAA) Then
                            ' Keypad frame: bytes 3, 4 and 5 each select one button by exact
                            ' value, and each selected button runs its toolbar click handler with
                            ' Nothing arguments.
                            Dim KeyPadStatus As Integer() = New Integer(2) {}
                            KeyPadStatus(0) = bioFeedbackData(data_index + 3)
                            KeyPadStatus(1) = bioFeedbackData(data_index + 4)
                            KeyPadStatus(2) = bioFeedbackData(data_index + 5)
                            ' data_index moves past the 8-byte frame before the handlers run, so a
                            ' handler that throws does not cause the key frame to be replayed.
                            data_index = data_index + 8
                            Select Case KeyPadStatus(0)
                                Case 16
                                    tspWSwallow_Click(Nothing, Nothing)
                                Case 32
                                    tspCQQ_Click(Nothing, Nothing)
                                Case 64
                                    tspBY_Click(Nothing, Nothing)
                                Case 128
                                    tspRY_Click(Nothing, Nothing)
                            End Select
                            Select Case KeyPadStatus(1)
                                Case 16
                                    tspDSwallow_Click(Nothing, Nothing)
                                Case 32
                                    tspDeepBreath_Click(Nothing, Nothing)
                                Case 64
                                    tspJP_Click(Nothing, Nothing)
                                Case 128
                                    tspRW_Click(Nothing, Nothing)
                            End Select
                            Select Case KeyPadStatus(2)
                                Case 16
                                    tspSolidFood_Click(Nothing, Nothing)
                                Case 32
                                    tspFeel_Click(Nothing, Nothing)
                                Case 64
                                    tspCS_Click(Nothing, Nothing)
                                Case 128
                                    tspCustomeInput_Click(Nothing, Nothing)
                                ' Cancel is recognised only in the third keypad byte.
                                Case 2       'Cancel
                                    tspCancel_Click(Nothing, Nothing)
                            End Select
                        Else
                            ' The 55 55 header was followed by an unrecognised type or trailer, so
                            ' the parser shifts by one byte.
                            data_index = data_index + 1
                        End If

                    Else
                        data_index = data_index + 1
                    End If
                Loop
            End If

        Catch err As Exception
            ' Any decode error, such as an index running past the buffer, is shown with data_num.
            ' data_index is left where it stopped.
            MessageBox.Show(err.Message.ToString & "   数据异常：" + data_num.ToString, "DataDispose_Error")
        End Try
    End Sub

    '********************************************************************
    '初始化显示工具栏
    '********************************************************************
    Private Sub iniAnoToolBar_stautes(ByVal b As Boolean)
        ' Sets all listed toolbar items, separators and menus to b, but sets the title whether b
        ' is true or false. It then rebuilds the wave bitmap and resets parsing and display state.
        Me.tspBtnPause.Visible = b
        Me.tspBtnSave.Visible = b
        Me.tspBtnUp.Visible = b
        Me.tspBtnDown.Visible = b
        Me.tspBtnEquControl.Visible = b
        Me.tspBtnTool.Visible = b
        Me.tspbtnQuick.Visible = b
        Me.tspBtnNavigate.Visible = b
        Me.tspbtnDMode.Visible = b
        Me.tspTool.Visible = b
        Me.Text = ("生物反馈校准")
        Me.ToolStripMenuItem1.Enabled = b
        Me.导管ToolStripMenuItem.Enabled = b
        Me.设置ToolStripMenuItem.Enabled = b
        Me.ToolStripSeparator1.Visible = b
        Me.ToolStripSeparator4.Visible = b
        Me.ToolStripSeparator2.Visible = b
        Me.ToolStripSeparator6.Visible = b
        Me.LabInformation.Visible = b
        ' Stores the drawing size that NumericX_ValueChanged divides by to get pixels per sample.
        DisplayWaveWidth = picDisplayWave.Width
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        ' Disposes the previous bitmap before replacing it, so resizing does not keep the old one
        ' alive.
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New System.Drawing.Bitmap(rect.Width, rect.Height)
        If data_index > 0 Then
            ' Clears only the bytes already consumed and rewinds both buffer cursors, so
            ' DataDispose starts again from byte 0.
            Array.Clear(bioFeedbackData, 0, data_index)
            data_index = 0
            bioFeedbackDataIndex = 0
        End If
        If DisplayDataIndex > 0 Then
            Array.Clear(DisplayData, 0, DisplayDataIndex)
            DisplayDataIndex = 0
            DisplayDatalength = 0
        End If
        CollectDataIndex = 0

        tmpCount = 0
        ' ReDim without Preserve leaves tmpData with one zeroed element, ready for the next sample
        ' at index 0.
        ReDim tmpData(0 To tmpCount)
    End Sub



    Structure outLES
        Dim bmark As Boolean
        Dim channelNum As Integer
    End Structure


    Private Sub frmAnalmanometry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a Yes answer lets the form close. Display stops and any pending save is flushed
        ' with fileLength set to SaveDataIndex−1, one less than the current save index.
        If MessageBox.Show("您确定要退出肛直肠测压系统吗？", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            StartDisplayWave = False
            If dataSaving = True Then
                fileLength = SaveDataIndex - 1
                clsclsSavedata.Confirmed_SaveData()
            End If
            ' The timers are disabled here so that no tick runs after FormClosed has disposed the
            ' drawing resources.
            TimerRecord.Enabled = False
            Timer1.Enabled = False
            Timer2.Enabled = False
            RealTimer.Enabled = False
            Time_right.Enabled = False
            DataDisposeTimer.Enabled = False
        Else
            ' Any other answer cancels the close and leaves the acquisition state untouched.
            e.Cancel = True
        End If
    End Sub

    Private Sub NumericX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericX.ValueChanged
        Try
            If StartDisplayWave = True Then
                ValueX = NumericX.Value
                ' Converts the visible span into samples and pixels per sample. For example,
                ' ValueX 10 at savingRate 50 gives 500 samples, and a 1000-pixel width gives 2
                ' pixels per sample. The change is ignored while the display is stopped.
                DisplayDatalength = ValueX * savingRate
                DisplayPix = (DisplayWaveWidth / DisplayDatalength)
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("NumericX_ValueChanged", ex.Message)
            MessageBox.Show(ex.Message, "Numeric_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub NumericY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericY.ValueChanged
        Try
            If StartDisplayWave = True Then
                ' ScaleY is the ratio to MinValueY. For example, 40 over a MinValueY of 20 gives
                ' 2.
                ScaleY = (NumericY.Value / MinValueY)
                ValueY = NumericY.Value
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("NumericY_ValueChanged", ex.Message)
            MessageBox.Show(ex.Message, "NumericY_Error")
        End Try
    End Sub

    Private Sub frmAnalmanometry_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.PageUp
                    ' PageUp moves the catheter by minus anoDropCatheterValue with code 1, and
                    ' PageDown by plus that value with code 2.
                    CatheterMove(-anoDropCatheterValue, 1)
                Case Keys.PageDown
                    CatheterMove(anoDropCatheterValue, 2)
                Case Keys.Up
                    NumericY.Focus()
                    ' Increases only while the value is at least two increments below Maximum. For
                    ' example, with Maximum 100 and increment 5, the value stops rising at 95.
                    If NumericY.Value <= NumericY.Maximum - 2 * NumericY.Increment Then
                        NumericY.Value += NumericY.Increment
                    End If
                Case Keys.Down
                    NumericY.Focus()
                    ' Decreases only from 16 upward. For example, with increment 5 the value can
                    ' go from 16 to 11, and then stops.
                    If NumericY.Value >= 16 Then
                        NumericY.Value -= NumericY.Increment
                    End If
                Case Keys.Left
                    NumericX.Focus()
                    If NumericX.Value >= 16 Then
                        NumericX.Value -= NumericX.Increment
                    End If
                Case Keys.Right
                    NumericX.Focus()
                    If NumericX.Value <= NumericX.Maximum - 2 * NumericX.Increment Then
                        NumericX.Value += NumericX.Increment
                    End If
            End Select
        Catch ex As Exception
            clsClass1.WriteEventlog("frmAnalmanometry_KeyUp", ex.Message)
            MessageBox.Show(ex.Message, "键盘释放_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmAnalmanometry_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the drawing resources only after closing succeeds, once FormClosing has already
        ' stopped the timers.
        DisposeResource()

    End Sub

    ''' <summary>
    ''' Releases the fonts, pens, brushes and bitmaps that frmAnalmanometry_Load and iniVariable create.
    ''' Markbmp, bmp_icon and tmpBit may hold gaps.
    ''' </summary>
    Private Sub DisposeResource()
        font_Mark10.Dispose()
        font_Mark13.Dispose()
        font_Mark15.Dispose()
        font_Mark18.Dispose()
        font_mark200.Dispose()
        pen1.Dispose()
        pen2.Dispose()
        pen3.Dispose()
        For i As Integer = 0 To Markbmp.Length - 1
            If Markbmp(i) IsNot Nothing Then Markbmp(i).Dispose()
        Next
        For i As Integer = 0 To bmp_icon.Length - 1
            If bmp_icon(i) IsNot Nothing Then bmp_icon(i).Dispose()
        Next
        For i As Integer = 0 To tmpBit.Length - 1
            If tmpBit(i) IsNot Nothing Then tmpBit(i).Dispose()
        Next
        bmpBtn.Dispose()
        bmp.Dispose()
        pictureRight_bmp.Dispose()
        sdBrushes.Dispose()
        f_brush.Dispose()
        ' Releases a fixed eight entries from each of the three brush arrays without null checks,
        ' so all 24 brushes must exist when this runs.
        For i As Integer = 0 To 7
            rectBrush(i).Dispose()
            kd_brush(i).Dispose()
            mmHg_Brush(i).Dispose()
        Next
        mark_brush.Dispose()
        time_brush.Dispose()
        time_font.Dispose()
        MarkPen.Dispose()
    End Sub

    Private Sub fToolstripbtnState(ByVal bstate As Boolean)
        ' False is the idle layout: Start, Calibration and btnOperation are enabled and the
        ' acquisition controls are disabled. True reverses this, except that btnOperation stays
        ' enabled in both states.
        If bstate = False Then
            tspBtnStop.Enabled = False
            tspBtnPause.Enabled = False
            tspBtnStart.Enabled = True
            tspbtnCalibration.Enabled = True
            tspBtnSave.Enabled = False
            tspBtnUp.Enabled = False
            tspBtnDown.Enabled = False
            tspBtnEquControl.Enabled = False
            tspBtnBaseline.Enabled = False
            tspbtnDMode.Enabled = False

            btnOperation.Enabled = True
            btnSkip.Enabled = False
            btnAdjust.Enabled = False

            Button1.Enabled = False
        Else
            tspBtnStop.Enabled = True
            tspBtnPause.Enabled = True
            tspBtnStart.Enabled = False
            tspbtnCalibration.Enabled = False
            tspBtnSave.Enabled = True
            tspBtnUp.Enabled = True
            tspBtnDown.Enabled = True
            tspBtnEquControl.Enabled = True
            tspBtnBaseline.Enabled = True
            tspbtnDMode.Enabled = True

            btnOperation.Enabled = True
            btnSkip.Enabled = True
            btnAdjust.Enabled = True

            Button1.Enabled = True
        End If
    End Sub


End Class

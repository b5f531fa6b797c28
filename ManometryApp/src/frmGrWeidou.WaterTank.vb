' Handles the toolbar, keyboard and timer side of the manometry main form. It moves the recorded
' catheter position up or down and tags the current sample with that position, rescales the wave
' display, pauses acquisition and drives the water-tank hardware. Each device exchange runs only
' when LinkDeviceOK is set: it writes an 8-byte frame and reads 8 bytes back through
' FT_Write/FT_Read. The frame starts with 0x55 0x55, has a command byte third and a data byte
' sixth, and ends with 0xAA 0xAA. The shared flags bPause, dataSaving and StartDisplayWave gate
' most handlers; bPause is set by the pause button and the tank menu and cleared by RealTimer_Tick
' once the tank reading climbs back. Most handlers catch exceptions, log them as a row in the
' Eventlog table and show them in a message box.
Option Strict Off
Option Explicit On

Imports System.IO
Imports ManometryApp.clsclsSavedata
Imports ManometryApp.clsClass1
Partial Public Class frmGrWeidou
    Inherits System.Windows.Forms.Form

#Region "导管整体向上运动"
    ''' <summary>
    ''' Moves the catheter position by DropCatheterValue and records an up event (code 1) at the
    ''' sample currently on screen, and also at the sample being saved when saving is active and not
    ''' paused.
    ''' </summary>
    Private Sub CatheterUp()
        Try
            ' Runs before any position check, so it happens even when the position is still unset.
            ChangeCurrentStatues()
            ' A length of 0 means no position has been entered yet. The dialog is shown instead of
            ' subtracting, and the event arrays then receive whatever catheterLength holds after
            ' the dialog closes.
            If catheterLength = 0 Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength
                instfrmCatheterLength.ShowDialog()
            Else
                catheterLength = catheterLength - DropCatheterValue
            End If

            If dataSaving Then
                If bPause = False Then
                    ' Integer division by RunChannels turns the running sample index into one slot
                    ' per RunChannels samples, e.g. 803 \ 8 = 100. The length is doubled and
                    ' rounded to an Integer, so 35.5 is stored as 71.
                    eventArray(SaveDataIndex \ RunChannels) = CInt(catheterLength * 2)
                End If
            End If

            ' The display arrays are written even when saving is off or paused, so the marker
            ' always shows on the live wave.
            DefaultEventArray(DisplayDataIndex \ RunChannels) = CInt(catheterLength * 2)
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = 1
        Catch ex As Exception
            ' Single quotes in the message are doubled so the text stays one SQL string literal;
            ' the date is written in the short-date format.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','CatheterUp','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CatheterUp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "导管整体向下运动"
    ''' <summary>
    ''' Mirror of CatheterUp: adds DropCatheterValue instead of subtracting it and marks the display
    ''' slot with event code 2.
    ''' </summary>
    Private Sub CatheterDown()
        Try
            ChangeCurrentStatues()
            If catheterLength = 0 Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength
                instfrmCatheterLength.ShowDialog()
            Else
                catheterLength = catheterLength + DropCatheterValue
            End If
            If dataSaving Then
                If bPause = False Then
                    eventArray(SaveDataIndex \ RunChannels) = CInt(catheterLength * 2)
                End If
            End If

            DefaultEventArray(DisplayDataIndex \ RunChannels) = CInt(catheterLength * 2)
            ' Code 2 tells downward moves apart from the code 1 written by CatheterUp.
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = 2
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','CatheterDown','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CatheterDown_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "上导管"
    Private Sub tspBtnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnUp.Click
        Call CatheterUp()
    End Sub
#End Region

#Region "下导管"
    Private Sub tspBtnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnDown.Click
        Call CatheterDown()
    End Sub
#End Region

#Region "导航按钮"
    Private Sub tspBtnNavigate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnNavigate.Click
        ' Toggling the bottom panel changes the height of picDisplayWave, so the back buffer and
        ' channel baselines are rebuilt from the new height.
        panBottom.Visible = Not panBottom.Visible
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        ' Disposes the old bitmap before it is replaced, so the previous GDI bitmap is not left to
        ' the finalizer.
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)
        For nIndex2 As Integer = 0 To RunChannels - 1
            ' Channels are spaced evenly over the height minus juliHeight8, and channel n sits at
            ' slot n+1. For example, height 488, juliHeight8 8 and 8 channels give a spacing of 60
            ' and baselines 60, 120, … 480.
            BaseChannelsValue(nIndex2) = ((picDisplayWave.Height - juliHeight8) \ RunChannels) * (nIndex2 + 1)
        Next
    End Sub
#End Region

#Region "关闭主程序"
    Private Sub frmGrWeidou_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Answering No sets e.Cancel and the form stays open; answering Yes stops the display,
        ' flushes data and turns off all four timers.
        If MessageBox.Show("您确定要退出食管测压系统吗？", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            StartDisplayWave = False
            If dataSaving Then
                ' fileLength must be set before Confirmed_SaveData runs; it is one less than the
                ' current save index.
                fileLength = SaveDataIndex - 1
                Call clsclsSavedata.Confirmed_SaveData()
            End If
            TimerRecord.Enabled = False
            Timer1.Enabled = False
            Timer2.Enabled = False
            RealTimer.Enabled = False
        Else
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "设置x的坐标"
    ''' <summary>
    ''' Sets the time span of the x axis. The number of samples on screen is seconds × savingRate,
    ''' and DisplayPix is the width in pixels per sample. For example, 10 s at a rate of 50 gives
    ''' 500 samples, and a 1000-pixel width gives 2 pixels per sample. Changes made before the
    ''' display starts are ignored.
    ''' </summary>
    Private Sub NumericX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericX.ValueChanged
        Try
            If StartDisplayWave = True Then
                ValueX = CInt(NumericX.Value)
                DisplayDatalength = ValueX * savingRate
                DisplayPix = DisplayWaveWidth / DisplayDatalength
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','NumericX_ValueChanged','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "Numeric_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "设置y的坐标"
    ''' <summary>
    ''' Sets the y scale as a multiple of MinValueY, so a value equal to MinValueY gives ScaleY 1.
    ''' Values outside the control's range are clamped instead, and that assignment raises this
    ''' event again with an in-range value.
    ''' </summary>
    Private Sub NumericY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericY.ValueChanged
        Try
            If StartDisplayWave = True Then
                If NumericY.Value >= NumericY.Minimum And NumericY.Value <= NumericY.Maximum Then
                    ScaleY = NumericY.Value / MinValueY
                    ValueY = CInt(NumericY.Value)
                Else
                    If NumericY.Value < NumericY.Minimum Then
                        NumericY.Value = NumericY.Minimum
                    ElseIf NumericY.Value > NumericY.Maximum Then
                        NumericY.Value = NumericY.Maximum
                    End If
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','NumericY_ValueChanged','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "NumericY_Error")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' PageUp/PageDown move the catheter. The arrow keys focus a numeric box and step it, and
    ''' setting Value fires the matching ValueChanged handler above.
    ''' </summary>
    Private Sub frmGrWeidou_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.PageUp
                    Call CatheterUp()
                Case Keys.PageDown
                    Call CatheterDown()
                Case Keys.Up
                    NumericY.Focus()
                    ' Up is allowed only while the value is at most Maximum − 2 × Increment. With
                    ' Maximum 100 and Increment 4, presses stop once the value passes 92.
                    If NumericY.Value <= NumericY.Maximum - 2 * NumericY.Increment Then
                        NumericY.Value += NumericY.Increment
                    End If
                Case Keys.Down
                    NumericY.Focus()
                    ' Down is applied only while the value is at least 16.
                    If NumericY.Value >= 16 Then
                        NumericY.Value -= NumericY.Increment
                    End If
                Case Keys.Left
                    NumericX.Focus()
                    ' Same floor of 16 as the y axis before stepping the x span down.
                    If NumericX.Value >= 16 Then
                        NumericX.Value -= NumericX.Increment
                    End If
                Case Keys.Right
                    NumericX.Focus()
                    ' Same ceiling rule as the Up key: at most Maximum − 2 × Increment before
                    ' stepping.
                    If NumericX.Value <= NumericX.Maximum - 2 * NumericX.Increment Then
                        NumericX.Value += NumericX.Increment
                    End If
            End Select
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','Form1_KeyUp','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "键盘释放_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "注水球"
    ''' <summary>
    ''' Two-step tank menu. When running, it confirms, pauses saving and sends pressure 0. When
    ''' already paused, it confirms and sends CurrentPressure again. bPause is not cleared here;
    ''' RealTimer_Tick clears it once the tank reading has recovered.
    ''' </summary>
    Private Sub TMenuTank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TMenuTank.Click
        Try
            If Not bPause Then
                If MessageBox.Show("正在测压操作过程中，如果您要设置水箱压力，数据保存需要暂停，您真的要设置水箱压力吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                    bPause = True
                    tspBtnPause.Text = "取消暂停"
                    TMenuTank.Text = "水箱压力恢复"
                    ' The menu caption is switched before the hardware call, so the next click
                    ' takes the restore branch.
                    Call TankPressure(0)
                End If
            Else
                If MessageBox.Show("水箱操作完毕，您现在可以恢复水箱压力", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                    TMenuTank.Text = "水箱压力调零"
                    ' Caps the restore target at 100 before it is packed into the single data byte
                    ' of the frame.
                    If CurrentPressure > 100 Then
                        CurrentPressure = 100
                    End If
                    Call TankPressure(CurrentPressure)
                End If
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','TMenuTank_Click','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "水箱压力设置_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "系统暂停采集数据"
    ''' <summary>
    ''' Pausing is refused unless data is being saved. Each click flips bPause and sends the
    ''' close-ball command on pause or the open-ball command on resume for the balls selected by
    ''' OpenWaterByte.
    ''' </summary>
    Private Sub tspBtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnPause.Click
        Try
            If dataSaving Then
                bPause = Not bPause
                If bPause Then
                    tspBtnPause.Text = "取消暂停"
                    Call CloseWaterBall(OpenWaterByte)
                Else
                    tspBtnPause.Text = "暂停"
                    Call OpenWaterBall(OpenWaterByte)
                End If
            Else
                MessageBox.Show("数据还没有保存，不执行暂停功能！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','tspBtnPause_Click','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "暂停_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sends command 0x02 with a ball mask and reports success only when all 8 bytes read back
    ''' equal the bytes sent. It returns False with no message when the device is not linked or a
    ''' call fails, and also when an exception was caught and logged.
    ''' </summary>
    Function OpenWaterBall(ByVal ch As Integer) As Boolean
        Dim ftStatus As FT_STATUS
        Dim bSuccess As Boolean = False
        Dim nRet As Integer, strCmd As String
        Dim chOpenWater As Byte
        Try
            ' Channels 1–8 map to a single bit, 1 << (ch−1), e.g. channel 6 gives 32; 0 selects
            ' all eight bits. Any other value is used as the mask itself, and values above 255
            ' make CByte throw into the handler.
            Select Case ch
                Case 0
                    chOpenWater = &HFF
                Case 1
                    chOpenWater = &H1
                Case 2
                    chOpenWater = &H2
                Case 3
                    chOpenWater = &H4
                Case 4
                    chOpenWater = &H8
                Case 5
                    chOpenWater = &H10
                Case 6
                    chOpenWater = 32
                Case 7
                    chOpenWater = 64
                Case 8
                    chOpenWater = 128
                Case Else
                    chOpenWater = CByte(ch)
            End Select

            Dim ToWriteBuffer As Byte() = {&H55, &H55, &H2, 0, 0, chOpenWater, &HAA, &HAA}
            Dim numBytesRead As UInt32
            Dim numBytesToRead As Integer = 8
            Dim ReadBuffer As Byte() = New Byte(numBytesToRead - 1) {}
            If LinkDeviceOK Then
                ftStatus = FT_Write(FT_Handle, ToWriteBuffer, 8, 8)
                If ftStatus = FT_STATUS.FT_OK Then
                    ' The device reply must echo the request exactly; the loop stops at the first
                    ' byte that differs.
                    ftStatus = FT_Read(FT_Handle, ReadBuffer, numBytesToRead, nRet)
                    If ftStatus = FT_STATUS.FT_OK Then
                        bSuccess = True
                        For nIndex As Integer = 0 To ToWriteBuffer.Length - 1
                            If ToWriteBuffer(nIndex) <> ReadBuffer(nIndex) Then
                                bSuccess = False
                                Exit For
                            End If
                        Next nIndex
                    End If
                End If
            End If
            OpenWaterBall = bSuccess
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','OpenWaterBall','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same exchange and channel-to-bit mapping as OpenWaterBall, but with command byte 0x03.
    ''' </summary>
    Function CloseWaterBall(ByVal ch As Integer) As Boolean
        Dim ftStatus As FT_STATUS
        Dim bSuccess As Boolean = False
        Dim nRet As Integer
        Dim chOpenWater As Byte
        Try
            Select Case ch
                Case 0
                    chOpenWater = &HFF
                Case 1
                    chOpenWater = &H1
                Case 2
                    chOpenWater = &H2
                Case 3
                    chOpenWater = &H4
                Case 4
                    chOpenWater = &H8
                Case 5
                    chOpenWater = &H10
                Case 6
                    chOpenWater = 32
                Case 7
                    chOpenWater = 64
                Case 8
                    chOpenWater = 128
                Case Else
                    chOpenWater = CByte(ch)
            End Select
            Dim ToWriteBuffer As Byte() = {&H55, &H55, &H3, &H0, &H0, chOpenWater, &HAA, &HAA}
            Dim ReadBuffer As Byte() = New Byte(7) {}
            Dim numBytesRead As UInt32
            If LinkDeviceOK Then
                ftStatus = FT_Write(FT_Handle, ToWriteBuffer, 8, 8)
                If ftStatus = FT_STATUS.FT_OK Then
                    ftStatus = FT_Read(FT_Handle, ReadBuffer, 8, nRet)
                    If ftStatus = FT_STATUS.FT_OK Then
                        bSuccess = True
                        For nIndex As Integer = 0 To ToWriteBuffer.Length - 1
                            If ToWriteBuffer(nIndex) <> ReadBuffer(nIndex) Then
                                bSuccess = False
                                Exit For
                            End If
                        Next nIndex
                    End If
                End If
            End If
            CloseWaterBall = bSuccess
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','CloseWaterBall','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Sends command 0x01 with the pressure in the sixth byte. Values above 255 make CByte throw,
    ''' which is caught and logged; the menu handler passes only 0 or a value capped at 100. The
    ''' reply is read but its content is not checked. A missing device link produces a
    ''' hardware-connection error box.
    ''' </summary>
    Private Sub TankPressure(ByVal txtPressure As Integer)
        Dim txtCount As Integer
        Try
            Dim tmpPressure As UInt32
            tmpPressure = CUInt(txtPressure)
            Dim ToWriteBuffer As Byte() = {&H55, &H55, &H1, &H0, &H0, CByte(tmpPressure), &HAA, &HAA}
            Dim numBytesToRead As Integer = 8

            Dim numBytesRead As Integer
            Dim ReadBuffer As Byte() = New Byte(numBytesToRead - 1) {}
            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS = FT_Write(FT_Handle, ToWriteBuffer, 8, 8)
                If ftStatus = FT_STATUS.FT_OK Then
                    Dim strCmd As String = ""
                    For nIndex As Integer = 0 To ToWriteBuffer.Length - 1
                        strCmd = strCmd & ", " & ToWriteBuffer(nIndex).ToString
                    Next nIndex
                    ftStatus = FT_Read(FT_Handle, ReadBuffer, numBytesToRead, txtCount)
                End If
            Else
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "硬件连接信息", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','TankPressure','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the catheter-length dialog. If a position already exists, the user must confirm first,
    ''' and No returns without change. After the dialog, a positive length is written into the save
    ''' event array as twice the length, at the current save slot.
    ''' </summary>
    Private Sub tspBtnEquControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnEquControl.Click
        Try
            If catheterLength <> 0 Then
                If MessageBox.Show("您确定需要重新确定导管在体内的位置吗？", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

                Else
                    Exit Sub
                End If
            End If
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
            If catheterLength > 0 Then
                If dataSaving Then
                    eventArray(SaveDataIndex \ RunChannels) = CInt(catheterLength * 2)
                End If
            End If
        Catch ex As Exception
            ' Logs the button caption as the module name instead of a fixed method name.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspBtnEquControl.Text & "','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspBtnEqu_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "通过实时定时器控制水箱"
    ''' <summary>
    ''' Called on each timer tick. It redraws the ball status, polls tank pressure, clears bPause
    ''' once the displayed reading is at least 10 above CurrentPressure, and blinks the wet-swallow
    ''' highlight.
    ''' </summary>
    Private Sub RealTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimer.Tick
        Call MainDraw()
        Call RtTankPressure()
        ' tspTankRealtime holds the text written by RtTankPressure just above. For example, with
        ' CurrentPressure 90 a reading of 100 ends the pause, while 99 does not.
        If CInt(tspTankRealtime.Text) - 10 >= CurrentPressure And bPause Then
            bPause = False
        End If
        btn_count += 1
        ' btn_count runs 0..100 and wraps back to 0.
        If btn_count > 100 Then btn_count = 0

        ' One tick in five shows the highlight: SkyBlue on btn3, or on btn4 when Pro2 is set, but
        ' only while bWetSwallow is False. The other four ticks make both buttons transparent,
        ' which gives a blink.
        If btn_count Mod 5 = 0 Then
            If bWetSwallow = False Then
                If Pro2 = False Then
                    btn3.BackColor = Color.SkyBlue
                Else
                    btn4.BackColor = Color.SkyBlue
                End If
            Else
                If Pro2 = False Then
                    btn3.BackColor = Color.Transparent
                Else
                    btn4.BackColor = Color.Transparent
                End If
            End If
        Else
            btn4.BackColor = Color.Transparent
            btn3.BackColor = Color.Transparent
        End If
    End Sub
    ''' <summary>
    ''' Draws eight water-ball icons with numbers 1–8 into the bmpBtn back buffer and copies the
    ''' result onto PictureBox1. When paused, active balls use tmpBit(1) in the yellow rectangles;
    ''' when running they use tmpBit(2) with green labels. Inactive balls always use tmpBit(0) in
    ''' red.
    ''' </summary>
    Private Sub MainDraw()
        Try
            Dim i As Integer = 0
            Dim lblFont As New Font("隶书", 10.0F, FontStyle.Bold)

            gg = Graphics.FromImage(bmpBtn)

            gg.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            gg.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            gg.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            ' Clears the whole buffer to the background brush first, so icons from the previous
            ' tick do not remain.
            gg.FillRectangle(sdBrushes, New Rectangle(0, 0, PictureBox1.Width, PictureBox1.Height))

            If bPause Then
                For i = 0 To 7
                    If Module1.WaterBallStatus(i) Then
                        gg.DrawImage(tmpBit(1), tmpRectYellow(i))
                        ' Each label is placed a quarter of the icon width in from the left and
                        ' directly below the icon.
                        gg.DrawString(CStr(i + 1), lblFont, Brushes.Yellow, tmpRectYellow(i).Left + tmpRectYellow(i).Width \ 4, tmpRectYellow(i).Top + tmpRectYellow(i).Height)
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(i))
                        gg.DrawString(CStr(i + 1), lblFont, Brushes.DarkRed, tmpRectRed(i).Left + tmpRectRed(i).Width \ 4, tmpRectRed(i).Top + tmpRectRed(i).Height)
                    End If
                Next
            Else
                For i = 0 To 7
                    If Module1.WaterBallStatus(i) Then
                        gg.DrawImage(tmpBit(2), tmpRectRed(i))
                        gg.DrawString(CStr(i + 1), lblFont, Brushes.Green, tmpRectRed(i).Left + tmpRectRed(i).Width \ 4, tmpRectRed(i).Top + tmpRectRed(i).Height)
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(i))
                        gg.DrawString(CStr(i + 1), lblFont, Brushes.DarkRed, tmpRectRed(i).Left + tmpRectRed(i).Width \ 4, tmpRectRed(i).Top + tmpRectRed(i).Height)
                    End If
                Next
            End If
            gg.Dispose()
            lblFont.Dispose()
            ' Graphics from CreateGraphics are not kept by the control, so the image lasts only
            ' until the next repaint or tick.
            Dim pbGraphics As Graphics = PictureBox1.CreateGraphics
            pbGraphics.DrawImage(bmpBtn, 0, 0)
            pbGraphics.Dispose()
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','MainDraw','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "MainDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sends query command 0x06 and reads the tank pressure from reply bytes 4 and 5 as a
    ''' big-endian 16-bit value, e.g. 0x01, 0x2C gives 300. The label text is updated only when both
    ''' the write and the read succeed.
    ''' </summary>
    Private Sub RtTankPressure()
        Dim txtCount As Integer
        Try
            Dim ToWriteBuffer As Byte() = {&H55, &H55, &H6, &H0, &H0, &H0, &HAA, &HAA}
            Dim numBytesToRead As Integer = 8
            Dim ReadBuffer As Byte() = New Byte(numBytesToRead - 1) {}
            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS = FT_Write(FT_Handle, ToWriteBuffer, 8, 8)
                If ftStatus = FT_STATUS.FT_OK Then
                    ftStatus = FT_Read(FT_Handle, ReadBuffer, numBytesToRead, txtCount)
                    If ftStatus = FT_STATUS.FT_OK Then
                        RealTimeTankPressure = ReadBuffer(4) * 256 + ReadBuffer(5)
                        ' Readings within ±2 of the target show the target itself, e.g. a target
                        ' of 100 with readings of 98–102 shows "100", while a reading of 97 shows
                        ' "97".
                        If RealTimeTankPressure <= CurrentPressure + 2 And RealTimeTankPressure >= CurrentPressure - 2 Then
                            tspTankRealtime.Text = CurrentPressure.ToString
                        Else
                            tspTankRealtime.Text = (RealTimeTankPressure \ 1).ToString
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','RtTankPressure','" & ex.Message.Replace("'", "''") & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
    '快捷键设置
    Private Sub tspBtnQuick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnQuick.Click
        ' The dialog is modal, so the shortcut labels are reloaded only after it closes.
        instfrmSetBtnKey = New frmSetBtnKey
        instfrmSetBtnKey.ShowDialog()
        ReadEsoToFile()
    End Sub
    '打开快捷键设置文件
    Private Sub ReadEsoToFile()
        ' Reads six lines from ini\EsoParameter, strips "Alt+" and surrounding spaces, and puts
        ' each key after "&" in a menu caption so it becomes that item's access key. If the file
        ' has fewer than six lines, ReadLine returns Nothing, the ToString call throws, and the
        ' error box shows while the captions stay unchanged.
        Dim inputFile As StreamReader
        Dim nIndex As Integer
        Dim strArray(5) As String
        Try
            If File.Exists(Application.StartupPath & "\ini\EsoParameter") Then
                inputFile = File.OpenText(Application.StartupPath & "\ini\EsoParameter")
                For nIndex = 0 To 5
                    ' Replace with a start position of 1 keeps the whole string and removes every
                    ' "Alt+" in it.
                    strArray(nIndex) = Trim(Replace(inputFile.ReadLine.ToString, "Alt+", "", 1))
                Next
                inputFile.Close()
                tspWSwallow.Text = "湿　　咽(&" & strArray(0).ToString & ")"
                tspDSwallow.Text = "干　　咽(&" & strArray(1).ToString & ")"
                tspDeepBreath.Text = "深 呼 吸(&" & strArray(2).ToString & ")"
                tspSolidFood.Text = "固体食物(&" & strArray(3).ToString & ")"
                tspCustomeInput.Text = "自 定 义(&" & strArray(4).ToString & ")"
                tsp_Cancel.Text = "取消标记(&" & strArray(5).ToString & ")"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ReadEsoToFile_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closes the reader on the error path too; if the file did not exist, no reader was
            ' opened and nothing is closed.
            If inputFile IsNot Nothing Then inputFile.Close()
        End Try
    End Sub

#Region "基线按钮"
    Private Sub tspBtnBaseline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnBaseline.Click
        btnAdjust_Baseline()
    End Sub
#End Region

End Class

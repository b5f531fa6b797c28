' Handles catheter-depth changes, wave display scaling, keyboard shortcuts, pausing, water-tank
' pressure control and shutdown for the measuring form. Catheter changes update catheterLength and
' write twice that value into event arrays. These arrays are indexed by a flat sample index
' divided by RunChannels, so a mark lands on one time slot shared by all channels. The pause and
' tank handlers drive the device through OpenWaterBall, CloseWaterBall and TankPressure, each
' sending one 8-byte frame that starts with 55 55, ends with AA AA and differs in byte 2.
' Rt24TankPressure polls the live tank pressure with an 11-byte frame. Each handler catches its
' own exceptions, inserts a row into the Eventlog table through clsClass1 and then shows the
' message.
#Region " Namespaces " 
Imports System
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Drawing
Imports clsclass
Imports System.Math
Imports TurboXP
Imports System.Data.SqlClient
Imports System.Media
#End Region
Imports clsPictureAxCom
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "调整导管高度"
    '*************************************************************
    '*  Procedure   : CatheterDown    
    '*  Description : 导管下移
    '*  Parameters  : 
    '*************************************************************
    Private Sub CatheterDown()
        Try
            ' Runs before the depth is touched, on both the unset and the stepping path.
            ChangeCurrentStatues()

            ' A zero length means the position was never set, so the user is sent to
            ' frmCatheterLength instead of stepping, and no DropCatheterValue offset is added on
            ' this press.
            If catheterLength = 0 Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength
                instfrmCatheterLength.ShowDialog()
            Else
                ' Each press adds DropCatheterValue; e.g. a length of 30 with a step of 1 becomes
                ' 31 and is stored as 62 in the arrays below.
                catheterLength = catheterLength + DropCatheterValue
            End If
            ' The saved mark is written only while recording runs and is not paused. SaveDataIndex
            ' \ RunChannels turns the interleaved sample index into a time slot; e.g. index 803
            ' with 8 channels gives slot 100.
            If dataSaving = True Then
                If bPause = False Then
                    eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
                End If
            End If
            ' The display arrays are written whether or not data is being saved, at the slot of
            ' the current display position; UpDownDropEvent gets the code 2 from this routine at
            ' that slot.
            DefaultEventArray(DisplayDataIndex \ RunChannels) = catheterLength * 2
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = 2
        Catch ex As Exception
            ' Single quotes in the message are doubled so it stays inside the SQL string literal;
            ' the time column gets only the short date.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "CatheterDown" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CatheterDown_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar buttons and the PageUp/PageDown keys in Form1_KeyUp share the same two movement
    ''' routines.
    ''' </summary>
    Private Sub tspBtnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnUp.Click
        CatheterUp()
    End Sub

    Private Sub tspBtnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnDown.Click
        CatheterDown()
    End Sub


    ''' <summary>
    ''' Toggling the bottom panel changes the picture box height, so the drawing bitmap is rebuilt
    ''' at the new size and the channel baselines are recomputed to match.
    ''' </summary>
    Private Sub tspBtnNavigate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnNavigate.Click
        panBottom.Visible = Not panBottom.Visible
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        If bmp IsNot Nothing Then
            ' The previous bitmap is disposed before it is replaced so its GDI resources are
            ' released at once.
            bmp.Dispose()
        End If
        bmp = New Bitmap(rect.Width, rect.Height)
        For i As Integer = 0 To RunChannels - 1
            ' The usable height minus juliHeight8 is split into RunChannels equal bands with
            ' integer division, and each channel sits at the bottom of its band; e.g. height 808,
            ' juliHeight8 8 and 8 channels give 100, 200, up to 800.
            BaseChannelsValue(i) = (picDisplayWave.Height - juliHeight8) \ RunChannels * (i + 1)
        Next
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If clsClass1 Is Nothing Then Return ' Load refused the device: close without asking
        ' No cancels the close. Yes stops the wave display, flushes any data being saved and
        ' disables the five timers below before the form goes away.
        If MessageBox.Show("您确定要退出食管测压系统吗？", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            StartDisplayWave = False
            If dataSaving = True Then '当开始保存数据时执行
                ' fileLength is set from the index one below SaveDataIndex right before
                ' Confirmed_SaveData runs.
                fileLength = SaveDataIndex - 1
                clsclsSavedata.Confirmed_SaveData()
            End If
            TimerRecord.Enabled = False
            Timer1.Enabled = False
            Timer2.Enabled = False
            RealTimer.Enabled = False
            DataDisposeTimer.Enabled = False
        Else
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Releases the fonts, pens, bitmaps and brushes the form draws with. Markbmp, bmp_icon and
    ''' tmpBit may contain empty entries, which are skipped. The three brush arrays are disposed for
    ''' indexes 0 to 7 with no empty check, so each of those slots must hold an object.
    ''' </summary>
    Private Sub DisposeResource()
        font_Mark13.Dispose()
        font_Mark15.Dispose()
        font_Mark18.Dispose()
        font_mark200.Dispose()
        font_Mark.Dispose()
        pen1.Dispose()
        pen2.Dispose()
        pen3.Dispose()
        ' Markbmp is walked over indexes 0 to 6 only, while bmp_icon and tmpBit use their full
        ' length.
        For i As Integer = 0 To 6
            If Markbmp(i) Is Nothing Then
                Continue For
            Else
                Markbmp(i).Dispose()
            End If
        Next
        For i As Int32 = 0 To bmp_icon.Length - 1
            If bmp_icon(i) Is Nothing Then
                Continue For
            Else
                bmp_icon(i).Dispose()
            End If
        Next
        For i As Integer = 0 To tmpBit.Length - 1
            If tmpBit(i) Is Nothing Then
                Continue For
            Else
                tmpBit(i).Dispose()
            End If
        Next
        bmpBtn.Dispose()
        bmp.Dispose()
        sdBrushes.Dispose()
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

    Private Sub NumericX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericX.ValueChanged
        Try
            ' Changes take effect only while the wave is being shown. DisplayDatalength is ValueX
            ' times savingRate points, and DisplayPix is the pixels per point; e.g. ValueX 10 at
            ' savingRate 100 gives 1000 points, which on a width of 1000 is 1 pixel each.
            If StartDisplayWave = True Then
                ValueX = NumericX.Value
                DisplayDatalength = ValueX * savingRate
                DisplayPix = (DisplayWaveWidth / DisplayDatalength) 'pix

            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "NumericX_ValueChanged" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "Numeric_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub NumericY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericY.ValueChanged
        Try
            If StartDisplayWave = True Then
                If (NumericY.Value >= NumericY.Minimum) And (NumericY.Value <= NumericY.Maximum) Then
                    ' ScaleY is the chosen value as a multiple of MinValueY; e.g. 40 over a
                    ' MinValueY of 20 gives 2.
                    ScaleY = (NumericY.Value / MinValueY) 'mV
                    ValueY = NumericY.Value
                ElseIf (NumericY.Value < NumericY.Minimum) Then
                    NumericY.Value = NumericY.Minimum
                ElseIf (NumericY.Value > NumericY.Maximum) Then
                    NumericY.Value = NumericY.Maximum
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "NumericY_ValueChanged" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "NumericY_Error")
        End Try
    End Sub
    Private Sub Form1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' Handled on key release. PageUp and PageDown move the catheter. The arrow keys focus
            ' NumericY (Up/Down) or NumericX (Left/Right) and step by one increment, which raises
            ' the ValueChanged handlers above.
            Select Case e.KeyCode
                Case Keys.PageUp
                    CatheterUp()
                Case Keys.PageDown
                    CatheterDown()
                Case Keys.Up
                    NumericY.Focus()
                    ' Up steps only while the value is at least two increments below the maximum;
                    ' e.g. a maximum of 200 with increment 10 steps only from 180 or less.
                    If NumericY.Value <= NumericY.Maximum - 2 * NumericY.Increment Then
                        NumericY.Value += NumericY.Increment
                    End If
                Case Keys.Down
                    NumericY.Focus()
                    ' Down steps only while the value is 16 or more, so smaller values are left
                    ' unchanged.
                    If NumericY.Value >= 16 Then
                        NumericY.Value -= NumericY.Increment
                    End If
                Case Keys.Left
                    NumericX.Focus()
                    ' Left uses the same 16 floor as Down, and Right the same two-increment
                    ' ceiling as Up.
                    If NumericX.Value >= 16 Then
                        NumericX.Value -= NumericX.Increment
                    End If
                Case Keys.Right
                    NumericX.Focus()
                    If NumericX.Value <= NumericX.Maximum - 2 * NumericX.Increment Then
                        NumericX.Value += NumericX.Increment
                    End If
                Case Else
            End Select
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "Form1_KeyUp" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "键盘释放_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub TMenuTank_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TMenuTank.Click
        Try
            ' When not paused, a confirmation pauses saving, relabels both controls and sends 0 to
            ' the tank. When already paused, including a pause set by the pause button, the click
            ' restores CurrentPressure instead. bPause is never cleared here, so saving stays
            ' paused until the pause button is pressed.
            If bPause = False Then
                If MessageBox.Show("正在测压操作过程中，如果您要设置水箱压力，数据保存需要暂停，您真的要设置水箱压力吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.OK Then
                    bPause = True
                    Me.tspBtnPause.Text = "取消暂停"
                    TMenuTank.Text = "水箱压力恢复"
                    ' Zero goes to the device as the pressure byte of the TankPressure frame.
                    TankPressure(0)
                Else
                    Exit Sub
                End If
            Else
                If MessageBox.Show("水箱操作完毕，您现在可以恢复水箱压力", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.OK Then
                    TMenuTank.Text = "水箱压力调零"
                    If CurrentPressure > 100 Then    '当系统采用设置成的最大压力值大于100时，为防止数据溢出，所以采用定值100
                        CurrentPressure = 100
                    End If
                    ' The capped value is also written back into CurrentPressure, so the cap
                    ' persists for later restores and for the live display comparison.
                    TankPressure(CurrentPressure)
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "TMenuTank_Click" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "水箱压力设置_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tspBtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnPause.Click

        Try
            ' Pause only toggles while data is being saved. Pausing calls CloseWaterBall and
            ' resuming calls OpenWaterBall, both on channel OpenWaterByte; their Boolean results
            ' are not looked at here.
            If dataSaving Then
                bPause = Not bPause '改变标志位变量的值
                If bPause Then
                    tspBtnPause.Text = "取消暂停"
                    CloseWaterBall(OpenWaterByte)
                Else
                    tspBtnPause.Text = "暂停"
                    OpenWaterBall(OpenWaterByte)
                End If
            Else
                MessageBox.Show("数据还没有保存，不执行暂停功能！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "tspBtnPause_Click" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "暂停_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sends an 8-byte frame with byte 2 set to 2 and the channel byte in position 5, then reads 8
    ''' bytes back. The result is True only when the write and the read both return FT_OK and the
    ''' reply matches the frame byte for byte. It is False when LinkDeviceOK is False, and also
    ''' after an exception, since the function then ends without a Return.
    ''' </summary>
    Public Function OpenWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim succeed As Boolean = False
            Dim bCh As Byte

            ' Channels 1 to 8 each map to a single bit, bit ch-1, e.g. 3 gives &H4 and 8 gives
            ' &H80; 0 selects all eight bits with &HFF. Any other value is sent as the byte
            ' itself, and values above 255 or below 0 make CByte throw into the Catch.
            Select Case ch
                Case 0
                    bCh = &HFF
                Case 1
                    bCh = &H1
                Case 2
                    bCh = &H2
                Case 3
                    bCh = &H4
                Case 4
                    bCh = &H8
                Case 5
                    bCh = &H10
                Case 6
                    bCh = &H20
                Case 7
                    bCh = &H40
                Case 8
                    bCh = &H80
                Case Else
                    bCh = CByte(ch)
            End Select

            Dim writeBuffer() As Byte = {&H55, &H55, &H2, &H0, &H0, bCh, &HAA, &HAA}
            Dim readBufferSize As Integer = 8 '读取缓冲区大小
            Dim readBuffer(readBufferSize - 1) As Byte  '读取缓冲区
            Dim NumberOfBytesRead As Integer
            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS = ModulFtd2XX.FT_Write(FT_Handle, writeBuffer, 8, 8)
                If ftStatus = FT_STATUS.FT_OK Then
                    ftStatus = FT_Read(FT_Handle, readBuffer, readBufferSize, NumberOfBytesRead)
                    If ftStatus = FT_STATUS.FT_OK Then
                        succeed = True
                        ' The reply is compared with the frame itself; a short reply leaves zeros
                        ' in readBuffer, which cannot match the trailing &HAA bytes, so the read
                        ' count need not be checked.
                        For i As Integer = 0 To writeBuffer.Length - 1
                            If writeBuffer(i) <> readBuffer(i) Then
                                succeed = False
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            Return succeed
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "OpenWaterBall" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The same exchange as OpenWaterBall, but with byte 2 set to 3. The channel mapping and echo
    ''' check are copied, so a change to the mapping has to be made in both functions to keep them
    ''' in step.
    ''' </summary>
    Public Function CloseWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim succeed As Boolean = False
            Dim bCh As Byte
            Select Case ch
                Case 0
                    bCh = &HFF
                Case 1
                    bCh = &H1
                Case 2
                    bCh = &H2
                Case 3
                    bCh = &H4
                Case 4
                    bCh = &H8
                Case 5
                    bCh = &H10
                Case 6
                    bCh = &H20
                Case 7
                    bCh = &H40
                Case 8
                    bCh = &H80
                Case Else
                    bCh = CByte(ch)
            End Select
            Dim writeBuffer() As Byte = {&H55, &H55, &H3, &H0, &H0, bCh, &HAA, &HAA}
            Dim readBuffer(7) As Byte  '读取缓冲区

            Dim NumberOfBytesRead As Integer

            ' With no device link, nothing is sent and False is returned without any message.
            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS = ModulFtd2XX.FT_Write(FT_Handle, writeBuffer, 8, 8)
                If ftStatus = FT_STATUS.FT_OK Then
                    ftStatus = FT_Read(FT_Handle, readBuffer, 8, NumberOfBytesRead)
                    If ftStatus = FT_STATUS.FT_OK Then
                        succeed = True
                        For i As Integer = 0 To writeBuffer.Length - 1
                            If writeBuffer(i) <> readBuffer(i) Then
                                succeed = False
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            Return succeed
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "CloseWaterBall" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Writes the pressure as byte 5 of a frame whose byte 2 is 1, then reads 8 bytes that are not
    ''' examined. CUInt throws for negative input and CByte throws for values above 255, and both
    ''' end in the Catch; TMenuTank_Click caps its value at 100 before calling.
    ''' </summary>
    Private Sub TankPressure(ByVal txtPressure As Integer)
        Try
            Dim tmpPre As UInt32 = CUInt(txtPressure)
            Dim writeBuffer() As Byte = {&H55, &H55, &H1, &H0, &H0, CByte(tmpPre), &HAA, &HAA}
            Dim readBufferSize As Integer = 8 '读取缓冲区大小
            Dim readBuffer(readBufferSize - 1) As Byte  '读取缓冲区
            Dim NumberOfBytesRead As Integer
            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS = ModulFtd2XX.FT_Write(FT_Handle, writeBuffer, 8, 8)
                If ftStatus = FT_STATUS.FT_OK Then
                    Dim MyString As String = ""
                    For i As Integer = 0 To writeBuffer.Length - 1
                        MyString = MyString + ", " + writeBuffer(i).ToString()
                    Next
                    ' The 8-byte reply is read to take it off the receive queue, even though its
                    ' contents are not used.
                    ftStatus = FT_Read(FT_Handle, readBuffer, readBufferSize, NumberOfBytesRead)
                End If
            Else
                ' Unlike the water-ball functions, a missing link is reported to the user here.
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "硬件连接信息", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If


        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "TankPressure" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub tspBtnEquControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnEquControl.Click
        Try
            ' The user is asked only when a length is already set; with zero, the dialog opens
            ' directly. After the dialog, a positive length is marked at the current saving slot
            ' whenever saving is on, without the bPause check that CatheterDown makes.
            If catheterLength <> 0 Then
                If MessageBox.Show("您确定需要重新确定导管在体内的位置吗？", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
                Else
                    Exit Sub
                End If
            End If
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
            If catheterLength > 0 Then
                If dataSaving = True Then
                    eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                tspBtnEquControl.Text.Replace("'", "''") & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspBtnEqu_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Polls the live tank pressure. Any bytes waiting on the active handle are drained, an 11-byte
    ''' frame is written with byte 2 set to 5 (or 12 for the MDG-08A pairing), and 11 bytes are read
    ''' back. If the reply's header and tail match, the value goes to tspTankRealtime; if any status
    ''' is not OK, the active handle is reset.
    ''' </summary>
    Private Sub Rt24TankPressure()
        Try
            Dim write() As Byte = {&H55, &H55, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &HAA, &HAA}
            ' Three pairings choose the handle throughout. FT_DescriptionSolid equal to
            ' STRDescriptionName together with "USB MDG-08A" uses FT_HandleSolid. "GAP-24A" with
            ' an empty FT_MDCONDescription uses FT_Handle. "MDCON" with GAP-24A, "USB <-> Serial"
            ' or GAP-08A uses ft_MDCONHandle.
            If ((FT_DescriptionSolid = STRDescriptionName) And (FT_Description = "USB MDG-08A")) Then
                write(2) = 12
            End If
            Dim Length As Integer = 11
            Dim read(Length - 1) As Byte
            If LinkDeviceOK Then
                Dim BytesReceived As Integer, RxQueue As Integer, TxQueue As Integer, EByteReceived As Integer
                ' Leftover bytes are read and thrown away first, so the reply read below starts at
                ' the frame header; the final Else drains FT_HandleSolid in every other case.
                If ((FT_Description = "GAP-24A") And (FT_MDCONDescription = "")) Then
                    ModulFtd2XX.FT_GetStatus(FT_Handle, EByteReceived, TxQueue, RxQueue)
                    If EByteReceived > 0 Then
                        Dim ReadBuffer(EByteReceived - 1) As Byte
                        ModulFtd2XX.FT_Read(FT_Handle, ReadBuffer, EByteReceived, EByteReceived)
                    End If
                ElseIf ((FT_MDCONDescription = "MDCON") And ((FT_Description = "GAP-24A") Or (FT_Description = "USB <-> Serial") Or (FT_Description = "GAP-08A"))) Then
                    ModulFtd2XX.FT_GetStatus(ft_MDCONHandle, EByteReceived, TxQueue, RxQueue)
                    If EByteReceived > 0 Then
                        Dim ReadBuffer(EByteReceived - 1) As Byte
                        ModulFtd2XX.FT_Read(ft_MDCONHandle, ReadBuffer, EByteReceived, EByteReceived)
                    End If
                Else
                ModulFtd2XX.FT_GetStatus(FT_HandleSolid, EByteReceived, TxQueue, RxQueue)
                If EByteReceived > 0 Then
                    Dim ReadBuffer(EByteReceived - 1) As Byte
                    ModulFtd2XX.FT_Read(FT_HandleSolid, ReadBuffer, EByteReceived, EByteReceived)
                End If
                End If
                Dim Result As FT_STATUS
                If ((FT_DescriptionSolid = STRDescriptionName) And (FT_Description = "USB MDG-08A")) Then
                    Result = ModulFtd2XX.FT_Write(FT_HandleSolid, write, 11, 11)
                ElseIf ((FT_Description = "GAP-24A") And (FT_MDCONDescription = "")) Then '如果是点阵采集器
                    Result = ModulFtd2XX.FT_Write(FT_Handle, write, 11, 11)
                ElseIf ((FT_MDCONDescription = "MDCON") And ((FT_Description = "GAP-24A") Or (FT_Description = "USB <-> Serial") Or (FT_Description = "GAP-08A"))) Then
                    Result = ModulFtd2XX.FT_Write(ft_MDCONHandle, write, 11, 11)
                End If
                Dim succeed As Boolean = True
                ' A status that converts to True, that is any nonzero one, marks the exchange as
                ' failed, which leads to the reset at the end.
                If Result Then
                    succeed = False
                End If
                If Result = FT_STATUS.FT_OK Then
                    If ((FT_DescriptionSolid = STRDescriptionName) And (FT_Description = "USB MDG-08A")) Then
                        Result = ModulFtd2XX.FT_Read(FT_HandleSolid, read, Length, BytesReceived)
                    ElseIf ((FT_Description = "GAP-24A") And (FT_MDCONDescription = "")) Then '如果是点阵采集器
                        Result = ModulFtd2XX.FT_Read(FT_Handle, read, Length, BytesReceived)
                    ElseIf (((FT_Description = "GAP-24A") Or (FT_Description = "USB <-> Serial") Or (FT_Description = "GAP-08A")) And (FT_MDCONDescription = "MDCON")) Then
                        Result = ModulFtd2XX.FT_Read(ft_MDCONHandle, read, Length, BytesReceived)
                    End If
                    If Result Then
                        succeed = False
                    End If
                    If Result = FT_STATUS.FT_OK Then
                        If ((FT_DescriptionSolid = STRDescriptionName) And (FT_Description = "USB MDG-08A")) Then
                            'MDG-08A采集器采用与其他设备不一样的分析方案
                            If ((read(0) = CByte(85)) And (read(1) = CByte(85)) And (read(2) = CByte(12)) And (read(9) = CByte(170)) And (read(10) = CByte(170))) Then
                                ' The MDG-08A reply carries the value in bytes 7 and 8, high byte
                                ' first, shown with integer division by 10; e.g. bytes 3 and 232
                                ' give 1000, shown as 100.
                                RealTimeTankPressure = (read(7) * 256) + read(8)
                                tspTankRealtime.Text = CLng(RealTimeTankPressure.ToString) \ 10
                            End If
                        ElseIf ((FT_Description = "GAP-24A") Or (FT_Description = "USB <-> Serial") Or (FT_Description = "GAP-08A") Or (iVersion = 2)) Then
                            ' The other devices, or iVersion 2, need byte 2 equal to 5 and carry
                            ' the value in bytes 3 and 4, high byte first.
                            If ((read(0) = CByte(85)) And (read(1) = CByte(85)) And (read(2) = CByte(5)) And (read(9) = CByte(170)) And (read(10) = CByte(170))) Then
                                RealTimeTankPressure = (read(3) * 256) + read(4)
                                ' A reading within 2 of CurrentPressure shows the set value
                                ' itself; e.g. a target of 50 shows 50 for readings from 48 to 52,
                                ' while a reading of 47 shows 47.
                                If ((RealTimeTankPressure <= CurrentPressure + 2) And (RealTimeTankPressure >= CurrentPressure - 2)) Then
                                    tspTankRealtime.Text = CurrentPressure.ToString
                                Else
                                    tspTankRealtime.Text = (RealTimeTankPressure \ 1).ToString
                                End If
                            End If
                        End If
                    End If
                End If

                ' Only the handle of a recognized pairing is reset on failure; the fallback case
                ' that drained FT_HandleSolid earlier gets no reset here.
                If Not succeed Then
                    If ((FT_DescriptionSolid = STRDescriptionName) And (FT_Description = "USB MDG-08A")) Then
                        ModulFtd2XX.FT_ResetDevice(FT_HandleSolid) '复位FT2144，并清空缓冲区
                    End If
                    If ((FT_MDCONDescription = "MDCON") And ((FT_Description = "GAP-24A") Or (FT_Description = "USB <-> Serial") Or (FT_Description = "GAP-08A"))) Then
                        ModulFtd2XX.FT_ResetDevice(ft_MDCONHandle) '复位FT2144，并清空缓冲区
                    End If
                    If ((FT_Description = "GAP-24A") And (FT_MDCONDescription = "")) Then '如果是点阵采集器
                        ModulFtd2XX.FT_ResetDevice(FT_Handle) '复位FT2144，并清空缓冲区
                    End If
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & Format(Date.Now, "Short Date") & "','" & _
                    "RtTankPressure" & "','" & _
                ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region 
End Class

' Handles catheter movement, display scaling, water-tank pressure and water-ball control for
' frmOddis. It also runs the timer that polls the device and redraws the water-ball strip. Device
' commands are eight-byte frames written with FT_Write on FT_Handle and answered through FT_Read,
' and they are sent only while LinkDeviceOK is set. Catheter moves, pause state and tank pressure
' change shared form fields such as catheterLength, bPause and CurrentPressure. They also write to
' event arrays indexed by a sample position divided by RunChannels. Many methods catch failures,
' insert a row into the Eventlog table and show a message box.
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Ports
Imports AngstDumpsGradeLib


Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports ADODB
Imports System.Math
Imports System.Data.SqlTypes
Imports System.Data.Sql

Partial Public Class frmOddis
    Inherits System.Windows.Forms.Form

#Region "上下滑动导管"

    ''' <summary>
    ''' Moving up shortens catheterLength by DropCatheterValue; CatheterDown is the mirror image
    ''' that lengthens it and tags the event with 2 instead of 1. If no position has been set yet
    ''' (length 0), the user is warned and the position dialog opens instead of moving. The event is
    ''' still written afterwards with whatever length is then current.
    ''' </summary>
    Private Sub CatheterUp()
        Try
            ChangeCurrentStatues()
            If catheterLength = 0 Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength()
                instfrmCatheterLength.ShowDialog()
            Else
                catheterLength = catheterLength - DropCatheterValue
            End If
            If dataSaving Then
                ' Sample indexes count interleaved channel values, so dividing by RunChannels
                ' gives the time slot; for example SaveDataIndex 80 with 8 channels marks slot 10.
                ' The saved event array is only written while recording and not paused. The
                ' display array below is written regardless of either flag.
                If Not bPause Then eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
            End If
            DefaultEventArray(DisplayDataIndex \ RunChannels) = catheterLength * 2
            ' Direction code 1 marks an upward move at this display slot; CatheterDown stores 2.
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = 1
        Catch ex As Exception
            ' Single quotes in the message are doubled so the text stays one SQL string literal
            ' inside the insert. The row records the short date, the method name and the message.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','CatheterUp','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CatheterUp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub CatheterDown()
        Try
            ChangeCurrentStatues()
            If catheterLength = 0 Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength()
                instfrmCatheterLength.ShowDialog()
            Else
                catheterLength = catheterLength + DropCatheterValue
            End If
            If dataSaving Then
                If Not bPause Then eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
            End If
            DefaultEventArray(DisplayDataIndex \ RunChannels) = catheterLength * 2
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = 2
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','CatheterDown','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CatheterDown_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '上下滑动导管：上
    Private Sub tspBtnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnUp.Click
        CatheterUp()
    End Sub
    '上下滑动导管：下
    Private Sub tspBtnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnDown.Click
        CatheterDown()
    End Sub

    ''' <summary>
    ''' Toggling the bottom panel changes how much room the wave picture has, so its current height
    ''' is reread. The backing bitmap is then rebuilt at the new size.
    ''' </summary>
    Private Sub tspBtnNavigate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnNavigate.Click
        panBottom.Visible = Not panBottom.Visible

        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        ' The old bitmap is disposed before being replaced so its GDI resources are released
        ' immediately rather than waiting for collection.
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)

        For j As Integer = 0 To RunChannels - 1
            ' The usable height minus juliHeight8 is split into RunChannels equal integer bands,
            ' and channel j sits on the bottom of band j+1. For example, height 808, juliHeight8 8
            ' and 8 channels give bands of 100 and baselines 100, 200 … 800.
            BaseChannelsValue(j) = ((picDisplayWave.Height - juliHeight8) \ RunChannels) * (j + 1)
        Next
    End Sub
    ''' <summary>
    ''' Only a Yes answer lets the form close; any other answer sets e.Cancel so the form stays
    ''' open.
    ''' </summary>
    Private Sub frmOddis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim m_Result As DialogResult = MessageBox.Show("您确定要退出食管测压系统吗？", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If m_Result = DialogResult.Yes Then
            StartDisplayWave = False
            If dataSaving Then
                ' SaveDataIndex points at the next slot to fill, so the last written index is one
                ' less. That value is passed on through fileLength before the final save runs.
                fileLength = SaveDataIndex - 1
                Call clsclsSavedata.Confirmed_SaveData()
            End If
            ' All four timers are stopped so no tick tries to draw or talk to the device while the
            ' form is being torn down.
            TimerRecord.Enabled = False
            Timer1.Enabled = False
            Timer2.Enabled = False
            RealTimer.Enabled = False
        Else
            e.Cancel = True
        End If
    End Sub
#End Region


#Region "设置探头数值"
    ''' <summary>
    ''' Changes take effect only while the wave display is running. DisplayPix becomes the pixel
    ''' width of one sample; for example ValueX 10 at savingRate 50 gives 500 samples, and a
    ''' 1000-pixel width gives 2 pixels per sample.
    ''' </summary>
    Private Sub NumericX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericX.ValueChanged
        Try
            If StartDisplayWave Then
                ValueX = Convert.ToInt32(NumericX.Value)
                DisplayDatalength = ValueX * savingRate
                DisplayPix = DisplayWaveWidth / DisplayDatalength
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','NumericX_ValueChanged','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "Numeric_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' ScaleY is the vertical zoom relative to MinValueY; for example value 40 with MinValueY 20
    ''' gives a scale of 2. Out-of-range values are pushed back to the nearest limit. That
    ''' assignment raises ValueChanged again with a value inside the range.
    ''' </summary>
    Private Sub NumericY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericY.ValueChanged
        Try
            If StartDisplayWave Then
                If NumericY.Value >= NumericY.Minimum And NumericY.Value <= NumericY.Maximum Then
                    ScaleY = NumericY.Value / MinValueY
                    ValueY = Convert.ToInt32(NumericY.Value)
                Else
                    If NumericY.Value < NumericY.Minimum Then
                        NumericY.Value = NumericY.Minimum
                    ElseIf NumericY.Value > NumericY.Maximum Then
                        NumericY.Value = NumericY.Maximum
                    End If
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','NumericY_ValueChanged','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "NumericY_Error")
        End Try
    End Sub

#End Region


#Region "设置水箱压力"
    ''' <summary>
    ''' Page Up and Page Down move the catheter. The arrow keys first focus the matching
    ''' NumericUpDown and then step it, which fires its ValueChanged handler.
    ''' </summary>
    Private Sub frmOddis_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.PageUp
                    CatheterUp()
                Case Keys.PageDown
                    CatheterDown()
                Case Keys.Up '上
                    NumericY.Focus()
                    ' Increments stop once the value exceeds Maximum minus two increments; for
                    ' example Maximum 200 and Increment 5 allow stepping up to 195 but not to 200.
                    If Not NumericY.Value > NumericY.Maximum - 2 * NumericY.Increment Then
                        NumericY.Value += NumericY.Increment
                    End If
                Case Keys.Down '下
                    NumericY.Focus()
                    ' Steps down only while the value is at least 16. With an increment of 5, 20
                    ' steps to 15 and further Down presses do nothing. The Left key applies the
                    ' same floor to NumericX.
                    If Not NumericY.Value < 16 Then
                        NumericY.Value -= NumericY.Increment
                    End If
                Case Keys.Left '左
                    NumericX.Focus()
                    If Not NumericX.Value < 16 Then
                        NumericX.Value -= NumericX.Increment
                    End If
                Case Keys.Right '右
                    NumericX.Focus()
                    If Not NumericX.Value > NumericX.Maximum - 2 * NumericX.Increment Then
                        NumericX.Value += NumericX.Increment
                    End If
            End Select
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','Form1_KeyUp','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "键盘释放_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Works as a two-state toggle keyed on bPause. When not paused, confirming pauses saving,
    ''' relabels the menu and sends pressure 0 to the tank. When already paused, confirming restores
    ''' CurrentPressure. This path leaves bPause set; RealTimer_Tick or the pause button clears it.
    ''' </summary>
    Private Sub TMenuTank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TMenuTank.Click
        Try
            If Not bPause Then '设置水箱压力时，要先暂停
                Dim m_Result As DialogResult = MessageBox.Show("正在测压操作过程中，如果您要设置水箱压力，数据保存需要暂停，您真的要设置水箱压力吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                If m_Result = DialogResult.OK Then
                    bPause = True
                    tspBtnPause.Text = "取消暂停"
                    TMenuTank.Text = "水箱压力恢复"
                    TankPressure(0)
                End If
            Else '设置完水箱压力之后恢复之前的值
                Dim m_Result As DialogResult = MessageBox.Show("水箱操作完毕，您现在可以恢复水箱压力", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                If m_Result = DialogResult.OK Then
                    TMenuTank.Text = "水箱压力调零"
                    ' CurrentPressure is capped at 100 so the value sent by TankPressure fits in
                    ' its single payload byte.
                    If CurrentPressure > 100 Then
                        CurrentPressure = 100
                    End If
                    TankPressure(CurrentPressure)
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','TMenuTank_Click','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "水箱压力设置_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '3暂停
    Private Sub tspBtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnPause.Click
        ' Pause only applies while data is being saved. Pausing closes the water ball selected by
        ' OpenWaterByte and resuming reopens it. The Boolean results of those calls are not
        ' checked here.
        Try
            If dataSaving Then
                bPause = Not bPause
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
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','tspBtnPause_Click','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "暂停_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '打开水球
    Public Function OpenWaterBall(ByVal ch As Int32) As Boolean
        Dim BytesReadout As Int32
        Try
            Dim ischeckOK As Boolean = False

            Dim WaterByte As Byte
            ' Channels 1 to 8 map to one bit each, channel n giving 2^(n-1); for example channel 3
            ' gives 4. Zero selects all eight bits as &HFF, and any other value is sent as the
            ' byte itself.
            Select Case ch 'ch-status
                Case 0
                    WaterByte = &HFF
                Case 1
                    WaterByte = 1
                Case 2
                    WaterByte = 2
                Case 3
                    WaterByte = 4
                Case 4
                    WaterByte = 8
                Case 5
                    WaterByte = 16
                Case 6
                    WaterByte = 32
                Case 7
                    WaterByte = 64
                Case 8
                    WaterByte = 128
                Case Else
                    WaterByte = ch
            End Select

            ' The frame has two fixed leading bytes, a command byte (2 here, 3 in CloseWaterBall,
            ' 1 for tank pressure, 6 for a pressure read), two zero bytes, one payload byte and
            ' two fixed trailing bytes.
            Dim writeBuffer As Byte() = {&H55, &H55, 2, 0, 0, WaterByte, &HAA, &HAA}
            Dim readBuffer(7) As Byte
            If LinkDeviceOK Then
                Dim m_Result As FT_STATUS = FT_Write(FT_Handle, writeBuffer, 8, 8)
                If m_Result = FT_STATUS.FT_OK Then
                    m_Result = FT_Read(FT_Handle, readBuffer, 8, BytesReadout)
                    If m_Result = FT_STATUS.FT_OK Then
                        ' ischeckOK turns True after each matching byte and is forced False on the
                        ' first mismatch before leaving the loop. The result is therefore True
                        ' only if the whole echo matches.
                        For i As Int32 = 0 To writeBuffer.Length - 1
                            If writeBuffer(i) = readBuffer(i) Then
                            Else
                                ischeckOK = False
                                Exit For
                            End If
                            ischeckOK = True
                        Next
                    End If
                End If
            End If
            Return ischeckOK
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','OpenWaterBall','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '关闭水球
    Public Function CloseWaterBall(ByVal ch As Int32) As Boolean
        Dim BytesReadout As Int32
        Try
            Dim ischeckOK As Boolean = False
            Dim WaterByte As Byte

            Select Case ch
                Case 0
                    WaterByte = &HFF
                Case 1
                    WaterByte = 1
                Case 2
                    WaterByte = 2
                Case 3
                    WaterByte = 4
                Case 4
                    WaterByte = 8
                Case 5
                    WaterByte = 16
                Case 6
                    WaterByte = 32
                Case 7
                    WaterByte = 64
                Case 8
                    WaterByte = 128
                Case Else
                    WaterByte = ch
            End Select
            Dim writeBuffer As Byte() = {&H55, &H55, 3, 0, 0, WaterByte, &HAA, &HAA}
            Dim readBuffer(7) As Byte
            If LinkDeviceOK Then
                Dim m_Result As FT_STATUS = FT_Write(FT_Handle, writeBuffer, 8, 8)
                If m_Result = FT_STATUS.FT_OK Then
                    m_Result = FT_Read(FT_Handle, readBuffer, 8, BytesReadout)
                    If m_Result = FT_STATUS.FT_OK Then
                        For i As Int32 = 0 To writeBuffer.Length - 1
                            If writeBuffer(i) = readBuffer(i) Then
                            Else
                                ischeckOK = False
                                Exit For
                            End If
                            ischeckOK = True
                        Next
                    End If
                End If
            End If
            Return ischeckOK
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','CloseWaterBall','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '设置压力：水箱压力Or配置压力
    Private Sub TankPressure(ByVal txtPressure As Int32)
        Dim ltmp As UInt32
        Dim BytesReadout As Int32
        Try
            ' The Int32 goes through UInt32 to Byte, so only values 0 to 255 fit. TMenuTank_Click
            ' calls this with 0 or with a value capped at 100.
            ltmp = CType(txtPressure, UInt32)
            Dim bytePressuer As Byte = ltmp
            Dim writeBuffer As Byte() = {&H55, &H55, 1, 0, 0, bytePressuer, &HAA, &HAA}
            Dim readBuffer(7) As Byte
            If LinkDeviceOK Then
                Dim m_Result As FT_STATUS = FT_Write(FT_Handle, writeBuffer, 8, 8)
                If m_Result = FT_STATUS.FT_OK Then
                    Dim byteChain As String = ""
                    For i As Int32 = 0 To writeBuffer.Length - 1
                        byteChain = byteChain + ", " + writeBuffer(i).ToString()
                    Next
                    m_Result = FT_Read(FT_Handle, readBuffer, 8, BytesReadout)
                End If
            Else
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "硬件连接信息", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','TankPressure','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' If a position already exists, the user must confirm before re-entering it. After the dialog,
    ''' a positive length is recorded as an event at the current save slot while saving. Unlike
    ''' CatheterUp, this write does not check bPause.
    ''' </summary>
    Private Sub tspBtnEquControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnEquControl.Click
        Try
            If catheterLength <> 0 Then
                Dim m_Result As DialogResult = MessageBox.Show("您确定需要重新确定导管在体内的位置吗？", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If m_Result = DialogResult.Yes Then
                Else
                    Exit Sub
                End If
            End If
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
            If catheterLength > 0 Then
                If dataSaving Then
                    eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
                End If
            End If
        Catch ex As Exception
            ' The button caption is used as the module name, with its quotes doubled like the
            ' message.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','" & Replace(tspBtnEquControl.Text, "'", "''") & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspBtnEqu_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Each tick redraws the water-ball strip and refreshes the tank reading. It unpauses once the
    ''' displayed pressure is at least 10 above CurrentPressure; for example target 40 clears the
    ''' pause when the display reaches 50.
    ''' </summary>
    Private Sub RealTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimer.Tick
        MainDraw()
        RtTankPressure() '实时显示
        If (CInt(tspTankRealtime.Text) - 10 >= CurrentPressure) And bPause Then
            bPause = False
        End If
        ' btn_count cycles 0 to 100, wrapping from 101 back to 0. On every fifth tick one marker
        ' button is lit: btn3, or btn4 when Pro2 is set. It is SkyBlue when bWetSwallow is off and
        ' transparent otherwise, and both buttons are cleared on other ticks, so the marker
        ' blinks.
        btn_count += 1
        If btn_count > 100 Then btn_count = 0
        If btn_count Mod 5 = 0 Then
            If Not bWetSwallow Then '干咽标记闪烁
                If Not Pro2 Then
                    btn3.BackColor = Color.SkyBlue
                Else
                    btn4.BackColor = Color.SkyBlue
                End If
            Else
                If Not Pro2 Then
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
    ''' Renders the eight water balls (indices 0 to 7) into bmpBtn and then copies the bitmap onto
    ''' PictureBox1. Open balls use image 1 in the yellow rectangles while paused and image 2 in the
    ''' red rectangles otherwise. Closed balls always use image 0.
    ''' </summary>
    Private Sub MainDraw()
        Try
            Dim j As Integer = 0
            Dim fntNum As New Font("隶书", 10, FontStyle.Bold)
            gg = System.Drawing.Graphics.FromImage(bmpBtn)
            gg.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            gg.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            gg.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            gg.FillRectangle(sdBrushes, New System.Drawing.Rectangle(PictureBox1.Left, PictureBox1.Top, PictureBox1.Width, PictureBox1.Height))

            If (bPause) Then
                j = 0
                Do
                    If (WaterBallStatus(j) = True) Then
                        gg.DrawImage(tmpBit(1), tmpRectYellow(j)) ' waterball light
                        ' The ball number (index + 1) is drawn just below its rectangle, offset a
                        ' quarter of the rectangle's width from the left edge.
                        gg.DrawString(j + 1, fntNum, Brushes.Yellow, (tmpRectYellow(j).Left + tmpRectYellow(j).Width \ 4), (tmpRectYellow(j).Top + tmpRectYellow(j).Height))
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(j)) ' waterball shadow
                        gg.DrawString(j + 1, fntNum, Brushes.DarkRed, tmpRectRed(j).Left + tmpRectRed(j).Width \ 4, (tmpRectRed(j).Top + tmpRectRed(j).Height))
                    End If
                    j = j + 1
                Loop Until j > 7
            Else
                j = 0
                Do
                    If (WaterBallStatus(j) = True) Then
                        gg.DrawImage(tmpBit(2), tmpRectRed(j)) ' waterball light
                        gg.DrawString(j + 1, fntNum, Brushes.Green, tmpRectRed(j).Left + tmpRectRed(j).Width \ 4, tmpRectRed(j).Top + tmpRectRed(j).Height)
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(j)) ' waterball shadow
                        gg.DrawString(j + 1, fntNum, Brushes.DarkRed, tmpRectRed(j).Left + tmpRectRed(j).Width \ 4, tmpRectRed(j).Top + tmpRectRed(j).Height)
                    End If
                    j = j + 1
                Loop Until j > 7
            End If
            ' The bitmap graphics and font are created on every tick, so they are disposed here to
            ' avoid leaking GDI handles at timer rate.
            gg.Dispose()
            fntNum.Dispose()
            ' The picture is painted through CreateGraphics, so it lasts only until the control
            ' next repaints. The following tick draws it again.
            Using pg As Graphics = PictureBox1.CreateGraphics()
                pg.DrawImage(bmpBtn, 0, 0)
            End Using
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','MainDraw','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "MainDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sends a command-6 request with an empty payload. It reads the tank pressure from reply bytes
    ''' 4 and 5 as a high byte then a low byte; for example bytes 1 and 44 give 300.
    ''' </summary>
    Private Sub RtTankPressure()
        Dim BytesReadout As Int32
        Try
            Dim writeBuffer As Byte() = {&H55, &H55, 6, 0, 0, 0, &HAA, &HAA}
            Dim readBuffer(7) As Byte '接收缓冲区
            If LinkDeviceOK Then
                Dim m_Result As FT_STATUS = FT_Write(FT_Handle, writeBuffer, 8, 8)
                If m_Result = FT_STATUS.FT_OK Then
                    m_Result = FT_Read(FT_Handle, readBuffer, 8, BytesReadout)
                    If m_Result = FT_STATUS.FT_OK Then
                        RealTimeTankPressure = readBuffer(4) * 256 + readBuffer(5)
                        ' Readings within 2 of the setpoint show the setpoint itself so the
                        ' display does not flicker. For example, with target 50, a reading of 52
                        ' shows 50 but 53 shows 53.
                        If RealTimeTankPressure <= CurrentPressure + 2 And RealTimeTankPressure >= CurrentPressure - 2 Then
                            tspTankRealtime.Text = CurrentPressure.ToString
                        Else
                            tspTankRealtime.Text = (RealTimeTankPressure \ 1).ToString()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now(), "Short Date") & "','RtTankPressure','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The key-setting dialog is modal. Once it closes, the labels are reloaded from the parameter
    ''' file so newly chosen keys appear immediately.
    ''' </summary>
    Private Sub tspBtnQuick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnQuick.Click
        instfrmSetBtnKey = New frmSetBtnKey()
        instfrmSetBtnKey.ShowDialog()
        Call ReadEsoToFile()
    End Sub
    Private Sub ReadEsoToFile()
        Dim sr As StreamReader = Nothing
        Dim i As Integer
        Dim str(5) As String '字符数组，用于存储读取的引数
        Try
            ' The file sits in the ini folder under the application's startup path. If it is
            ' missing, the menu labels keep their current text.
            If File.Exists(Application.StartupPath + "\ini\EsoParameter") Then
                sr = File.OpenText(Application.StartupPath + "\ini\EsoParameter")
                For i = 0 To 5
                    ' Exactly six lines are read. A shorter file makes ReadLine return Nothing,
                    ' the call fails, and the Catch closes the reader. "Alt+" is
                    ' stripped because the "&" below already makes the next character an Alt
                    ' mnemonic.
                    str(i) = Trim(Replace(sr.ReadLine().ToString(), "Alt+", ""))
                Next i
                sr.Close()
                ' Each label ends with "&" plus the stored key text, so a line reading "Alt+W"
                ' yields "(&W)" and W becomes the item's access key.
                tspWSwallow.Text = "湿　　咽(" + "&" + str(0).ToString() + ")"
                tspDSwallow.Text = "干　　咽(" + "&" + str(1).ToString() + ")"
                tspDeepBreath.Text = "深 呼 吸(" + "&" + str(2).ToString() + ")"
                tspSolidFood.Text = "固体食物(" + "&" + str(3).ToString() + ")"
                tspCustomeInput.Text = "自 定 义(" + "&" + str(4).ToString() + ")"
                tsp_Cancel.Text = "取消标记(" + "&" + str(5).ToString() + ")"
            End If
        Catch ex As Exception
            If sr IsNot Nothing Then sr.Close()
            MessageBox.Show(ex.Message, "ReadEsoToFile_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to btnAdjust_Baseline.
    ''' </summary>
    Private Sub tspBtnBaseline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnBaseline.Click
        Call btnAdjust_Baseline()
    End Sub
#End Region

End Class

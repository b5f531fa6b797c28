' Drives a hardware panel for a water tank, a pump and eight water valves over the FTDI D2XX link,
' and draws the valves as clickable icons. Each device exchange writes one 8-byte frame (0x55
' 0x55, command, 0, 0, data, 0xAA 0xAA) and then reads 8 bytes back. Command 1 sets tank pressure,
' 2 and 3 open and close valves, and 6 and 7 read tank and pump pressure. The RealTime timer
' starts only after Load has built the bitmaps and restored the saved pressure; each tick polls
' both pressures, watches the refill state and repaints. Drawing and mouse handlers share
' WaterBallStatus and SetBtnNum, so a click acts on the icon found under the pointer at the last
' tick.
Imports System.IO
Imports System.Threading
Imports System.Drawing.Drawing2D

Public Class frmHardwareControl
#Region "全局变量定义"
    ''' <summary>
    ''' Toggle state for btnPush: True while the tank is held at the flush pressure of 210, so the
    ''' next press restores CurrentPressure.
    ''' </summary>
    Dim bPushWaterBall As Boolean = False ' 是否冲水，湿化通道
    ''' <summary>
    ''' Toggle state for btnWater: True after the tank was set to 0 for refilling, so the next press
    ''' restores CurrentPressure.
    ''' </summary>
    Dim bZeroWaterTank As Boolean = False '是否换水，水箱压力是0
    ''' <summary>
    ''' Set while waiting for the tank to drain down; RealTime_Tick clears it and re-enables
    ''' btnWater once the measured tank pressure is 30 or less.
    ''' </summary>
    Dim bChangeWater As Boolean = False
#End Region

#Region "View全局变量定义"
    Dim gg As Graphics
    ''' <summary>
    ''' Index 0 holds the image drawn for a closed valve and index 1 the image for an open valve;
    ''' both rectangle tables are sized from image 0.
    ''' </summary>
    Dim tmpBit(1) As Bitmap
    ''' <summary>
    ''' Eight normal icon positions. Each icon is half the image size, placed side by side from x =
    ''' 3, y = 3.
    ''' </summary>
    Dim tmpRectRed(7) As Rectangle
    ''' <summary>
    ''' Same eight icons shifted one pixel up and left, used to redraw the hovered icon so it
    ''' appears to move.
    ''' </summary>
    Dim tmpRectGreen(7) As Rectangle

    Dim MousePoint As Point
    Dim bmp As Bitmap
    ''' <summary>
    ''' 1-based number of the icon under the pointer as found by the last Draw, or -1 for none;
    ''' MouseDown reads it rather than hit-testing again.
    ''' </summary>
    Dim SetBtnNum As Integer = -1

#End Region
#Region "窗体设置"
    Private sdBrushes As SolidBrush
    Private Sub frmHardwareControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.Opaque, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        ' This Graphics is replaced in Draw, which always paints through an off-screen bitmap
        ' instead.
        gg = PictureBox1.CreateGraphics
        tmpBit(0) = New Bitmap(Application.StartupPath + "/Image/red.gif")
        tmpBit(1) = New Bitmap(Application.StartupPath + "/Image/Green.gif")
        ' Off-screen buffer the size of PictureBox1; Draw composes a whole frame here and copies
        ' it in one call, avoiding flicker.
        bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)

        Dim i As Integer = 0
        'Red Rectangle
        For i = 0 To 7
            ' Multiplication binds tighter than \, so x = 3 + (i * width) \ 2. For a 40-pixel-wide
            ' image this gives 20-pixel icons at x = 3, 23, 43, and so on.
            tmpRectRed(i) = New Rectangle(3 + i * tmpBit(0).Width \ 2, 3, tmpBit(0).Width \ 2, tmpBit(0).Height \ 2)
        Next
        'Green Rectangle
        For i = 0 To 7
            tmpRectGreen(i) = New Rectangle(2 + i * tmpBit(0).Width \ 2, 2, tmpBit(0).Width \ 2, tmpBit(0).Height \ 2)
        Next
        sdBrushes = New SolidBrush(Color.FromArgb(236, 233, 216))

        ' The saved pressure must be loaded before the timer starts, so the restore buttons and
        ' the text box begin with the last applied value.
        Call iniTankPressure()
        ' Shared flag telling other code that this form is open; FormClosing clears it.
        bfrmHardwareControl = True
        RealTime.Enabled = True
    End Sub
    ''' <summary>
    ''' Restores the last applied tank pressure from the first line of the ini file into both the
    ''' text box and CurrentPressure. If the file is missing, both keep their previous values; a
    ''' read or conversion error only shows a message.
    ''' </summary>
    Private Sub iniTankPressure()
        Try
            If File.Exists(Application.StartupPath + "\ini\iniTankPressure.ini") Then
                Dim objReader As StreamReader = File.OpenText(Application.StartupPath + "\ini\iniTankPressure.ini")
                txtTank.Text = objReader.ReadLine
                objReader.Close()

                CurrentPressure = txtTank.Text
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message, "水箱压力初始化_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub frmHardwareControl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        bfrmHardwareControl = False
        RealTime.Enabled = False
        ' Stopping and disposing the timer keeps ticks from touching the device or the closed
        ' form's controls.
        RealTime.Dispose()
    End Sub
#End Region
#Region "水球控制"
    ''' <summary>
    ''' Sends command 2 to open valves and reports success only when the 8-byte reply echoes the
    ''' request byte for byte. The value ch = 0 selects all eight valves (mask 255), and 1 to 8
    ''' select a single bit, for example ch = 3 gives mask 4 (bit 2). Any other value is sent as its
    ''' raw byte, and a value outside 0 to 255 throws, shows a message and returns False.
    ''' </summary>
    Function OpenWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim bCheck As Boolean = False
            Dim setch As Byte
            Select Case ch
                Case 0
                    setch = 255
                Case 1
                    setch = 1
                Case 2
                    setch = 2
                Case 3
                    setch = 4
                Case 4
                    setch = 8
                Case 5
                    setch = 16
                Case 6
                    setch = 32
                Case 7
                    setch = 64
                Case 8
                    setch = 128
                Case Else
                    setch = CByte(ch)
            End Select

            ' Data byte 5 carries the valve mask; the fixed header and trailer bytes frame the
            ' command.
            Dim WriteBuf() As Byte = {&H55, &H55, 2, 0, 0, setch, &HAA, &HAA}
            Dim ReadBufLength As Integer = 8
            Dim ReadBuf(ReadBufLength - 1) As Byte
            Dim BytesRead As Integer

            ' Without a device link no frame is sent and the result stays False.
            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS

                ftStatus = FT_Write(ModulFtd2XX.FT_Handle, WriteBuf, 8, 8)
                If (ftStatus = FT_STATUS.FT_OK) Then
                    Dim str As String = ""
                    For i As Integer = 0 To WriteBuf.Length - 1
                        'byte[]对象直接赋值给string对象
                        str += ", " + WriteBuf(i).ToString()
                    Next

                    ftStatus = FT_Read(ModulFtd2XX.FT_Handle, ReadBuf, ReadBufLength, BytesRead)
                    If (ftStatus = FT_STATUS.FT_OK) Then
                        Dim str1 As String = ""
                        For i As Integer = 0 To ReadBuf.Length - 1
                            'byte[]对象直接赋值给string对象
                            str1 += ", " + ReadBuf(i).ToString()
                        Next

                        ' Success requires an exact echo; the first differing byte rejects the
                        ' reply.
                        bCheck = True
                        For i As Integer = 0 To WriteBuf.Length - 1
                            If WriteBuf(i) <> ReadBuf(i) Then
                                bCheck = False
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            Return bCheck
        Catch exp As Exception
            MessageBox.Show(exp.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sends command 3 to close valves. It uses the same channel-to-mask mapping and echo check as
    ''' OpenWaterBall: 0 means all valves and 1 to 8 mean one bit each.
    ''' </summary>
    Function CloseWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim bCheck As Boolean = False

            Dim setch As Byte
            Select Case ch
                Case 0
                    setch = 255
                Case 1
                    setch = 1
                Case 2
                    setch = 2
                Case 3
                    setch = 4
                Case 4
                    setch = 8
                Case 5
                    setch = 16
                Case 6
                    setch = 32
                Case 7
                    setch = 64
                Case 8
                    setch = 128
                Case Else
                    setch = CByte(ch)
            End Select

            Dim WriteBuf() As Byte = {&H55, &H55, 3, 0, 0, setch, &HAA, &HAA}
            Dim ReadBuf(7) As Byte
            Dim BytesRead As Integer

            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS

                ftStatus = FT_Write(ModulFtd2XX.FT_Handle, WriteBuf, 8, 8)
                If (ftStatus = FT_STATUS.FT_OK) Then
                    Dim str As String = ""
                    For i As Integer = 0 To WriteBuf.Length - 1
                        'byte[]对象直接赋值给string对象
                        str += ", " + WriteBuf(i).ToString()
                    Next

                    ftStatus = FT_Read(ModulFtd2XX.FT_Handle, ReadBuf, 8, BytesRead)
                    If (ftStatus = FT_STATUS.FT_OK) Then
                        Dim str1 As String = ""
                        For i As Integer = 0 To ReadBuf.Length - 1
                            'byte[]对象直接赋值给string对象
                            str1 += ", " + ReadBuf(i).ToString()
                        Next

                        bCheck = True
                        For i As Integer = 0 To WriteBuf.Length - 1
                            If WriteBuf(i) <> ReadBuf(i) Then
                                bCheck = False
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            Return bCheck
        Catch exp As Exception
            MessageBox.Show(exp.Message, "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "水箱压力设置"
    ''' <summary>
    ''' Applies the pressure in txtTank, then makes it the restore value and saves it to the ini
    ''' file for the next start. Text that does not convert to an integer throws before anything is
    ''' saved.
    ''' </summary>
    Private Sub btnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModify.Click
        Try
            Call TankPressure(txtTank.Text)
            CurrentPressure = txtTank.Text
            If File.Exists(Application.StartupPath + "\ini\iniTankPressure.ini") Then
                ' The old file is deleted and recreated so the file holds only the new value on
                ' its first line.
                File.Delete(Application.StartupPath + "\ini\iniTankPressure.ini")
            End If
            Dim objWriter As StreamWriter = File.CreateText(Application.StartupPath + "\ini\iniTankPressure.ini")
            objWriter.WriteLine(txtTank.Text)
            objWriter.Close()
        Catch exp As Exception
            MessageBox.Show(exp.Message, "修改水箱压力_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sends command 1 with the pressure as the data byte. Only 0 to 255 fit that byte; a larger or
    ''' negative value throws during conversion and only a message is shown. The reply is read but
    ''' not checked.
    ''' </summary>
    Private Sub TankPressure(ByVal pressure As Integer)
        Try
            Dim hiTankPressure, setTankPressure As UInteger
            setTankPressure = pressure
            hiTankPressure = setTankPressure

            Dim WriteBuf() As Byte = {&H55, &H55, 1, 0, 0, hiTankPressure, &HAA, &HAA}
            Dim ReadBufLength As Integer = 8
            Dim ReadBuf(ReadBufLength - 1) As Byte
            Dim BytesRead As Integer

            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS

                ftStatus = FT_Write(ModulFtd2XX.FT_Handle, WriteBuf, 8, 8)
                If (ftStatus = FT_STATUS.FT_OK) Then
                    Dim str As String = ""
                    For i As Integer = 0 To WriteBuf.Length - 1
                        'byte[]对象直接赋值给string对象
                        str += ", " + WriteBuf(i).ToString()
                    Next

                    ftStatus = FT_Read(ModulFtd2XX.FT_Handle, ReadBuf, ReadBufLength, BytesRead)
                    If (ftStatus = FT_STATUS.FT_OK) Then
                    End If
                End If
            Else
                ' Unlike the valve functions, this reports a missing link to the user.
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "TankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Validates txtTank when focus leaves it. Non-numeric text is cleared and focus is returned.
    ''' Values above 150 only warn, and the value is kept. The text is then rewritten as an integer
    ''' using CInt's round-half-to-even, so "12.5" becomes 12 and "13.5" becomes 14.
    ''' </summary>
    Private Sub txtTank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTank.Leave
        If Not IsNumeric(txtTank.Text) Then
            MessageBox.Show("请将键盘切换到英文输入，然后再输入数字！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtTank.Text = ""
            txtTank.Focus()
            Exit Sub
        End If
        If Math.Round(CDbl(txtTank.Text)) > 150 Then
            MessageBox.Show("正常测压操作水箱压力大于0Kpa，并且小于150Kpa", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtTank.Focus()
        End If
        ' The range guard keeps CInt from overflowing on huge numbers; \ 1 leaves the
        ' already-integral value unchanged.
        If Math.Abs(CDbl(txtTank.Text)) <= Integer.MaxValue Then txtTank.Text = CStr(CInt(txtTank.Text) \ 1)
    End Sub
#End Region
#Region "一键操作"
    ''' <summary>
    ''' Two-state button. After confirmation, the first press raises the tank to 210 to flush the
    ''' capillaries and relabels the button; the next press sends CurrentPressure again and restores
    ''' the label.
    ''' </summary>
    Private Sub btnPush_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPush.Click
        Try
            If Not bPushWaterBall Then
                If MessageBox.Show("如果您确定要冲毛细管，请打开堵塞毛细管通道！", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                    bPushWaterBall = True
                    Call TankPressure(210)
                    btnPush.Text = "恢复正常压力"
                End If
            Else
                MessageBox.Show("水箱压力恢复为" + CurrentPressure.ToString + "Kpa", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                bPushWaterBall = False
                Call TankPressure(CurrentPressure)
                btnPush.Text = "一键冲毛细管"
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message, "一键冲毛细管_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Two-state refill button. After confirmation, it sets the tank to 0, marks bChangeWater and
    ''' disables itself until RealTime_Tick sees the pressure fall to 30 or below. The next press
    ''' restores CurrentPressure.
    ''' </summary>
    Private Sub btnWater_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWater.Click
        Try
            If Not bZeroWaterTank Then
                If MessageBox.Show("您要确定对水箱进行加水吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                    bZeroWaterTank = True
                    Call TankPressure(0)
                    btnWater.Text = "恢复正常压力"
                    bChangeWater = True
                    btnWater.Enabled = False
                End If
            Else
                MessageBox.Show("水箱压力恢复为" + CurrentPressure.ToString + "Kpa", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                bZeroWaterTank = False
                Call TankPressure(CurrentPressure)
                btnWater.Text = "一键水箱换水"
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message, "一键冲毛细管_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Call OpenWaterBall()
    End Sub
    ''' <summary>
    ''' Reapplies the shared valve setup only while bCatheterStatus is set. It first closes the
    ''' valves selected by CloseWaterByte, waits 200 ms, then opens those selected by OpenWaterByte.
    ''' Both values go through the same channel mapping, so 0 means all valves. Afterwards it copies
    ''' ChannelsStatus into WaterBallStatus so the icons match.
    ''' </summary>
    Private Sub OpenWaterBall()
        Try
            If bCatheterStatus Then
                Call CloseWaterBall(CloseWaterByte)
                ' The pause separates the close frame from the open frame; it blocks the UI thread
                ' for that time.
                Thread.Sleep(200)
                Call OpenWaterBall(OpenWaterByte)

                For i As Integer = 0 To 7
                    If ChannelsStatus(i) Then
                        Call btnWaterChannels(i, True)
                    Else
                        Call btnWaterChannels(i, False)
                    End If
                Next
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message, "开始测压打开水阀_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Copies a Boolean into WaterBallStatus(i); it only changes the icon state and sends nothing
    ''' to the device.
    ''' </summary>
    Private Sub btnWaterChannels(ByVal i As Integer, ByVal waterStatus As Boolean)
        If waterStatus Then
            WaterBallStatus(i) = True
        Else
            WaterBallStatus(i) = False
        End If
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' Channel 0 maps to mask 255, closing all eight valves in one frame; the flags are
            ' then cleared whatever the reply was.
            Call CloseWaterBall(0)
            For i As Integer = 0 To 7
                WaterBallStatus(i) = False
            Next
        Catch exp As Exception
            MessageBox.Show(exp.Message, "关闭水阀_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region "读取水箱压力和储气罐压力"
    ''' <summary>
    ''' Per tick it reads tank pressure, waits 50 ms, reads pump pressure, checks the refill
    ''' threshold and repaints. The two reads are sequential request and reply pairs on the same
    ''' handle, so their order matters. The sleep runs on the UI thread.
    ''' </summary>
    Private Sub RealTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTime.Tick
        Try
            '============监测水箱压力===================
            Call RtTankPressure()
            Thread.Sleep(50)
            Call RtPumpPressure()

            If bChangeWater Then
                ' 30 is the threshold the code treats as low enough to open the tank during a
                ' refill; the message appears once because the flag is cleared first.
                If RealTimeTankPressure <= 30 Then
                    bChangeWater = False
                    btnWater.Enabled = True
                    MessageBox.Show("现在您可以安全打开水箱盖，进行换水！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            Draw()
        Catch exp As Exception
            MessageBox.Show(exp.Message, "实时监测压力_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sends command 6 and reads the tank pressure from reply bytes 4 and 5 as a big-endian 16-bit
    ''' value, so 0x00 0x64 gives 100. A failed write or read leaves RealTimeTankPressure and Label6
    ''' unchanged.
    ''' </summary>
    Private Sub RtTankPressure()
        Try
            Dim WriteBuf() As Byte = {&H55, &H55, 6, 0, 0, 0, &HAA, &HAA}
            Dim ReadBufLength As Integer = 8
            Dim ReadBuf(ReadBufLength - 1) As Byte
            Dim BytesRead As Integer

            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS

                ftStatus = FT_Write(ModulFtd2XX.FT_Handle, WriteBuf, 8, 8)
                If (ftStatus = FT_STATUS.FT_OK) Then
                    ftStatus = FT_Read(ModulFtd2XX.FT_Handle, ReadBuf, ReadBufLength, BytesRead)
                    If (ftStatus = FT_STATUS.FT_OK) Then
                        RealTimeTankPressure = (ReadBuf(4) * 256 + ReadBuf(5))

                        Label6.Text = (RealTimeTankPressure \ 1).ToString
                    End If
                End If
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message, "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same exchange as RtTankPressure with command 7, storing the big-endian value from bytes 4
    ''' and 5 in RealTimePumpPressure and Label3.
    ''' </summary>
    Private Sub RtPumpPressure()
        Try
            Dim WriteBuf() As Byte = {&H55, &H55, 7, 0, 0, 0, &HAA, &HAA}
            Dim ReadBufLength As Integer = 8
            Dim ReadBuf(ReadBufLength - 1) As Byte
            Dim BytesRead As Integer

            If LinkDeviceOK Then
                Dim ftStatus As FT_STATUS

                ftStatus = FT_Write(ModulFtd2XX.FT_Handle, WriteBuf, 8, 8)
                If (ftStatus = FT_STATUS.FT_OK) Then

                    ftStatus = FT_Read(ModulFtd2XX.FT_Handle, ReadBuf, ReadBufLength, BytesRead)
                    If (ftStatus = FT_STATUS.FT_OK) Then
                        RealTimePumpPressure = (ReadBuf(4) * 256 + ReadBuf(5))

                        Label3.Text = (RealTimePumpPressure \ 1).ToString
                    End If
                End If
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Repaints all eight valve icons into bmp, using image 1 and green numbers for open valves and
    ''' image 0 and dark-red numbers for closed ones, each numbered 1 to 8 under the icon. It then
    ''' hit-tests MousePoint to set SetBtnNum and the cursor, and copies bmp to PictureBox1. Any
    ''' drawing error is swallowed, so a failed frame just leaves the previous picture.
    ''' </summary>
    Private Sub Draw()
        Try
            Dim i As Integer = 0
            gg = Graphics.FromImage(bmp)
            gg.PixelOffsetMode = PixelOffsetMode.Half
            gg.SmoothingMode = SmoothingMode.HighSpeed
            gg.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            ' Clears the whole buffer with the form-coloured brush so icons from the previous
            ' frame do not remain.
            gg.FillRectangle(sdBrushes, New Rectangle(0, 0, PictureBox1.Width, PictureBox1.Height))

            Using fnt As New Font("隶书", 15, FontStyle.Bold)
                For i = 0 To 7
                    If WaterBallStatus(i) Then
                        gg.DrawImage(tmpBit(1), tmpRectRed(i))
                        gg.DrawString(CStr(i + 1), fnt, Brushes.Green, CType(tmpRectRed(i).Left + tmpRectRed(i).Width \ 3, Single), CType(tmpRectRed(i).Top + tmpRectRed(i).Height, Single))
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(i))
                        gg.DrawString(CStr(i + 1), fnt, Brushes.DarkRed, CType(tmpRectRed(i).Left + tmpRectRed(i).Width \ 3, Single), CType(tmpRectRed(i).Top + tmpRectRed(i).Height, Single))
                    End If
                Next
            End Using

            ' Reset before the search so a pointer outside every icon leaves no target for
            ' MouseDown.
            SetBtnNum = -1
            For i = 0 To 7
                If MousePoint.X >= tmpRectRed(i).X And MousePoint.X <= tmpRectRed(i).X + tmpRectRed(i).Width Then
                    If MousePoint.Y >= tmpRectRed(i).Y And MousePoint.Y <= tmpRectRed(i).Y + tmpRectRed(i).Height Then
                        PictureBox1.Cursor = Cursors.Hand
                        ' Stored 1-based because MouseDown passes it directly as the channel
                        ' number, where 1 to 8 map to single valve bits.
                        SetBtnNum = i + 1
                        If WaterBallStatus(i) Then
                            ' Redrawing at the shifted rectangle makes the hovered icon appear to
                            ' move one pixel up and left.
                            gg.DrawImage(tmpBit(1), tmpRectGreen(i))
                        Else
                            gg.DrawImage(tmpBit(0), tmpRectGreen(i))
                        End If
                        Exit For
                    Else
                        If WaterBallStatus(i) Then
                            gg.DrawImage(tmpBit(1), tmpRectGreen(i))
                        Else
                            gg.DrawImage(tmpBit(0), tmpRectGreen(i))
                        End If
                        PictureBox1.Cursor = Cursors.Arrow
                        SetBtnNum = -1
                    End If
                End If
            Next
            ' The buffer's Graphics is disposed each frame; bmp itself is kept and reused.
            gg.Dispose()
            Using pg As Graphics = PictureBox1.CreateGraphics
                pg.DrawImage(bmp, 0, 0)
            End Using
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "鼠标控制"
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' Only records the position; hover feedback appears on the next timer tick.
        MousePoint = New Point(e.X, e.Y)
    End Sub
    ''' <summary>
    ''' Toggles the valve whose icon was hovered at the last Draw and sends an open or close for
    ''' that single channel (1 to 8). The flag is flipped before the command and the command's
    ''' result is not checked, so the icon shows the new state whatever the device replies.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim btnnum As Integer = 0
        If Not SetBtnNum = -1 Then
            btnnum = SetBtnNum
            If LinkDeviceOK Then
                WaterBallStatus(btnnum - 1) = Not WaterBallStatus(btnnum - 1)

                If (WaterBallStatus(btnnum - 1)) Then
                    OpenWaterBall(btnnum)
                Else
                    CloseWaterBall(btnnum)
                End If
            Else
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "btn5_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub
#End Region
End Class

' Startup, channel selection and recording setup for the waveform form. Load builds the paint
' helpers and calls iniVariable, which sizes the per-channel arrays, brushes and the waveform
' bitmap, and then it loads the button images, icons, fonts and pens. Mouse moves over
' picDisplayWave go through ActivationRect, which stores the row under the pointer in iRectMark
' and shows a Hand cursor; MouseDown and MouseClick act only on that cursor and then toggle that
' row's state. The Start and Calibration buttons both call StartRecord, which clears the sample
' and event buffers, loads per-channel offsets and factors from the catheter ini file and starts
' the timers. TimerRecord then redraws the wave on each tick.
Imports ManoRpt
Imports System.Convert
Imports System.Math
Imports System.Threading
Imports System.Drawing.Drawing2D


Partial Public Class frmGrWeidou

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a count of tenths of a second into "mm:ss". For example, 1234 gives 1234 \ 600 = 2
    ''' minutes and (1234 - 1200) \ 10 = 3 seconds, so the result is "02:03". Minutes of 100 or more
    ''' print all their digits. If an exception occurs, a message box is shown and the function
    ''' returns Nothing.
    ''' </summary>
    Private Function ConvertIntToTime(ByVal tIndex As Integer) As String
        Try
            Dim strTime As String = ""
            Dim iSecond As Integer
            Dim strSecond As String

            Dim strMinter As String = ""
            Dim iMinter As Integer

            iMinter = tIndex \ 600
            If iMinter = 0 Then
                strMinter = "00"
            ElseIf iMinter > 0 And iMinter <= 9 Then
                strMinter = "0" + iMinter.ToString()
            ElseIf iMinter >= 10 Then
                strMinter = iMinter.ToString()
            End If

            iSecond = (tIndex - iMinter * 600) \ 10
            If iSecond = 0 Then
                strSecond = "00"
            ElseIf iSecond > 0 And iSecond <= 9 Then
                strSecond = "0" + iSecond.ToString()
            Else
                strSecond = iSecond.ToString
            End If

            strTime = strMinter + ":" + strSecond.ToString()
            Return strTime
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ConvertIntToTime_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Private Sub tspBtnTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnTool.Click
        ' Toggling the tool strip can change the layout, so the picture box size is read again and
        ' rect and bmp are rebuilt to match it.
        tspTool.Visible = Not (tspTool.Visible)
        If tspTool.Visible = True Then
            LabInformation.Visible = True
        Else
            LabInformation.Visible = False
        End If
        DisplayWaveWidth = Me.picDisplayWave.Width
        DisplayWaveHeight = Me.picDisplayWave.Height

        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        ' The old bitmap is disposed before it is replaced so that its GDI resources are released
        ' at once and do not wait for collection.
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)

    End Sub


    ''' <summary>
    ''' Fills the seven icon slots. Slots 4 and 5 copy Markbmp, so this sub must run after
    ''' iniVariable has built those half-size, white-transparent bitmaps. Load calls them in that
    ''' order.
    ''' </summary>
    Private Sub loadbmpicon()
        bmp_icon(0) = New Bitmap(GetMarkBmp(201))
        bmp_icon(1) = New Bitmap(GetMarkBmp(202))
        bmp_icon(2) = New Bitmap(GetMarkBmp(203))

        bmp_icon(3) = New Bitmap(GetMarkBmp(206))

        bmp_icon(4) = New Bitmap(Markbmp(4))
        bmp_icon(5) = New Bitmap(Markbmp(5))
        bmp_icon(6) = New Bitmap(ImageMark.Images(6), ImageMark.Images(6).Width, ImageMark.Images(6).Height)

    End Sub

    Private Sub frmGrWeidou_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These styles give double-buffered painting done by the control itself, with no
        ' background erase, which avoids flicker when the wave is redrawn.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.Opaque, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        ' clsClass1 must exist before iniVariable runs, because iniVariable calls SetColorAnti on
        ' it to build the brushes.
        clsClass1 = New Class1
        clsgr_draw = New gr_iDraw

        clsgr_draw.Initialization_gr_iDraw()

        Me.WindowState = FormWindowState.Maximized
        Me.Text = "胃窦十二指肠测压系统V1.0.0.0"

        iniVariable()

        If LinkDeviceOK = False Then
            MessageBox.Show("硬件设备连接失败，请检查电子放大器USB数据线连接口？", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' gg draws straight onto PictureBox1. It is not tied to a Paint event, so anything drawn
        ' with it is lost when the control repaints.
        gg = Me.PictureBox1.CreateGraphics

        tmpBit(0) = New Bitmap(ImageList1.Images(0), ImageList1.Images(0).Width, ImageList1.Images(0).Height)
        tmpBit(1) = New Bitmap(ImageList1.Images(1), ImageList1.Images(1).Width, ImageList1.Images(1).Height)

        tmpBit(2) = New Bitmap(ImageList1.Images(2), ImageList1.Images(2).Width, ImageList1.Images(2).Height)
        bmpBtn = New Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)

        ' Eight cells are laid out across the button image, each 1/12 of its width and height. The
        ' step is (i * Width) \ 6, because * binds tighter than \. For a 240-pixel image the cells
        ' start at 40-pixel steps and are 20 pixels wide. The red, green and yellow sets differ
        ' only by a 1 to 3 pixel offset.
        For i As Integer = 0 To 7
            tmpRectRed(i) = New Rectangle(3 + i * tmpBit(0).Width \ 6, 3, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next

        For i As Integer = 0 To 7
            tmpRectGreen(i) = New Rectangle(2 + i * tmpBit(0).Width \ 6, 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next

        For i As Integer = 0 To 7
            tmpRectYellow(i) = New Rectangle(1 + i * tmpBit(0).Width \ 6, 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next

        sdBrushes = New SolidBrush(Color.FromArgb(236, 233, 216))
        ' PictureBox1 is made 4/3 as wide as the button image and is then right-aligned against
        ' the task strip.
        PictureBox1.Width = tmpBit(0).Width * 4 \ 3
        PictureBox1.Left = Me.tspTask.Width - Me.PictureBox1.Width
        RealTimer.Enabled = True

        ReadEsoToFile()

        loadbmpicon()

        font_Mark = New Font("宋体", 10, FontStyle.Bold)
        font_Mark18 = New Font("宋体", 18, FontStyle.Bold)
        font_Mark13 = New Font("宋体", 13, FontStyle.Bold)
        font_mark200 = New Font("宋体", 200, FontStyle.Bold, GraphicsUnit.World)

        font_Mark15 = New Font("宋体", 15, FontStyle.Bold)

        pen1 = New Pen(Color.Red, 1)
        pen1.DashStyle = DashStyle.Dash
        pen2 = New Pen(clsClass1.SetColorAnti(Module1.WaveClr(WaveColorIndex.Background)), 1)
        pen2.DashStyle = DashStyle.Solid
        pen3 = New Pen(Color.White, 2)
        pen3.DashStyle = DashStyle.Solid

        CalibrationSuccess = False
        Me.Label1.Text = ""
        ' The date is written in short-date form. The summary is a fixed literal, so no quote
        ' escaping is needed here, unlike in the error handlers.
        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" + Format(Date.Now, "Short Date") + "','" + Me.Name.ToString + "','食管测压系统启动成功！')"
        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
    End Sub

    Private Sub iniVariable()
        Try
            ' Sets up all per-session state. Any exception is logged to Eventlog, with single
            ' quotes doubled so the SQL literal stays intact, and is then shown to the user.
            hTspToolHeight = Me.tspTask.Height + Me.stpBottom.Height
            ChannelRight = 50
            Me.panBottom.Visible = False
            Dim i As Integer
            Dim tmp As Integer

            tmp = RunChannels
            ' RightRect and RightRectStatus get one entry per running channel, and every channel
            ' starts enabled. If RunChannels is 0, the arrays are empty and 255 \ RunChannels
            ' throws DivideByZeroException, which lands in the Catch below.
            ReDim RightRect(RunChannels - 1)
            ReDim RightRectStatus(RunChannels - 1)
            For i = 0 To RunChannels - 1
                RightRectStatus(i) = True
            Next


            ' The brushes are built for eight colours no matter what RunChannels is, so they cover
            ' the largest channel count.
            For i = 0 To 7
                rectBrush(i) = New SolidBrush(WaveClr(i))
                mmHg_Brush(i) = New SolidBrush(clsClass1.SetColorAnti(WaveClr(i)))
                kd_brush(i) = New SolidBrush(WaveClr(i))
            Next

            mark_brush = New SolidBrush(clsClass1.SetColorAnti(WaveClr(WaveColorIndex.Background)))
            time_brush = New SolidBrush(Color.Blue)

            time_font = New Font("Times New Roman", 40, FontStyle.Bold)
            bResizeMark = True
            ' bRectMark gets RunChannels + 1 entries (index 0 to tmp), so any iRectMark taken from
            ' RightRect is a valid index here.
            ReDim Preserve bRectMark(tmp)
            ReDim Preserve RectMark(tmp)
            For i = 0 To bRectMark.Length - 1
                bRectMark(i) = False
            Next
            ' This blue-grey colour, 214,223,247, is the same fill that tspTool_Paint draws behind
            ' the patient information.
            Me.tspTool.BackColor = Color.FromArgb(107, 132, 220)
            Me.tspWSwallow.BackColor = Color.FromArgb(214, 223, 247)
            Me.tspDSwallow.BackColor = Color.FromArgb(214, 223, 247)
            Me.tspDeepBreath.BackColor = Color.FromArgb(214, 223, 247)
            Me.tspSolidFood.BackColor = Color.FromArgb(214, 223, 247)
            Me.tspCustomeInput.BackColor = Color.FromArgb(214, 223, 247)

            clsclsCalibration = New ClsCalibration

            instfrmCustomerInformation = New frmCustomerInformation
            importClsProtocol = New ClsProtocol
            clsclsSavedata = New ClsSaveData

            OperationType = 6


            WSCount = 0
            DSCount = 0
            SFCount = 0
            DICount = 0
            DBCount = 0
            bWS = False
            bds = False
            bDB = False
            bDI = False
            bSF = False
            MouseDwX = Me.Location.X
            iniLocationX = Me.Left
            iniLocationY = Me.Top

            ValueX = 60
            ValueY = 100

            MinValueY = ValueY
            Dim temp As Integer = 255 \ RunChannels
            For i = 0 To RunChannels - 1
                ' Each channel's baseline sits at the bottom of an equal slice of the usable
                ' height. For example, a height of 808, juliHeight8 of 8 and 8 channels give
                ' slices of 100, so the baselines are 100, 200, up to 800.
                BaseChannelsValue(i) = ((picDisplayWave.Height - juliHeight8) \ RunChannels) * (i + 1)
            Next

            For i = 0 To 5
                If i = 4 Or i = 5 Then
                    ' Icons 4 and 5 are scaled to half size. Every icon has white made transparent
                    ' so it can be laid over the wave.
                    Markbmp(i) = New Bitmap(ImageMark.Images(i), ImageMark.Images(i).Width \ 2, ImageMark.Images(i).Height \ 2)
                Else
                    Markbmp(i) = New Bitmap(ImageMark.Images(i), ImageMark.Images(i).Width, ImageMark.Images(i).Height)
                End If
                Markbmp(i).MakeTransparent(Color.White)
            Next

            MarkPen = New Pen(Color.Blue, 1)
            MarkPen.DashStyle = DashStyle.DashDotDot


            catheterLength = 0
            CurrentDisplayCatheter = catheterLength

            tspPatientNumber.Text = strPatientNumber
            tspPatientName.Text = strPatientName.ToString()

            tspG.Text = strGender.ToString()
            tspA.Text = strAge.ToString()
            tspDoctorName.Text = strDoctorName.ToString()
            tspNurseName.Text = strOperateName.ToString()


            DisplayWaveWidth = Me.picDisplayWave.Width
            DisplayWaveHeight = Me.picDisplayWave.Height

            ' One screen width holds 60 * savingRate samples. A 1200-pixel box with a savingRate
            ' of 10 gives DisplayPix = 2 pixels per sample. The / operator keeps any fraction.
            DisplayPix = DisplayWaveWidth / (60 * savingRate)

            rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
            bmp = New Bitmap(rect.Width, rect.Height)
            ReDim tmpData(0)
            tmpCount = 0

            dataSaving = False


        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" + Format(Date.Now, "Short Date") + "','iniVariable','" + ex.Message.Replace("'", "''") + "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "iniVariable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub tspBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnClose.Click
        Me.Close()
    End Sub


    '现在鼠标的位置，在扇形图的右边表示最新标记的位置
    Private Sub ActivationRect(ByVal xyPoint As System.Drawing.Point)
        Try
            Dim tmp As Integer = 10000
            Dim tmpX As Integer = 0
            Dim tmpY As Integer = 0

            Me.picDisplayWave.Cursor = Cursors.Arrow

            ' With no row under the pointer, no hand cursor is shown. The comparisons are
            ' strict, so a pointer exactly on a row edge matches no row.
            iRectMark = 0
            Dim i As Integer
            ' When no row matches, the loop runs to the end and leaves i equal to
            ' RightRect.Length. The i < Length test below relies on this to tell that case apart
            ' from a hit.
            For i = 0 To RightRect.Length - 1
                If xyPoint.Y > RightRect(i).Y And xyPoint.Y < RightRect(i).Y + RightRect(i).Height Then
                    iRectMark = i
                    Exit For
                End If
            Next
            ' A hit counts only when the pointer is at or to the right of the row's left edge.
            ' Otherwise iRectMark may be set but the cursor stays an arrow, so MouseDown and
            ' MouseClick ignore it.
            If i < RightRect.Length AndAlso Not (xyPoint.X < RightRect(iRectMark).X) Then
                Me.picDisplayWave.Cursor = Cursors.Hand
            End If
            '对于在图标区域的第几个，用这个搞
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" + Format(Date.Now, "Short Date") + "','ActivationRect','" + ex.Message.Replace("'", "''") + "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "ActivationRect_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub picDisplayWave_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseClick
        ' MouseDown has already run for this same click, so one click toggles both RightRectStatus
        ' and bRectMark for the same row. bRectMark has one extra slot, so the index is always in
        ' range.
        If Me.picDisplayWave.Cursor = Cursors.Hand Then
            bRectMark(iRectMark) = Not bRectMark(iRectMark)
        End If

    End Sub

    Private Sub picDisplayWave_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseMove
        ActivationRect(e.Location)
    End Sub


    ''' <summary>
    ''' Paints a light band 200 pixels high under the tool buttons, starting 28 pixels down, as the
    ''' background for the patient information label. Only the local brush is disposed, because
    ''' Pens.White is a shared system pen.
    ''' </summary>
    Private Sub tspTool_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tspTool.Paint
        Dim g As Graphics = e.Graphics
        Dim myBrush As Brush = New SolidBrush(Color.FromArgb(214, 223, 247))
        Dim myRect As Rectangle
        myRect = New Rectangle(2, 28, tspTool.Width - 7, 200) '注意这个高度
        g.FillRectangle(myBrush, myRect)
        myBrush.Dispose()
        g.DrawRectangle(Pens.White, myRect)
        '画受检者基本信息的背景
        LabInformation.BackColor = Color.FromArgb(214, 223, 247)
    End Sub


    Private Sub picDisplayWave_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseDown

        If Me.picDisplayWave.Cursor = Cursors.Hand Then

            ' A disabled row is shown in white. Re-enabling it rebuilds the brush from WaveClr at
            ' the same index. The Select covers rows 0 to 7 only, so a row of 8 or more keeps its
            ' white brush.
            RightRectStatus(iRectMark) = Not (RightRectStatus(iRectMark))
            If RightRectStatus(iRectMark) = False Then
                rectBrush(iRectMark) = Brushes.White
            Else
                Select Case iRectMark
                    Case 0
                        rectBrush(0) = New SolidBrush(WaveClr(0))
                    Case 1
                        rectBrush(1) = New SolidBrush(WaveClr(1))
                    Case 2
                        rectBrush(2) = New SolidBrush(WaveClr(2))
                    Case 3
                        rectBrush(3) = New SolidBrush(WaveClr(3))
                    Case 4
                        rectBrush(4) = New SolidBrush(WaveClr(4))
                    Case 5
                        rectBrush(5) = New SolidBrush(WaveClr(5))
                    Case 6
                        rectBrush(6) = New SolidBrush(WaveClr(6))
                    Case 7
                        rectBrush(7) = New SolidBrush(WaveClr(7))
                End Select
            End If
        End If
    End Sub

    Private Sub tspBtnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBtnStart.Click
        Try
            StartRecord()
        Catch ex As Exception
            ' The button caption and the exception text both have their quotes doubled before they
            ' go into the SQL literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" + Format(Date.Now, "Short Date") + "','" + tspBtnStart.Text.Replace("'", "''") + "','" + ex.Message.Replace("'", "''") + "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspBtnStart_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub StartRecord()

        ' Each buffer gets NumPoints + 1 slots, and the text and icon arrays get 51. The old
        ' contents are dropped, so a new recording never shows the last session's samples or
        ' events.
        ReDim SaveData(NumPoints)
        ReDim DisplayData(NumPoints)
        ReDim timeWS(NumPoints)

        SaveDataIndex = 0
        DisplayDataIndex = 0
        CollectDataIndex = 0
        iCustomerIconNum = 0
        guideTextIndex = 0
        ReDim eventArray(NumPoints)
        ReDim DefaultEventArray(NumPoints)
        ReDim UpDownDropEvent(NumPoints)

        ReDim WSwallow(NumPoints)
        WSCount = 0

        ReDim DSwallow(NumPoints)
        DSCount = 0

        ReDim strArray(50)
        ReDim strArrayDefaultSaving(50)
        ReDim CustomerIconArray(50)


        tmpCount = 0
        ReDim tmpData(tmpCount)

        StartDisplayWave = True
        ' These are UI-thread timers, so no tick can run until this method returns. That is why it
        ' is fine that the ini file is read after they are enabled.
        TimerRecord.Enabled = True
        Timer2.Enabled = True
        tspBtnStart.Enabled = False
        tspBtnStop.Enabled = True

        tspBtnSave.Enabled = True

        bFirstGetData = True

        tspbtnCalibration.Enabled = False
        dataSaving = False
        ' RunChannels is taken from CurrentRunChannels only here. The per-row arrays keep the size
        ' iniVariable gave them.
        RunChannels = CurrentRunChannels


        strPatientID = strPatientNumber
        If System.IO.File.Exists(Application.StartupPath + "\ini\" + strCatheterName + ".ini") Then
            Dim reader As System.IO.StreamReader
            ' File layout: a label line, then a line that must convert to Integer (or an
            ' InvalidCastException is thrown), then eight offsets, then the same two header lines,
            ' then eight factors. A short file makes ReadLine return Nothing, and .ToString then
            ' throws. Finally still closes the reader, and the caller's handler reports the error.
            reader = System.IO.File.OpenText(Application.StartupPath + "\ini\" + strCatheterName + ".ini")
            Try

            Dim s As String
            Dim x As Integer
            Dim i As Integer

            s = reader.ReadLine().ToString
            x = reader.ReadLine().ToString

            For i = 0 To 7
                iniAverageLow(i) = reader.ReadLine().ToString
            Next


            s = reader.ReadLine().ToString
            x = reader.ReadLine().ToString

            For i = 0 To 7
                iniCalibrationIndex(i) = reader.ReadLine().ToString
            Next
            Finally
                reader.Close()
            End Try
        Else
            ' With no ini file, every channel gets an offset of 0 and a factor of 1.
            Dim i As Integer
            For i = 0 To 7
                iniAverageLow(i) = 0
                iniCalibrationIndex(i) = 1
            Next
        End If
        Event_Index = 0
        Default_Index = 0
        Pro1 = True
        Pro2 = True
        Pro3 = True
        Pro4 = True
        Pro5 = True
        Pro6 = True
        bDao_Dry = False
        bDao_LES = False
        bDao_wet = False

    End Sub

    Private Sub TimerRecord_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRecord.Tick

        If bWetSwallow Then
            ' The elapsed time is the growth of tmpData since the event began, divided by
            ' savingRate * 8. For example, (1680 - 80) \ (20 * 8) = 10. Once it passes
            ' Event_spantime, the wet-swallow flag is cleared.
            Event_CurrentTime = (tmpData.Length - intWetSwallowTime) \ (savingRate * 8)
            If Event_CurrentTime > Event_spantime Then
                bWetSwallow = False
            End If
        End If

        WaveDrawPic()
    End Sub


    ''' <summary>
    ''' This sub has no Handles clause, so it runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub tspDetInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MessageBox.Show("连接激活")
    End Sub


    Private Sub tspbtnCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnCalibration.Click


        Try
            ' StartRecord runs before the prompt, so the buffers are cleared, the timers are
            ' started and the Start button is disabled even if the user then cancels. Cancel turns
            ' Start back on but leaves those timers running.
            StartRecord()

            If MessageBox.Show("在测压前，请进行压力校准！请把导管放在低位并保持5秒钟", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                reTime = Date.Now
                Timer1.Enabled = True
                bCalibrationStarted = True

                bCalibration = True
                tmpCalibrationIndex = 0


                TimerRecord.Enabled = True
                iCalibrationPoint = 0
                ' A calibration that succeeded earlier replaces the values StartRecord just read
                ' from the ini file. The flag is then cleared so the new run must succeed on its
                ' own.
                If CalibrationSuccess = True Then
                    Dim i As Integer
                    For i = 0 To 7
                        iniAverageLow(i) = AverageLow(i)
                        iniCalibrationIndex(i) = CalibrationIndex(i)
                    Next

                End If
                CalibrationSuccess = False
            Else
                tspBtnStart.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspbtnCalibration_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

End Class

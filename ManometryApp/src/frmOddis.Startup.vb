' Prepares the oesophageal manometry form for display and recording. The Load handler creates the
' helper objects, calls iniVariable to build per-channel arrays, brushes, mark bitmaps and the
' wave back buffer, then loads icons and fonts and writes a startup row to Eventlog. Moving the
' mouse over picDisplayWave runs ActivationRect, which stores the channel strip under the pointer
' in iRectMark and sets the Hand cursor; MouseDown and MouseClick act on that strip only while the
' Hand cursor shows. StartRecord resets every recording buffer and loads calibration from an ini
' file, and both the Start and Calibration buttons go through it before timers drive redraws.
Imports System.Math
Imports System.Threading
Imports System.Data.OleDb
Imports System.Drawing
Partial Public Class frmOddis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Splits an integer count into two zero-padded fields joined by a colon: the first counts
    ''' whole 600s, the second counts whole 10s of what remains. For example, 1234 gives 1234\600 =
    ''' 2, so "02", then (1234-1200)\10 = 3, so "03", giving "02:03". On an exception it shows a
    ''' message box and returns Nothing.
    ''' </summary>
    Private Function ConvertIntToTime(ByVal tIndex As Integer) As String
        Try
            Dim strTime As String = ""
            Dim miao As Integer
            Dim miao_string As String
            Dim xiaoshi As Integer
            Dim xiaoshi_string As String = ""
            ' Integer division drops the remainder, so 599 still gives 0 here.
            xiaoshi = tIndex \ 600
            If xiaoshi = 0 Then
                xiaoshi_string = "00"
            ElseIf xiaoshi > 0 And xiaoshi <= 9 Then
                xiaoshi_string = "0" + xiaoshi.ToString
            ElseIf xiaoshi >= 10 Then
                xiaoshi_string = xiaoshi.ToString
            End If
            miao = (tIndex - xiaoshi * 600) \ 10
            If miao = 0 Then
                miao_string = "00"
            ElseIf miao > 0 And miao <= 9 Then
                miao_string = "0" + miao.ToString
            Else
                miao_string = miao.ToString
            End If
            strTime = xiaoshi_string + ":" + miao_string.ToString
            Return strTime
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ConvertIntToTime_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Shows or hides the tool strip and keeps the information label in step with it.
    ''' </summary>
    Private Sub tspBtnTool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBtnTool.Click
        tspTool.Visible = Not tspTool.Visible
        If tspTool.Visible = True Then
            LabInformation.Visible = True
        Else
            LabInformation.Visible = False
        End If
        ' Showing or hiding the strip can change the picture box's layout, so the size is read
        ' again and the back buffer is rebuilt to match; the old bitmap is disposed first so it is
        ' released.
        DisplayWaveWidth = picDisplayWave.Width
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)
    End Sub

    ''' <summary>
    ''' Fills seven icon slots. Slots 4 and 5 copy Markbmp entries, which iniVariable has already
    ''' halved and made transparent, so this must run after iniVariable, as it does in Load.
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

    Private Sub frmOddis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Double buffering with all painting in WM_PAINT and user painting stops flicker while the
        ' waves redraw often.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)  '双缓冲
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.Opaque, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        ' clsClass1 must exist before iniVariable, which uses SetColorAnti and logs its own errors
        ' through clsClass1.
        clsClass1 = New Class1
        clsgr_draw = New gr_iDraw
        clsgr_draw.Initialization_gr_iDraw()

        Me.WindowState = FormWindowState.Maximized '最大化窗体

        Call iniVariable()

        If LinkDeviceOK = False Then
            MessageBox.Show("硬件设备连接失败，请检查电子放大器USB数据线连接口？", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        gg = PictureBox1.CreateGraphics
        tmpBit(0) = New Bitmap(ImageList1.Images(0), ImageList1.Images(0).Width, ImageList1.Images(0).Height)
        tmpBit(1) = New Bitmap(ImageList1.Images(1), ImageList1.Images(1).Width, ImageList1.Images(1).Height)
        tmpBit(2) = New Bitmap(ImageList1.Images(2), ImageList1.Images(2).Width, ImageList1.Images(2).Height)

        bmpBtn = New Bitmap(PictureBox1.Width, PictureBox1.Height)

        ' Places eight rectangles in a row on the button image, k*Width\6 apart and each 1/12 of
        ' the image's size. For a 120-pixel-wide image this gives a 20-pixel step and 10-pixel
        ' boxes; the red, green and yellow sets differ only in a 1–3 pixel offset.
        Dim k As Integer = 0
        For k = 0 To 7
            tmpRectRed(k) = New Rectangle(3 + k * tmpBit(0).Width \ 6, 3, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next

        For k = 0 To 7
            tmpRectGreen(k) = New Rectangle(2 + k * tmpBit(0).Width \ 6, 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next

        For k = 0 To 7
            tmpRectYellow(k) = New Rectangle(1 + k * tmpBit(0).Width \ 6, 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next
        sdBrushes = New SolidBrush(Color.FromArgb(236, 233, 216))
        ' Sizing the box to 4/3 of the image width and right-aligning it against tspTask puts the
        ' indicator at the strip's right end, for example 120 becomes 160 wide.
        PictureBox1.Width = tmpBit(0).Width * 4 \ 3
        PictureBox1.Left = tspTask.Width - PictureBox1.Width

        RealTimer.Enabled = True

        Call ReadEsoToFile()

        Call loadbmpicon()

        font_Mark = New Font("宋体", 10, FontStyle.Bold)
        font_Mark18 = New Font("宋体", 18, FontStyle.Bold)
        font_Mark13 = New Font("宋体", 13, FontStyle.Bold)
        font_mark200 = New Font("宋体", 200, FontStyle.Bold, GraphicsUnit.World)

        font_Mark15 = New Font("宋体", 15, FontStyle.Bold)

        pen1 = New Drawing.Pen(Color.Red, 1)
        pen1.DashStyle = Drawing2D.DashStyle.Dash

        pen2 = New Pen(clsClass1.SetColorAnti(WaveClr(WaveColorIndex.Background)), 1)
        pen2.DashStyle = Drawing2D.DashStyle.Solid

        pen3 = New Pen(Color.White, 2)
        pen3.DashStyle = Drawing2D.DashStyle.Solid

        CalibrationSuccess = False

        Label1.Text = ""

        ' Logs a successful start with the date in short-date form and the form name as the
        ' module.
        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & "values('" & Format(Date.Now, "Short Date") & "','" & Me.Name.ToString & "','食管测压系统启动成功！" & "')"
        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
    End Sub

#Region "3D食管测压系统 代码"
    ''' <summary>
    ''' Sets up channel, drawing and session state that the handlers and the redraw rely on; it
    ''' depends on RunChannels and the picDisplayWave size being valid at call time.
    ''' </summary>
    Private Sub iniVariable()
        Try

            hTspToolHeight = tspTask.Height + stpBottom.Height

            ChannelRight = 50 '右边框在picDisplayWate里面的占用宽度

            panBottom.Visible = False

            Dim i As Integer = 0
            ' One hit rectangle and one on/off status per running channel, all on at first;
            ' ActivationRect and MouseDown index these.
            RightRect = New Rectangle(RunChannels - 1) {}
            RightRectStatus = New Boolean(RunChannels - 1) {}
            For i = 0 To RunChannels - 1
                RightRectStatus(i) = True
            Next

            ' Brushes are built for eight colour slots no matter how many channels run, so
            ' rectBrush always covers the indexes MouseDown can reset.
            For i = 0 To 7
                rectBrush(i) = New SolidBrush(WaveClr(i))
                mmHg_Brush(i) = New SolidBrush(clsClass1.SetColorAnti(WaveClr(i)))
                kd_brush(i) = New SolidBrush(WaveClr(i))
            Next
            mark_brush = New SolidBrush(clsClass1.SetColorAnti(WaveClr(WaveColorIndex.Background)))

            time_brush = New SolidBrush(Color.Blue)
            time_font = New Font("Times New Roman", 40, FontStyle.Bold)

            bResizeMark = True
            ' ReDim Preserve with an upper bound of RunChannels leaves RunChannels+1 elements; the
            ' loop then clears every one of them, including any kept values.
            ReDim Preserve bRectMark(RunChannels)
            ReDim Preserve RectMark(RunChannels)

            For i = 0 To bRectMark.Length - 1
                bRectMark(i) = False
            Next

            tspTool.BackColor = Color.FromArgb(107, 132, 220)

            tspWSwallow.BackColor = Color.FromArgb(214, 223, 247)
            tspDSwallow.BackColor = Color.FromArgb(214, 223, 247)
            tspDeepBreath.BackColor = Color.FromArgb(214, 223, 247)
            tspSolidFood.BackColor = Color.FromArgb(214, 223, 247)
            tspCustomeInput.BackColor = Color.FromArgb(214, 223, 247)
            clsclsCalibration = New ClsCalibration()
            instfrmCustomerInformation = New frmCustomerInformation
            importClsProtocol = New ClsProtocol()
            clsclsSavedata = New ClsSaveData

            OperationType = 7
            WSCount = 0
            DSCount = 0
            SFCount = 0
            DICount = 0
            DBCount = 0
            bWS = False
            bDS = False
            bDB = False
            bDI = False
            bSF = False

            MouseDwX = Me.Location.X
            iniLocationX = Me.Left
            iniLocationY = Me.Top
            ValueX = 60 '相邻两个刻度在picDisplayWave上的距离
            ValueY = 100

            MinValueY = ValueY
            Dim ChannelKedu As Integer
            ChannelKedu = 255 \ RunChannels

            For i = 0 To RunChannels - 1
                ' Each channel's baseline is an equal share of the usable height times its
                ' position. For a height of 800 with juliHeight8 = 0 and 8 channels this gives
                ' 100, 200 … 800.
                BaseChannelsValue(i) = ((picDisplayWave.Height - juliHeight8) \ RunChannels) * (i + 1)
            Next

            For i = 0 To 5
                ' The marks in slots 4 and 5 are drawn at half size; white is made transparent in
                ' every slot so marks overlay the waves.
                If i = 4 Or i = 5 Then
                    Markbmp(i) = New Bitmap(ImageMark.Images(i), ImageMark.Images(i).Width \ 2, ImageMark.Images(i).Height \ 2)
                Else
                    Markbmp(i) = New Bitmap(ImageMark.Images(i), ImageMark.Images(i).Width, ImageMark.Images(i).Height)
                End If

                Markbmp(i).MakeTransparent(Color.White)
            Next
            MarkPen = New Pen(Color.Blue, 1)
            MarkPen.DashStyle = Drawing2D.DashStyle.DashDotDot

            catheterLength = 0 '当前导管上次校正的导管长度

            CurrentDisplayCatheter = catheterLength
            tspPatientNumber.Text = strPatientNumber

            tspPatientName.Text = strPatientName.ToString
            tspG.Text = strGender.ToString
            tspA.Text = strAge.ToString

            tspDoctorName.Text = strDoctorName.ToString
            tspNurseName.Text = strOperateName.ToString

            DisplayWaveWidth = picDisplayWave.Width
            DisplayWaveHeight = picDisplayWave.Height

            ' Pixels per stored sample, chosen so that 60*savingRate samples fill the width. For
            ' example, a width of 1200 with savingRate 10 gives 2.0.
            DisplayPix = CSng(DisplayWaveWidth / (60 * savingRate))

            rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
            bmp = New Bitmap(rect.Width, rect.Height)

            ' tmpData starts as a one-element array and tmpCount at zero.
            tmpData = New Single(0) {}
            tmpCount = 0

            dataSaving = False

        Catch ex As Exception
            ' Single quotes in the message are doubled so they stay inside the SQL string literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & "values('" & Format(Date.Now, "Short Date") & "','iniVariable','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "iniVariable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspBtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBtnClose.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Finds the first channel strip whose vertical range contains the pointer and stores its index
    ''' in iRectMark, which defaults to 0. The cursor becomes Hand only when a strip matched and the
    ''' pointer is at or right of that strip's left edge.
    ''' </summary>
    Private Sub ActivationRect(ByVal xyPoint As Point)
        Try
            Dim dMinDistance As Integer = 10000
            Dim dDistance As Integer = 0

            Dim i As Integer = 0
            picDisplayWave.Cursor = Cursors.Arrow

            iRectMark = 0
            For i = 0 To RightRect.Length - 1
                ' The bounds are strict, so a pointer exactly on a strip edge matches none, and
                ' then no hand cursor is shown.
                If xyPoint.Y > RightRect(i).Y And xyPoint.Y < RightRect(i).Y + RightRect(i).Height Then
                    iRectMark = i
                    Exit For
                End If
            Next i

            ' When the loop finishes without Exit For, i equals RightRect.Length, so this test
            ' tells whether any strip matched.
            If i < RightRect.Length AndAlso xyPoint.X >= RightRect(iRectMark).X Then picDisplayWave.Cursor = Cursors.Hand

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & "values('" & Format(Date.Now, "Short Date") & "','ActivationRect','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "ActivationRect_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the mark flag of the strip ActivationRect last chose. It acts only while the Hand
    ''' cursor shows, so clicks outside a strip are ignored.
    ''' </summary>
    Private Sub picDisplayWave_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseClick
        If picDisplayWave.Cursor = Cursors.Hand Then
            bRectMark(iRectMark) = Not bRectMark(iRectMark)
        End If
    End Sub

    Private Sub picDisplayWave_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseMove
        ActivationRect(e.Location)
    End Sub

    ''' <summary>
    ''' Paints a light panel 200 pixels high below the strip's top row. The label gets the same
    ''' colour so it blends into the panel.
    ''' </summary>
    Private Sub tspTool_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tspTool.Paint
        Dim g As Graphics = e.Graphics
        Dim b As Brush = New SolidBrush(Color.FromArgb(214, 223, 247))
        Dim r As Rectangle = New Rectangle(2, 28, tspTool.Width - 7, 200)
        g.FillRectangle(b, r)
        g.DrawRectangle(Pens.White, r)
        b.Dispose()
        LabInformation.BackColor = Color.FromArgb(214, 223, 247)

    End Sub

    ''' <summary>
    ''' Switches the hovered channel on or off; off uses a white brush, and on rebuilds the brush
    ''' from the channel's wave colour. MouseDown fires before MouseClick, so one click toggles both
    ''' the status and the mark flag.
    ''' </summary>
    Private Sub picDisplayWave_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseDown
        If picDisplayWave.Cursor = Cursors.Hand Then
            RightRectStatus(iRectMark) = Not RightRectStatus(iRectMark)
            If RightRectStatus(iRectMark) = False Then
                rectBrush(iRectMark) = Brushes.White
            Else
                ' Only indexes 0–7 are handled; any other iRectMark leaves the brush unchanged.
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
            ' The button's text is logged as the module name.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & "values('" & Format(Date.Now, "Short Date") & "','" & Me.tspBtnStart.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspBtnStart_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Resets every per-recording buffer and counter, starts the record and redraw timers, switches
    ''' the buttons into recording mode and loads calibration for the current catheter. Exceptions
    ''' reach the calling button handler.
    ''' </summary>
    Private Sub StartRecord()

        ' VB array bounds are upper indexes, so each buffer holds NumPoints+1 elements.
        SaveData = New Single(NumPoints) {}
        DisplayData = New Single(NumPoints) {}
        timeWS = New Integer(NumPoints) {}

        SaveDataIndex = 0
        DisplayDataIndex = 0
        CollectDataIndex = 0

        iCustomerIconNum = 0

        guideTextIndex = 0
        eventArray = New Integer(NumPoints) {}
        DefaultEventArray = New Integer(NumPoints) {}
        UpDownDropEvent = New Integer(NumPoints) {}
        WSwallow = New Integer(NumPoints) {}
        WSCount = 0
        DSwallow = New Integer(NumPoints) {}
        DSCount = 0

        strArray = New String(50) {}
        strArrayDefaultSaving = New String(50) {}
        CustomerIconArray = New String(50) {}

        tmpCount = 0
        tmpData = New Single(tmpCount) {}

        StartDisplayWave = True ' 开始显示波形设为true
        TimerRecord.Enabled = True
        Timer2.Enabled = True

        tspBtnStart.Enabled = False
        tspBtnStop.Enabled = True
        tspBtnSave.Enabled = True

        bFirstGetData = True '第一次获取数据

        tspbtnCalibration.Enabled = False

        dataSaving = False

        ' RunChannels is only updated here, after the buffers above are allocated.
        RunChannels = CurrentRunChannels ' 显示所有通导道.
        strPatientID = strPatientNumber

        Dim sr As System.IO.StreamReader
        ' The ini file is read line by line: a label, an index, 8 low averages, another label, an
        ' index, then 8 calibration factors, which is 20 lines in all. A shorter file or a
        ' non-numeric line throws, and Finally still closes the reader.
        If System.IO.File.Exists(Application.StartupPath & "\ini\" & strCatheterName & ".ini") = True Then
            sr = System.IO.File.OpenText(Application.StartupPath & "\ini\" & strCatheterName & ".ini")
            Try
                Dim tmp As String = sr.ReadLine().ToString
                Dim index As Integer = CInt(sr.ReadLine().ToString)
                For i As Integer = 0 To 7
                    iniAverageLow(i) = CSng(sr.ReadLine().ToString)
                Next
                Dim tmp2 As String = sr.ReadLine().ToString
                index = CInt(sr.ReadLine().ToString)
                For i As Integer = 0 To 7
                    iniCalibrationIndex(i) = CSng(sr.ReadLine().ToString)
                Next
            Finally
                sr.Close()
            End Try
        Else
            ' With no ini file, the offset is 0 and the factor 1 for each channel, which leaves
            ' readings uncalibrated.
            For i As Integer = 0 To 7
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


    ''' <summary>
    ''' Ends the wet-swallow window once enough time has passed, then redraws on every tick.
    ''' </summary>
    Private Sub TimerRecord_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRecord.Tick

        If bWetSwallow = True Then
            ' Elapsed samples since the swallow started, divided by savingRate*8. For example,
            ' with tmpData length 2000, a start of 400 and savingRate 10, this is 1600\80 = 20; if
            ' Event_spantime is 15 the flag clears.
            Event_CurrentTime = (tmpData.Length - intWetSwallowTime) \ (savingRate * 8)
            If Event_CurrentTime > Event_spantime Then
                bWetSwallow = False
            End If
        End If

        WaveDrawPic()

    End Sub

    Private Sub tspDetInformation_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MessageBox.Show("连接激活")
    End Sub

    ''' <summary>
    ''' StartRecord runs first, so buffers are reset and the ini values loaded whether or not the
    ''' user confirms. Cancelling re-enables Start, which StartRecord had disabled.
    ''' </summary>
    Private Sub tspbtnCalibration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspbtnCalibration.Click
        Try
            StartRecord()
            Dim result As DialogResult = MessageBox.Show("在测压前，请进行压力校准！请把导管放在低位并保持5秒钟", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            If result = DialogResult.OK Then
                ' reTime marks when the hold-low period began, for the calibration timer that
                ' starts here.
                reTime = Date.Now
                Timer1.Enabled = True
                bCalibrationStarted = True

                bCalibration = True
                tmpCalibrationIndex = 0
                TimerRecord.Enabled = True
                iCalibrationPoint = 0
                ' When the last calibration succeeded, its results override the ini values
                ' StartRecord just loaded. The success flag is then cleared for the new run.
                If CalibrationSuccess = True Then
                    For i As Integer = 0 To 7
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
#End Region

End Class

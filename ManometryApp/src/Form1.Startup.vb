' Startup and interaction logic for the main manometry form. Form1_Load rejects one device type,
' sets double-buffered painting, runs iniVariable to size channel arrays, brushes and bitmaps,
' builds the button sprite rectangles and marker icons, and writes a startup row to Eventlog.
' StartRecord clears all recording buffers, reloads per-catheter calibration from an ini file and
' enables the timers; TimerRecord_Tick then redraws on each tick. Calibration runs through
' tspbtnCalibration_Click and Timer1_Tick as a 5-second low-position stage (iCalibrationPoint 0)
' followed by a high-position stage (50). The mouse handlers on picDisplayWave share iRectMark,
' which ActivationRect sets on every move.
Imports System.IO
Imports ADODB

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formats a count of tenths of a second as "MM:SS", using 600 units per minute and 10 per
    ''' second. For example, 1234 gives 1234\600 = 2 minutes, then (1234-1200)\10 = 3 seconds, so
    ''' the result is "02:03". Minutes above 99 simply print more digits.
    ''' </summary>
    Private Function ConvertIntToTime(ByVal tIndex As Integer) As String
        Try
            Dim ResultString As String = ""

            ' Integer division keeps only the whole minutes and drops the remainder.
            Dim dDataRecord As Int32 = (tIndex \ 600)
            'Secondly - get the datarecord total minutes.
            Dim dDataMinute As Int32

            Dim sSeconds As String
            Dim sMinutes As String = ""

            dDataMinute = dDataRecord

            If dDataMinute = 0 Then
                sMinutes = "00"
            ElseIf dDataMinute > 0 And dDataMinute <= 9 Then
                sMinutes = "0" & dDataMinute.ToString
            ElseIf (dDataMinute >= 10) Then
                sMinutes = dDataMinute.ToString
            End If

            'get seconds
            dDataRecord = (tIndex - (dDataMinute * 600)) \ 10  'remove minutes from total seconds
            ' Seconds from 1 to 9 get a leading zero, so the field is always two digits for values
            ' from 0 to 59.
            If dDataRecord = 0 Then
                sSeconds = "00"
            ElseIf dDataRecord > 0 And dDataRecord <= 9 Then
                sSeconds = "0" & dDataRecord.ToString()
            Else
                sSeconds = dDataRecord.ToString()
            End If

            ResultString = sMinutes & ":" & sSeconds.ToString

            ConvertIntToTime = ResultString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ConvertIntToTime_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Toggles the tool strip, and LabInformation follows its visibility. The wave bitmap is then
    ''' rebuilt from picDisplayWave's current size, so drawing always matches the picture box as it
    ''' is after the toggle.
    ''' </summary>
    Private Sub tspBtnTool_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspBtnTool.Click
        tspTool.Visible = Not tspTool.Visible
        If tspTool.Visible = True Then
            LabInformation.Visible = True
        Else
            LabInformation.Visible = False
        End If

        DisplayWaveWidth = picDisplayWave.Width
        DisplayWaveHeight = picDisplayWave.Height

        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        ' The old bitmap is disposed before it is replaced, which frees its GDI memory on every
        ' toggle.
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)

    End Sub




    ''' <summary>
    ''' Fills the seven marker icon slots. Slots 4 and 5 copy the half-size Markbmp images built in
    ''' iniVariable, so this must run after iniVariable; Form1_Load keeps that order.
    ''' </summary>
    Private Sub loadbmpicon()

        bmp_icon(0) = New Bitmap(GetMarkBmp(201)) '反流
        bmp_icon(1) = New Bitmap(GetMarkBmp(202)) '漏气
        bmp_icon(2) = New Bitmap(GetMarkBmp(203)) '脱落
        bmp_icon(3) = New Bitmap(GetMarkBmp(206)) '气囊位置
        bmp_icon(4) = New Bitmap(Markbmp(4)) '袖管插入
        bmp_icon(5) = New Bitmap(Markbmp(5)) '袖管拔出

        bmp_icon(6) = New Bitmap(ImageMark.Images(6), ImageMark.Images(6).Width, ImageMark.Images(6).Height) '备注'


    End Sub

    '-----------------------------------------------------------------------
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With this device description the form closes at once, and Return skips all of the
        ' remaining initialisation.
        If FT_Description = "USB MDG-08A" Then
            MessageBox.Show("本系统食管测压不支持固态测压")
            Me.Close()
            Return
        End If

        ' Double buffering, painting only in WM_PAINT and the Opaque style (no background erase)
        ' together stop the waveform area from flickering on redraw.
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.Opaque, True)
        SetStyle(ControlStyles.UserPaint, True)

        ' clsClass1 has to exist before iniVariable runs. iniVariable calls SetColorAnti on it,
        ' and its error handler logs through it.
        clsClass1 = New Class1
        clsgr_draw = New gr_iDraw
        clsgr_draw.Initialization_gr_iDraw()

        Me.WindowState = FormWindowState.Maximized


        ' A failed initialisation is only reported, and loading carries on with whatever state was
        ' set before the exception.
        If Not iniVariable() Then
            MessageBox.Show("系统变量初始化失败，请重新启动软件", "信息提示...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' A missing hardware link is also just a warning, so the form still opens for offline use
        ' of the UI.
        If Not LinkDeviceOK Then
            MessageBox.Show("硬件设备连接失败，请检查电子放大器USB数据线连接口？", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' Graphics obtained from CreateGraphics draws straight to the control, and anything drawn
        ' this way is lost on the next repaint of PictureBox1.
        gg = PictureBox1.CreateGraphics()


        '--------------------------------------------------

        tmpBit(0) = New Bitmap(ImageList1.Images(0), ImageList1.Images(0).Width, ImageList1.Images(0).Height)
        tmpBit(1) = New Bitmap(ImageList1.Images(1), ImageList1.Images(1).Width, ImageList1.Images(1).Height)
        tmpBit(2) = New Bitmap(ImageList1.Images(2), ImageList1.Images(2).Width, ImageList1.Images(2).Height)

        bmpBtn = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        '------------------------------------------------------------------
        Dim k As Integer = 0
        ' Eight source rectangles are cut from sprite tmpBit(0), one every sixth of its width and
        ' one twelfth of its size. For a 120×120 sprite, k=2 gives x = 3 + 240\6 = 43 with a 10×10
        ' size. The red, green and yellow sets differ only by their 1 to 3 pixel offsets.
        For k = 0 To 7
            tmpRectRed(k) = New Rectangle(3 + (k * tmpBit(0).Width \ 6), 3, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next k
        For k = 0 To 7
            tmpRectGreen(k) = New Rectangle(2 + (k * tmpBit(0).Width \ 6), 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next k
        For k = 0 To 7
            tmpRectYellow(k) = New Rectangle(1 + (k * tmpBit(0).Width \ 6), 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next k
        '-------------------------------------------
        sdBrushes = New SolidBrush(Color.FromArgb(236, 233, 216))

        ' PictureBox1 is made 4/3 of the sprite width and pinned to the right edge of tspTask. A
        ' 90 px sprite gives a 120 px box at Left = tspTask.Width - 120.
        PictureBox1.Width = (tmpBit(0).Width * 4) \ 3
        PictureBox1.Left = tspTask.Width - PictureBox1.Width
        RealTimer.Enabled = True

        ReadEsoToFile()

        ' This call must come after iniVariable, because slots 4 and 5 read Markbmp.
        loadbmpicon()

        font_Mark = New Font("宋体", 10, FontStyle.Bold)
        font_Mark18 = New Font("宋体", 18, FontStyle.Bold)  '自己加的
        font_Mark13 = New Font("宋体", 13, FontStyle.Bold)
        ' GraphicsUnit.World makes 200 a size in world units rather than points, so it scales with
        ' any transform on the Graphics.
        font_mark200 = New Font("宋体", 200, FontStyle.Bold, GraphicsUnit.World)
        font_Mark15 = New Font("宋体", 15, FontStyle.Bold)
        pen1 = New Pen(Color.Red, 1)
        pen1.DashStyle = Drawing2D.DashStyle.Dash

        ' The mark pen uses the contrasting colour that SetColorAnti derives from the background
        ' colour, the same way mark_brush does in iniVariable.
        pen2 = New Pen(clsClass1.SetColorAnti(WaveClr(WaveColorIndex.Background)), 1)
        pen2.DashStyle = Drawing2D.DashStyle.Solid

        pen3 = New Pen(Color.White, 2)
        pen3.DashStyle = Drawing2D.DashStyle.Solid

        ' The system starts uncalibrated. fToolstripbtnState(False) puts the toolbar into its idle
        ' state, and StartRecord later switches it with True.
        CalibrationSuccess = False
        Label1.Text = ""
        fToolstripbtnState(False)
        ' Startup is logged with a short-date timestamp and the form's name as the module column.
        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & Me.Name.ToString & "','食管测压系统启动成功！')"
        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

    End Sub

    ''' <summary>
    ''' Returns True when all state is set. On any exception it logs the message, with single quotes
    ''' doubled for the SQL literal, shows it and returns False. If RunChannels is 0, the later 255
    ''' \ RunChannels throws DivideByZeroException and the function lands in this handler.
    ''' </summary>
    Private Function iniVariable() As Boolean
        Try
            hTspToolHeight = tspTask.Height + stpBottom.Height
            ChannelRight = 50

            panBottom.Visible = False

            Dim tmpRunChannels As Integer = RunChannels
            ' RightRect and RightRectStatus hold exactly RunChannels entries (indices 0 to
            ' RunChannels-1). Every channel starts in the "on" state.
            ReDim RightRect(RunChannels - 1)
            ReDim RightRectStatus(RunChannels - 1)
            Dim tmpIndex As Integer
            Dim t_width As Integer
            For tmpIndex = 0 To RunChannels - 1
                RightRectStatus(tmpIndex) = True
            Next tmpIndex

            ' Brushes are built for all eight colour slots whatever RunChannels is. rectBrush
            ' entries are later swapped by picDisplayWave_MouseDown.
            For tmpIndex = 0 To 7
                rectBrush(tmpIndex) = New SolidBrush(WaveClr(tmpIndex))
                mmHg_Brush(tmpIndex) = New SolidBrush(clsClass1.SetColorAnti(WaveClr(tmpIndex)))
                kd_brush(tmpIndex) = New SolidBrush(WaveClr(tmpIndex))
            Next tmpIndex
            '**************************************
            mark_brush = New SolidBrush(clsClass1.SetColorAnti(WaveClr(WaveColorIndex.Background)))
            time_brush = New SolidBrush(Color.Blue)
            time_font = New Font("Times New Roman", 40, FontStyle.Bold)

            bResizeMark = True

            ' ReDim Preserve with upper bound tmpRunChannels gives RunChannels+1 entries. The loop
            ' then clears every flag, so nothing carried over by Preserve survives.
            ReDim Preserve bRectMark(0 To tmpRunChannels)
            ReDim Preserve RectMark(0 To tmpRunChannels)
            Dim k As Integer
            For k = 0 To bRectMark.Length - 1
                bRectMark(k) = False
            Next k

            tspTool.BackColor = Color.FromArgb(107, 132, 220)
            tspWSwallow.BackColor = Color.FromArgb(214, 223, 247)
            tspDSwallow.BackColor = Color.FromArgb(214, 223, 247)
            tspDeepBreath.BackColor = Color.FromArgb(214, 223, 247)
            tspSolidFood.BackColor = Color.FromArgb(214, 223, 247)
            tspCustomeInput.BackColor = Color.FromArgb(214, 223, 247)

            ' These helpers are created here and used later; clsclsCalibration in particular is
            ' used by Timer1_Tick during calibration.
            clsclsCalibration = New ClsCalibration
            instfrmCustomerInformation = New frmCustomerInformation
            importClsProtocol = New ClsProtocol
            clsclsSavedata = New ClsSaveData


            OperationType = 0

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

            ValueX = 60
            ValueY = 100
            MinValueY = ValueY

            t_width = 255 \ RunChannels
            ' Channel baselines are spaced evenly down the usable height. With height 800,
            ' juliHeight8 = 80 and 8 channels the step is 720\8 = 90, giving baselines 90, 180, …,
            ' 720.
            For tmpIndex = 0 To RunChannels - 1
                BaseChannelsValue(tmpIndex) = ((picDisplayWave.Height - juliHeight8) \ RunChannels) * (tmpIndex + 1)
            Next tmpIndex

            ' Marker images 4 and 5 are scaled to half size and the rest are copied at full size.
            ' White is then made transparent so the markers overlay the waves.
            For k = 0 To 5
                If k = 4 Or k = 5 Then
                    Markbmp(k) = New Bitmap(ImageMark.Images(k), ImageMark.Images(k).Width \ 2, ImageMark.Images(k).Height \ 2)
                Else
                    Markbmp(k) = New Bitmap(ImageMark.Images(k), ImageMark.Images(k).Width, ImageMark.Images(k).Height)
                End If
                Markbmp(k).MakeTransparent(Color.White)
            Next k

            MarkPen = New Pen(Color.Blue, 1)
            MarkPen.DashStyle = Drawing2D.DashStyle.DashDotDot
            ' A catheter length of 0 means the position is not set yet, and btnWetSwallow checks
            ' for exactly this value.
            catheterLength = 0
            CurrentDisplayCatheter = catheterLength
            tspPatientNumber.Text = strPatientNumber
            tspPatientName.Text = strPatientName.ToString
            tspG.Text = strGender.ToString
            tspA.Text = strAge.ToString
            tspDoctorName.Text = strDoctorName.ToString
            tspNurseName.Text = strOperateName.ToString

            DisplayWaveWidth = picDisplayWave.Width
            DisplayWaveHeight = picDisplayWave.Height

            ' Floating division gives pixels per sample, so 60*savingRate samples fill the width.
            ' For example, 1200 px with savingRate 10 gives 2.0.
            DisplayPix = DisplayWaveWidth / (60 * savingRate)

            rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
            bmp = New Bitmap(rect.Width, rect.Height)

            'ini tmpData
            ReDim tmpData(0)
            tmpCount = 0

            dataSaving = False

            Return True
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','iniVariable','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "iniVariable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub tspBtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspBtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Finds the channel row whose RightRect strictly contains the pointer's Y and stores it in
    ''' iRectMark. The cursor becomes a hand only when a row matched and X is at or right of that
    ''' rectangle's left edge. The click and mouse-down handlers act only on that hand cursor.
    ''' </summary>
    Private Sub ActivationRect(ByVal xyPoint As Point)
        Try
            Dim tmpRight = 10000
            Dim Point_X = 0, Point_Y = 0

            picDisplayWave.Cursor = Cursors.Arrow
            iRectMark = 0
            Dim i As Integer
            For i = 0 To RightRect.Length - 1
                If xyPoint.Y > RightRect(i).Y And xyPoint.Y < (RightRect(i).Y + RightRect(i).Height) Then
                    iRectMark = i
                    Exit For
                End If
            Next i

            ' When no row matches, the loop ends with i = RightRect.Length, and this test keeps
            ' the arrow cursor even though iRectMark was reset to 0.
            If i < RightRect.Length AndAlso Not (xyPoint.X < RightRect(iRectMark).X) Then
                picDisplayWave.Cursor = Cursors.Hand
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','ActivationRect','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "ActivationRect_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Flips the mark flag of the row under the pointer. MouseDown fires before MouseClick, so a
    ''' single click also toggles RightRectStatus for the same row.
    ''' </summary>
    Private Sub picDisplayWave_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picDisplayWave.MouseClick
        If picDisplayWave.Cursor = Cursors.Hand Then
            bRectMark(iRectMark) = Not bRectMark(iRectMark)
        End If
    End Sub
    ''' <summary>
    ''' Starts at -1 and becomes 0 or more on the first mouse move over picDisplayWave.
    ''' </summary>
    Dim iRectMark As Integer = -1

    Private Sub picDisplayWave_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picDisplayWave.MouseMove
        ActivationRect(e.Location)
    End Sub

    ''' <summary>
    ''' Paints a light panel 200 px tall from y=28 with a white border behind the tool strip items,
    ''' and gives LabInformation the same background colour so it blends in.
    ''' </summary>
    Private Sub tspTool_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tspTool.Paint
        Dim g As Graphics = e.Graphics
        Dim MyBrush As Brush = New SolidBrush(Color.FromArgb(214, 223, 247))
        Dim MyRectangle As New Rectangle(2, 28, tspTool.Width - 7, 200)
        g.FillRectangle(MyBrush, MyRectangle)
        g.DrawRectangle(Pens.White, MyRectangle)
        MyBrush.Dispose()

        LabInformation.BackColor = Color.FromArgb(214, 223, 247)
    End Sub

    ''' <summary>
    ''' Toggles the channel's on/off status. Off shows a white legend brush; on rebuilds the brush
    ''' from the channel's wave colour. Only indices 0 to 7 exist in the Select, matching the eight
    ''' rectBrush slots.
    ''' </summary>
    Private Sub picDisplayWave_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picDisplayWave.MouseDown
        If picDisplayWave.Cursor = Cursors.Hand Then
            RightRectStatus(iRectMark) = Not RightRectStatus(iRectMark)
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

    Private Sub tspBtnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspBtnStart.Click
        Try
            iis = 0
            StartRecord()

        Catch ex As Exception
            ' The button caption and the error text both have their quotes doubled before going
            ' into the SQL string.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspBtnStart.Text.Replace("'", "''") & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspBtnStart_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Resets all per-recording state and then starts acquisition. Buffers and write indices are
    ''' cleared, the swallow arrays are redimensioned to NumPoints+1 entries, the display and record
    ''' timers are enabled and the toolbar is switched. Calibration offsets and factors are then
    ''' loaded for the current catheter. Exceptions, such as a truncated ini file making ReadLine
    ''' return Nothing, propagate to the caller.
    ''' </summary>
    Private Sub StartRecord()

        fToolstripbtnState(True)

        '-----------------------
        Array.Clear(SaveData, 0, SaveData.Length)
        Array.Clear(DisplayData, 0, DisplayData.Length)
        Array.Clear(timeWS, 0, timeWS.Length)
        SaveDataIndex = 0 : DisplayDataIndex = 0 : CollectDataIndex = 0

        iCustomerIconNum = 0
        guideTextIndex = 0

        ReDim WSwallow(NumPoints)
        Array.Clear(eventArray, 0, eventArray.Length)
        Array.Clear(DefaultEventArray, 0, DefaultEventArray.Length)
        Array.Clear(UpDownDropEvent, 0, UpDownDropEvent.Length)
        Array.Clear(WSwallow, 0, WSwallow.Length)
        WSCount = 0
        ReDim DSwallow(NumPoints)
        Array.Clear(DSwallow, 0, DSwallow.Length)
        DSCount = 0
        Array.Clear(strArray, 0, strArray.Length)
        Array.Clear(strArrayDefaultSaving, 0, strArrayDefaultSaving.Length)
        Array.Clear(CustomerIconArray, 0, CustomerIconArray.Length)
        'ini tmpData
        tmpCount = 0
        ReDim tmpData(tmpCount)

        StartDisplayWave = True

        TimerRecord.Enabled = True
        Timer2.Enabled = True

        tspBtnStart.Enabled = False
        tspBtnStop.Enabled = True
        tspBtnSave.Enabled = True
        bFirstGetData = True
        tspbtnCalibration.Enabled = False

        dataSaving = False

        ' The channel count is refreshed from CurrentRunChannels on every start.
        RunChannels = CurrentRunChannels

        strPatientID = strPatientNumber

        ' For these device descriptions, data arrives through DataDisposeTimer, so its read
        ' indices are reset and it is started here.
        If (FT_Description = "USB <-> Serial") Or (FT_Description = "GAP-08A") Or (FT_Description = "GAP-24A") Then
            bioFeedbackDataIndex = 0
            data_index = 0
            first_read = 1
            DataDisposeTimer.Enabled = True
        End If


        If File.Exists(Application.StartupPath & "\ini\" + strCatheterName + ".ini") Then
            Dim Stream = File.OpenText(Application.StartupPath & "\ini\" + strCatheterName + ".ini")
            Try
            ' Layout of the file: a header line, a count line, 8 offset lines, then a second
            ' header, a count line and 8 factor lines. Header and count values are read only to
            ' skip past them.
            Dim tmpStr = Stream.ReadLine.ToString
            Dim tmpInt As Integer = CInt(Stream.ReadLine.ToString)
            Dim tmpindex = 0
            For tmpindex = 0 To 7
                iniAverageLow(tmpindex) = Stream.ReadLine.ToString
            Next tmpindex

            tmpStr = Stream.ReadLine.ToString
            tmpInt = CInt(Stream.ReadLine.ToString)
            For tmpindex = 0 To 7
                iniCalibrationIndex(tmpindex) = Stream.ReadLine.ToString
            Next tmpindex

            Finally
                ' Finally closes the file even when a line is missing or fails to convert.
                Stream.Close()
            End Try

            ' Each offset and factor must lie strictly between -1000 and 1000. A single value out
            ' of range discards the whole file and falls back to offset 0 and factor 1 for all
            ' eight channels.
            Dim blnTmp = False
            For tmpindex = 0 To 7
                If (iniAverageLow(tmpindex) > -1000 And iniAverageLow(tmpindex) < 1000) _
                    And (iniCalibrationIndex(tmpindex) > -1000 And iniCalibrationIndex(tmpindex) < 1000) Then

                Else
                    blnTmp = True
                    Exit For
                End If
            Next tmpindex
            If blnTmp = True Then
                For tmpindex = 0 To 7
                    iniAverageLow(tmpindex) = 0
                    iniCalibrationIndex(tmpindex) = 1
                Next tmpindex
            End If

        Else
            ' With no ini file for this catheter, every channel gets the neutral calibration of
            ' offset 0 and factor 1.
            Dim tmpindex As Integer = 0
            For tmpindex = 0 To 7
                iniAverageLow(tmpindex) = 0
                iniCalibrationIndex(tmpindex) = 1
            Next tmpindex
        End If

        Event_Index = 0
        Default_Index = 0

        '----------------------------

        Pro1 = True
        Pro2 = True
        Pro3 = True
        Pro4 = True
        Pro5 = True
        Pro6 = True


        bDao_Dry = False
        bDao_LES = False
        bDao_wet = False
        '----------------------------

    End Sub


    ''' <summary>
    ''' 记录计时器，负责从数据总缓冲区读取数据，显示数据，展宽
    ''' </summary>
    Private Sub TimerRecord_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRecord.Tick
        ' While a wet swallow is active, elapsed time is the number of tmpData entries since
        ' intWetSwallowTime divided by savingRate*8. For example, 1600 new entries with savingRate
        ' 20 give 10. The flag clears once this passes Event_spantime.
        If bWetSwallow Then
            Event_CurrentTime = (tmpData.Length - intWetSwallowTime) \ (savingRate * 8)
            If Event_CurrentTime > Event_spantime Then bWetSwallow = False
        End If

        WaveDrawPic()

    End Sub

    Private Sub tspDetInformation_Click(ByVal sender As Object, ByVal e As EventArgs)
        MessageBox.Show("连接激活")
    End Sub

    ''' <summary>
    ''' StartRecord runs first so data is flowing during calibration. On OK, Timer1 begins the
    ''' 5-second low-position countdown at point 0. Any result left from a previous successful
    ''' calibration is copied into the ini arrays before the flag is reset. Cancel only re-enables
    ''' the Start button, which StartRecord had disabled.
    ''' </summary>
    Private Sub tspbtnCalibration_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspbtnCalibration.Click
        Try
            StartRecord()
            If MessageBox.Show("在测压前，请进行压力校准！请把导管放在低位并保持5秒钟", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                reTime = Date.Now
                Timer1.Enabled = True
                bCalibrationStarted = True
                bCalibration = True
                tmpCalibrationIndex = 0
                TimerRecord.Enabled = True
                iCalibrationPoint = 0

                If CalibrationSuccess Then
                    Dim tmpindex = 0
                    For tmpindex = 0 To 7
                        iniAverageLow(tmpindex) = AverageLow(tmpindex)
                        iniCalibrationIndex(tmpindex) = CalibrationIndex(tmpindex)
                    Next tmpindex
                End If

                CalibrationSuccess = False
            Else
                tspBtnStart.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspbtnCalibration_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Counts down 5 seconds from reTime, with longTime added to the elapsed time. Convert.ToInt64
    ''' rounds, so 3.6 s elapsed with longTime 0 shows "1秒". At zero the low stage hands the
    ''' collected samples to LowerLocationStop, then restarts the countdown with an emptied
    ''' tmpCalibrationArray and moves to point 50.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If bCalibrationStarted Then
            Dim nowTime As DateTime = Date.Now
            Dim ss As TimeSpan = nowTime - reTime
            Dim TotalSeconds As Int64 = Convert.ToInt64(ss.TotalSeconds)
            TotalSeconds = longTime + TotalSeconds
            Dim tmLeft As Integer = 5 - CInt(TotalSeconds)
            Jiaoyan_str = tmLeft.ToString & "秒"
            If tmLeft <= 0 Then
                Timer1.Enabled = False
                bCalibration = False
                Select Case iCalibrationPoint
                    Case 0
                        If MessageBox.Show(clsclsCalibration.LowerLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information) = DialogResult.OK Then
                            Timer1.Enabled = True
                            bCalibration = True
                            reTime = Date.Now
                            tmpCalibrationIndex = 0
                            ReDim tmpCalibrationArray(tmpCalibrationIndex)
                        End If
                        iCalibrationPoint = 50
                    Case 50
                        ' After the high-position result is shown, a False CalibrationSuccess
                        ' offers a retry that restarts from the low position (point 0). Otherwise
                        ' collection stays off.
                        MessageBox.Show(clsclsCalibration.HeightLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        If Not CalibrationSuccess Then
                            If MessageBox.Show("校准失败， 请重新校准！", "Information", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                MessageBox.Show("请把导管放在低位并保持5秒钟。", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Timer1.Enabled = True
                                bCalibration = True
                                reTime = Date.Now
                                tmpCalibrationIndex = 0
                                ReDim tmpCalibrationArray(tmpCalibrationIndex)
                                iCalibrationPoint = 0
                            End If
                        Else
                            bCalibration = False
                        End If
                End Select
            End If
        End If
    End Sub


    Private Sub tspWSwallow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspWSwallow.Click
        ' Wet swallow is ignored while Start is enabled, which means no recording is running.
        If tspBtnStart.Enabled = True Then Exit Sub ''in case the displaying waves have stopped, ban the 8 wet swallow btn
        ChangeCurrentStatues()
        btnWetSwallow()
    End Sub


    ''' <summary>
    ''' When the catheter position is still 0, the length dialog is shown modally instead of
    ''' starting the swallow, so the user has to press the button again afterwards. Otherwise the
    ''' swallow starts and cancelling it is enabled.
    ''' </summary>
    Private Sub btnWetSwallow()

        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            WetSwallow()
            tsp_Cancel.Enabled = True
        End If
    End Sub


End Class

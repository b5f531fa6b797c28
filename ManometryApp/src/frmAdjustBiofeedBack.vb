''' <summary>
''' Runs a live multi-channel pressure display and recording session for a biofeedback amplifier
''' reached through the FT_ driver functions. Timer21 polls the device. GAP-24A and MDG-08A bytes go
''' into bioFeedbackData for Timer1 to parse with DataDispose, other devices are parsed at once, and
''' every path appends converted samples to tmpData. TimerRecord1 turns new samples into calibrated
''' values in DisplayData, optionally copies them to SaveData, and draws the scrolling strips off
''' screen before copying them to the picture box; CollectDataIndex and DisplayDataIndex carry its
''' place between ticks. Timer11 runs calibration as a state machine on iCalibrationPoint, either
''' with a timed countdown or with a solid-state pressure source held at two set points. StartRecord
''' must run first, since it allocates the shared arrays and resets the indices the timers use.
''' </summary>
Public Class frmAdjustBiofeedBack
    Dim clsclsCalibration As ClsCalibration
    Dim instfrmCustomerInformation As frmCustomerInformation
    Dim importClsProtocol As ClsProtocol
    Dim clsclsSavedata As ClsSaveData
    Dim instfrmResearch As frmResearch
    Dim clsClass1 As Class1
    Dim instfrmCatheterLength As frmCatheterLength
    Dim instfrmMain As frmMain
    Dim instfrmBioCatheterSetup As frmBioCatheterSetup
    Dim clsPro As ClsProtocol
    Dim hTspToolHeight As Integer = 0
    Private ChannelRight As Integer = 50
    Dim iScaleWidth, iScaleHeight As Single
    Dim bResize As Boolean = False
    ''' <summary>
    ''' Per-channel mark flags, toggled by a click on a channel's right-hand strip; iniVariable
    ''' sizes both arrays to RunChannels + 1 elements.
    ''' </summary>
    Dim bRectMark() As Boolean, RectMark() As Rectangle
    ''' <summary>
    ''' Index of the channel strip under the mouse, set by ActivationRect on each move and read by
    ''' the click handlers; it is -1 only until the first move.
    ''' </summary>
    Dim iRectMark As Integer = -1
    Dim LogMarkPath As String
    Dim tmpCount As Integer = 0
    ''' <summary>
    ''' tmpCount is both the number of converted samples and the next free slot in tmpData. Each
    ''' parser grows tmpData by one element with ReDim Preserve before writing, so once a sample is
    ''' stored tmpData.Length equals tmpCount. Samples are interleaved eight per frame, one per
    ''' hardware channel.
    ''' </summary>
    Private tmpData(tmpCount) As Single
    ''' <summary>
    ''' Captured from CurrentRunChannels when the form is created and refreshed in StartRecord; it
    ''' sets the number of display strips and the stride of DisplayData.
    ''' </summary>
    Dim RunChannels As Integer = CurrentRunChannels
    Dim RightX As Integer
    Dim MoveDistanceX As Integer
    Dim MouseDwX As Integer
    Dim MouseUpX As Integer
    Private iniLocationX As Integer
    Private iniLocationY As Integer
    Private tspToolMouseDown As Boolean = False
    Private tspToolLocation As Point
    ''' <summary>
    ''' Each array records the tmpData positions where an event was marked, and the matching count
    ''' below gives the next free slot; the arrays start with one element, so the first mark writes
    ''' slot 0.
    ''' </summary>
    Dim WSwallow(0) As Integer, DSwallow(0) As Integer, SFood(0) As Integer, DInput(0) As Integer, DBreath(0) As Integer
    Dim WSCount As Integer, DSCount As Integer, SFCount As Integer, DICount As Integer, DBCount As Integer
    Dim bWS As Boolean, bDS As Boolean, bSF As Boolean, bDI As Boolean, bDB As Boolean
    ''' <summary>
    ''' Seven slots, of which iniVariable loads indices 0 to 5 from Image\pic; GetMarkBmp hands them
    ''' out by event code.
    ''' </summary>
    Private Markbmp(6) As Bitmap
    Dim MarkPen As Pen
    ''' <summary>
    ''' Start time of the five-second calibration countdown in Timer11.
    ''' </summary>
    Dim reTime As Date = Nothing
    ''' <summary>
    ''' Added to the elapsed seconds in the Timer11 countdown.
    ''' </summary>
    Private longTime As Long
    Private PTime As Long
    ''' <summary>
    ''' Set when the user accepts the calibration prompt; it gates the countdown branch of Timer11.
    ''' </summary>
    Dim bCalibrationStarted As Boolean = False
    Dim rect As Rectangle
    ''' <summary>
    ''' Off-screen frame that WaveDrawPic renders into before copying it onto picDisplayWave. rect
    ''' covers the whole bitmap, and both are rebuilt whenever the picture box size is read again.
    ''' </summary>
    Dim bmp As Bitmap
    Private tmpBmp As Bitmap
    Dim tmpWidth, tmpHeight As Integer
    Dim CurrentDisplayCatheter As Single
    ''' <summary>
    ''' RightRect holds the hit-test rectangle of each channel's right-hand strip and is rebuilt on
    ''' every draw by RightPicDraw. RightRectStatus chooses, per channel, whether WaveDraw divides
    ''' samples by ScaleY.
    ''' </summary>
    Dim RightRect() As Rectangle, RightRectStatus() As Boolean
    ''' <summary>
    ''' Fill brush of each channel strip; MouseDown swaps in white for a strip whose scaling is
    ''' switched off.
    ''' </summary>
    Dim rectBrush(7) As Brush
    Dim ResizeScale As Single = 1.0F
    Dim oldRightPicHeight As Integer

    Dim bResizeMark As Boolean = False
    Dim bFirstGetData As Boolean = True
    Dim bPause As Boolean = False
    Dim GetChannels As Integer
    ''' <summary>
    ''' Pixel row of the zero line for each channel, which is the bottom edge of its strip; WaveDraw
    ''' plots values upward from it.
    ''' </summary>
    Private adjustBaseChannelsValue(7) As Integer
    Dim AdjustBaselineIndex As Integer = 0
    ''' <summary>
    ''' Collection buffer for a baseline adjustment: adjust_Baseline resizes it to 50 frames of
    ''' RunChannels values, and WaveDraw fills it in display order.
    ''' </summary>
    Dim AdjustBaseline(AdjustBaselineIndex) As Single
    Dim bAdjustBaseline As Boolean = False
    ''' <summary>
    ''' baseline holds the per-channel averages of the latest adjustment. baselineAdd is the
    ''' cumulative offset, in raw units, subtracted from every sample of a display channel before
    ''' scaling, so repeated adjustments add up.
    ''' </summary>
    Dim baseline(8) As Integer
    Dim baselineAdd(8) As Integer


    ''' <summary>
    ''' Solid-state calibration state: bLowCalPressure is set once the low set point command has
    ''' been accepted, and bStablePressure enables the stability check in Timer11.
    ''' </summary>
    Dim bLowCalPressure As Boolean = False
    Dim bHighCalPressure As Boolean = False
    Dim bStablePressure As Boolean = False

    ''' <summary>
    ''' Stability counter for solid-state calibration. The low phase counts up from 0 and is
    ''' complete above 160; the high phase starts at 1000 and is complete above 1160, so one field
    ''' serves both phases.
    ''' </summary>
    Dim iStableCount As Integer = 0
    ''' <summary>
    ''' Reference reading the stability check compares against; it is replaced whenever a reading
    ''' strays more than 10 units from it.
    ''' </summary>
    Dim m_CurrentStablePressure As Integer = 0
    ''' <summary>
    ''' Latest tank reading stored by Rt24TankPressure for the solid-state device.
    ''' </summary>
    Dim m_SolidWPressure As Integer
    Dim startLowCalPressure As Boolean = False
    Dim startHighCalPressure As Boolean = False
    Dim data_sum As Integer = 0
    ''' <summary>
    ''' Target set point divided by ten, matched against the reference reading divided by ten.
    ''' </summary>
    Dim _SystemCalPressure As Integer
    ''' <summary>
    ''' Ticks spent off target; the value 150 serves as a marker meaning the reading reached the
    ''' target.
    ''' </summary>
    Dim _StableCompareTime As Integer = 0

    Dim tcount As Integer = 0
    ''' <summary>
    ''' Cycles from 0 to 11 on RealTimer ticks, so the pump pressure query runs on every third tick.
    ''' </summary>
    Dim iCheckPressureCount As Integer = 0
    Private Sub tspBtnTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnTool.Click

        ' Shows or hides the tool panel together with its three labels.
        tspTool.Visible = Not tspTool.Visible


        If tspTool.Visible = True Then
            LabInformation.Visible = True
            LabTime.Visible = True
            LabDisplay.Visible = True

        Else
            LabInformation.Visible = False
            LabTime.Visible = False
            LabDisplay.Visible = False

        End If

        ' Reads the picture box size again and recreates the off-screen bitmap, so WaveDrawPic
        ' draws at whatever size picDisplayWave has after the panel is toggled. rect and bmp must
        ' stay the same size because WaveDrawPic fills rect on bmp.
        DisplayWaveWidth = picDisplayWave.Width
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        bmp = New Bitmap(rect.Width, rect.Height)
    End Sub


    Private Sub frmAdjustBiofeedBack_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets up double-buffered custom painting, builds the drawing state, loads the catheter
        ' layout and starts RealTimer, which polls tank pressure; the acquisition and drawing
        ' timers start later, in StartRecord.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.Opaque, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        iniVariable()
        readBioIniFile()

        ' A failed link is only reported here; the acquisition routines retry opening the device
        ' on their own ticks.
        If LinkDeviceOK = False Then
            MessageBox.Show("硬件设备连接失败，请检查电子放大器USB数据线连接口？", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        biofeedbackAdjust = True
        RealTimer.Enabled = True
        ' Only the device described as USB MDG-08A shows the live tank reading label, and the pump
        ' pressure label is hidden for it.
        If FT_Description = "USB MDG-08A" Then
            ToolStripStatusLabel4.Visible = True
            tspTankRealtime.Visible = True
            ToolStripStatusLabel6.Visible = False
            tspLabelTankPressure.Visible = False
        Else
            ToolStripStatusLabel4.Visible = False
            tspTankRealtime.Visible = False
        End If

    End Sub
    Private Sub iniVariable()
        ' Prepares per-channel drawing state from RunChannels, loads the event bitmaps, copies
        ' patient fields into the status strip and sizes the off-screen bitmap. It resets
        ' catheterLength and the sample buffer so a new session starts empty.
        hTspToolHeight = tspTask.Height + stpBottom.Height
        ChannelRight = 50
        Dim MaxChannels As Integer = RunChannels
        ' One hit-test rectangle and one scaling flag per running channel; every channel starts
        ' scaled by ScaleY.
        ReDim RightRect(RunChannels - 1)
        ReDim RightRectStatus(RunChannels - 1)
        Dim i As Integer
        For i = 0 To RunChannels - 1
            RightRectStatus(i) = True
        Next

        ' All eight brush slots are filled even when fewer channels run, because MouseDown and
        ' RightPicDraw index them by channel.
        For i = 0 To 7
            rectBrush(i) = New SolidBrush(WaveClr(i))

        Next
        bResizeMark = True

        ' ReDim Preserve to MaxChannels gives RunChannels + 1 elements, all cleared below.
        ReDim Preserve bRectMark(MaxChannels)
        ReDim Preserve RectMark(MaxChannels)
        For i = 0 To bRectMark.Length - 1
            bRectMark(i) = False
        Next

        Me.tspTool.BackColor = Color.FromArgb(107, 132, 220)
        LabDisplay.BackColor = Color.FromArgb(214, 223, 247)
        clsclsCalibration = New ClsCalibration
        instfrmCustomerInformation = New frmCustomerInformation
        importClsProtocol = New ClsProtocol


        clsclsSavedata = New ClsSaveData
        ' Operation type 2 is the value tspBtnSave_Click passes to SaveDataF.
        OperationType = 2
        WSCount = 0 : DSCount = 0 : SFCount = 0 : DICount = 0 : DBCount = 0
        bWS = False : bDS = False : bDB = False : bDI = False : bSF = False
        Me.MouseDwX = Me.Location.X
        iniLocationX = Me.Left : iniLocationY = Me.Top
        ' ValueX is the visible span and ValueY the full-scale label of each strip; MinValueY
        ' keeps the starting ValueY as the divisor NumericY uses to derive ScaleY.
        ValueX = 60 : ValueY = 100
        MinValueY = Module1.ValueY

        Dim midChannels As Integer = 255 \ (RunChannels)
        For i = 0 To RunChannels - 1
            ' The zero line of channel i is the bottom of strip i; with a 400-pixel box and 4
            ' channels the rows are 100, 200, 300 and 400.
            adjustBaseChannelsValue(i) = (picDisplayWave.Height \ RunChannels) * (i + 1)
        Next
        For i = 0 To 5
            ' Bitmaps 1.bmp to 6.bmp from the Image\pic folder under the startup path fill slots 0
            ' to 5; white becomes transparent so the marks overlay the trace.
            Markbmp(i) = New Bitmap(System.Windows.Forms.Application.StartupPath & "\Image\pic\" & (i + 1).ToString & ".bmp")
            Markbmp(i).MakeTransparent(Color.White)
        Next
        MarkPen = New Pen(Color.Yellow, 1)
        MarkPen.DashStyle = Drawing2D.DashStyle.DashDotDot
        ' Zero means the insertion depth is unknown, which makes CatheterUp and CatheterDown ask
        ' for it before moving.
        catheterLength = 0.0F
        CurrentDisplayCatheter = Module1.catheterLength
        tspPatientNumber.Text = strPatientNumber
        tspPatientName.Text = strPatientName.ToString
        tspG.Text = strGender.ToString
        tspA.Text = strAge.ToString
        tspDoctorName.Text = strDoctorName.ToString
        tspNurseName.Text = strOperateName.ToString
        DisplayWaveWidth = picDisplayWave.Width
        DisplayWaveHeight = picDisplayWave.Height

        ' DisplayPix is pixels per frame across a 60-unit span: a 1200-pixel box with savingRate
        ' 20 gives 1200 / 1200 = 1 pixel per frame. NumericX recomputes it for other spans.
        DisplayPix = DisplayWaveWidth / (60 * savingRate)
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        bmp = New Bitmap(rect.Width, rect.Height)
        ' Empties the sample buffer; WaveDraw returns early until new samples arrive.
        ReDim tmpData(0)
        tmpCount = 0
        LabDisplay.Text = ""
    End Sub
    Private Sub readBioIniFile()
        ' Loads the catheter layout for strCatheterName. With a <name>Set.ini file it reads a
        ' header line, eight catheter-type lines and eight True/False status lines; without one it
        ' builds a default layout from CurrentRunChannels and ChannelsStatus. StartRecord calls it
        ' again, so each recording uses the current layout.
        Dim istream As IO.StreamReader = Nothing
        Try
            Dim HeadLine, CatheterLine As String
            Dim i As Integer = 0
            If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\ini\" & strCatheterName & "Set.ini") Then
                istream = IO.File.OpenText(System.Windows.Forms.Application.StartupPath & "\ini\" & strCatheterName & "Set.ini")
                HeadLine = istream.ReadLine().ToString
                GetChannels = 0 : i = 0

                Do
                    ' A file shorter than expected makes ReadLine return Nothing and ToString
                    ' throw; the Catch then reports it and the Finally closes the reader.
                    BioCatheter(i) = istream.ReadLine().ToString
                    If BioCatheter(i) <> "0" Then
                        ReDim Preserve BioCatheterChild(GetChannels)
                        BioCatheterChild(GetChannels) = BioCatheter(i)
                        GetChannels += 1
                    End If
                    i += 1
                Loop Until i >= 8
                i = 0
                Do
                    CatheterLine = istream.ReadLine().ToString
                    ' Lines other than True or False leave that channel's status unchanged.
                    If CatheterLine = "True" Then
                        GetCatheterStatus(i) = True
                    ElseIf CatheterLine = "False" Then
                        GetCatheterStatus(i) = False
                    End If
                    i += 1
                Loop Until i >= 8
                istream.Close()
            Else
                ' Default layout: the first midStartNumber channels get type 1 and the rest type
                ' 2, so 6 channels give {1, 2, 2, 2, 2, 2}. Channel counts other than 4, 6, 7 and
                ' 8 keep midStartNumber at 0 and get type 2 throughout.
                ReDim Preserve BioCatheterChild(CurrentRunChannels)
                Dim midStartNumber As Integer = 0
                Select Case CurrentRunChannels
                    Case 4
                        midStartNumber = 0
                    Case 6
                        midStartNumber = 1
                    Case 7
                        midStartNumber = 2
                    Case 8
                        midStartNumber = 3
                End Select
                For i = 0 To CurrentRunChannels - 1
                    If i < midStartNumber Then
                        BioCatheterChild(i) = 1
                    Else
                        BioCatheterChild(i) = 2
                    End If
                    GetCatheterStatus(i) = ChannelsStatus(i)
                Next

                ' Mirrors the layout into BioCatheter in reverse order, slot 7 - i for channel i,
                ' with 0 for inactive channels.
                For i = 0 To 7
                    If ChannelsStatus(i) = True Then
                        BioCatheter(7 - i) = BioCatheterChild(i)
                    Else
                        BioCatheter(7 - i) = 0
                    End If

                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Variable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If istream IsNot Nothing Then istream.Close()
        End Try

    End Sub
    Private Sub DefineInput()
        ' Marks a defined-input event at the newest sample: stores the last tmpData index, grows
        ' DInput to hold it and sets bDI. DeepBreath and SolidFood below follow the same pattern
        ' with their own arrays.
        CurrentDataSite = tmpData.Length - 1
        ReDim Preserve DInput(DICount)
        DInput(DICount) = CurrentDataSite
        DICount += 1
        bDI = True
    End Sub
    Private Sub DeepBreath()
        CurrentDataSite = tmpData.Length - 1
        ReDim Preserve DBreath(DBCount)
        DBreath(DBCount) = CurrentDataSite
        DBCount += 1
        bDB = True

    End Sub
    Private Sub SolidFood()
        CurrentDataSite = tmpData.Length - 1
        ReDim Preserve SFood(SFCount)
        SFood(SFCount) = CurrentDataSite
        SFCount += 1
        bSF = True

    End Sub
    Private Sub tspBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnClose.Click

        Me.Close()
    End Sub

    Private Sub ActivationRect(ByVal xyPoint As Point)
        ' Hit-tests the mouse against the channel strips. iRectMark becomes the strip whose
        ' vertical span strictly contains the point, or 0 if none does, and the cursor turns to a
        ' hand only when the point is at or to the right of that strip's left edge. The click
        ' handlers act only while the cursor is a hand, so the cursor doubles as the hover state.
        Try
            Dim minX As Integer = 10000, maxX As Integer = 0
            Dim minY As Integer = 0

            picDisplayWave.Cursor = Cursors.Arrow
            iRectMark = 0
            For i As Integer = 0 To RightRect.Length - 1
                ' With 100-pixel strips, y = 250 selects strip 2; a point exactly on a boundary,
                ' such as y = 200, matches no strip and leaves strip 0 selected.
                If xyPoint.Y > RightRect(i).Y And xyPoint.Y < RightRect(i).Y + RightRect(i).Height Then
                    iRectMark = i
                    Exit For
                End If
            Next
            If xyPoint.X >= RightRect(iRectMark).X Then
                picDisplayWave.Cursor = Cursors.Hand
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ActivationRect_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub picDisplayWave_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseClick
        ' Flips the mark flag of the hovered strip.
        If picDisplayWave.Cursor = Cursors.Hand Then
            bRectMark(iRectMark) = Not bRectMark(iRectMark)
        End If

    End Sub

    Private Sub picDisplayWave_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseMove

        ActivationRect(e.Location)

    End Sub

    Private Sub tspTool_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tspTool.Paint
        ' Paints two light-blue panels at fixed offsets behind the tool strip's controls.
        Dim g As Graphics = e.Graphics


        Dim b As Brush = New SolidBrush(Color.FromArgb(214, 223, 247))
        Dim rectDestination As New Rectangle(2, 28, tspTool.Width - 7, 200)
        g.FillRectangle(b, rectDestination)
        g.DrawRectangle(Pens.White, rectDestination)
        Dim rectDestination1 As New Rectangle(0, 263, tspTool.Width - 3, 80)
        g.FillRectangle(b, rectDestination1)
        g.DrawRectangle(Pens.White, rectDestination1)
        b.Dispose()
        LabInformation.BackColor = Color.FromArgb(214, 223, 247)

    End Sub
    Private Sub picDisplayWave_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseDown

        ' Switching a strip off paints it white and makes WaveDraw plot that channel unscaled.
        ' Switching it on restores a colour from a fixed four-colour cycle (Gold, Blue, Green,
        ' YellowGreen), which need not match the WaveClr colour iniVariable used.
        If picDisplayWave.Cursor = Cursors.Hand Then
            RightRectStatus(iRectMark) = Not RightRectStatus(iRectMark)
            If RightRectStatus(iRectMark) = False Then
                rectBrush(iRectMark) = Brushes.White
            Else
                Select Case iRectMark
                    Case 0
                        rectBrush(0) = Brushes.Gold
                    Case 1
                        rectBrush(1) = Brushes.Blue
                    Case 2
                        rectBrush(2) = Brushes.Green
                    Case 3
                        rectBrush(3) = Brushes.YellowGreen
                    Case 4
                        rectBrush(4) = Brushes.Gold
                    Case 5
                        rectBrush(5) = Brushes.Blue
                    Case 6
                        rectBrush(6) = Brushes.Green
                    Case 7
                        rectBrush(7) = Brushes.YellowGreen
                End Select
            End If
        End If

    End Sub
    Private Sub tspBtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnStart.Click
        StartRecord()
    End Sub
    Private Sub StartRecord()
        ' Starts a recording: allocates the shared sample, event and label arrays, resets the
        ' sample and display indices, enables the drawing, parsing and acquisition timers, and
        ' reloads the calibration factors and catheter layout. It must run before WaveDraw or
        ' calibration reads these arrays. The arrays hold NumPoints + 1 entries, and WaveDraw
        ' grows SaveData and DisplayData one slot at a time beyond that.
        SaveData = New Single(NumPoints) {}
        SaveDataIndex = 0
        Module1.DisplayDataIndex = 0
        CollectDataIndex = 0
        Module1.iCustomerIconNum = 0
        eventArray = New Integer(NumPoints) {}
        DefaultEventArray = New Integer(NumPoints) {}
        UpDownDropEvent = New Integer(NumPoints) {}
        strArray = New String(50) {}
        strArrayDefaultSaving = New String(50) {}
        CustomerIconArray = New String(50) {}
        tmpCount = 0
        ReDim tmpData(tmpCount)
        Module1.DisplayDataIndex = 0
        tmpCalibrationIndex = 0
        StartDisplayWave = True
        ' TimerRecord1 draws, Timer1 parses buffered bytes and Timer21 acquires from the device.
        TimerRecord1.Enabled = True
        Timer1.Enabled = True
        Timer21.Enabled = True
        tspBtnStart.Enabled = False
        tspBtnStop.Enabled = True
        ' Makes GetPressureData discard the first batch it reads after the start.
        bFirstGetData = True
        tspbtnCalibration.Enabled = False
        RunChannels = CurrentRunChannels
        strPatientID = strPatientNumber
        '读取校准信心，用以判断是的色新训练导管还是标准导管。
        Dim istream As IO.StreamReader
        Dim HeadLine As String
        Dim bInputAccept As Integer
        Dim i As Integer = 0
        ' Calibration file layout: a header, one integer, eight low-position averages, another
        ' header and integer, then eight calibration factors, one value per line for hardware
        ' channels 0 to 7.
        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\ini\" & strCatheterName & ".ini") Then
            istream = IO.File.OpenText(System.Windows.Forms.Application.StartupPath & "\ini\" & strCatheterName & ".ini")
            HeadLine = istream.ReadLine().ToString
            bInputAccept = CInt(istream.ReadLine().ToString)
            For i = 0 To 7
                iniAverageLow(i) = CSng(istream.ReadLine().ToString())
            Next
            HeadLine = istream.ReadLine().ToString
            bInputAccept = CInt(istream.ReadLine().ToString)
            For i = 0 To 7
                iniCalibrationIndex(i) = CSng(istream.ReadLine().ToString())
            Next
            istream.Close()
        Else
            ' Without a calibration file the low averages default to 0 and the factors to 1.
            For i = 0 To 7
                iniAverageLow(i) = 0
                iniCalibrationIndex(i) = 1
            Next
        End If

        '检查导管配齐或缺少，并初始化系统液体通道状态。
        bCatheterTrain = True
        Call readBioIniFile()
        ' bCatheterTrain stays True only when all eight statuses from the layout equal
        ' ChannelsStatus; WaveDraw then labels each strip with its catheter type.
        For i = 0 To 7
            If GetCatheterStatus(i) <> ChannelsStatus(i) Then
                bCatheterTrain = False
                Exit For
            End If
        Next

    End Sub

    Private Sub TimerRecord_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRecord1.Tick
        ' Each tick redraws the waveform from the samples the parsing timers have added.
        WaveDrawPic()
    End Sub

    Private Sub tspDetInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MessageBox.Show("连接激活")


    End Sub

    Private Sub tspbtnCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnCalibration.Click
        ' Starts a two-point calibration. For the USB MDG-08A it links the solid-state pressure
        ' source if needed and sends it command mode 3; for fluid devices it opens the water
        ' valves. After the user confirms, Timer11 drives the calibration, starting at
        ' iCalibrationPoint 1 for the solid-state source or 0 for the fluid devices.
        Try
            ' Needs one catheter entry per running channel.
            If BioCatheterChild.Length < RunChannels Then
                MsgBox("训练导管未配置，请配置导管")
                Exit Sub
            End If
            If FT_Description = "USB MDG-08A" Then
                iSolidAccessCount = 0
                If bSolidLindDeviceOk = False Then
                    If Linkdevice_FT245RSolid() = True Then
                        ' StartRecord runs here and again below, so the buffers are reset a second
                        ' time before calibration samples are collected.
                        StartRecord()
                        CalSolidControlBall(3)
                        System.Threading.Thread.Sleep(200)
                    End If
                Else
                    StartRecord()
                End If
                If bSolidLindDeviceOk = True Then
                    iCalibrationPoint = 1
                    bCalibration = True
                End If

            End If
            StartRecord()
            If FT_Description = "USB MDG-08A" Then
            ElseIf FT_Description = "GAP-24A" Then
                ' GAP-24A opens its valves with the 11-byte frame selected by channel code 9,
                ' other fluid devices use the OpenWaterByte mask, and MDG-08A opens none.
                OpenWaterBall(9)
            Else
                OpenWaterBall(OpenWaterByte)
            End If
            Dim strMsg As String = ""
            If FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                strMsg = "在测压前，请进行压力校准，请把导管放在低位并保持5秒钟！"

            ElseIf FT_Description = "USB MDG-08A" Then
                strMsg = "在测压前，请进行压力校准，请把导管放在校准腔里，并密封好导管！"
            End If

            If MessageBox.Show(strMsg, "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                ' reTime starts the five-second countdown used by the fluid-device branch of
                ' Timer11.
                reTime = Date.Now
                Timer11.Enabled = True
                bCalibrationStarted = True
                bCalibration = True
                If FT_DescriptionSolid = STRDescriptionName And FT_Description = "USB MDG-08A" Then
                    iCalibrationPoint = 1
                ElseIf FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                    iCalibrationPoint = 0
                End If
                tmpCalibrationIndex = 0
                TimerRecord1.Enabled = True
                CalibrationSuccess = False
                ' For the solid-state source, clearing these makes Timer11 send the low set point
                ' again on its next tick.
                bLowCalPressure = False : startLowCalPressure = False : startHighCalPressure = False
            Else
                ' Cancel re-enables Start, which StartRecord disabled.
                tspBtnStart.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspbtnCalibration_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub RightPicDraw(ByVal gr As Graphics)
        ' Draws the right-hand scale and channel strips onto the frame. Each strip gets five ticks
        ' at quarter heights, the middle two shorter, labelled 0, ValueY/4, ValueY/2 and
        ' 3*ValueY/4 from the bottom; the top label is left off because it would sit on the next
        ' strip's 0. With ValueY 100 and 100-pixel strips, labels 0, 25, 50 and 75 sit 0, 25, 50
        ' and 75 pixels above each zero line.
        Try
            gRight = gr
            Dim RightPicWidth As Integer = picDisplayWave.Width
            Dim RightPicHeight As Integer = picDisplayWave.Height
            ' Integer strip height; any leftover pixels stay below the last strip.
            Dim midChannels As Integer = RightPicHeight \ (RunChannels)
            Dim dash3 As Pen = New Pen(Color.Red, 1)
            dash3.DashStyle = Drawing2D.DashStyle.Dash
            Dim pWhiteSolid As Pen = New Pen(Color.White, 1)
            pWhiteSolid.DashStyle = Drawing2D.DashStyle.Solid
            Dim fntScale As New Font("宋体", 10.0F, System.Drawing.FontStyle.Bold)
            Dim fntNumber As New Font("宋体", 15.0F, System.Drawing.FontStyle.Bold)
            For i As Integer = 0 To RunChannels - 1
                For j As Integer = 0 To 4
                    If j = 1 Or j = 2 Then
                        gRight.DrawLine(pWhiteSolid, picDisplayWave.Width - 80 + 25, (i + 1) * midChannels - midChannels * j \ 4, picDisplayWave.Width - 80 + 30, (i + 1) * midChannels - midChannels * j \ 4)
                    Else
                        gRight.DrawLine(pWhiteSolid, picDisplayWave.Width - 80 + 20, (i + 1) * midChannels - midChannels * j \ 4, picDisplayWave.Width - 80 + 30, (i + 1) * midChannels - midChannels * j \ 4)
                    End If
                    If j <> 4 Then
                        ' Integer division applies after the multiply: midChannels * j is divided
                        ' by 4, so with midChannels 99 and j 1 the tick sits 24 pixels up.
                        gRight.DrawString(j * ValueY \ 4, fntScale, Brushes.White, picDisplayWave.Width - 80, (i + 1) * midChannels - midChannels * j \ 4 - 5)
                    End If
                Next
            Next


            Dim pWhiteSolid1 As Pen = New Pen(Color.White, 2)
            pWhiteSolid1.DashStyle = Drawing2D.DashStyle.Solid
            ' The axis is at x = width - 50, the left edge of the strips; waveforms are drawn to
            ' its left, starting at width - 80.
            gRight.DrawLine(pWhiteSolid1, picDisplayWave.Width - 80 + 30, 0, picDisplayWave.Width - 80 + 30, picDisplayWave.Height)
            For i As Integer = 0 To RunChannels - 1
                gRight.FillRectangle(rectBrush(i), New Rectangle(RightPicWidth - 50, (i) * midChannels, 50, midChannels))
                ' RightRect is rebuilt from the current size on each draw, so ActivationRect
                ' hit-tests follow resizes.
                RightRect(i) = New Rectangle(RightPicWidth - 50, (i) * midChannels, 50, midChannels)
                gRight.DrawString((i + 1).ToString, fntNumber, Brushes.Red, RightPicWidth - 40, (i) * midChannels + midChannels \ 2)

            Next
            fntScale.Dispose()
            fntNumber.Dispose()
            dash3.Dispose()
            pWhiteSolid.Dispose()
            pWhiteSolid1.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "FormPaint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub WaveDrawPic()
        ' Renders one frame off screen: clears bmp (silver while paused, black otherwise), lets
        ' WaveDraw draw onto it, then copies the bitmap to picDisplayWave. Because drawing happens
        ' outside the Paint event, the picture box shows the last copied frame until the next
        ' tick.
        Try
            ' g is shared with WaveDraw, which disposes it on each of its exit paths.
            g = Graphics.FromImage(bmp)
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            If bPause Then
                g.FillRectangle(Brushes.Silver, rect)
            Else
                g.FillRectangle(Brushes.Black, rect)
            End If
            WaveDraw(g)
            Using gDisplay As Graphics = picDisplayWave.CreateGraphics
                gDisplay.DrawImage(bmp, 0, 0)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WaveDrawPic_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    Private Sub picDisplayWave_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picDisplayWave.Paint
        ' Repaints only the red dashed lines between channel strips; the waveform itself arrives
        ' from WaveDrawPic on the next timer tick.
        Try
            Dim g As Graphics = e.Graphics
            Dim pRed As Pen = New Pen(Color.Red, 1)
            pRed.DashStyle = Drawing2D.DashStyle.Dash
            Dim DisplayWaveWidth As Integer = Module1.DisplayWaveWidth
            Dim DisplayWaveHeight As Integer = Module1.DisplayWaveHeight
            Dim midChannels As Integer = DisplayWaveHeight \ (RunChannels)
            picDisplayWave.BackColor = Color.Black
            For i As Integer = 0 To RunChannels - 1
                g.DrawLine(pRed, 0, (i + 1) * midChannels, Module1.DisplayWaveWidth, (i + 1) * midChannels)
            Next
            pRed.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, " picDisplayWave_Paint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub WaveDraw(ByVal g As Graphics)
        ' Converts new samples from tmpData into calibrated display values and draws them. Samples
        ' from CollectDataIndex onward are scaled and appended to DisplayData for active channels
        ' only, optionally copied to SaveData and fed to a pending baseline adjustment. Then, in
        ' display mode, the most recent frames that fit are drawn from right to left.
        Try

            If StartDisplayWave = True Then

                RightPicDraw(g)
                Dim pRed As Pen = New Pen(Color.Red, 1)
                pRed.DashStyle = Drawing2D.DashStyle.Dash
                Dim DisplayWaveWidth As Integer = Module1.DisplayWaveWidth
                Dim DisplayWaveHeight As Integer = Module1.DisplayWaveHeight
                Dim midChannels As Integer = picDisplayWave.Height \ (RunChannels)
                picDisplayWave.BackColor = Color.Black
                For iLine As Integer = 0 To RunChannels - 1
                    g.DrawLine(pRed, 0, (iLine + 1) * midChannels, Module1.DisplayWaveWidth, (iLine + 1) * midChannels)
                Next
                pRed.Dispose()
                '画出波形图
                '将接受到的数组中的电脑温度数据放在心得数组中进行画图
                Dim Channel As Integer = RunChannels
                '若已经画到最后一个数，在显示的的坐标轴小于总长度是在显示。在显示坐标大于数据长度时，不再显示。
                Dim iDisplayIndex As Integer = tmpCount - DisplayDataIndex - 1
                ' Returns early when there is nothing new to show, which also covers the empty
                ' buffer right after StartRecord.
                If iDisplayIndex <= 0 And DisplayDataIndex <= 2 Then g.Dispose() : Exit Sub
                'DisplayData()数组下标%channel=0表示是它是第一个通道值
                'tmpData(0)中存放的数是十个单片机数据的前6个，Channel个数据，一个电脑数据放在tmpData(0)的第一个数据的第一个位置上
                While (CollectDataIndex Mod MaxChannels) <> 0
                    CollectDataIndex = CollectDataIndex - 1
                End While
                Dim i As Integer = CollectDataIndex
                Dim iSequence As Integer = 0
                For i = CollectDataIndex To tmpData.Length - 1
                    Dim iIndex As Integer = (i Mod MaxChannels)
                    ' iSequence is the position among active channels within the frame and is
                    ' reset at hardware channel 0; it indexes baselineAdd, so the offsets follow
                    ' display order.
                    If (i Mod MaxChannels) Mod MaxChannels = 0 Then iSequence = 0
                    ' Inactive hardware channels are skipped, so DisplayData holds RunChannels
                    ' values per frame in display order.
                    If ChannelsStatus(iIndex) = True Then
                        If DisplayDataIndex >= NumPoints Then
                            ' Past NumPoints the array grows by exactly one slot per sample.
                            ReDim Preserve DisplayData(DisplayDataIndex)
                        End If

                        ' Scaling subtracts the baseline offset, then divides by the channel
                        ' factor. MDG-08A with a finished calibration divides by CalibrationIndex
                        ' directly; the other cases divide by what clsClass1.GetCalibrationIndex
                        ' returns for the stored or startup factor.
                        If CalibrationSuccess Then
                            If FT_Description = "USB MDG-08A" Then
                                DisplayData(DisplayDataIndex) = (tmpData(i) - baselineAdd(iSequence)) / CalibrationIndex(iIndex)
                            Else
                                DisplayData(DisplayDataIndex) = (tmpData(i) - baselineAdd(iSequence)) / clsClass1.GetCalibrationIndex(iIndex, CalibrationIndex(iIndex), tmpData(i))
                            End If
                        Else
                            DisplayData(DisplayDataIndex) = (tmpData(i) - baselineAdd(iSequence)) / clsClass1.GetCalibrationIndex(iIndex, iniCalibrationIndex(iIndex), tmpData(i))
                        End If


                        iSequence += 1
                        ' Baseline adjustment collects 50 frames of converted values. The next
                        ' active sample after the buffer is full computes per-channel averages and
                        ' adds each, multiplied back by its factor, to baselineAdd, so later
                        ' values of that channel sit near zero. For example, an average of 12 with
                        ' factor 2 adds 24 raw units to the offset. baseline is Integer, so sums
                        ' and averages are rounded.
                        If bAdjustBaseline = True Then
                            If AdjustBaselineIndex < RunChannels * 50 Then
                                AdjustBaseline(AdjustBaselineIndex) = DisplayData(DisplayDataIndex)
                                AdjustBaselineIndex += 1
                            Else
                                bAdjustBaseline = False
                                For j As Integer = 0 To AdjustBaselineIndex \ RunChannels - 1
                                    For k As Integer = 0 To RunChannels - 1
                                        baseline(k) += AdjustBaseline(j * RunChannels + k)
                                    Next
                                Next
                                For j As Integer = 0 To RunChannels - 1
                                    ' Divides by 50 frames, matching the buffer size set in
                                    ' adjust_Baseline; RawChannelAt maps display slot j to the
                                    ' hardware channel whose factor converts the average back to
                                    ' raw units.
                                    baseline(j) = baseline(j) / 50
                                    If CalibrationSuccess Then
                                        baselineAdd(j) += baseline(j) * CalibrationIndex(RawChannelAt(j))

                                    Else
                                        baselineAdd(j) += baseline(j) * iniCalibrationIndex(RawChannelAt(j))
                                    End If
                                Next
                                ' The modal message runs inside the draw tick, and the button
                                ' stays disabled until this point.
                                tspBtnBaseline.Enabled = True
                                MessageBox.Show("基线调整成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If

                        ' Values are saved only while saving is on and not paused; pausing drops
                        ' samples from the file but keeps them on screen.
                        If dataSaving = True Then
                            If bPause = False Then


                                If SaveDataIndex >= (NumPoints) Then '存储空间不够是将容量增加
                                    ReDim Preserve SaveData(SaveDataIndex)
                                End If
                                SaveData(SaveDataIndex) = DisplayData(DisplayDataIndex)

                                SaveDataIndex += 1
                            End If

                        End If
                        ' Advances only for active channels, while CollectDataIndex below advances
                        ' for every sample.
                        DisplayDataIndex += 1
                    End If
                    CollectDataIndex += 1
                Next
                If DisplayMode = True Then
                    ' Plotting starts at x = width - 80, left of the scale, and steps left by
                    ' DisplayPix per frame.
                    Dim tmpDisplayxPos As Single = picDisplayWave.Width - 80
                    ' XPos is the oldest frame that fits. With DisplayDataIndex 4001, 4 channels,
                    ' a 1000-pixel drawing width and DisplayPix 2, the newest frame is 1000 and
                    ' 500 frames fit, so frames 999 down to 500 are drawn. The clamp to 1 keeps ii
                    ' - 1 from going below frame 0.
                    Dim XPos As Single = (((DisplayDataIndex - 1) \ Channel) - tmpDisplayxPos / DisplayPix) '并通数据波形显示时。Pix是x轴（时间）一个像素为几个数
                    If XPos <= 1 Then XPos = 1
                    Dim dash3 As Pen = New Pen(Color.White, 2)
                    Dim fntLabel As New Font("宋体", 13.0F, System.Drawing.FontStyle.Bold)
                    CurrentDisplayCatheter = catheterLength
                    Dim tmpdepth As Single
                    Dim bFirst As Boolean = True
                    Dim itmpstart As Integer = (DisplayDataIndex - 1) \ Channel - 1
                    Dim itmpend As Integer = CInt(XPos)

                    ' Each step draws a segment from frame ii to frame ii - 1 for every channel;
                    ' strips with scaling on divide by ScaleY, and the others plot the raw value
                    ' in pixels.
                    For ii As Integer = itmpstart To itmpend Step -1
                        For jj As Integer = 0 To Channel - 1
                            Using wavePen As New Pen(WaveClr(jj), 2)
                            If RightRectStatus(jj) Then
                                g.DrawLine(wavePen, CInt(tmpDisplayxPos), CInt(adjustBaseChannelsValue(jj) - (DisplayData(ii * Channel + jj) / ScaleY)), CInt(tmpDisplayxPos - DisplayPix), CInt(adjustBaseChannelsValue(jj) - (DisplayData((ii - 1) * Channel + jj) / ScaleY)))
                            Else
                                g.DrawLine(wavePen, CInt(tmpDisplayxPos), CInt(adjustBaseChannelsValue(jj) - (DisplayData(ii * Channel + jj))), CInt(tmpDisplayxPos - DisplayPix), CInt(adjustBaseChannelsValue(jj) - (DisplayData((ii - 1) * Channel + jj))))
                            End If
                            End Using


                            ' Only the newest frame's values are written as numbers in the strips.
                            If bFirst Then

                                g.DrawString(DisplayData(ii * Channel + jj), fntLabel, Brushes.Black, picDisplayWave.Width - 50, jj * midChannels + midChannels * 3 \ 4)
                            End If
                            ' When the layout matches, each strip is labelled by its catheter
                            ' type, 1 or 2.
                            If bCatheterTrain Then
                                If BioCatheterChild(jj) = 1 Then
                                    g.DrawString("肛门", fntLabel, Brushes.Black, picDisplayWave.Width - 40, jj * midChannels + midChannels \ 4)
                                ElseIf BioCatheterChild(jj) = 2 Then
                                    g.DrawString("腹部", fntLabel, Brushes.Black, picDisplayWave.Width - 40, jj * midChannels + midChannels \ 4)
                                End If

                                If bFirst Then
                                    g.DrawString(DisplayData(ii * Channel + jj), fntLabel, Brushes.Black, picDisplayWave.Width - 50, jj * midChannels + midChannels * 3 \ 4)

                                End If
                            End If
                        Next jj
                        bFirst = False
                        tmpDisplayxPos -= DisplayPix
                    Next ii
                    dash3.Dispose()
                    fntLabel.Dispose()
                End If

            End If

            g.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WaveDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer21.Tick
        ' Acquisition tick that chooses the read routine by device description. GAP-24A and
        ' MDG-08A buffer raw bytes for DataDispose on Timer1; other devices are parsed straight
        ' into tmpData.
        If FT_Description = "GAP-24A" Then
            Call Get24PressureData()
            tcount += 1
        ElseIf FT_Description = "USB MDG-08A" Then
            Call GetSolidPressureData()
        Else
            Call GetPressureData()
        End If

    End Sub
    Private Sub GetSolidPressureData()
        ' Sends the 11-byte poll to the MDG-08A, reads every byte the driver reports as queued and
        ' appends them to bioFeedbackData for DataDispose. When not linked, it tries to open
        ' device 0 up to four times.
        Dim bCommand As Boolean = False
        Dim ClearBallLowBuf() As Byte = {&H55, &H55, &H4, &H0, &H0, &H0, &H0, &H0, &H4, &HAA, &HAA}
        Dim bioDataBuf(23) As Byte
        Dim ftstatus As FT_STATUS

        Dim DataCount As Integer = 10, RecieveDataNumber As Integer = 10
        Dim EventObject As Integer = 11
        Dim solidNumber As Integer, solidArray() As Byte
        Try
            If LinkDeviceOK Then
                ftstatus = FT_Write(FT_Handle, ClearBallLowBuf, 11, 11)
                If ftstatus = FT_STATUS.FT_OK Then
                    ReDim bioDataBuf(72)
                    ' FT_GetStatus returns the queued receive count in DataCount; a count of 0
                    ' gives an empty buffer and no read, leaving solidNumber at 0.
                    FT_GetStatus(FT_Handle, DataCount, RecieveDataNumber, EventObject)
                    ReDim bioDataBuf(DataCount - 1)
                    If DataCount > 0 Then
                        FT_Read(FT_Handle, bioDataBuf, DataCount, solidNumber)
                    End If
                    If solidNumber > 0 Then
                        ' When the new bytes would overrun the buffer, both the write index and
                        ' the parse index data_index restart at 0, so unparsed bytes are dropped.
                        If solidNumber + bioFeedbackDataIndex > bioFeedbackData.Length Then
                            data_index = 0 : bioFeedbackDataIndex = 0
                        End If
                        For i As Integer = 0 To solidNumber - 1
                            bioFeedbackData(bioFeedbackDataIndex) = bioDataBuf(i)
                            bioFeedbackDataIndex += 1
                        Next
                    End If
                Else
                    ' A failed write marks the link down, and the next tick goes to the reopen
                    ' branch.
                    LinkDeviceOK = False
                End If


            Else
                For K As Integer = 0 To 3
                    ' Opens device 0, resets it and sets 50 ms read and write timeouts; samples
                    ' are read from the next tick on.
                    ftstatus = FT_Open(0, FT_Handle)
                    If ftstatus = FT_STATUS.FT_OK Then
                        If ftstatus = FT_STATUS.FT_OK Then

                            FT_ResetDevice(FT_Handle)
                            FT_SetTimeouts(FT_Handle, 50, 50)
                            LinkDeviceOK = True
                        End If

                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' Logs the error to the Eventlog table with single quotes doubled, so the message fits
            ' inside the SQL literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & "values(" & "'" & Format(Date.Now, "Short Date") & "','GetPressureData'," & "'" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub Get24PressureData()
        ' Polls the GAP-24A: after a short pause it sends the 11-byte poll and keeps reading
        ' queued bytes into bioFeedbackData until at least 2625 bytes have arrived or six reads
        ' have been made, whichever comes first.
        Dim bCommand As Boolean = False
        Dim ClearBallLowBuf() As Byte = {&H55, &H55, &H4, &H0, &H0, &H0, &H0, &H0, &H0, &HAA, &HAA}
        Dim bioDataBuf(104) As Byte
        Dim ftstatus As FT_STATUS

        Dim DataCount As Integer = 10, RecieveDataNumber As Integer = 10
        Dim EventObject As Integer = 11
        Dim number As Integer
        Try
            If LinkDeviceOK Then
                System.Threading.Thread.Sleep(10)
                Dim array1() As Byte
                ftstatus = FT_Write(FT_Handle, ClearBallLowBuf, 11, 11)
                System.Threading.Thread.Sleep(10)
                If ftstatus = FT_STATUS.FT_OK Then
                    data_sum = 0
                    Dim icount As Integer = 0
                    Do While data_sum < 2625
                        number = 0
                        FT_GetStatus(FT_Handle, DataCount, RecieveDataNumber, EventObject)

                        ReDim bioDataBuf(DataCount - 1)
                        If DataCount > 0 Then
                            ReDim array1(DataCount - 1)
                            FT_Read(FT_Handle, bioDataBuf, DataCount, number)

                        End If
                        If number > 0 Then
                            data_sum += number
                            ' Same overrun rule as GetSolidPressureData: both indices restart at
                            ' 0.
                            If number + bioFeedbackDataIndex > bioFeedbackData.Length Then
                                data_index = 0 : bioFeedbackDataIndex = 0
                            End If
                            For i As Integer = 0 To number - 1
                                bioFeedbackData(bioFeedbackDataIndex) = bioDataBuf(i)
                                bioFeedbackDataIndex += 1
                                ' Shows the buffer position and the number of polls sent so far.
                                Label1.Text = bioFeedbackDataIndex.ToString & "   发送指令次数:" & tcount.ToString
                            Next
                        End If
                        icount += 1
                        If icount > 5 Then

                            Exit Do
                        End If
                    Loop

                    Dim t As Integer = 0
                Else
                    LinkDeviceOK = False
                End If

            Else
                '  打开设备
                For K As Integer = 0 To 3
                    ' Same reconnect as GetSolidPressureData, with 50 ms timeouts.
                    ftstatus = FT_Open(0, FT_Handle)
                    If ftstatus = FT_STATUS.FT_OK Then
                        If ftstatus = FT_STATUS.FT_OK Then
                            FT_ResetDevice(FT_Handle)
                            FT_SetTimeouts(FT_Handle, 50, 50)
                            LinkDeviceOK = True
                        End If

                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetPressureData_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub GetPressureData()
        ' Polls the other fluid devices and parses their reply directly. Each 73-byte block must
        ' carry its own sequence number in byte 5 and at least 16 in byte 6. Byte 6 \ 16 gives the
        ' number of 16-byte groups, each yielding eight big-endian samples from the pairs at
        ' offsets 7 to 22. Samples are appended to tmpData and, during calibration, to
        ' tmpCalibrationArray.
        Try
            Dim bCommand As Boolean = False
            Dim ClearBallLowBuf() As Byte = {&H55, &H55, &H5, &H0, &H0, &H0, &HAA, &HAA}
            Dim bioDataBuf(72) As Byte
            Dim ftstatus As FT_STATUS
            Dim counts As Integer, number As Integer
            If LinkDeviceOK Then
                ftstatus = FT_Write(FT_Handle, ClearBallLowBuf, 8, 8)
                If ftstatus = FT_STATUS.FT_OK Then
                    ftstatus = FT_Read(FT_Handle, bioDataBuf, 73, number)
                    If ftstatus = FT_STATUS.FT_OK Then
                        ' Byte 4 of the first block gives how many blocks there are, counting this
                        ' one; later blocks are read inside the loop.
                        counts = bioDataBuf(4)
                        For i As Integer = 0 To counts - 1
                            If i <> 0 Then ftstatus = FT_Read(FT_Handle, bioDataBuf, 73, number)
                            If ftstatus = FT_STATUS.FT_OK Then
                                If bioDataBuf(5) = i And bioDataBuf(6) >= &H10 Then
                                    For j As Integer = 0 To bioDataBuf(6) \ &H10 - 1
                                        Dim tmpValue As Single = tmpCount \ 8
                                        '读取数据
                                        For k As Integer = 7 To 22 Step 2
                                            ReDim Preserve tmpData(tmpCount)
                                            If FT_Serial_Number = "MDM-A1-232R" Then
                                                ' Raw counts become pressure with (value - 13800) /
                                                ' 93.55 for serial MDM-A1-232R and (value - &H4268)
                                                ' / 107 otherwise; bytes &H43, &H68 give 17256, and
                                                ' (17256 - 17000) / 107 is about 2.39.
                                                tmpData(tmpCount) = ((bioDataBuf(j * &H10 + k) * &H100 + bioDataBuf(j * &H10 + k + 1) - 13800) / 93.55)
                                            Else

                                                tmpData(tmpCount) = ((bioDataBuf(j * &H10 + k) * &H100 + bioDataBuf(j * &H10 + k + 1) - &H4268) / 107)

                                            End If

                                            If bCalibration Then
                                                ReDim Preserve tmpCalibrationArray(tmpCalibrationIndex)
                                                ' Calibration samples are rounded to Integer.
                                                tmpCalibrationArray(tmpCalibrationIndex) = CInt(tmpData(tmpCount))
                                                tmpCalibrationIndex += 1
                                            End If
                                            tmpCount += 1
                                        Next
                                    Next
                                End If
                            End If
                        Next
                        ' The first batch after StartRecord is thrown away, and tmpData is reset
                        ' to a single empty slot.
                        If bFirstGetData Then
                            tmpCount = 0
                            ReDim tmpData(tmpCount)
                            bFirstGetData = False
                        End If
                    End If
                Else
                    LinkDeviceOK = False
                End If


            Else
                ' Reconnects without setting timeouts, unlike the other two read routines.
                For K As Integer = 0 To 3
                    ftstatus = FT_Open(0, FT_Handle)
                    If ftstatus = FT_STATUS.FT_OK Then
                        If ftstatus = FT_STATUS.FT_OK Then
                            FT_ResetDevice(FT_Handle)
                            LinkDeviceOK = True
                        End If
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetPressureData_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function GetMarkBmp(ByVal bmpValue As Integer) As Image
        Try

            ' Maps event codes to mark bitmaps: 201 to slot 0, 202 to 1, 203 to 3 and 206 to 2;
            ' any other code returns Nothing.
            Select Case bmpValue
                Case 201
                    GetMarkBmp = Markbmp(0)
                Case 202
                    GetMarkBmp = Markbmp(1)
                Case 203
                    GetMarkBmp = Markbmp(3)
                Case 206
                    GetMarkBmp = Markbmp(2)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetMarkBmp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Private Sub tspBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnSave.Click

        ' Opens the save target through SaveDataF and turns on dataSaving, which WaveDraw checks
        ' before copying values to SaveData. The disabled Save button is what StopDisplayWave
        ' later uses to detect an active save.
        clsclsSavedata.SaveDataF(OperationType)
        tspBtnSave.Enabled = False
        dataSaving = True
    End Sub

    Private Sub tspBtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnStop.Click

        StopDisplayWave()
    End Sub
    Private Sub StopDisplayWave()
        ' Stops a recording: confirms the save if one was started, re-enables the controls, stops
        ' acquisition on Timer21 and closes the valves. The drawing and parsing timers keep
        ' running.
        Try
            If tspBtnSave.Enabled = False Then
                ' fileLength is the index of the last value written to SaveData.
                fileLength = SaveDataIndex - 1
                clsclsSavedata.Confirmed_SaveData()
            End If
            tspBtnSave.Enabled = True
            tspBtnStart.Enabled = True
            tspBtnStop.Enabled = False
            tspbtnCalibration.Enabled = True
            If dataSaving Then
                dataSaving = False
            End If
            Timer21.Enabled = False
            If FT_Description = "USB MDG-08A" Then

            ElseIf FT_Description = "GAP-24A" Then
                CloseWaterBall(9)
            Else
                CloseWaterBall(OpenWaterByte)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "停止显示_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub CatheterUp()
        ' Moves the catheter up by DropCatheterValue and records the new depth as an event; with
        ' no depth yet, it asks for one in frmCatheterLength instead of moving. Events are indexed
        ' by frame (the sample index divided by RunChannels) and store twice the depth, so 10.5
        ' becomes 21; UpDownDropEvent marks 1 for up.
        Try
            If (catheterLength = 0.0F) Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength()
                instfrmCatheterLength.ShowDialog()
            Else
                catheterLength = catheterLength - DropCatheterValue
            End If
            If dataSaving Then
                If bPause = False Then
                    ' eventArray follows the saved stream and updates only while saving is on and
                    ' not paused; DefaultEventArray follows the displayed stream.
                    eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
                End If
            End If
            DefaultEventArray(DisplayDataIndex \ RunChannels) = catheterLength * 2
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = 1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CatheterUp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub CatheterDown()
        ' Same as CatheterUp, but adds DropCatheterValue and marks UpDownDropEvent with 2.
        Try
            If catheterLength = 0.0F Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength()
                instfrmCatheterLength.ShowDialog()
            Else
                catheterLength = catheterLength + DropCatheterValue
            End If
            If dataSaving Then
                If bPause = False Then
                    eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
                End If
            End If


            DefaultEventArray(DisplayDataIndex \ RunChannels) = catheterLength * 2
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = 2
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CatheterDown_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspBtnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnUp.Click
        CatheterUp()
    End Sub

    Private Sub tspBtnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnDown.Click
        CatheterDown()
    End Sub


    Private Sub frmAdjustBiofeedBack_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing


        ' Stops the acquisition, parsing, drawing and tank timers and closes the valves. For a
        ' linked MDG-08A it returns the solid-state source to mode 3 and closes its handle;
        ' biofeedbackAdjust is cleared to match the True set in Load.
        StartDisplayWave = False
        TimerRecord1.Enabled = False
        Timer11.Enabled = False
        Timer21.Enabled = False
        biofeedbackAdjust = False
        RealTimer.Enabled = False
        Timer1.Enabled = False
        If FT_Description = "USB MDG-08A" Then

        ElseIf FT_Description = "GAP-24A" Then
            CloseWaterBall(9)
        Else
            CloseWaterBall(OpenWaterByte)
        End If
        If FT_Description = "USB MDG-08A" And FT_DescriptionSolid = STRDescriptionName Then
            CalSolidControlBall(3)
        End If
        DisplayDataIndex = 0
        If FT_DescriptionSolid = STRDescriptionName Then
            Dim ftstatus12 As FT_STATUS = FT_Close(FT_HandleSolid)
        End If

    End Sub

    Private Sub NumericX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericX.ValueChanged
        Try
            ' Changes the visible time span while displaying: DisplayDatalength = ValueX *
            ' savingRate frames across the box, so ValueX 30 with savingRate 20 gives 600 frames,
            ' and a 1200-pixel box gets 2 pixels per frame.
            If StartDisplayWave Then
                ValueX = Convert.ToInt32(NumericX.Value)
                DisplayDatalength = ValueX * savingRate
                DisplayPix = DisplayWaveWidth / (DisplayDatalength)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Numeric_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub NumericY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericY.ValueChanged
        Try
            If StartDisplayWave Then
                ' ScaleY is the new full scale divided by the starting one, so 200 against 100
                ' halves the scaled traces; ValueY relabels the scale ticks.
                ScaleY = Decimal.Divide(NumericY.Value, MinValueY)
                ValueY = Convert.ToInt32(NumericY.Value)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "NumericY_Error")
        End Try

    End Sub


    Private Sub TMenuTank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TMenuTank.Click
        Try
            ' Toggles a tank-zero pause: the first confirmation pauses saving and sets the tank to
            ' 0, and the second resumes and restores CurrentPressure, capped at 100.
            If bPause = False Then
                If MessageBox.Show("正在测压操作过程中，如果您要设置水箱压力，数据保存需要暂停，您真的要设置水箱压力吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                    bPause = True
                    TMenuTank.Text = "水箱压力恢复"
                    TankPressure(0)

                End If

            Else
                If MessageBox.Show("水箱操作完毕，您现在可以恢复水箱压力", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                    bPause = False
                    TMenuTank.Text = "水箱压力调零"
                    If CurrentPressure > 100 Then
                        CurrentPressure = 100
                    End If
                    TankPressure(CurrentPressure)

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "水箱压力设置_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub tspBtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnPause.Click
        Try
            ' Pause applies only while saving; it stops values going to SaveData and turns the
            ' frame silver.
            If dataSaving Then
                bPause = Not bPause
                If bPause = True Then
                    tspBtnPause.Text = "取消暂停"
                Else
                    tspBtnPause.Text = "暂停"
                End If
            Else
                MessageBox.Show("数据还没有保存，不执行暂停功能！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "暂停_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub TankPressure(ByVal txtPressure As Integer)
        Dim number As Integer
        Try
            ' Sends a tank pressure set point to the main device as an 8-byte frame with the value
            ' in byte 5, then reads the 8-byte reply; TMenuTank_Click caps the value at 100 before
            ' calling.
            Dim pValue As UInt32 = CUInt(txtPressure)
            Dim ClearBallLowBuf() As Byte = {&H55, &H55, &H1, &H0, &H0, pValue, &HAA, &HAA}
            Dim sz As Integer = 8
            Dim array1(sz - 1) As Byte

            Dim ftstatus As FT_STATUS
            If LinkDeviceOK Then
                ftstatus = FT_Write(FT_Handle, ClearBallLowBuf, 8, 8)
                If ftstatus = FT_STATUS.FT_OK Then
                    Dim str As String = ""
                    For i As Integer = 0 To ClearBallLowBuf.Length - 1
                        str &= ", " & ClearBallLowBuf(i).ToString
                    Next
                    ftstatus = FT_Read(FT_Handle, array1, sz, number)
                    If ftstatus = FT_STATUS.FT_OK Then

                    End If
                End If
            Else
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "TankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspBtnCatheter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnCatheter.Click
        Try

            ' Catheter setup opens only while Timer21 is stopped; StartRecord reads the layout
            ' again at the next start.
            If Timer21.Enabled = True Then
                MessageBox.Show("请停止后，在进行系统导管设置", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            instfrmBioCatheterSetup = New frmBioCatheterSetup()
            instfrmBioCatheterSetup.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "导管配置_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnBaseline.Click
        adjust_Baseline()

    End Sub

    Private Sub adjust_Baseline()
        Try
            ' Arms a baseline adjustment: WaveDraw fills a fresh buffer of 50 frames, then
            ' averages it and adds the result to baselineAdd. baselineAdd itself is not cleared
            ' here, so offsets accumulate across adjustments.
            bAdjustBaseline = True
            ReDim AdjustBaseline(50 * RunChannels - 1)
            AdjustBaselineIndex = 0
            ReDim baseline(RunChannels - 1)
            tspBtnBaseline.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "基线调整_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Function Linkdevice_FT245RSolid() As Boolean
        Dim Temp As Integer

        ' Finds the solid-state pressure source among the attached FT devices by its description
        ' string and opens it by description with 500 ms timeouts. It returns True and sets
        ' bSolidLindDeviceOk only on success; any failure or exception returns False.
        Try

            Dim Devicename As Integer
            Dim description As String
            Dim pvar As String
            pvar = vbNullChar
            '----------------------------------------------------------------
            ' Function :检查并确定如果当前的计算机有USB的设备在上面，则有
            '返回。
            ftstatus_Solid = FT_GetNumberOfDevices(Temp, pvar, System.Int32.MinValue)
            If ftstatus_Solid = FT_STATUS.FT_INVALID_HANDLE Then
                bSolidLindDeviceOk = False
                Return False
            End If

            If ftstatus_Solid <> FT_STATUS.FT_OK Then
                bSolidLindDeviceOk = False
                Return False
            End If
            For i As Integer = 0 To Temp - 1
                ' 获取下一个 FT 设备的信使将允许您获取一个特定的设备信息。
                Devicename = i
                ' Pads a 32-character buffer for the driver, and the description is cut at its
                ' first null character. A description with no null makes Left get -1 and throw,
                ' which the Catch turns into False.
                description = Space(32)
                ftstatus_Solid = FT_GetDeviceString(Devicename, description, FT_OPEN_BY_DESCRIPTION Or FT_LIST_BY_INDEX)
                If ftstatus_Solid = FT_STATUS.FT_OK Then
                    ' 删除任何尾随的空格。

                    FT_DescriptionSolid = Strings.Left(description, InStr(1, (description), vbNullChar) - 1)

                    If FT_DescriptionSolid = STRDescriptionName Then
                        ftstatus_Solid = FT_OpenByDescription(FT_DescriptionSolid, FT_OPEN_BY_DESCRIPTION, FT_HandleSolid)
                        If ftstatus_Solid <> FT_STATUS.FT_OK Then Return False
                        FT_CurrentDevice_index = i
                        bSolidLindDeviceOk = True
                        FT_SetTimeouts(FT_HandleSolid, 500, 500)
                        Return True

                    End If
                End If
            Next

            Return False
        Catch ex As Exception

            Return False
        End Try
    End Function
    Private Function CalSolidControlBall(ByVal itage As Integer) As Boolean
        Dim i As Integer, dwBytesRead As Integer
        Dim ftstatus As FT_STATUS
        ' Sends a command to the solid-state source and checks that the 11 bytes are echoed back
        ' unchanged. Mode 1 sets the low pressure (100, or 200 unless iVersion is 2), mode 2 sets
        ' the high one (150 or 250), and modes 3 and 4 change byte 2 and send pressure 0. A
        ' matching echo arms the Timer11 stability check for the phase whose pressure is in byte
        ' 8.
        Try


            Dim ClearBallLowBuf(10) As Byte
            Dim BufLength As Integer = 11
            ClearBallLowBuf(0) = &H55
            ClearBallLowBuf(1) = &H55
            ClearBallLowBuf(2) = &HB
            ClearBallLowBuf(3) = &H0
            ClearBallLowBuf(4) = &H0
            ClearBallLowBuf(5) = &H0
            ClearBallLowBuf(6) = &H0
            ClearBallLowBuf(7) = &H0
            ClearBallLowBuf(8) = 50
            ClearBallLowBuf(9) = &HAA
            ClearBallLowBuf(10) = &HAA
            Dim iLowPressure As Integer = 0
            Dim iHighPressure As Integer = 0
            Select Case itage
                Case 1
                    If iVersion = 2 Then
                        ClearBallLowBuf(6) = CInt(CaljiaoNumber2)
                        ClearBallLowBuf(8) = 100
                        iLowPressure = 100
                    Else

                        ClearBallLowBuf(8) = 200
                        iLowPressure = 200
                    End If

                Case 2
                    If iVersion = 2 Then
                        ClearBallLowBuf(6) = CInt(CaljiaoNumber2)
                        ClearBallLowBuf(8) = 150
                        iHighPressure = 150

                    Else

                        ClearBallLowBuf(8) = 250
                        iHighPressure = 250
                    End If

                Case 3
                    ClearBallLowBuf(2) = &HA
                    ClearBallLowBuf(8) = 0
                Case 4
                    ClearBallLowBuf(2) = &HC
                    ClearBallLowBuf(8) = 0
            End Select

            Dim array1(BufLength - 1) As Byte

            If bSolidLindDeviceOk = True Then
                Dim Tmpi As Integer, TxCount As Integer, EventObject As Integer
                ' Drains any pending input first, so the read below gets the echo of this command.
                FT_GetStatus(FT_HandleSolid, Tmpi, TxCount, EventObject)
                Dim ClearByteBuf() As Byte
                If Tmpi > 0 Then
                    ReDim ClearByteBuf(Tmpi - 1)
                    FT_Read(FT_HandleSolid, ClearByteBuf, Tmpi, Tmpi)
                End If
                ftstatus = FT_Write(FT_HandleSolid, ClearBallLowBuf, BufLength, 11)

                If ftstatus = FT_STATUS.FT_OK Then

                    ftstatus = FT_Read(FT_HandleSolid, array1, BufLength, dwBytesRead)
                    If ftstatus = FT_STATUS.FT_OK Then


                        For i = 0 To 10
                            If (ClearBallLowBuf(i) <> array1(i)) Then
                                Return False
                            End If
                        Next
                        ' Low phase: counting starts from 0, and the target is the set point over
                        ' ten, so 100 gives 10. For modes 3 and 4, byte 8 and iLowPressure are
                        ' both 0, so their echo also takes this branch with target 0.
                        If ClearBallLowBuf(8) = iLowPressure Then
                            bStablePressure = True
                            iStableCount = 0
                            m_CurrentStablePressure = 0
                            startLowCalPressure = True
                            _SystemCalPressure = ClearBallLowBuf(8) \ 10
                            _StableCompareTime = 0
                            Return True
                        ElseIf ClearBallLowBuf(8) = iHighPressure Then
                            ' High phase: iStableCount starts at 1000 so that Timer11 can tell the
                            ' phases apart.
                            iStableCount = 1000
                            m_CurrentStablePressure = 0
                            startHighCalPressure = True
                            _SystemCalPressure = ClearBallLowBuf(8) \ 10
                            _StableCompareTime = 0
                            Return True
                        End If
                    End If
                Else
                    ' A failed write drops the link; a failed read or a mismatched echo returns
                    ' False.
                    bSolidLindDeviceOk = False
                    Return False

                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub Rt24TankPressure()
        Dim number As Integer

        ' Reads the live tank pressure, either from the solid-state source for the MDG-08A, using
        ' command byte &HC, or from the GAP-24A main device. Pending input on the solid-state
        ' handle is drained first.
        Try
            Dim bClearBallLowBuf() As Byte = {&H55, &H55, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &HAA, &HAA}
            If FT_DescriptionSolid = STRDescriptionName And FT_Description = "USB MDG-08A" Then bClearBallLowBuf(2) = &HC

            Dim sz As Integer = 11
            Dim array1(sz - 1) As Byte
            Dim ftstatus As FT_STATUS
            Dim Tmpi As Integer, TxCount As Integer, EventObject As Integer
            If LinkDeviceOK Then
                FT_GetStatus(FT_HandleSolid, Tmpi, TxCount, EventObject)
                If Tmpi > 0 Then
                    Dim ClearByteBuf3(Tmpi - 1) As Byte
                    FT_Read(FT_HandleSolid, ClearByteBuf3, Tmpi, Tmpi)
                End If
                If FT_DescriptionSolid = STRDescriptionName And FT_Description = "USB MDG-08A" Then
                    ftstatus = FT_Write(FT_HandleSolid, bClearBallLowBuf, 11, 11)
                ElseIf FT_Description = "GAP-24A" Then
                    ftstatus = FT_Write(FT_Handle, bClearBallLowBuf, 11, 11)
                End If

                If ftstatus = FT_STATUS.FT_OK Then
                    If FT_DescriptionSolid = STRDescriptionName And FT_Description = "USB MDG-08A" Then
                        ftstatus = FT_Read(FT_HandleSolid, array1, sz, number)
                    ElseIf FT_Description = "GAP-24A" Then
                        ftstatus = FT_Read(FT_Handle, array1, sz, number)
                    End If

                    If ftstatus = FT_STATUS.FT_OK Then
                        If FT_DescriptionSolid = STRDescriptionName And FT_Description = "USB MDG-08A" Then
                            If array1(0) = &H55 And array1(1) = &H55 And array1(2) = &HC And array1(9) = &HAA And array1(10) = &HAA Then
                                ' Big-endian pressure from bytes 7 and 8; the label shows a tenth
                                ' of it, and m_SolidWPressure keeps the full value for the
                                ' stability check.
                                RealTimeTankPressure = array1(7) * 256 + array1(8)
                                tspTankRealtime.Text = CStr(RealTimeTankPressure.ToString() \ 10)
                                m_SolidWPressure = RealTimeTankPressure
                            End If
                        ElseIf FT_Description = "GAP-24A" Then
                            RealTimeTankPressure = array1(3) * 256 + array1(4)
                            ' Readings within 2 of the set point show the set point: with
                            ' CurrentPressure 50, a reading of 51 shows 50 and a reading of 53
                            ' shows 53.
                            If RealTimeTankPressure <= Module1.CurrentPressure + 2 And RealTimeTankPressure >= Module1.CurrentPressure - 2 Then
                                tspTankRealtime.Text = Module1.CurrentPressure.ToString
                            Else
                                tspTankRealtime.Text = (RealTimeTankPressure \ 1).ToString
                            End If

                        End If
                    Else
                        ' A failed read resets the solid-state device.
                        FT_ResetDevice(FT_HandleSolid)
                    End If
                End If

            End If


        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & "values(" & "'" & Format(Date.Now, "Short Date") & "','RtTankPressure'," & "'" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub RealTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RealTimer.Tick
        ' Tank monitor tick: every third tick on GAP-24A with the MDCON unit, it queries pump
        ' pressure through DMCONProtocolV40, then it refreshes the tank reading. Errors are
        ' swallowed, so the timer keeps running.
        Try

            ' Counts 0 to 11 and wraps, so the counts 0, 3, 6 and 9 trigger the pump query.
            If iCheckPressureCount > 10 Then
                iCheckPressureCount = 0
            Else
                iCheckPressureCount += 1
            End If


            If FT_Description = "GAP-24A" And FT_MDCONDescription = "MDCON" And (iCheckPressureCount Mod 3) = 0 Then
                Dim bSuccess As Boolean
                Dim strTips As String
                Dim RxBytes As Integer, BytesReceived As Integer
                Dim SendData() As Integer = New Integer(3) {}
                bSuccess = clsPro.DMCONProtocolV40(ft_MDCONHandle, 5, SendData, strTips)
                If bSuccess Then
                    System.Threading.Thread.Sleep(10)
                    ftstatus = FT_GetQueueStatus(ft_MDCONHandle, RxBytes) ' Get the Number of Bytes in the FT2232H Receive Buffer
                    If (ftstatus <> FT_STATUS.FT_OK) Then
                    ElseIf (RxBytes < 11) Then
                    Else
                        Dim ReadBuf(RxBytes) As Byte
                        ftstatus = FT_Read(ft_MDCONHandle, ReadBuf, RxBytes, BytesReceived)
                        If (ftstatus <> FT_STATUS.FT_OK) Then
                        ElseIf (BytesReceived < 11) Then
                        Else
                            ' Scans the received bytes for a reply that starts &H55 &H55 &H5 and
                            ' ends &HAA &HAA ten bytes on, and shows bytes 3 and 4 as a big-endian
                            ' KPa value.
                            For i As Integer = 0 To BytesReceived - 1
                                If (ReadBuf(i) = &H55 And ReadBuf(i + 1) = &H55 And ReadBuf(i + 2) = &H5 And ReadBuf(i + 9) = &HAA And ReadBuf(i + 10) = &HAA) Then
                                    tspLabelTankPressure.Text = (ReadBuf(i + 3) * 256 + ReadBuf(i + 4)).ToString + "KPa"
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            If FT_Description = "GAP-24A" Then
                Rt24TankPressure()
            ElseIf FT_DescriptionSolid = STRDescriptionName Then
                Rt24TankPressure()
            End If


        Catch ex As Exception
        End Try
    End Sub

    Sub DataDispose(ByVal data_num As Long)
        ' Parses buffered device bytes from data_index up to data_num, the write index, into
        ' tmpData. GAP-24A frames start &H55 &H55 with type 4 (105 bytes, samples) or type 5 (11
        ' bytes, skipped); MDG-08A frames are 23 bytes of type 4. Unrecognised bytes are skipped
        ' one at a time to resynchronise, and data_index keeps its place between calls so a
        ' partial frame is finished on a later tick.
        If FT_Description = "GAP-24A" Then
            Dim bSuccess As Boolean = True
            ' The length check keeps a whole 105-byte frame inside the buffer.
            Do While data_index < data_num And (data_index + 104) < bioFeedbackData.Length
                If bioFeedbackData(data_index) = &H55 And bioFeedbackData(data_index + 1) = &H55 Then
                    ' A frame not yet fully received ends the pass after this iteration.
                    If bioFeedbackData(data_index + 2) = 4 And data_num < data_index + 107 Then
                        bSuccess = False
                    ElseIf bioFeedbackData(data_index + 2) = 5 And data_num < (data_index + 11) Then
                        bSuccess = False
                    End If
                    If bioFeedbackData(data_index + 2) = 4 And bioFeedbackData(data_index + 103) = &HAA And _
                        bioFeedbackData(data_index + 104) = &HAA Then

                        ' Byte 6 \ &H30 gives the number of 48-byte groups; each yields eight
                        ' big-endian samples from the pairs at offsets 7 to 21 of its group,
                        ' converted as in GetPressureData.
                        For m As Integer = 0 To bioFeedbackData(data_index + 6) \ &H30 - 1
                            Dim tmpValue As Single = tmpCount \ 24
                            For k As Integer = data_index + 7 + m * &H30 To data_index + m * &H30 + &H15 Step 2
                                ReDim Preserve tmpData(tmpCount)
                                If FT_Serial_Number = "MDM-A1-232R" Then
                                    Dim ADataValue1 As Single = bioFeedbackData(k) * 256 + bioFeedbackData(k + 1) - 13800
                                    tmpData(tmpCount) = (ADataValue1 / 93.55)
                                Else

                                    Dim ADataValue As Single = bioFeedbackData(k) * 256 + bioFeedbackData(k + 1) - &H4268
                                    tmpData(tmpCount) = CSng(ADataValue / 107)

                                End If

                                If bCalibration Then
                                    ReDim Preserve tmpCalibrationArray(tmpCalibrationIndex)
                                    tmpCalibrationArray(tmpCalibrationIndex) = CInt(tmpData(tmpCount))
                                    tmpCalibrationIndex += 1
                                End If

                                tmpCount += 1
                            Next
                        Next
                        data_index += 105
                    ElseIf bioFeedbackData(data_index + 2) = 5 And bioFeedbackData(data_index + 9) = &HAA And bioFeedbackData(data_index + 10) = &HAA Then
                        data_index += 11
                    Else
                        ' Stops instead of stepping past the last byte written.
                        If data_index < bioFeedbackDataIndex Then
                            data_index += 1

                        Else
                            bSuccess = False

                        End If
                    End If
                Else
                    If data_index < bioFeedbackDataIndex Then
                        data_index += 1

                    Else
                        bSuccess = False
                    End If

                End If
                If bSuccess = False Then
                    Exit Do
                End If
            Loop
        ElseIf FT_Description = "USB MDG-08A" Then
            ' Requires all 23 bytes of a frame to be present before parsing it.
            Do While data_index + 22 < data_num And (data_index + 22) < bioFeedbackData.Length
                If bioFeedbackData(data_index) = &H55 And bioFeedbackData(data_index + 1) = &H55 Then
                    If bioFeedbackData(data_index + 2) = 4 _
                        And bioFeedbackData(data_index + 21) = &HAA _
                            And bioFeedbackData(data_index + 22) = &HAA Then

                        ' Only frames whose byte 3 Mod 16 is 0 carry samples here; others are
                        ' skipped as a whole 23 bytes.
                        Select Case bioFeedbackData(data_index + 3) Mod 16
                            Case &H0
                                For j As Integer = data_index + 4 To (data_index + 4 + 16 - 1) Step 2
                                    ReDim Preserve tmpData(tmpCount)
                                    Dim tmpTemp As Single = bioFeedbackData(j) * 256 + bioFeedbackData(j + 1)
                                    ' Eight big-endian values from bytes 4 to 19, scaled by 1.4 *
                                    ' 1.2 / 16; &H01, &H00 gives 256 * 1.68 / 16 = 26.88.
                                    tmpData(tmpCount) = (tmpTemp * 1.4 * 1.2 / 16)
                                    Dim jj As Integer = (j - (data_index + 4)) \ 2
                                    If bCalibration Then
                                        ReDim Preserve tmpCalibrationArray(tmpCalibrationIndex)
                                        ' jj is the sample position, 0 to 7, in the frame; the
                                        ' stored calibration value already has that baseline
                                        ' offset removed.
                                        tmpCalibrationArray(tmpCalibrationIndex) = CInt(tmpData(tmpCount) - baselineAdd(jj))
                                        tmpCalibrationIndex += 1
                                    End If
                                    tmpCount += 1


                                Next
                        End Select
                        data_index += 23
                    Else
                        data_index += 1
                    End If
                Else
                    data_index += 1

                End If
            Loop
        End If
    End Sub
    Function CloseWaterBall(ByVal ch As Integer) As Boolean
        Dim number As Integer
        Dim bRes As Boolean = False
        Dim chDataValue As Byte
        Dim ftstatus As FT_STATUS
        ' Sends a close command for one valve and reports whether the device echoed it unchanged.
        ' Channel 0 selects mask &HFF, channels 1 to 8 select one bit each (4 gives &H08), 9
        ' selects &H02 in the 11-byte frame used for GAP-24A, and any other value is sent as is.
        Try
            Select Case ch
                Case 0
                    chDataValue = &HFF
                Case 1
                    chDataValue = &H1
                Case 2
                    chDataValue = &H2
                Case 3
                    chDataValue = &H4
                Case 4
                    chDataValue = &H8
                Case 5
                    chDataValue = &H10
                Case 6
                    chDataValue = &H20
                Case 7
                    chDataValue = &H40
                Case 8
                    chDataValue = &H80
                Case 9
                    chDataValue = &H2
                Case Else
                    chDataValue = ch
            End Select
            ' Channel code 9 uses the 11-byte frame with the mask in byte 8; other codes use the
            ' 8-byte frame with the mask in byte 5.
            If ch = 9 Then
                Dim ClearBallLowBuf() As Byte = {&H55, &H55, &H3, &H0, &H0, &H0, &H0, &H0, chDataValue, &HAA, &HAA}
                Dim array1(10) As Byte

                If LinkDeviceOK Then

                    ftstatus = FT_Write(FT_Handle, ClearBallLowBuf, 11, 11)
                    If ftstatus = FT_STATUS.FT_OK Then

                        ftstatus = FT_Read(FT_Handle, array1, 11, number)
                        If ftstatus = FT_STATUS.FT_OK Then
                            bRes = True
                            For i As Integer = 0 To ClearBallLowBuf.Length - 1
                                If ClearBallLowBuf(i) <> array1(i) Then
                                    bRes = False
                                    Exit For
                                End If
                            Next
                        End If

                    End If
                End If
            Else

                Dim ClearBallLowBuf() As Byte = {&H55, &H55, &H3, &H0, &H0, chDataValue, &HAA, &HAA}
                Dim array1(7) As Byte
                If LinkDeviceOK Then
                    ftstatus = FT_Write(FT_Handle, ClearBallLowBuf, 8, 8)
                    If ftstatus = FT_STATUS.FT_OK Then

                        ftstatus = FT_Read(FT_Handle, array1, 8, number)
                        If ftstatus = FT_STATUS.FT_OK Then
                            bRes = True
                            For i As Integer = 0 To ClearBallLowBuf.Length - 1
                                If ClearBallLowBuf(i) <> array1(i) Then
                                    bRes = False
                                    Exit For
                                End If
                            Next
                        End If

                    End If
                End If
            End If

            Return bRes
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An exception returns the default False.
            Exit Function
        End Try
    End Function
    Function OpenWaterBall(ByVal ch As Integer) As Boolean
        Dim count As Integer, number As Integer
        Dim bRes As Boolean = False
        Dim chDataValue As Byte
        Dim ftstatus As FT_STATUS

        Dim ClearBallLowBuf() As Byte
        ' Opens valves the same way CloseWaterBall closes them, with &H2 instead of &H3 in byte 2;
        ' the result is True only when the echo matches the command byte for byte.
        Try
            Select Case ch
                Case 0
                    chDataValue = &HFF
                Case 1
                    chDataValue = &H1
                Case 2
                    chDataValue = &H2
                Case 3
                    chDataValue = &H4
                Case 4
                    chDataValue = &H8
                Case 5
                    chDataValue = &H10
                Case 6
                    chDataValue = &H20
                Case 7
                    chDataValue = &H40
                Case 8
                    chDataValue = &H80
                Case 9
                    chDataValue = &H2
                Case Else
                    chDataValue = ch
            End Select

            If ch = 9 Then
                ClearBallLowBuf = {&H55, &H55, &H2, &H0, &H0, &H0, &H0, &H0, chDataValue, &HAA, &HAA}
                count = 11
                Dim array1(count - 1) As Byte

                If LinkDeviceOK Then

                    ftstatus = FT_Write(FT_Handle, ClearBallLowBuf, 11, 11)
                    If ftstatus = FT_STATUS.FT_OK Then

                        ftstatus = FT_Read(FT_Handle, array1, count, number)
                        If ftstatus = FT_STATUS.FT_OK Then
                            bRes = True
                            For i As Integer = 0 To ClearBallLowBuf.Length - 1
                                If ClearBallLowBuf(i) <> array1(i) Then
                                    bRes = False
                                    Exit For
                                End If
                            Next
                        End If

                    End If
                End If
            Else

                ClearBallLowBuf = {&H55, &H55, &H2, &H0, &H0, chDataValue, &HAA, &HAA}
                Dim BufLength As Integer = 8
                Dim array1(BufLength - 1) As Byte

                If LinkDeviceOK Then
                    ftstatus = FT_Write(FT_Handle, ClearBallLowBuf, 8, 8)
                    If ftstatus = FT_STATUS.FT_OK Then

                        ftstatus = FT_Read(FT_Handle, array1, BufLength, number)
                        If ftstatus = FT_STATUS.FT_OK Then
                            bRes = True
                            For i As Integer = 0 To ClearBallLowBuf.Length - 1
                                If ClearBallLowBuf(i) <> array1(i) Then
                                    bRes = False
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            Return bRes


        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & "values(" & "'" & Format(Date.Now, "Short Date") & "','OpenWaterBall'," & "'" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After logging and showing the error, it returns the default False.
            Exit Function

        End Try
    End Function


    Private Sub Timer11_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer11.Tick
        ' Drives calibration. Without a linked solid-state source on the MDG-08A, it retries the
        ' link each tick. With one, it sets the low and high pressures, waits for each to hold
        ' steady and feeds the last 50 frames to the calibration class. For fluid devices it runs
        ' a five-second countdown per position and hands the collected samples over.
        If bSolidLindDeviceOk = False And FT_Description = "USB MDG-08A" Then
            iSolidAccessCount = iSolidAccessCount + 1
            If Linkdevice_FT245RSolid() = True Then
                CalSolidControlBall(3)
                System.Threading.Thread.Sleep(200)
            End If
            ' After more than 50 failed tries, the status label reports that the source did not
            ' start.
            If iSolidAccessCount > 50 Then
                tspLabelTankPressure.Text = "固态压力校准气源启动失败,请重新启动系统!"
            End If
        Else
            If bSolidLindDeviceOk = True And FT_DescriptionSolid = STRDescriptionName Then
                ' Sends the low set point on each tick until the source accepts it.
                If bLowCalPressure = False Then
                    bLowCalPressure = CalSolidControlBall(1)
                    bHighCalPressure = Not bLowCalPressure

                End If

                If bStablePressure Then
                    ' A reading more than 10 units from the reference restarts the current phase's
                    ' count, at 0 for the low phase or at 1000 for the high phase, and becomes the
                    ' new reference.
                    If m_CurrentStablePressure > m_SolidWPressure + 10 Or m_CurrentStablePressure < m_SolidWPressure - 10 Then
                        If iStableCount < 160 Then
                            iStableCount = 0
                        ElseIf iStableCount > 1000 And iStableCount < 1160 Then
                            iStableCount = 1000
                        End If
                        m_CurrentStablePressure = m_SolidWPressure

                    Else
                        Dim CalStablePressure As Integer = m_CurrentStablePressure \ 10
                        ' The integer test passes only when the reference over ten equals the
                        ' target: with target 10, a reference of 103 gives 10 and matches, while
                        ' 115 gives 11 and does not.
                        If CalStablePressure > _SystemCalPressure - 1 And CalStablePressure < _SystemCalPressure + 1 Then
                            _StableCompareTime = 150
                        Else

                            _StableCompareTime += 1

                        End If
                        ' After more than 30 off-target ticks, the set point command for the
                        ' current target is sent again, which restarts the phase when the source
                        ' echoes it.
                        If _StableCompareTime > 30 And _StableCompareTime <> 150 Then

                            If iVersion = 2 Then
                                Select Case _SystemCalPressure
                                    Case 10
                                        CalSolidControlBall(1)
                                    Case 15
                                        CalSolidControlBall(2)
                                End Select
                            ElseIf iVersion = 1 Then
                                Select Case _SystemCalPressure
                                    Case 20
                                        CalSolidControlBall(1)
                                    Case 25
                                        CalSolidControlBall(2)
                                End Select
                            End If
                        ElseIf _StableCompareTime = 150 Then
                            ' Each on-target tick adds to the stability count; 161 of them
                            ' complete the low phase.
                            iStableCount += 1
                        End If
                    End If
                    ' While iCalibrationPoint is 1, a count above 160 stores the low reading and
                    ' moves to point 0, and a count above 1160 stores the high reading and moves
                    ' to point 50; those points take the samples.
                    If startLowCalPressure And iStableCount > 160 Then
                        If iCalibrationPoint = 1 Then
                            LowPressure = m_CurrentStablePressure
                            iCalibrationPoint = 0
                            startLowCalPressure = False
                        End If

                    ElseIf iStableCount > 1160 Then
                        If iCalibrationPoint = 1 Then
                            HighPressure = m_CurrentStablePressure
                            iCalibrationPoint = 50
                            startHighCalPressure = False
                        End If
                    End If
                End If
                Dim iLastCalDataIndex As Integer, iFirstCalDataIndex As Integer, valueIndex As Integer
                Select Case iCalibrationPoint
                    Case 0
                        ' Takes the start of the newest frame and goes back 50 frames: with
                        ' RunChannels 4 and DisplayDataIndex 1003, the last frame starts at 1000,
                        ' so values 800 to 999 are used.
                        iLastCalDataIndex = Module1.DisplayDataIndex - 1
                        While iLastCalDataIndex Mod RunChannels <> 0
                            iLastCalDataIndex = iLastCalDataIndex - 1
                        End While
                        iFirstCalDataIndex = iLastCalDataIndex - RunChannels * 50
                        Dim iChannels As Integer
                        ReDim tmpCalibrationArray(400)
                        tmpCalibrationIndex = 0
                        ' Builds eight slots per frame for 50 frames: active channels take
                        ' consecutive DisplayData values, and inactive ones get 1.
                        For i As Integer = 0 To 399

                            iChannels = i Mod 8
                            If ChannelsStatus(iChannels) Then
                                tmpCalibrationArray(tmpCalibrationIndex) = CInt(Module1.DisplayData(iFirstCalDataIndex))
                                tmpCalibrationIndex += 1
                                iFirstCalDataIndex += 1
                            Else
                                tmpCalibrationArray(tmpCalibrationIndex) = 1
                                tmpCalibrationIndex += 1
                            End If
                        Next
                        clsclsCalibration.LowerLocationStop(tmpCalibrationArray)

                        ' Moves straight on to the high set point.
                        iCalibrationPoint = 1
                        CalSolidControlBall(2)

                    Case 50

                        iLastCalDataIndex = Module1.DisplayDataIndex - 1
                        While iLastCalDataIndex Mod RunChannels <> 0
                            iLastCalDataIndex = iLastCalDataIndex - 1
                        End While
                        iFirstCalDataIndex = iLastCalDataIndex - RunChannels * 50
                        Dim iChannels As Integer
                        ReDim tmpCalibrationArray(400)
                        tmpCalibrationIndex = 0

                        For i As Integer = 0 To 399
                            iChannels = i Mod 8
                            If ChannelsStatus(iChannels) Then
                                tmpCalibrationArray(tmpCalibrationIndex) = CInt(Module1.DisplayData(iFirstCalDataIndex))
                                tmpCalibrationIndex += 1
                                iFirstCalDataIndex += 1
                            Else
                                tmpCalibrationArray(tmpCalibrationIndex) = 1
                                tmpCalibrationIndex += 1
                            End If
                        Next

                        ' Timer11 is paused while the result message is open, so no tick runs
                        ' during the modal dialog.
                        Timer11.Enabled = False
                        MessageBox.Show(clsclsCalibration.HeightLocationStop(tmpCalibrationArray))
                        Timer11.Enabled = True
                        If CalibrationSuccess = False Then
                            iCalibrationPoint = 1
                            Timer11.Enabled = False
                            ' On retry, the whole calibration restarts at the low set point; on
                            ' refusal, the source returns to mode 3 and the timer stays off.
                            If MessageBox.Show("校准失败是否重新校准？", "信息提示...", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                                bCalibration = True
                                CalibrationSuccess = False
                                iCalibrationPoint = 1
                                bLowCalPressure = False : startLowCalPressure = False : startHighCalPressure = False
                                System.Threading.Thread.Sleep(200)
                                CalSolidControlBall(1)
                            Else
                                CalSolidControlBall(3)
                                Exit Sub
                            End If
                            Timer11.Enabled = True
                        Else

                            ' Success ends sample collection, returns the source to mode 3 and
                            ' closes its handle.
                            bCalibration = False
                            bStablePressure = False
                            iCalibrationPoint = 1
                            CalSolidControlBall(3)
                            System.Threading.Thread.Sleep(10)
                            If FT_DescriptionSolid = STRDescriptionName And FT_Description = "USB MDG-08A" Then
                                FT_Close(FT_HandleSolid)
                                FT_DescriptionSolid = ""
                                bSolidLindDeviceOk = False
                                tspTankRealtime.Text = "0"
                            End If

                        End If

                End Select
            Else

                If FT_Description = "USB MDG-08A" Then Exit Sub
                If bCalibrationStarted Then
                    Dim ts As New TimeSpan
                    Dim d5 As Date
                    d5 = Nothing
                    ts = Date.Now - reTime
                    ' Elapsed seconds are rounded, so 3.6 seconds counts as 4 and the label shows
                    ' 1 second left.
                    Dim i As Long = Convert.ToInt64(ts.TotalSeconds)
                    i = CLng(longTime + i)
                    Dim ii As Integer = CInt(5 - (i))
                    LabDisplay.Text = ii.ToString & "秒"
                    If ii <= 0 Then

                        Timer11.Enabled = False
                        bCalibration = False

                        Select Case iCalibrationPoint
                            Case 0
                                ' Low position: shows the result of LowerLocationStop on the
                                ' samples gathered since the countdown began; after OK, a new
                                ' countdown collects the high position.
                                If MessageBox.Show(clsclsCalibration.LowerLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                                    Timer11.Enabled = True
                                    bCalibration = True
                                    reTime = Date.Now

                                    tmpCalibrationIndex = 0
                                    ReDim tmpCalibrationArray(tmpCalibrationIndex)

                                End If
                                ' Set whether or not the message returned OK.
                                iCalibrationPoint = 50
                            Case 50

                                MessageBox.Show(clsclsCalibration.HeightLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                If CalibrationSuccess = False Then
                                    ' A failed calibration may restart at the low position with a
                                    ' fresh countdown.
                                    If MessageBox.Show("校准失败， 请重新校准！", "Information", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                                        MessageBox.Show("请把导管放在低位并保持5秒钟。", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Timer11.Enabled = True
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

            End If
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Hands the bytes buffered by the acquisition routines to DataDispose, which continues
        ' from data_index.
        If bioFeedbackDataIndex > 0 Then
            Call DataDispose(bioFeedbackDataIndex)
        End If
    End Sub
End Class

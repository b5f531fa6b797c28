' Sets up the manometry form when it loads, then starts, saves and stops recordings and polls the
' pressure hardware. The Load handler sets the paint styles, builds shared helper objects and runs
' iniVariable to size the per-channel arrays and build the mark bitmaps. Loadbmpicon,
' iniAnoDaohang_parameter and iniAnal_P then read images and ini settings, and the right-hand
' picture geometry is laid out from RunChannels. StartRecord clears the shared buffers and
' indexes, loads per-catheter calibration values and enables the timers; Timer2 then pulls device
' bytes into bioFeedbackData while TimerRecord redraws the wave. Stoptspbtn ends the recording and
' confirms the save only when btnSaveClick has disabled the Save button.
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.File
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Graphics
Imports System.Math
Imports AngstD
Imports ADODB
Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies mark images into bmp_icon; it reads Markbmp, which iniVariable fills, so the Load
    ''' handler calls it after iniVariable. Slots 0 to 4 follow the mark codes 220 to 224 through
    ''' GetMarkBmp, slots 5 and 6 both copy Markbmp(14), and slot 13 is copied straight from
    ''' ImageMark, so it skips the white-transparency step that Markbmp images get.
    ''' </summary>
    Private Sub Loadbmpicon()
        bmp_icon(0) = New Bitmap(GetMarkBmp(220))
        bmp_icon(1) = New Bitmap(GetMarkBmp(221))
        bmp_icon(2) = New Bitmap(GetMarkBmp(222))
        bmp_icon(3) = New Bitmap(GetMarkBmp(223))
        bmp_icon(4) = New Bitmap(GetMarkBmp(224))
        bmp_icon(5) = New Bitmap(Markbmp(14))
        bmp_icon(6) = New Bitmap(Markbmp(14))
        bmp_icon(7) = New Bitmap(Markbmp(10))
        bmp_icon(8) = New Bitmap(Markbmp(11))
        bmp_icon(9) = New Bitmap(Markbmp(12))
        bmp_icon(10) = New Bitmap(Markbmp(13))
        bmp_icon(11) = New Bitmap(Markbmp(4))
        bmp_icon(12) = New Bitmap(Markbmp(5))
        bmp_icon(13) = New Bitmap(ImageMark.Images(15), ImageMark.Images(15).Width, ImageMark.Images(15).Height)
    End Sub

    ''' <summary>
    ''' Icon of a fixed ANO mark. The toolbar keeps the buttons of the oesophageal form, so each
    ''' code takes the ImageMark slot of the button it sits on there: 222 排便 (tspWSwallow) 0,
    ''' 220 放松 (tspDSwallow) 1, 223 咳嗽 (tspDeepBreath) 2, 221 提肛 (tspSolidFood) 3, and
    ''' 224 吹气球 (tspCQQ, new here) the first free slot, 6. Any other code returns Nothing.
    ''' </summary>
    Private Function GetMarkBmp(ByVal bmpValue As Integer) As Image
        Try
            Select Case bmpValue
                Case 220 '放松
                    GetMarkBmp = Markbmp(1)
                Case 221 '提肛
                    GetMarkBmp = Markbmp(3)
                Case 222 '排便
                    GetMarkBmp = Markbmp(0)
                Case 223 '咳嗽
                    GetMarkBmp = Markbmp(2)
                Case 224 '吹气球
                    GetMarkBmp = Markbmp(6)
            End Select
        Catch ex As Exception
            ' The error is logged and shown, and the function then returns Nothing.
            clsClass1.WriteEventlog("GetMarkBmp", ex.Message)
            MessageBox.Show(ex.Message, "GetMarkBmp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub frmAnalmanometry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These styles make the form paint itself, double-buffered and opaque, and repaint fully
        ' on resize.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.Opaque, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        clsClass1 = New Class1
        clsgr_draw = New gr_iDraw
        clsgr_draw.Initialization_gr_iDraw()
        Me.WindowState = FormWindowState.Maximized
        ' A failure here is only reported and loading continues, so later steps may meet arrays or
        ' bitmaps that iniVariable never built.
        If iniVariable() = False Then
            MessageBox.Show("系统变量初始化失败，请重新启动软件", "信息提示...", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If LinkDeviceOK = False Then

            MessageBox.Show("硬件设备连接失败，请检查电子放大器USB数据线连接口？", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ' gg draws straight onto PictureBox1, and bmpBtn is sized to the box before its width is
        ' changed further down.
        gg = PictureBox1.CreateGraphics
        tmpBit(0) = New Bitmap(ImageList1.Images(0), ImageList1.Images(0).Width, ImageList1.Images(0).Height)
        tmpBit(1) = New Bitmap(ImageList1.Images(1), ImageList1.Images(1).Width, ImageList1.Images(1).Height)
        tmpBit(2) = New Bitmap(ImageList1.Images(2), ImageList1.Images(2).Width, ImageList1.Images(2).Height)
        bmpBtn = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim iii As Integer
        ' Each set of eight rectangles steps across tmpBit(0) in sixths of its width, and each
        ' rectangle is a twelfth of its width and height. For a 120 by 120 image the red set has x
        ' = 3 + iii * 20 and a size of 10 by 10; the green and yellow sets differ only by a
        ' one-pixel offset.
        For iii = 0 To 7
            tmpRectRed(iii) = New Rectangle(3 + iii * tmpBit(0).Width \ 6, 3, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next
        For iii = 0 To 7
            tmpRectGreen(iii) = New Rectangle(2 + iii * tmpBit(0).Width \ 6, 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next
        For iii = 0 To 7
            tmpRectYellow(iii) = New Rectangle(1 + iii * tmpBit(0).Width \ 6, 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next
        sdBrushes = New SolidBrush(System.Drawing.Color.FromArgb(236, 233, 216))
        ' PictureBox1 becomes four thirds as wide as the image (90 gives 120) and is right-aligned
        ' to tspTask.
        PictureBox1.Width = tmpBit(0).Width * 4 \ 3
        PictureBox1.Left = tspTask.Width - PictureBox1.Width
        RealTimer.Enabled = True
        ReadAnoToFile()
        Loadbmpicon()
        font_Mark10 = New Font("宋体", 10, FontStyle.Bold)
        font_Mark18 = New Font("宋体", 18, FontStyle.Bold)
        font_Mark13 = New Font("宋体", 13, FontStyle.Bold)
        font_mark200 = New System.Drawing.Font("宋体", 200, FontStyle.Bold, GraphicsUnit.World)
        font_Mark15 = New Font("宋体", 15, FontStyle.Bold)
        pen1 = New System.Drawing.Pen(System.Drawing.Color.Red, 1)
        pen1.DashStyle = Drawing2D.DashStyle.Dash
        pen2 = New System.Drawing.Pen(clsClass1.SetColorAnti(WaveClr(WaveColorIndex.Background)), 1)
        pen2.DashStyle = Drawing2D.DashStyle.Solid
        pen3 = New System.Drawing.Pen(System.Drawing.Color.White, 2)
        pen3.DashStyle = Drawing2D.DashStyle.Solid
        ' Calibration starts cleared and Panel3 stays disabled until StartRecord enables it.
        CalibrationSuccess = False
        Panel3.Enabled = False
        iniAnoDaohang_parameter()
        ' All nine Pro flags and all six SessionPro flags are set to True on every load.
        Pro1 = True
        Pro2 = True
        Pro3 = True
        Pro4 = True
        Pro5 = True
        Pro6 = True
        Pro7 = True
        Pro8 = True
        Pro9 = True
        SessionPro1 = True
        SessionPro2 = True
        SessionPro3 = True
        SessionPro4 = True
        SessionPro5 = True
        SessionPro6 = True
        btnAdjust.Visible = False
        ' The right picture gets an off-screen bitmap of its own size, plus gr for drawing on it
        ' directly; its size is cached in pr_width and pr_height.
        pictureRight_rect = New Rectangle(0, 0, Picture_Right.Width, Picture_Right.Height)
        pictureRight_bmp = New Bitmap(pictureRight_rect.Width, pictureRight_rect.Height)
        gr = Picture_Right.CreateGraphics()
        pr_height = Picture_Right.Height
        pr_width = Picture_Right.Width
        ' This is the per-channel row height, using integer division. For example, a height of
        ' 820, juliHeight8 of 20 and 8 channels give 800 \ 8 = 100. If RunChannels is zero this
        ' throws, and frmAnalmanometry_Load has no handler for it.
        r_H = (Picture_Right.Height - juliHeight8) \ RunChannels
        ' gPoint holds a twelve-point outline: x of 30 and 140 at the top, narrowing to 50 and 120
        ' from r_H + 50 down to the last row, then widening back and closing at r_H * (RunChannels
        ' - 1) + 170. With r_H = 100 and eight channels the bottom edge is at y = 870.
        gPoint(0) = New Point(30, 0)
        gPoint(1) = New Point(30, r_H)
        gPoint(2) = New Point(50, r_H + 50)
        gPoint(3) = New Point(50, r_H * (RunChannels - 1) + 50)
        gPoint(4) = New Point(30, r_H * (RunChannels - 1) + 100)
        gPoint(5) = New Point(30, r_H * (RunChannels - 1) + 170)
        gPoint(6) = New Point(140, r_H * (RunChannels - 1) + 170)
        gPoint(7) = New Point(140, r_H * (RunChannels - 1) + 100)
        gPoint(8) = New Point(120, r_H * (RunChannels - 1) + 50)
        gPoint(9) = New Point(120, r_H + 50)
        gPoint(10) = New Point(140, r_H)
        gPoint(11) = New Point(140, 0)
        ' Point is a structure, so gPoint2 gets an independent copy of the outline.
        For iii = 0 To 11
            gPoint2(iii) = gPoint(iii)
        Next
        f_brush = New SolidBrush(Color.FromArgb(252, 220, 200))
        ' The two circles sit 25 pixels below the top of the second row and of the last row; with
        ' r_H = 100 and eight channels that is y = 125 and y = 725. Ball_rect starts one row
        ' height above the picture.
        circle_y = r_H + 25
        circle_rect = New Rectangle(circle_x, circle_y, Circle_bj, Circle_bj)
        font_y = 0
        circle_wy = r_H * (RunChannels - 1) + 25
        circle_rectw = New Rectangle(circle_wx, circle_wy, Circle_bj, Circle_bj)
        circle_rectz = New Rectangle(circle_zx, circle_zy, Circle_bj, Circle_bj)
        font_wy = 0
        font_zy = 0
        Ball_rect = New Rectangle(40, 0 - r_H, 90, r_H + 20)
        Time_right.Enabled = True
        iniAnal_P()
        bSolidLindDeviceOk = False
        ' The calibration-chamber pressure label is used only for these two device descriptions;
        ' for every other device its two status labels are hidden.
        If FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT" Then
            ToolStripStatusLabel6.Text = "校准腔监测压力(Kpa):"
        Else
            tspStatusT.Visible = False
            tspStatusTvalue.Visible = False
        End If
        If m_RunModuleName = "BIO" Then
            iniAnoToolBar_stautes(False)
        End If
        ' The toolbar starts in the not-recording state that Stoptspbtn also restores; StartRecord
        ' passes True instead.
        fToolstripbtnState(False)
    End Sub
    ''' <summary>
    ''' Only the first line of ini\Anal_P.a is read. Only the exact lowercase text "true" sets
    ''' T_LES.bmark; any other text, or a missing file, clears it.
    ''' </summary>
    Private Sub iniAnal_P()

        If System.IO.File.Exists(Application.StartupPath & "\ini\Anal_P.a") Then

            Dim objStreamReader As StreamReader
            objStreamReader = File.OpenText(Application.StartupPath & "\ini\Anal_P.a")
            Dim str_A As String
            str_A = objStreamReader.ReadLine().ToString
            If str_A = "true" Then
                T_LES.bmark = True
            Else
                T_LES.bmark = False
            End If
            objStreamReader.Close()
        Else
            T_LES.bmark = False
        End If

    End Sub
    ''' <summary>
    ''' Reads three guidance records from ini\ano_daohang.a. Each record holds four Booleans and
    ''' then three Int32 values in this fixed order, so whatever writes the file must use the same
    ''' layout. Without the file, every record turns all four trainings on, with squeeze and strain
    ''' counts of 10 and a relax time of 20.
    ''' </summary>
    Private Sub iniAnoDaohang_parameter()
        If System.IO.File.Exists(Application.StartupPath & "\ini\ano_daohang.a") Then
            Dim ad As New BinaryReader(File.Open(Application.StartupPath & "\ini\ano_daohang.a", FileMode.OpenOrCreate))
            Dim iiValue As Integer = 0
            For iiValue = 0 To 2
                ANO_Daohang(iiValue).TrainStrain = ad.ReadBoolean
                ANO_Daohang(iiValue).TrainSquezze = ad.ReadBoolean
                ANO_Daohang(iiValue).TrainRAIR = ad.ReadBoolean
                ANO_Daohang(iiValue).TrainSession = ad.ReadBoolean
                ANO_Daohang(iiValue).Train_SquezzeCount = ad.ReadInt32
                ANO_Daohang(iiValue).Train_StrainCount = ad.ReadInt32
                ANO_Daohang(iiValue).Train_RelaxTime = ad.ReadInt32
            Next
            ad.Close()
        Else
            Dim iiValue As Integer = 0
            For iiValue = 0 To 2
                ANO_Daohang(iiValue).TrainStrain = True
                ANO_Daohang(iiValue).TrainSquezze = True
                ANO_Daohang(iiValue).TrainRAIR = True
                ANO_Daohang(iiValue).TrainSession = True
                ANO_Daohang(iiValue).Train_SquezzeCount = 10
                ANO_Daohang(iiValue).Train_StrainCount = 10
                ANO_Daohang(iiValue).Train_RelaxTime = 20
            Next
        End If

    End Sub
#Region "frmAnalmanometry Variable initialization "
    ''' <summary>
    ''' Sizes the per-channel arrays from RunChannels, builds the brushes, mark bitmaps and helper
    ''' objects, copies the patient fields to the status strip, and creates the wave bitmap. Any
    ''' exception is shown and makes it return False, which leaves the remaining steps undone.
    ''' </summary>
    Private Function iniVariable() As Boolean
        Try
            hTspToolHeight = tspTask.Height + stpBottom.Height
            ChannelRight = 50
            panBottom.Visible = False
            Dim iiChannels As Integer = RunChannels
            ' RightRect and RightRectStatus get one entry per channel (indexes 0 to RunChannels -
            ' 1), and every channel starts with its status True.
            ReDim RightRect(RunChannels - 1)
            ReDim RightRectStatus(RunChannels - 1)
            Dim iiI As Integer
            For iiI = 0 To RunChannels - 1
                RightRectStatus(iiI) = True
            Next
            Dim ii As Integer
            ' Eight brushes are always built, one per WaveClr colour, whatever RunChannels is.
            For ii = 0 To 7
                rectBrush(ii) = New SolidBrush(WaveClr(ii))
                kd_brush(ii) = New SolidBrush(WaveClr(ii))
                mmHg_Brush(ii) = New SolidBrush(clsClass1.SetColorAnti(WaveClr(ii)))
            Next
            mark_brush = New SolidBrush(clsClass1.SetColorAnti(WaveClr(WaveColorIndex.Background)))
            time_brush = New SolidBrush(System.Drawing.Color.Blue)
            time_font = New System.Drawing.Font("Times New Roman", 40, FontStyle.Bold)
            bResizeMark = True
            ' ReDim takes an upper bound, so bRectMark and RectMark get RunChannels + 1 entries.
            ' Preserve keeps any old values, but the loop then clears every bRectMark entry.
            ReDim Preserve bRectMark(iiChannels)
            ReDim Preserve RectMark(iiChannels)
            For ii = 0 To bRectMark.Length - 1
                bRectMark(ii) = False
            Next
            tspTool.BackColor = Color.FromArgb(107, 132, 220)
            tspWSwallow.BackColor = Color.FromArgb(214, 223, 247)
            tspDSwallow.BackColor = Color.FromArgb(214, 223, 247)
            tspDeepBreath.BackColor = Color.FromArgb(214, 223, 247)
            tspSolidFood.BackColor = Color.FromArgb(214, 223, 247)
            tspCustomeInput.BackColor = Color.FromArgb(214, 223, 247)
            tspFeel.BackColor = Color.FromArgb(214, 223, 247)
            tspJP.BackColor = Color.FromArgb(214, 223, 247)
            tspBY.BackColor = Color.FromArgb(214, 223, 247)
            tspCS.BackColor = Color.FromArgb(214, 223, 247)
            tspRY.BackColor = Color.FromArgb(214, 223, 247)
            tspRW.BackColor = Color.FromArgb(214, 223, 247)
            clsclsCalibration = New ClsCalibration
            instfrmCustomerInformation = New frmCustomerInformation
            importClsProtocol = New ClsProtocol
            clsclsSavedata = New ClsSaveData
            OperationType = 1
            MouseDwX = Me.Location.X
            iniLocationX = Me.Left
            iniLocationY = Me.Top
            ValueX = 60
            ValueY = 100
            MinValueY = ValueY
            Dim iitmp As Integer = 255 \ RunChannels
            For ii = 0 To RunChannels - 1
                BaseChannelsValue(ii) = (picDisplayWave.Height - juliHeight8) \ RunChannels * (ii + 1)
            Next
            ' Markbmp holds fifteen images. Images 4 and 5 are scaled to half size, and white is
            ' made transparent in every one so the marks can overlay the wave.
            For ii = 0 To 14
                If ii = 4 Or ii = 5 Then
                    Markbmp(ii) = New Bitmap(ImageMark.Images(ii), ImageMark.Images(ii).Width \ 2, ImageMark.Images(ii).Height \ 2)
                Else
                    Markbmp(ii) = New Bitmap(ImageMark.Images(ii), ImageMark.Images(ii).Width, ImageMark.Images(ii).Height)
                End If

                Markbmp(ii).MakeTransparent(Color.White)
            Next
            MarkPen = New System.Drawing.Pen(System.Drawing.Color.Red, 1)
            MarkPen.DashStyle = Drawing2D.DashStyle.DashDotDot
            catheterLength = 0.0#
            CurrentDisplayCatheter = catheterLength
            tspPatientNumber.Text = strPatientNumber
            tspPatientName.Text = strPatientName.ToString
            tspG.Text = strGender.ToString
            tspDoctorName.Text = strDoctorName.ToString
            tspNurseName.Text = strOperateName.ToString
            DisplayWaveWidth = picDisplayWave.Width
            DisplayWaveHeight = picDisplayWave.Height
            ' The result is the wave width divided by 60 × savingRate; for example, 1200 / (60 ×
            ' 20) = 1.
            DisplayPix = DisplayWaveWidth / (60 * savingRate)
            rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
            bmp = New Bitmap(rect.Width, rect.Height)
            ' tmpData restarts as a single element, which TimerRecord_Tick's length arithmetic
            ' then works from.
            ReDim tmpData(0)
            tmpCount = 0
            dataSaving = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "iniVariable_Error", MessageBoxButtons.OK)
            Return False
        End Try
    End Function
    Private Sub tspBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnClose.Click
        Me.Close()
    End Sub
#End Region
    '鼠标移动到曲线标记
#Region "鼠标移动到曲线标记"
    ''' <summary>
    ''' Finds the first RightRect row whose vertical span contains the pointer and shows a Hand
    ''' cursor only when the pointer is also at or right of that row's X. The Hand cursor and
    ''' iRectMark are what picDisplayWave_MouseDown and picDisplayWave_MouseClick check before
    ''' toggling anything.
    ''' </summary>
    Private Sub ActivationRect(ByVal xyPoint As Point)
        Try
            Dim Activation_stratX As Integer
            Dim Activation_EndX As Integer
            Dim Activation_stratY As Integer
            Dim ii As Integer

            Activation_stratX = 10000
            Activation_EndX = 0
            Activation_stratY = 0
            picDisplayWave.Cursor = Cursors.Arrow
            iRectMark = 0
            ' Both comparisons are strict, so a point exactly on a rectangle edge matches no row.
            ' When no row matches, the cursor stays Arrow.
            For ii = 0 To RightRect.Length - 1

                If xyPoint.Y > RightRect(ii).Y And xyPoint.Y < RightRect(ii).Y + RightRect(ii).Height Then
                    iRectMark = ii
                    Exit For
                End If
            Next
            ' If the loop ran to the end without Exit For, ii equals RightRect.Length; OrElse
            ' returns on that test before RightRect(iRectMark) is read.
            If ii >= RightRect.Length OrElse xyPoint.X < RightRect(iRectMark).X Then
                Return
            End If


            picDisplayWave.Cursor = Cursors.Hand

        Catch ex As Exception
            ' The error goes into the Eventlog table with apostrophes doubled inside the SQL text,
            ' and is then shown.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" + Format(Date.Now, "Short Date") + "','ActivationRect','" + ex.Message.Replace("'", "''") + "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "ActivationRect_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub picDisplayWave_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseClick
        ' WinForms raises MouseDown before MouseClick, so one click toggles both RightRectStatus
        ' and bRectMark for the same row.
        If picDisplayWave.Cursor = Cursors.Hand Then bRectMark(iRectMark) = Not (bRectMark(iRectMark))
    End Sub
    Private Sub picDisplayWave_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseMove
        ActivationRect(e.Location)
    End Sub
#End Region
#Region "工具箱背周边景颜色"
    ''' <summary>
    ''' Fills a fixed band from y = 28 to y = 490 (height 462) that is 7 pixels narrower than the
    ''' toolbar, outlines it in white and disposes of the brush. LabInformation's background is set
    ''' again on every paint.
    ''' </summary>
    Private Sub tspTool_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tspTool.Paint
        Dim g As Drawing.Graphics = e.Graphics
        Dim b As Drawing.Brush = New SolidBrush(System.Drawing.Color.FromArgb(214, 223, 247))
        Dim rect As New Rectangle(2, 28, tspTool.Width - 7, 490 - 28)
        g.FillRectangle(b, rect)
        g.DrawRectangle(System.Drawing.Pens.White, rect)
        b.Dispose()
        LabInformation.BackColor = System.Drawing.Color.FromArgb(214, 223, 247)

    End Sub
#End Region
#Region "启动"
    Private Sub picDisplayWave_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseDown

        If picDisplayWave.Cursor = Cursors.Hand Then
            ' Hiding a row paints it with the shared white brush. Showing it again builds a new
            ' brush in its WaveClr colour, and only rows 0 to 7 have a case, so a higher row keeps
            ' the white brush.
            RightRectStatus(iRectMark) = Not (RightRectStatus(iRectMark))
            If RightRectStatus(iRectMark) = False Then
                rectBrush(iRectMark) = System.Drawing.Brushes.White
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




    Private Sub tspBtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnStart.Click
        StartRecord(True)
    End Sub
    ''' <summary>
    ''' bflag chooses whether the catheter file's calibration indexes are used: the Start button
    ''' passes True, while False forces every index to 1.0 and keeps the file's low averages.
    ''' </summary>
    Private Sub StartRecord(ByVal bflag As Boolean)
        Try
            fToolstripbtnState(True)
            ' Every buffer, index, event array and counter is reset, so a new recording never
            ' carries data over from the previous one.
            Array.Clear(SaveData, 0, SaveData.Length)
            Array.Clear(DisplayData, 0, DisplayData.Length)
            Dim oSR As StreamReader
            Dim ii As Integer
            For ii = 0 To MaxChannels - 1
                bAS(ii) = False
            Next
            SaveDataIndex = 0
            DisplayDataIndex = 0
            CollectDataIndex = 0
            iCustomerIconNum = 0
            Array.Clear(eventArray, 0, eventArray.Length)
            Array.Clear(DefaultEventArray, 0, DefaultEventArray.Length)
            Array.Clear(UpDownDropEvent, 0, UpDownDropEvent.Length)
            Array.Clear(strArray, 0, strArray.Length)
            Array.Clear(strArrayDefaultSaving, 0, strArrayDefaultSaving.Length)
            Array.Clear(CustomerIconArray, 0, CustomerIconArray.Length)

            tmpCount = 0
            lMEDGTGetdataLength = 0
            ReDim tmpData(tmpCount)
            SSCount = 0
            QSCount = 0
            ' ReDim with NumPoints as the upper bound gives NumPoints + 1 zeroed counters.
            ReDim StrainCount(NumPoints)
            ReDim SqueezeCount(NumPoints)
            Array.Clear(StrainCount, 0, StrainCount.Length)
            Array.Clear(SqueezeCount, 0, SqueezeCount.Length)
            StartDisplayWave = True
            TimerRecord.Enabled = True
            Timer2.Enabled = True
            tspBtnStart.Enabled = False
            tspBtnStop.Enabled = True
            tspBtnSave.Enabled = True
            tspBtnBaseline.Enabled = True

            bFirstGetData = True
            tspbtnCalibration.Enabled = False
            dataSaving = False
            RunChannels = CurrentRunChannels
            strPatientID = strPatientNumber
            ' For these five device descriptions, the read indexes and first_read are reset so
            ' that GetPressureData drops the first read, and DataDisposeTimer starts consuming
            ' bioFeedbackData.
            If FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Or FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT" Then
                bioFeedbackDataIndex = 0
                data_index = 0
                first_read = 1
                DataDisposeTimer.Enabled = True
            End If
            ' The catheter file is read in a fixed order: a text line, a number, eight low
            ' averages, another text line, another number, and then eight calibration indexes.
            If (System.IO.File.Exists(Application.StartupPath & "\ini\" & strCatheterName & ".ini") = True) Then
                oSR = File.OpenText(Application.StartupPath & "\ini\" & strCatheterName & ".ini")
                Try
                Dim strA As String
                Dim iB As Integer
                strA = oSR.ReadLine().ToString
                iB = oSR.ReadLine().ToString
                For ii = 0 To 7
                    iniAverageLow(ii) = oSR.ReadLine().ToString
                Next
                strA = oSR.ReadLine().ToString
                iB = oSR.ReadLine().ToString
                If bflag Then
                    For ii = 0 To 7
                        iniCalibrationIndex(ii) = oSR.ReadLine().ToString
                    Next
                Else
                    For ii = 0 To 7
                        iniCalibrationIndex(ii) = 1.0#
                    Next
                End If
                Finally
                    oSR.Close()
                End Try
                Dim bferror = False
                ' Every value must lie strictly between -1000 and 1000. A single value out of
                ' range, such as an index of 1500 on channel 3, resets all eight channels to an
                ' offset of 0 and an index of 1.
                For ii = 0 To 7
                    If iniAverageLow(ii) > -1000 And iniAverageLow(ii) < 1000 And iniCalibrationIndex(ii) > -1000 And iniCalibrationIndex(ii) < 1000 Then

                    Else
                        bferror = True
                        Exit For
                    End If
                Next
                If bferror = True Then
                    For ii = 0 To 7

                        iniAverageLow(ii) = 0.0#
                        iniCalibrationIndex(ii) = 1.0#
                    Next
                End If
            Else
                For ii = 0 To 7
                    iniAverageLow(ii) = 0.0#
                    iniCalibrationIndex(ii) = 1.0#
                Next
            End If
            Event_Index = 0
            Default_Index = 0
            Panel3.Enabled = True
            ReStartDaohang()
        Catch ex As Exception
            ' An error is shown here, but the button and timer states already changed above are
            ' left as they are.
            MessageBox.Show(ex.Message.ToString, "StartRecord_Error")
        End Try
    End Sub

    Private Sub tspBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnSave.Click
        btnSaveClick()
    End Sub

    Private Sub btnSaveClick()
        ' SaveDataF returns True only when a file was chosen; the disabled Save button then marks
        ' an open recording for Stoptspbtn.
        If clsclsSavedata.SaveDataF(OperationType) Then '弹出保存文件对话框
            tspBtnSave.Enabled = False
            dataSaving = True
        End If
    End Sub

    Private Sub tspBtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnStop.Click
        Stoptspbtn()
    End Sub

    ''' <summary>
    ''' A disabled Save button means btnSaveClick chose a file, so the data is confirmed before the
    ''' buttons are reset. fileLength is the last written index; for example, 500 saved samples give
    ''' 499.
    ''' </summary>
    Private Sub Stoptspbtn()
        If tspBtnSave.Enabled = False Then
            fileLength = SaveDataIndex - 1
            clsclsSavedata.Confirmed_SaveData()
        End If

        tspBtnSave.Enabled = False
        tspBtnStart.Enabled = True
        tspBtnStop.Enabled = False
        tspbtnCalibration.Enabled = True
        fToolstripbtnState(False)
        If dataSaving = True Then
            dataSaving = False
        End If
        ' Stopping Timer2 ends device polling.
        Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' Routes each tick to the reader for the connected device description; any other description
    ''' does nothing.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If FT_Description = "GAP-24A" Then
            clsClass1.Get24PressureData()
        ElseIf FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT" Then
            clsClass1.GetSolidPressureData(bioFeedbackData, bioFeedbackDataIndex, True)
        ElseIf FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
            GetPressureData()
        End If
    End Sub

    ''' <summary>
    ''' For the serial devices (GAP-08A, USB &lt;-&gt; Serial): requests the 73-byte pressure
    ''' frames and appends whatever is queued to bioFeedbackData for DataDispose. The first read
    ''' after StartRecord is dropped.
    ''' </summary>
    Private Sub GetPressureData()
        Dim strCom() As Byte = {&H55, &H55, &H5, &H0, &H0, &H0, &HAA, &HAA}
        Dim tmpRData(72) As Byte
        Dim bytesReaded As Integer = 0
        Dim status As FT_STATUS
        ' These initial values are overwritten by FT_GetStatus, which puts the count of queued
        ' bytes into param1.
        Dim param1 As Integer = 10
        Dim param2 As Integer = 10
        Dim param3 As Integer = 11
        Try
            If LinkDeviceOK Then
                ' For iVersion 1 the tank pressure is requested first, with a 30 ms pause so the
                ' two requests do not overlap.
                If iVersion = 1 Then
                    RtTankPressure()
                    System.Threading.Thread.Sleep(30)
                End If
                ' The 30 ms wait after the request gives the device time to queue its reply before
                ' the status is read.
                status = FT_Write(FT_Handle, strCom, 8, 8)
                System.Threading.Thread.Sleep(30)
                If status = FT_STATUS.FT_OK Then
                    FT_GetStatus(FT_Handle, param1, param2, param3)
                    ' The buffer is resized to the queued count; when the count is zero it becomes
                    ' empty and no read happens.
                    ReDim tmpRData(param1 - 1)
                    If param1 > 0 Then
                        FT_Read(FT_Handle, tmpRData, param1, bytesReaded)
                        ' The first read after StartRecord is discarded and all indexes restart
                        ' from zero, so the buffer starts at data queued after recording began.
                        If first_read = 1 Then
                            bytesReaded = 0
                            data_index = 0
                            bioFeedbackDataIndex = 0
                            DisplayDataIndex = 0
                            first_read = 0
                        End If
                    End If
                    If bytesReaded > 0 Then
                        ' If the new bytes would run past the end, both indexes go back to zero
                        ' and writing restarts at the start. For example, with a length of 1000,
                        ' an index of 990 and 73 new bytes, the bytes land at 0 to 72.
                        If (bytesReaded + bioFeedbackDataIndex) > bioFeedbackData.Length Then
                            data_index = 0
                            bioFeedbackDataIndex = 0
                        End If
                        For i As Integer = 0 To bytesReaded - 1
                            bioFeedbackData(bioFeedbackDataIndex) = tmpRData(i)
                            bioFeedbackDataIndex += 1
                        Next
                    End If
                Else
                    ' A failed write closes the handle and clears LinkDeviceOK, so the next tick
                    ' tries to reconnect through Linkdevice_FT245R instead of reading.
                    FT_Close(FT_Handle)
                    LinkDeviceOK = False
                End If
            Else
                Linkdevice_FT245R(hardstr)
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("GetPressureData", ex.Message)
            MessageBox.Show(ex.Message & "数据:" & bytesReaded.ToString, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region
    Private Sub TimerRecord_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRecord.Tick
        If bMarkEvent Then
            ' The elapsed time divides the growth of tmpData since the mark by savingRate × 8. For
            ' example, 3200 new elements at a savingRate of 20 give 3200 \ 160 = 20, and the mark
            ' is cleared once this exceeds Event_spanTime.
            Event_CurrentTime = (tmpData.Length - Event_CurrentIndex) \ (savingRate * 8)

            If Event_CurrentTime > Event_spanTime Then
                bMarkEvent = False
            End If
        End If

        ' The wave is redrawn on every tick, whether or not a mark is active.
        WaveDrawPic()

    End Sub
    Private Sub tspDetInformation_Click(ByVal sender As Object, ByVal e As EventArgs)
        MessageBox.Show("连接激活")
    End Sub

#Region "呼吸训练"

    ''' <summary>
    ''' Stores "protocol:text" at the next slot and advances the count, which WriteBarRecordingEvent
    ''' uses as the number of lines to write.
    ''' </summary>
    Private Sub GetBarRecordingEvent(ByVal str As String, ByVal iProtecol As String)
        _TestBarStart(_nTestBarCount) = iProtecol + ":" + str
        _nTestBarCount += 1
    End Sub

    ''' <summary>
    ''' Rebuilds BarRecordingEvent.txt in the startup folder from scratch, with one line per stored
    ''' event in the order they were recorded.
    ''' </summary>
    Private Sub WriteBarRecordingEvent()
        If System.IO.File.Exists(Application.StartupPath + "\BarRecordingEvent.txt") Then
            System.IO.File.Delete(Application.StartupPath + "\BarRecordingEvent.txt")
        End If
        Dim fs As System.IO.StreamWriter = System.IO.File.CreateText(Application.StartupPath + "\BarRecordingEvent.txt")
        For ii As Integer = 0 To _nTestBarCount - 1
            fs.WriteLine(_TestBarStart(ii))
        Next
        fs.Close()
    End Sub

#End Region

#Region "启动监控数据"

#End Region

End Class

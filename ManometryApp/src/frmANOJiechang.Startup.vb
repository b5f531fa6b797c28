' Sets up the manometry recording form and drives its recording cycle. On load it turns on
' double-buffered user painting, builds cached bitmaps, rectangles, brushes, fonts and pens, reads
' settings files from the ini folder, and lays out the right-hand catheter drawing from
' RunChannels. StartRecord resets the shared buffers, index counters and event arrays, loads
' per-catheter calibration values and enables the timers. TimerRecord then repaints the wave on
' each tick, while Timer1 counts down a two-stage low/high calibration. Marker buttons write event
' codes at positions derived from the current data indices, and mouse handlers toggle per-channel
' bands on the wave display.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.DirectX.DirectSound
Imports System.Text


Partial Public Class frmANOJiechang
    Inherits System.Windows.Forms.Form

    Private Sub frmANOJiechang_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OptimizedDoubleBuffer, AllPaintingInWmPaint and UserPaint together make the form paint
        ' in one buffered pass. Opaque stops WinForms from erasing the background before each
        ' paint.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.Opaque, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        ' clsClass1 must exist before iniVariable runs, because iniVariable calls its SetColorAnti
        ' to build the mmHg and mark brushes.
        clsClass1 = New Class1
        clsgr_draw = New gr_iDraw
        clsgr_draw.Initialization_gr_iDraw()

        Me.WindowState = FormWindowState.Maximized
        iniVariable()
        ' A failed device link only produces a warning. Loading carries on, so the rest of the
        ' form is still built without hardware.
        If LinkDeviceOK = False Then MessageBox.Show("硬件设备连接失败，请检查电子放大器USB数据线连接口？", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)


        gg = Me.PictureBox1.CreateGraphics()

        ' The three ImageList images are copied into bitmaps at their native size. Image 0's width
        ' and height drive the slot rectangles and the PictureBox1 width below.
        tmpBit(0) = New Bitmap(ImageList1.Images(0), ImageList1.Images(0).Width, ImageList1.Images(0).Height)
        tmpBit(1) = New Bitmap(ImageList1.Images(1), ImageList1.Images(1).Width, ImageList1.Images(1).Height)
        tmpBit(2) = New Bitmap(ImageList1.Images(2), ImageList1.Images(2).Width, ImageList1.Images(2).Height)

        bmpBtn = New Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)
        Dim i As Integer = 0
        For i = 0 To 7
            ' Eight slots sit along the image. The x step is (i * Width) \ 6 because * binds
            ' tighter than \, so rounding does not accumulate. With Width 100 the slots start at
            ' 3, 19, 36, and so on, each 100\12 = 8 wide. The red, green and yellow sets differ
            ' only by a one- or two-pixel offset.
            tmpRectRed(i) = New Rectangle(3 + i * tmpBit(0).Width \ 6, 3, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next
        For i = 0 To 7
            tmpRectGreen(i) = New Rectangle(2 + i * tmpBit(0).Width \ 6, 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next
        For i = 0 To 7
            tmpRectYellow(i) = New Rectangle(1 + i * tmpBit(0).Width \ 6, 2, tmpBit(0).Width \ 12, tmpBit(0).Height \ 12)
        Next
        sdBrushes = New SolidBrush(Color.FromArgb(236, 233, 216))
        ' PictureBox1 is widened to 4/3 of the image width and right-aligned inside tspTask. With
        ' a 120-pixel image it becomes 160 wide, and its Left is tspTask.Width - 160.
        PictureBox1.Width = tmpBit(0).Width * 4 \ 3
        PictureBox1.Left = tspTask.Width - PictureBox1.Width
        RealTimer.Enabled = True

        '加载肛门数据
        ReadAnoToFile()
        Loadbmpicon()
        font_Mark10 = New Font("宋体", 10, FontStyle.Bold)
        font_Mark18 = New Font("宋体", 18, FontStyle.Bold)
        font_Mark13 = New Font("宋体", 13, FontStyle.Bold)
        font_mark200 = New Font("宋体", 200, FontStyle.Bold, GraphicsUnit.World)
        font_Mark15 = New Font("宋体", 15, FontStyle.Bold)
        pen1 = New Pen(Color.Red, 1)
        pen1.DashStyle = Drawing2D.DashStyle.Dash
        ' pen2 uses the anti colour of the wave background so it stays visible against whatever
        ' background colour is set.
        pen2 = New Pen(clsClass1.SetColorAnti(WaveClr(WaveColorIndex.Background)), 1)
        pen2.DashStyle = Drawing2D.DashStyle.Solid
        pen3 = New Pen(Color.White, 2)
        pen3.DashStyle = Drawing2D.DashStyle.Solid
        ' CalibrationSuccess starts False. tspbtnCalibration_Click copies calibrated values into
        ' the ini arrays only when this flag is True.
        CalibrationSuccess = False

        Panel3.Enabled = False

        iniAnoDaohang_parameter()
        Pro1 = True : Pro2 = True : Pro3 = True : Pro4 = True : Pro5 = True : Pro6 = True : Pro7 = True : Pro8 = True : Pro9 = True
        SessionPro1 = True : SessionPro2 = True : SessionPro3 = True : SessionPro4 = True : SessionPro5 = True : SessionPro6 = True
        btnAdjust.Visible = False

        '右边矩形波形初始化
        pictureRight_rect = New Rectangle(0, 0, Picture_Right.Width, Picture_Right.Height)
        pictureRight_bmp = New Bitmap(pictureRight_rect.Width, pictureRight_rect.Height)
        gr = Me.Picture_Right.CreateGraphics()
        pr_height = Me.Picture_Right.Height
        pr_width = Me.Picture_Right.Width
        ' r_H is the per-channel band height, computed with integer division. With height 500,
        ' juliHeight8 20 and 4 channels it is 120. RunChannels must be nonzero here, because \ by
        ' zero throws.
        r_H = (Me.Picture_Right.Height - juliHeight8) \ RunChannels
        ' The twelve points trace a closed outline whose x values are 30/50/120/140. It narrows
        ' between y = r_H and the last channel band. With r_H 120 and 4 channels, gPoint(3).y is
        ' 410 and gPoint(5).y is 530.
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
        For i = 0 To 11
            ' Point is a structure, so gPoint2 receives independent copies and can be changed
            ' without moving gPoint.
            gPoint2(i) = gPoint(i)
        Next i
        blk_brush = New SolidBrush(Color.FromArgb(52, 86, 134))
        f_brush = New SolidBrush(Color.FromArgb(252, 220, 200))
        ' The circles sit 25 pixels below the top of the second band and of the last band. Their x
        ' positions come from the existing circle_x and circle_wx fields.
        circle_y = r_H + 25
        circle_rect = New Rectangle(circle_x, circle_y, Circle_bj, Circle_bj)
        font_y = 0
        circle_wy = r_H * (RunChannels - 1) + 25
        circle_rectw = New Rectangle(circle_wx, circle_wy, Circle_bj, Circle_bj)

        circle_rectz = New Rectangle(circle_zx, circle_zy, Circle_bj, Circle_bj)

        font_wy = 0
        font_zy = 0
        ' Ball_rect starts fully above the visible area (y = -r_H) and is r_H + 20 tall.
        Ball_rect = New Rectangle(40, 0 - r_H, 90, r_H + 20)
        Time_right.Enabled = True
        '初始化阿片类药的状态变量
        iniAnal_P()
    End Sub
    ''' <summary>
    ''' Only a first line exactly equal to lowercase "true" sets T_LES.bmark. Any other text, or a
    ''' missing file, leaves it False.
    ''' </summary>
    Private Sub iniAnal_P()
        Dim str As String
        If File.Exists(Application.StartupPath & "\ini\Anal_P.a") Then
            Dim sr As StreamReader = File.OpenText(Application.StartupPath & "\ini\Anal_P.a")
            str = sr.ReadLine().ToString
            If str = "true" Then
                T_LES.bmark = True
            Else
                T_LES.bmark = False
            End If
            sr.Close()
        Else
            T_LES.bmark = False
        End If


    End Sub
    ''' <summary>
    ''' The binary layout is three records, each with four Booleans followed by three Int32 values,
    ''' in exactly this order. The file writer must use the same order. A shorter file makes
    ''' BinaryReader throw EndOfStreamException.
    ''' </summary>
    Private Sub iniAnoDaohang_parameter()
        If File.Exists(Application.StartupPath & "\ini\ano_daohang.a") Then
            Dim reader As New BinaryReader(File.Open(Application.StartupPath & "\ini\ano_daohang.a", FileMode.OpenOrCreate))
            For i As Integer = 0 To 2
                ANO_Daohang(i).TrainStrain = reader.ReadBoolean
                ANO_Daohang(i).TrainSquezze = reader.ReadBoolean
                ANO_Daohang(i).TrainRAIR = reader.ReadBoolean
                ANO_Daohang(i).TrainSession = reader.ReadBoolean
                ANO_Daohang(i).Train_SquezzeCount = reader.ReadInt32
                ANO_Daohang(i).Train_StrainCount = reader.ReadInt32
                ANO_Daohang(i).Train_RelaxTime = reader.ReadInt32
            Next i
            reader.Close()
        Else
            '赋初值
            For i As Integer = 0 To 2
                ' Without the file, all three records get every training step enabled, with counts
                ' of 10 and a relax time of 20.
                ANO_Daohang(i).TrainStrain = True
                ANO_Daohang(i).TrainSquezze = True
                ANO_Daohang(i).TrainRAIR = True
                ANO_Daohang(i).TrainSession = True
                ANO_Daohang(i).Train_SquezzeCount = 10
                ANO_Daohang(i).Train_StrainCount = 10
                ANO_Daohang(i).Train_RelaxTime = 20
            Next
        End If

    End Sub

    ''' <summary>
    ''' iniVariable sizes per-channel arrays from the current RunChannels. It also creates the
    ''' helper classes and takes the wave area's size, which the drawing code later uses.
    ''' </summary>
    Private Sub iniVariable()
        hTspToolHeight = tspTask.Height + stpBottom.Height
        ChannelRight = 50
        panBottom.Visible = False  '初始化不显示
        Dim i, TmpPaintChannels As Integer
        TmpPaintChannels = RunChannels
        ' RightRect and RightRectStatus hold one entry per running channel. Every status starts
        ' True, meaning every band is shown.
        ReDim RightRect(RunChannels - 1)
        ReDim RightRectStatus(RunChannels - 1)
        For i = 0 To RunChannels - 1
            RightRectStatus(i) = True
        Next

        For i = 0 To 7
            ' Eight brushes are always built for the eight wave colours, whatever RunChannels is,
            ' because mouse handlers and drawing index them directly.
            rectBrush(i) = New SolidBrush(WaveClr(i))
            kd_brush(i) = New SolidBrush(WaveClr(i))
            mmHg_Brush(i) = New SolidBrush(clsClass1.SetColorAnti(WaveClr(i)))
        Next
        mark_brush = New SolidBrush(clsClass1.SetColorAnti(WaveClr(WaveColorIndex.Background)))
        time_brush = New SolidBrush(Color.Blue)
        time_font = New Font("Times New Roman", 40, FontStyle.Bold)
        bResizeMark = True
        ' With upper bound TmpPaintChannels, bRectMark and RectMark have RunChannels + 1 elements.
        ' All marks are then cleared.
        ReDim Preserve bRectMark(TmpPaintChannels), RectMark(TmpPaintChannels)
        For i = 0 To bRectMark.Length - 1
            bRectMark(i) = False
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

        OperationType = 8

        MouseDwX = Me.Location.X
        iniLocationX = Me.Left
        iniLocationY = Me.Top

        ValueX = 60
        ValueY = 100
        MinValueY = ValueY 'angle 20061130
        Dim MarkNum, ii As Integer
        MarkNum = 255 \ RunChannels
        For i = 0 To RunChannels - 1
            ' Each entry is the bottom edge of channel i's band. With a wave height of 620,
            ' juliHeight8 of 20 and 4 channels the band is 150, giving 150, 300, 450 and 600.
            BaseChannelsValue(i) = ((picDisplayWave.Height - juliHeight8) \ RunChannels) * (i + 1)
        Next i


        For i = 0 To 14
            ' Images 4 and 5 are shrunk to half size. All fifteen get white made transparent so
            ' they overlay the wave cleanly.
            If i = 4 Or i = 5 Then
                Markbmp(i) = New Bitmap(ImageMark.Images(i), ImageMark.Images(i).Width \ 2, ImageMark.Images(i).Height \ 2)
            Else
                Markbmp(i) = New Bitmap(ImageMark.Images(i), ImageMark.Images(i).Width, ImageMark.Images(i).Height)
            End If
            Markbmp(i).MakeTransparent(Color.White)
        Next
        MarkPen = New Pen(Color.Red, 1)
        MarkPen.DashStyle = Drawing2D.DashStyle.DashDotDot

        ' A catheterLength of 0 means the catheter position is not yet set. The marker buttons
        ' check this and open frmCatheterLength instead of marking.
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
        ' DisplayPix is the pixels per sample, so that 60 * savingRate samples fill the width. It
        ' uses / and so keeps fractions. With width 1200 and savingRate 20 it is 1.
        DisplayPix = DisplayWaveWidth / (60 * savingRate)
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        bmp = New Bitmap(rect.Width, rect.Height)
        ' tmpData starts as a one-element array, and tmpCount resets alongside it.
        tmpData = New Single(0) {}
        tmpCount = 0
        dataSaving = False


    End Sub

#Region "tspTool_ButtonClick"

    Private Sub tspBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnClose.Click
        Me.Close()

    End Sub
    ''' <summary>
    ''' ActivationRect picks the band under the mouse and shows a hand cursor there. MouseDown and
    ''' MouseClick then act on iRectMark.
    ''' </summary>
    Private Sub ActivationRect(ByVal xyPoint As Point)
        Try
            Dim mouseToRec_min As Integer = 10000
            Dim mouseToRec As Integer = 0, set_ As Integer = 0
            picDisplayWave.Cursor = Cursors.Arrow
            ' iRectMark falls back to 0, so it always points at a valid band even when no band
            ' matches.
            iRectMark = 0
            ' The first band strictly containing Y wins. A Y on a border or outside every band
            ' shows no hand cursor.
            Dim iRect As Integer
            For iRect = 0 To RightRect.Length - 1
                If xyPoint.Y > RightRect(iRect).Y And xyPoint.Y < RightRect(iRect).Y + RightRect(iRect).Height Then
                    iRectMark = iRect
                    Exit For
                End If
            Next
            ' When no band matched, the For counter ends one past the last index, so iRect <
            ' Length is False and the cursor stays an arrow. The X test requires the pointer to be
            ' at or right of the band's left edge.
            If iRect < RightRect.Length AndAlso xyPoint.X >= RightRect(iRectMark).X Then picDisplayWave.Cursor = Cursors.Hand
        Catch ex As Exception
            ' Single quotes in the message are doubled so it can sit inside the SQL string
            ' literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','ActivationRect','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "ActivationRect_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' A click raises MouseDown before MouseClick. One click therefore toggles both RightRectStatus
    ''' and bRectMark for the same band.
    ''' </summary>
    Private Sub picDisplayWave_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseClick
        If picDisplayWave.Cursor = Cursors.Hand Then
            bRectMark(iRectMark) = Not bRectMark(iRectMark)
        End If
    End Sub

    Private Sub picDisplayWave_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseMove
        ActivationRect(e.Location)
    End Sub

    Private Sub tspTool_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tspTool.Paint
        Dim g As Graphics = e.Graphics
        Dim sdb As SolidBrush = New SolidBrush(Color.FromArgb(214, 223, 247))
        ' The panel rectangle is fixed at 462 pixels high, whatever the toolbar's height.
        Dim rect1 As Rectangle = New Rectangle(2, 28, tspTool.Width - 7, 462)
        g.FillRectangle(sdb, rect1)
        g.DrawRectangle(Pens.White, rect1)
        sdb.Dispose()
        LabInformation.BackColor = Color.FromArgb(214, 223, 247)

    End Sub
    Private Sub picDisplayWave_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDisplayWave.MouseDown
        If picDisplayWave.Cursor = Cursors.Hand Then
            RightRectStatus(iRectMark) = Not RightRectStatus(iRectMark)
            If RightRectStatus(iRectMark) = False Then
                ' A hidden band is painted with the shared white brush. Showing the band again
                ' rebuilds a brush from WaveClr. Indices above 7 keep the white brush, because the
                ' Select covers only 0–7.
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

#Region "tspTool_Button_Recode"

    Private Sub tspBtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnStart.Click
        StartRecord()
    End Sub
    ''' <summary>
    ''' StartRecord resets all recording state for a new session. Calibration also calls it first.
    ''' </summary>
    Private Sub StartRecord()

        ' ReDim with NumPoints as the upper bound gives NumPoints + 1 elements. The event arrays
        ' below match that size, so the indices derived by the marker methods fit.
        ReDim SaveData(NumPoints)
        ReDim DisplayData(NumPoints)
        Dim sr As StreamReader
        Dim i As Integer
        For i = 0 To MaxChannels - 1
            bAS(i) = False
        Next i
        SaveDataIndex = 0
        DisplayDataIndex = 0
        CollectDataIndex = 0

        iCustomerIconNum = 0


        ReDim eventArray(NumPoints)
        ReDim DefaultEventArray(NumPoints)
        ReDim UpDownDropEvent(NumPoints)
        ReDim strArray(50)
        ReDim strArrayDefaultSaving(50)
        ReDim CustomerIconArray(50)


        tmpCount = 0
        ReDim tmpData(tmpCount)
        SSCount = 0
        QSCount = 0
        ReDim StrainCount(NumPoints)
        ReDim SqueezeCount(NumPoints)


        StartDisplayWave = True
        TimerRecord.Enabled = True
        Timer2.Enabled = True
        tspBtnStart.Enabled = False
        tspBtnStop.Enabled = True
        tspBtnSave.Enabled = True
        bFirstGetData = True
        tspbtnCalibration.Enabled = False
        dataSaving = False

        ' The channel count is taken from CurrentRunChannels here. Arrays that iniVariable sized
        ' earlier keep their existing lengths.
        RunChannels = CurrentRunChannels

        strPatientID = strPatientNumber

        ' Without a catheter ini file, all eight channels get a zero low average and a calibration
        ' index of 1.
        If File.Exists(Application.StartupPath + "\ini\" & strCatheterName & ".ini") = False Then
            Dim j As Integer
            For j = 0 To 7
                iniAverageLow(j) = 0
                iniCalibrationIndex(j) = 1
            Next
        Else
            ' The file holds a heading line, a count line and eight low averages, then another
            ' heading, another count and eight calibration indices, for 20 lines in all. Headings
            ' and counts are read and discarded. Text converts to numbers implicitly. Finally
            ' closes the reader even if a line fails to parse.
            sr = File.OpenText(Application.StartupPath + "\ini\" & strCatheterName & ".ini")
            Try
            Dim xx As String = sr.ReadLine().ToString
            Dim ii As Integer = sr.ReadLine().ToString

            For i = 0 To 7
                iniAverageLow(i) = sr.ReadLine().ToString
            Next
            xx = sr.ReadLine().ToString
            ii = sr.ReadLine().ToString
            For i = 0 To 7
                iniCalibrationIndex(i) = sr.ReadLine().ToString
            Next
            Finally
                sr.Close()
            End Try
        End If

        Event_Index = 0
        Default_Index = 0

        Panel3.Enabled = True

        ReStartDaohang()
    End Sub

    ''' <summary>
    ''' The save routine runs only when the save button is already disabled. It takes fileLength as
    ''' the last written index, SaveDataIndex - 1.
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
        If dataSaving = True Then
            dataSaving = False
        End If
        ' Only Timer2 stops here. TimerRecord keeps running, so the wave display continues to
        ' repaint after Stop.
        Timer2.Enabled = False
    End Sub

    Private Sub tspBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnSave.Click, mtspSave.Click
        btnSaveClick()
    End Sub

    Private Sub tspBtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnStop.Click, mtspStop.Click
        Stoptspbtn()
    End Sub

    Private Sub TimerRecord_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRecord.Tick
        If bMarkEvent Then
            ' The elapsed count is integer-divided by savingRate * 8. With tmpData length 2000, an
            ' index of 400 and savingRate 20 it is 1600 \ 160 = 10. Once it exceeds Event_spanTime
            ' the event highlight ends.
            Event_CurrentTime = (tmpData.Length - Event_CurrentIndex) \ (savingRate * 8)
            If Event_CurrentTime > Event_spanTime Then
                bMarkEvent = False
            End If
        End If

        WaveDrawPic()


    End Sub


    Private Sub tspDetInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MessageBox.Show("连接激活")
    End Sub

    Private Sub tspbtnCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnCalibration.Click, mtspCab.Click
        Dim Result As System.Windows.Forms.DialogResult
        Try
            ' Recording is started before the prompt, so buffers and timers are live while the
            ' user places the catheter. Cancel only re-enables the Start button.
            StartRecord()
            Result = MessageBox.Show("在测压前，请进行压力校准！请把导管放在低位并保持5秒钟", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            If Result = DialogResult.OK Then
                reTime = DateTime.Now
                Timer1.Enabled = True
                bCalibrationStarted = True
                bCalibration = True
                tmpCalibrationIndex = 0
                TimerRecord.Enabled = True
                iCalibrationPoint = 0
                ' Values from an earlier successful calibration are kept as the ini defaults
                ' before the flag is cleared for the new run.
                If CalibrationSuccess Then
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
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','" & tspbtnCalibration.Text.Replace("'", "''") & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspbtnCalibration_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Timer1 runs a five-second countdown per stage. iCalibrationPoint 0 is the low stage and 50
    ''' is the high stage.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If bCalibrationStarted = True Then
            Dim tmpTime As TimeSpan = DateTime.Now - reTime
            ' Convert.ToInt64 rounds to the nearest whole second, with ties going to even. With
            ' longTime 0 and 3.4 s elapsed, lgTime is 3 and the label shows 2秒.
            Dim lgTime As Long = System.Convert.ToInt64(tmpTime.TotalSeconds)

            lgTime = longTime + lgTime
            Dim int1 As Integer = 5 - CInt(lgTime)
            Jiaoyan_str = int1.ToString + "秒"
            If int1 <= 0 Then
                Timer1.Enabled = False
                bCalibration = False
                Select Case iCalibrationPoint
                    Case 0
                        ' After the low result is acknowledged, sampling restarts into a fresh
                        ' one-element tmpCalibrationArray. The stage then advances to 50 whatever
                        ' button was pressed.
                        If MessageBox.Show(clsclsCalibration.LowerLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information) = DialogResult.OK Then
                            Timer1.Enabled = True
                            bCalibration = True
                            reTime = DateTime.Now
                            tmpCalibrationIndex = 0
                            ReDim tmpCalibrationArray(tmpCalibrationIndex)
                        End If
                        iCalibrationPoint = 50
                    Case 50
                        MessageBox.Show(clsclsCalibration.HeightLocationStop(tmpCalibrationArray), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' A failed high stage offers a retry that returns to stage 0 with a fresh
                        ' buffer. A success leaves bCalibration False and Timer1 stopped.
                        If CalibrationSuccess = False Then
                            If MessageBox.Show("校准失败， 请重新校准！", "Information", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                MessageBox.Show("请把导管放在低位并保持5秒钟。", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Timer1.Enabled = True
                                bCalibration = True
                                reTime = DateTime.Now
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

#End Region


#Region "Preset Toolbar"

    Private Sub tspWSwallow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspWSwallow.Click
        ' ChangeCurrentStatues runs before the marker, even when the marker is then refused for a
        ' missing catheter position.
        ChangeCurrentStatues()
        StrainMarkerbtn()
    End Sub

    Private Sub StrainMarkerbtn()
        ' With no catheter position set, the click opens the position dialog modally and records
        ' no marker.
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            StrainMarker()
            tspCancel.Enabled = True

        End If
    End Sub
    Private Sub StrainMarker()
        Try
            If dataSaving = True Then  '保存数据
                If bPause = False Then
                    ' Saved data interleaves channels, so dividing by CurrentRunChannels gives the
                    ' sample frame. SaveDataIndex 1603 with 4 channels gives frame 400.
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 222
                End If

            End If
            ' The display array is marked whether or not data is being saved or paused. Only the
            ' saved array depends on dataSaving and bPause.
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 222
            '上排事件统计
            SSCount += 1
            StrainCount(Default_Index) = SSCount
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','StrainMarker','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "StrainMarker_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspDSwallow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDSwallow.Click
        ChangeCurrentStatues()
        RelaxMarkerbtn()
    End Sub

    Private Sub RelaxMarkerbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            RelaxMarker()
            tspCancel.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' RelaxMarker follows the same indexing as StrainMarker but uses code 220 and keeps no
    ''' counter.
    ''' </summary>
    Private Sub RelaxMarker()
        Try
            If dataSaving = True Then  '保存数据
                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 220
                End If

            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 220

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','RelaxMarker','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "RelaxMarker_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspSolidFood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSolidFood.Click
        ChangeCurrentStatues()
        SqueezeMarkerbtn()
    End Sub
    ''' <summary>
    ''' This follows the same catheter-position check as the other marker buttons before calling
    ''' SqueezeMarker.
    ''' </summary>
    Private Sub SqueezeMarkerbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            SqueezeMarker()
            tspCancel.Enabled = True
        End If
    End Sub

#End Region

End Class

' Loads a saved anorectal manometry recording from the fixed file 12.ano beside the executable and
' lays out one square chart per channel-0 contraction, three per row, in a scrolling picture box.
' The loader fills the form's shared arrays (samples, event tags, per-peak tables and summary
' values), then GetMark_Count collects the contraction starts that define the charts, and Load
' sizes the chart arrays from that count before any painting. Paint draws every channel's trace
' around each start, shades the peak, and calls AutoAnalysisSelectMark until its pre-selection of
' charts at event 102 has completed once. Mouse move records which chart is under the cursor, and
' mouse down toggles that chart's selection.
Imports System.String
Imports System.Drawing.Printing
Public Class frmReportProperty
    Dim clsClass1 As Class1
    ''' <summary>
    ''' Highest sample index, so arrays sized with it hold 70001 samples per channel; a recording
    ''' with more points makes the loader throw and report failure.
    ''' </summary>
    Public Const MaxiArray As Integer = 70000
    Dim TotalPoint As Integer           ' 数据总长度
    Dim fHz As Integer                          '采集频率
    ''' <summary>
    ''' Pressure samples, channel-major: the first index is the channel 0 to 7, the second the
    ''' sample index below TotalPoint.
    ''' </summary>
    Dim TesoX(7, MaxiArray) As Single           'Combined output
    ''' <summary>
    ''' Event tag per sample; 0 means none, and 102 and 103 are the codes Paint labels, with 102
    ''' also driving the automatic selection.
    ''' </summary>
    Dim Tevent(MaxiArray) As Integer
    Dim sBalloon(49) As String
    ''' <summary>
    ''' Peak tables of 8 channels by 100 peaks; a peak slot counts as present when its Ptimes entry
    ''' is non-zero.
    ''' </summary>
    Dim Pvalue(7, 99) As Single
    Dim Ptimes(7, 99) As Integer
    Dim Pwidth(7, 99) As Single
    Dim iPstart(7, 99) As Integer
    ''' <summary>
    ''' Compacted list of channel-0 peak starts built by GetMark_Count; only row 0 is filled, and
    ''' entry j is the start sample of chart j.
    ''' </summary>
    Dim iPstart_p(7, 99) As Integer
    Dim Pbase(7, 99) As Single
    Dim PeakSplit(7, 99) As Integer
    Dim Eso_StomachBaseP(7) As Single
    Dim help As Single
    Dim Eso_iDeepBreathP(7) As Integer
    Dim StomachAveragePeakP(7) As Single
    Dim RIPpoint(7) As Integer
    Dim Eso_LESAverageP(7)
    Dim Eso_Catheter(7) As Single
    Dim Eso_LESLength(7) As Single
    Dim PeakNoPerChannel As Integer         '第一头点值（为休止压代用）
    Dim StomachBaseP(7) As Single
    Dim iDeepBreathP(7) As Integer
    Dim LESAverageP(7) As Single
    Dim Catheter(7) As Single
    Dim LESLength(7) As Single
    Dim bSelectTC(7) As Boolean       ' 由于hp分析只分析残余、jd、eso、ano所以设bW（7）是由jd、eso、ano提供的tosort不用管
    Dim iTotalChannels As Integer
    Dim RampDiscomfort As Integer
    Dim RampUrge As Integer
    Dim RampDefecation As Integer
    Dim Ramp1stSense As Integer
    Dim RAIRPresent As Integer               ' 肛直逆向收缩(RAIR)
    Dim RAIRAbsent As Integer
    Dim iPartyBalloon As Integer
    Dim AveSphincterLength As Single
    Dim MaxiRestingP As Single
    Dim MeaASSqueezeDelp As Single
    Dim MeanAAAqueezeDuration As Single
    Dim MeanRectumStrainDelP As Single
    Dim ASStrainDelPIncrease As Single
    Dim ContradictionaryP As Single
    Dim ASStrainDelPDecrease As Single
    Dim PhasicVolume(39) As Integer
    Dim iMale As Integer
    Dim mDiagnosed As String
    Dim PatientStudyID As Integer           '  病例排列
    Dim CatheterCM(7) As Single
    Dim sNote(49) As String
    Dim Patient_ID As String
    Dim Study_ID As String
    Dim iSymptom As Integer     '残余和jd不取七个字节，instr无需加一
    Dim iRect_count As Integer = 0 '选框个数
    Dim rBrush As SolidBrush       '选框被选中后的黄绿色
    Dim clr_wave(7) As Color    '肛门波型的颜色
    ''' <summary>
    ''' Chart squares, rebuilt on every paint and read by MouseMove for hit testing.
    ''' </summary>
    Dim Rect_Mark() As Rectangle '选择矩形的标记 
    ''' <summary>
    ''' Selection flag per chart; it is sized once in Load and not reset by Paint, so toggles
    ''' survive repaints.
    ''' </summary>
    Dim bSelect_Rect() As Boolean
    ''' <summary>
    ''' Index of the chart under the mouse; 200 means none.
    ''' </summary>
    Dim iRectNum As Integer = 200 ' 鼠标自动落在的矩阵框
    Dim bSelect_bmp() As Bitmap   ' 选择矩形的标记图
    ''' <summary>
    ''' Set once AutoAnalysisSelectMark finishes without an exception, so the pre-selection runs
    ''' only until it succeeds.
    ''' </summary>
    Dim bFirstLoad_select As Boolean = False  '首次加载标记判断
    Dim ResidualP(49), ResidualPWidth(49), ResidualArea(49) As Single '残余波的压力、巾宽、面积（峰B）
    Dim iStartRelaxation(49) As Integer '  残余波起始标记点
    Dim JDTotalContractions As Integer             '  jd总收缩次数
    Dim TotalWS As Integer             ' jd正常强力收缩次数
    Dim iIneffectiveMotilityContractions As Integer ' jd无效蠕动次数
    Dim iDistalHighP As Integer            '        jd远端高压性收缩次数
    Dim iDistaLongW As Integer            '         jd远端巾宽过长次数
    Dim UESAverageP(7) As Single        '  食道、残余
    Dim LESPeakAveP(7), LESValleyAveP(7) As Single ' 残余波的压力、巾宽、面积（峰B）
    Dim UESLength(7), UESLocation(7), UESResidualP(7) As Single
    Dim UES_Coordinated As Integer

    Private Sub frmReportProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Path As String
        Panel1.Location = New Point(0, 0)
        PictureBox1.Location = New Point(10, 10)
        PictureBox1.Width = Me.Width - 40
        ' The file name is fixed; if the file is missing or fails to parse, iRect_count stays 0
        ' and no charts are drawn.
        Path = Application.StartupPath & "\12.ano"
        If LoadingDataFromDrElbelor("ano", Path) Then
            iRect_count = GetMark_Count()
        End If
        ' ReDim takes the upper bound, so each array gets iRect_count + 1 elements; they must
        ' exist before the first Paint, which indexes them.
        ReDim Rect_Mark(iRect_count)
        ReDim bSelect_Rect(iRect_count)
        ReDim bSelect_bmp(iRect_count)
        '--------------------------------------防止图片框显示不全-----------------------------------------
        Dim Rect_Width As Single = (PictureBox1.Width - 80) / 3
        ' The height fits every row of square charts: a picture box 860 wide gives Rect_Width 260,
        ' and 7 charts need 3 rows, so the height is 3 × 260 + 100 = 880.
        Dim iround As Integer = iRect_count \ 3
        If iRect_count Mod 3 <> 0 Then
            PictureBox1.Height = (iround + 1) * Rect_Width + 100
        Else
            PictureBox1.Height = iround * Rect_Width + 100
        End If

        '-------------------------------------设置选择矩形的兰色透明填充色-----------------------------------
        rBrush = New SolidBrush(Color.FromArgb(125, Color.Blue))
        ' Trace colour per channel index; the pattern repeats every four channels.
        clr_wave(0) = Color.DarkGreen
        clr_wave(1) = Color.Red
        clr_wave(2) = Color.DarkSeaGreen
        clr_wave(3) = Color.Blue
        clr_wave(4) = Color.DarkGreen
        clr_wave(5) = Color.Red
        clr_wave(6) = Color.DarkSeaGreen
        clr_wave(7) = Color.Blue
    End Sub

    ''' <summary>
    ''' Parses the recording by reading fields in the exact order and types they were written, so
    ''' any change here must match the writer field for field. Returns False for a missing file, a
    ''' header mismatch in the ano branch, an unhandled filter, or any exception such as a truncated
    ''' file or more samples than the arrays hold.
    ''' </summary>
    Private Function LoadingDataFromDrElbelor(ByVal filter_str As String, ByVal data_path As String) As Boolean
        clsClass1 = New Class1
        Try
            Select Case filter_str
                ' The eso layout carries an extra PeakSplit field per peak and esophageal summary
                ' blocks in place of the anorectal ones; Load only requests the ano layout.
                Case "eso"
                    'Open a file4
                    Using binr4 As New System.IO.BinaryReader(IO.File.Open(data_path, IO.FileMode.Open))
                    Dim strPF As String = binr4.ReadString
                    If strPF = "MANOLAB ANORECTAL TECHNOLOGY" Then
                        Dim strDataVer As String = binr4.ReadString
                        Dim bDiagnosed As Byte
                        Dim bShowMark As Integer ' HP22
                        Dim i As Integer
                        For i = 0 To 7
                            ' Eight channel-name strings are read only to advance the stream.
                            strPF = binr4.ReadString
                        Next i
                        TotalPoint = binr4.ReadInt32
                        fHz = binr4.ReadInt32
                        For i = 0 To 7 ' teso x
                            For j As Integer = 0 To TotalPoint - 1
                                TesoX(i, j) = binr4.ReadSingle
                            Next j
                        Next i
                        Dim ito As Integer
                        For i = 0 To TotalPoint - 1
                            Tevent(i) = binr4.ReadInt32
                            If Tevent(i) <> 0 Then ito = Tevent(i)
                            ' In files tagged Version 1.01, event codes from 1 to 49 are doubled
                            ' on load, e.g. 3 becomes 6; codes of 50 and above, such as 102 and
                            ' 103, are left unchanged.
                            If strDataVer = "Version 1.01" And Tevent(i) < 50 And Tevent(i) > 0 Then Tevent(i) *= 2
                        Next i
                        For m As Integer = 0 To 7
                            For n As Integer = 0 To 99
                                Pvalue(m, n) = binr4.ReadSingle
                                Ptimes(m, n) = binr4.ReadInt32
                                Pwidth(m, n) = binr4.ReadSingle
                                iPstart(m, n) = binr4.ReadInt32
                                Pbase(m, n) = binr4.ReadSingle
                                PeakSplit(m, n) = binr4.ReadInt32
                            Next n
                        Next m
                        PeakNoPerChannel = binr4.ReadInt32
                        For j As Integer = 0 To 7
                            Eso_StomachBaseP(j) = binr4.ReadSingle
                            ' help is a scratch target for fields that are read only to keep the
                            ' stream aligned.
                            help = binr4.ReadSingle
                            Eso_iDeepBreathP(j) = binr4.ReadInt32
                            StomachAveragePeakP(j) = binr4.ReadSingle
                            LESAverageP(j) = binr4.ReadSingle
                            Catheter(j) = binr4.ReadSingle
                            LESLength(j) = binr4.ReadSingle
                            Eso_Catheter(j) = binr4.ReadSingle
                            Eso_LESLength(j) = binr4.ReadSingle
                            bDiagnosed = binr4.ReadByte
                            bSelectTC(j) = False
                        Next j
                        bShowMark = binr4.ReadInt32
                        For c As Integer = 0 To 49
                            ResidualP(c) = binr4.ReadSingle
                            ResidualPWidth(c) = binr4.ReadSingle
                            ResidualArea(c) = binr4.ReadSingle
                            iStartRelaxation(c) = binr4.ReadInt32
                        Next c
                        iTotalChannels = binr4.ReadInt32
                        JDTotalContractions = binr4.ReadInt32
                        TotalWS = binr4.ReadInt32
                        ' Seventeen Int32 fields are skipped.
                        For i = 0 To 16  '   17
                            binr4.ReadInt32()
                        Next i
                        ' These counts are stored as Single and converted to Integer on
                        ' assignment.
                        iIneffectiveMotilityContractions = binr4.ReadSingle  'jd
                        iDistalHighP = binr4.ReadSingle
                        iDistaLongW = binr4.ReadSingle
                        For i = 0 To 3   '  4
                            help = binr4.ReadSingle
                        Next i
                        For i = 0 To 7
                            UESAverageP(i) = binr4.ReadSingle
                        Next i
                        For i = 0 To 7
                            help = binr4.ReadSingle
                        Next i
                        For i = 0 To 7
                            ' This second pass replaces the LESAverageP values read in the
                            ' per-channel block above.
                            LESAverageP(i) = binr4.ReadSingle
                            LESValleyAveP(i) = binr4.ReadSingle
                            UESLength(i) = binr4.ReadSingle
                            UESLocation(i) = binr4.ReadSingle
                            UESResidualP(i) = binr4.ReadSingle
                        Next i
                        UES_Coordinated = binr4.ReadInt32 'hp25

                    End If
                    End Using
                    Return True
                Case "ano"
                    ' A missing file returns False without opening anything.
                    If IO.File.Exists(data_path) Then
                        Using binr4 As New System.IO.BinaryReader(IO.File.Open(data_path, IO.FileMode.Open))
                        Dim strPF As String = binr4.ReadString
                        Dim obj As Object
                        obj = clsClass1.GetData_Type(strPF)
                        If strPF = "MANOLAB ANORECTAL TECHNOLOGY" Then
                            Dim strDataVer As String = binr4.ReadString
                            Dim bDiagnosed As Byte
                            Dim i, j As Integer
                            For i = 0 To 7
                                strPF = binr4.ReadString
                            Next i
                            TotalPoint = binr4.ReadInt32
                            fHz = binr4.ReadInt32
                            For i = 0 To 7 ' teso x
                                For j = 0 To TotalPoint - 1
                                    TesoX(i, j) = binr4.ReadSingle
                                Next j
                            Next i
                            Dim itt As Integer
                            For i = 0 To TotalPoint - 1
                                Tevent(i) = binr4.ReadInt32
                                If Tevent(i) <> 0 Then itt = Tevent(i)
                                If strDataVer = "Version 1.01" And Tevent(i) < 50 And Tevent(i) > 0 Then Tevent(i) *= 2
                            Next i
                            For j = 0 To 49
                                sBalloon(j) = binr4.ReadString
                            Next j
                            ' Anorectal peak records have five fields; unlike the eso layout there
                            ' is no PeakSplit.
                            For i = 0 To 7
                                For j = 0 To 99
                                    Pvalue(i, j) = binr4.ReadSingle
                                    Ptimes(i, j) = binr4.ReadInt32
                                    Pwidth(i, j) = binr4.ReadSingle
                                    iPstart(i, j) = binr4.ReadInt32
                                    Pbase(i, j) = binr4.ReadSingle
                                Next j
                            Next i
                            PeakNoPerChannel = binr4.ReadInt32
                            For j = 0 To 7
                                StomachBaseP(j) = binr4.ReadSingle
                                iDeepBreathP(j) = binr4.ReadInt32
                                LESAverageP(j) = binr4.ReadSingle
                                Catheter(j) = binr4.ReadSingle
                                LESLength(j) = binr4.ReadSingle
                                bDiagnosed = binr4.ReadByte
                                bSelectTC(j) = False
                            Next j
                            ' Whole-study summary values follow the per-channel block, followed by
                            ' the 40 phasic volumes and iMale.
                            iTotalChannels = binr4.ReadInt32
                            RampDiscomfort = binr4.ReadInt32
                            RampUrge = binr4.ReadInt32
                            RampDefecation = binr4.ReadInt32
                            Ramp1stSense = binr4.ReadInt32
                            RAIRPresent = binr4.ReadInt32
                            RAIRAbsent = binr4.ReadInt32
                            iPartyBalloon = binr4.ReadInt32
                            AveSphincterLength = binr4.ReadSingle
                            MaxiRestingP = binr4.ReadSingle
                            MeaASSqueezeDelp = binr4.ReadSingle
                            MeanAAAqueezeDuration = binr4.ReadSingle
                            MeanRectumStrainDelP = binr4.ReadSingle
                            ASStrainDelPIncrease = binr4.ReadSingle
                            ContradictionaryP = binr4.ReadSingle
                            ASStrainDelPDecrease = binr4.ReadSingle
                            For j = 0 To 39
                                PhasicVolume(j) = binr4.ReadInt32
                            Next j
                            iMale = binr4.ReadInt32
                            binr4.Close()

                            AutoAnalysisSelectMark()
                            Return True
                        Else
                            ' A file without the expected header is treated as not yet analysed:
                            ' the user is told, and Load then draws no charts.
                            MessageBox.Show("请分析后再打印!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            binr4.Close()
                            Return False

                        End If
                        End Using
                    End If
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the start sample of every channel-0 peak with non-zero Ptimes, in order, into the
    ''' front of iPstart_p. Returns that count, or 0 when there are none.
    ''' </summary>
    Private Function GetMark_Count() As Integer 'get all data size
        Dim mk As Integer = 0
        Dim j As Integer
        For j = 0 To 99
            If Ptimes(0, j) <> 0 Then
                iPstart_p(0, mk) = iPstart(0, j)
                mk += 1
            End If
        Next j
        Return mk
    End Function

    ''' <summary>
    ''' Redraws every chart from the loaded arrays. Each square holds iTotalChannels horizontal
    ''' lanes of height zhanbi = Rect_Width / iTotalChannels, and zhanbi_kd scales pressure so that
    ''' 100 units fill one lane, e.g. 260 px with 4 channels gives 65 px lanes and 0.65 px per unit.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        e.Graphics.FillRectangle(Brushes.White, New Rectangle(10, 10, Me.Width - 20, Me.Height - 20))
        Dim Rect_Width As Single = (PictureBox1.Width - 80) / 3
        Dim zhanbi As Single = Rect_Width / iTotalChannels      '比例
        Dim zhanbi_kd As Single = zhanbi / 100

        ' Rect_Mark and bSelect_bmp are recreated on each paint while bSelect_Rect is not, so
        ' chart selections persist across repaints.
        ReDim Rect_Mark(iRect_count)
        ReDim bSelect_bmp(iRect_count)
        Dim iround As Integer = 0 ' 第几行
        Dim ix As Integer = 0  ' 第几列
        ' Retried on each paint until it completes once.
        If Not bFirstLoad_select Then AutoAnalysisSelectMark()
        Dim mark_x As Integer ' 标记波起点的横坐标
        '================================矩形标记====================================
        For j As Integer = 0 To iRect_count - 1
            ix += 1
            ' Every third chart starts a new row: j = 3 moves to column 1 of row 1, at y = 10 +
            ' (Rect_Width + 20).
            If j Mod 3 = 0 And j <> 0 Then
                ix = 1
                iround += 1
            End If
            Rect_Mark(j) = New Rectangle(20 + (ix - 1) * (20 + Rect_Width), 10 + iround * (Rect_Width + 20), Rect_Width, Rect_Width)
            If bSelect_Rect(j) Then
                e.Graphics.DrawRectangle(New Pen(Color.Red, 2), Rect_Mark(j))
            Else
                e.Graphics.DrawRectangle(Pens.Blue, Rect_Mark(j))
            End If
            ' Lines at each lane boundary below the top edge divide the square into one lane per
            ' channel.
            For i As Integer = 0 To iTotalChannels - 1
                If i <> 0 Then  ' 最上面的横线不用画
                    e.Graphics.DrawLine(Pens.Black, 20 + (ix - 1) * (20 + Rect_Width), 10 + iround * (Rect_Width + 20) + i * zhanbi, Rect_Width + 20 + (ix - 1) * (20 + Rect_Width), 10 + iround * (Rect_Width + 20) + i * zhanbi)
                End If
            Next

            '================================画管内压力波====================================        
            If iPstart_p(0, j) <> 0 Then
                ' A chart whose start sample is 0 gets no traces. The window starts five seconds
                ' before the contraction and spans Rect_Width samples at one pixel per sample;
                ' e.g. fHz 10, start 1000 and width 260 give samples 950 to 1210.
                Dim startpoint As Integer = iPstart_p(0, j) - 5 * fHz ' 设置坐标起始点start位置--往前5秒
                If startpoint <= 0 Then startpoint = 0
                Dim endpoint As Integer = iPstart_p(0, j) + Rect_Width - 5 * fHz '设置坐标结束点end位置
                ' Clamped to the recording length; the loop below also reads sample k + 1.
                If endpoint >= TotalPoint Then endpoint = TotalPoint
                For i As Integer = 0 To iTotalChannels - 1 'draw iTotalChannels waveform
                    Dim t_x As Integer = 20 + (ix - 1) * (20 + Rect_Width)
                    ' t_y is the bottom of lane i; pressure is plotted upward from it.
                    Dim t_y As Single = 10 + iround * (Rect_Width + 20) + (i + 1) * zhanbi
                    ' Tracks the highest pressure in the window, starting from -200, to give the
                    ' height of the shaded block.
                    Dim height As Integer = -200
                    Dim wavePen As New Pen(clr_wave(i), 1)
                    For k As Integer = startpoint To endpoint - 1
                        e.Graphics.DrawLine(wavePen, t_x, t_y - TesoX(i, k) * zhanbi_kd, t_x + 1, t_y - TesoX(i, k + 1) * zhanbi_kd)

                        height = Math.Max(height, TesoX(i, k))
                        ' mark_x is the pixel column of the contraction start, where the shaded
                        ' block begins.
                        If k = iPstart_p(0, j) Then
                            mark_x = t_x
                        End If
                        Dim ievnet_str As String = ""
                        ' Event labels go at the top-left corner of the chart, so a tagged sample
                        ' inside the window is drawn once per channel at the same spot.
                        Select Case Tevent(k)
                            Case 102 ' 提肛
                                ievnet_str = "提肛"
                            Case 103 ' 排便
                                ievnet_str = "排便"
                        End Select
                        If ievnet_str <> "" Then
                            e.Graphics.DrawString(ievnet_str.ToString, New System.Drawing.Font("宋体", 10, FontStyle.Regular), Brushes.Red, 20 + (ix - 1) * (20 + Rect_Width), 10 + iround * (Rect_Width + 20))
                        End If
                        t_x += 1
                    Next
                    wavePen.Dispose()
                    ' Peak width in seconds times fHz gives samples, which equal pixels here; e.g.
                    ' 2.5 s at 10 Hz is 25 px.
                    Dim width As Integer = Pwidth(0, j) * fHz
                    ' The translucent block runs from the lane baseline up to this channel's
                    ' highest pressure in the window.
                    e.Graphics.FillRectangle(rBrush, New Rectangle(mark_x, t_y - height * zhanbi_kd, width, height * zhanbi_kd))
                Next i
            End If
        Next j
    End Sub

    ''' <summary>
    ''' For each sample tagged 102, finds the rest-pressure-channel peaks that start there. A peak
    ''' rising less than 40 above its base pre-selects the chart of the contraction that starts at
    ''' that sample; for example, Pvalue 85 with Pbase 50 gives 35, which is selected.
    ''' </summary>
    Private Function AutoAnalysisSelectMark() As Boolean
        Try
            Dim AddSum As Single = 0
            Dim iRpChannel As Object
            ' The channel comes from GetRestPressureChannel, which falls back to 0.
            iRpChannel = GetRestPressureChannel()
            Dim liFeiCount As Integer = 0
            For i As Integer = 0 To TotalPoint - 1
                If Tevent(i) = 102 Then ' 提肛
                    For j As Integer = 0 To 99
                        ' Scans all 100 peak slots of that channel for a peak starting at exactly
                        ' this sample.
                        If iPstart(iRpChannel, j) = i Then
                            Dim height As Single = Pvalue(iRpChannel, j) - Pbase(iRpChannel, j)
                            ' The chart whose contraction starts at this sample. bSelect_Rect is
                            ' still Nothing while the file loads, so the scan fails there and
                            ' Paint repeats it.
                            If height < 40 Then
                                For k As Integer = 0 To UBound(bSelect_Rect) - 1
                                    If iPstart_p(0, k) = i Then bSelect_Rect(k) = True
                                Next
                            End If
                            AddSum += height
                            liFeiCount += 1
                        End If
                    Next
                End If
            Next
            AddSum /= liFeiCount
            ' Reached only when no exception occurred, which stops Paint from repeating the scan.
            bFirstLoad_select = True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the first channel whose LESAverageP is non-zero; when all eight are zero, the
    ''' function's default value 0 is returned.
    ''' </summary>
    Private Function GetRestPressureChannel() As Integer
        Dim i As Integer
        For i = 0 To 7
            If LESAverageP(i) <> 0 Then
                GetRestPressureChannel = i
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Hit-tests against the squares Paint last built; the strict comparisons exclude the borders.
    ''' The Hand cursor marks a hit and is what MouseDown checks, while iRectNum keeps the hit
    ''' index, or 200 for none.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim j As Integer
        iRectNum = 200
        For j = 0 To iRect_count - 1
            If e.X > Rect_Mark(j).Left And e.X < Rect_Mark(j).Right Then
                If e.Y > Rect_Mark(j).Top And e.Y < Rect_Mark(j).Bottom Then
                    iRectNum = j
                    PictureBox1.Cursor = Cursors.Hand
                    Exit For
                Else
                    PictureBox1.Cursor = Cursors.Arrow
                End If
            Else
                PictureBox1.Cursor = Cursors.Arrow
            End If
        Next j
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        If PictureBox1.Cursor = Cursors.Hand Then
            ' Toggles the chart under the cursor; Refresh repaints so its border turns red, or
            ' back to blue.
            bSelect_Rect(iRectNum) = Not bSelect_Rect(iRectNum)
            PictureBox1.Refresh()
        End If
    End Sub

End Class

''' <summary>
''' Loads one recorded two-channel pressure file and redraws it as a scrollable, zoomable chart.
''' LoadData fills the sample arrays, the training-interval start/end arrays and the optional
''' per-interval targets. The Load handler then rejects recordings under 1800 samples and starts
''' Timer1. On each tick WaveDrawPic clears an off-screen bitmap and calls WaveDraw, which reads the
''' scroll bar, Adjust_X, Kedu_Max (both changed by toolbar buttons) and the last mouse position to
''' draw axes, target bars, traces, interval statistics and a cursor readout. The six display
''' settings in inisetClr are read from an ini file at load and written back on close.
''' </summary>
Public Class frmDisplayVirtualBio
    ''' <summary>
    ''' Created in the Load handler; WaveDraw uses its ConvertToTimeString for axis labels and its
    ''' ConvertToCsng_Point for the statistics text.
    ''' </summary>
    Private clsClass1 As Class1
    '显示数据
    Private DisplayData1() As Single
    ''' <summary>
    ''' Channel 2 samples, plotted above the bottom baseline for train types 1, 2 and 5.
    ''' </summary>
    Private Displaydata2() As Single
    ''' <summary>
    ''' Number of sample pairs read by LoadData. It also sets the scroll range and closes an
    ''' interval the file leaves open.
    ''' </summary>
    Private vDisplayDataIndex As Integer
    '显示时间记录
    Private TimeTrainData1() As Integer
    Private TimeTrainData2() As Integer
    ''' <summary>
    ''' Count of interval boundary values in the file, made even by LoadData. Half of it is the
    ''' number of intervals.
    ''' </summary>
    Private vTimeTrainDataIndex As Integer = 0
    '描述训练压力数据(记录模式,1-自适应式便秘康复治疗,2-大便失禁康复治疗)
    Private Train_value() As Integer
    ''' <summary>
    ''' Off-screen frame buffer, sized to pic_Display and recreated on resize.
    ''' </summary>
    Private bmp As Bitmap
    Private rect As Rectangle
    Private StartView As Boolean = False
    ''' <summary>
    ''' Pixels kept free below the plot for the time labels.
    ''' </summary>
    Private bottomDir As Integer = 50
    ''' <summary>
    ''' Pixels kept free on the left for the Y labels; the plotted data starts at this x.
    ''' </summary>
    Private leftDir As Integer = 50
    ''' <summary>
    ''' Dashed red pen for the two horizontal baselines.
    ''' </summary>
    Private penkedu As System.Drawing.Pen
    '--颜色设定--
    Private Kedu_Max As Integer = 410
    ''' <summary>
    ''' Horizontal zoom. At 0 or above, each sample spans Adjust_X + 1 pixels. Below 0, each pixel
    ''' shows every |Adjust_X|-th sample. The buttons keep it between -21 and 11.
    ''' </summary>
    Private Adjust_X As Integer = 0
    ''' <summary>
    ''' Settings by index: 0 background, 1 channel 1 trace, 2 channel 2 trace, 3 axes and scale, 4
    ''' interval fill colour, 5 interval fill alpha, which is taken from TrackBar1.
    ''' </summary>
    Private inisetClr(5) As Integer
    ''' <summary>
    ''' Last mouse position over pic_Display. WaveDraw compares its X with each plotted column.
    ''' </summary>
    Private Mouse_xy As System.Drawing.Point
    ''' <summary>
    ''' Cursor readout values. They keep their last values on ticks where no column matches the
    ''' mouse X.
    ''' </summary>
    Private data_y As Integer = 0
    Private data_y2 As Integer = 0
    Private data_value As Single = 0
    Private data_value2 As Single = 0

    ''' <summary>
    ''' Set from the file's second line. It picks the window title, and "bio" with type 1 adds the
    ''' pressure-difference line.
    ''' </summary>
    Public file_type As String = ""
    ''' <summary>
    ''' Training type from the file (1, 2, 3 or 5; 1 when the file names none). It chooses which
    ''' channels, scale and labels are drawn.
    ''' </summary>
    Private iTraintype As Integer = 1
    '-------------------------------------------------------------------------------
    '
    ' Windows.Forms 显示方式
    '
    '-------------------------------------------------------------------------------

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The whole chart is redrawn on every tick, so changes to scroll, zoom, colour and the
        ' mouse show up without any explicit invalidation.
        WaveDrawPic()
    End Sub

    Private Sub WaveDrawPic()
        Try
            ' The bitmap Graphics is stored in g, which WaveDraw also uses for the time labels and
            ' disposes at its end. A new one is created on each tick.
            g = Graphics.FromImage(bmp)
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
            ' Clearing with the background colour first stops the previous frame from showing
            ' through.
            g.FillRectangle(New SolidBrush(btnBackColor.BackColor), rect)
            WaveDraw(g)
            ' The finished frame is copied to the screen in one call, so partly drawn states are
            ' never visible.
            Using gScreen As Graphics = pic_Display.CreateGraphics()
                gScreen.DrawImage(bmp, 0, 0)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WaveDrawPic_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' Draws in a fixed order: scale, target bars behind the traces, traces with time ticks,
    ''' translucent interval overlays with statistics, then the cursor. Later layers paint over
    ''' earlier ones.
    ''' </summary>
    Private Sub WaveDraw(ByVal gg As Graphics)

        Dim index As Integer = 0
        Dim bottomheight As Integer
            Dim jg As Single
        '显示刻度
        Dim i As Integer
            Dim j As Integer
        Dim jg2 As Single
        Dim i2 As Integer
            Dim amp As Single
        Try
            ' Height of the plot above the time axis; channel 2 is plotted upward from this line.
            bottomheight = pic_Display.Height - bottomDir
            
            ' Types 1 and 3 split the height into two halves of five major divisions each. Types 2
            ' and 5 use five divisions over the full height. For example, a picture 460 pixels
            ' high gives bottomheight 410, so jg is 41 for type 1 and 82 for type 2.
            If iTraintype = 1 Or iTraintype = 3 Then
                jg = bottomheight / 2 / 5
            End If
            If iTraintype = 2 Or iTraintype = 5 Then
                jg = bottomheight / 5
            End If


            '时间轴
            gg.DrawLine(New Pen(Color.FromArgb(inisetClr(3)), 1), leftDir, 0, leftDir, bottomheight)
            gg.DrawLine(penkedu, 0, bottomheight, pic_Display.Width, bottomheight)
            ' For types 1 and 3 this is the mid-height baseline of channel 1; for types 2 and 5 it
            ' coincides with the bottom line.
            gg.DrawLine(penkedu, 0.0!, jg * 5, pic_Display.Width, jg * 5)
            gg.DrawString("mmHg", New Font("宋体", 10), New SolidBrush(Color.FromArgb(inisetClr(3))), 5, 5)

            '绘制刻度
            i = 0
            j = 0
            ' Minor ticks fall every tenth of a major division.
            jg2 = jg / 10
            ' i2 is the major division below which no minor ticks are drawn.
            i2 = 10

            If iTraintype = 1 Then
                i2 = 10
            End If
            If iTraintype = 2 Or iTraintype = 5 Then
                i2 = 5
            End If

            ' There are 11 major ticks. Labels count down from Kedu_Max to 0 over the upper half
            ' and repeat over the lower half; with Kedu_Max 410 they read 410, 328, 246, 164, 82,
            ' 0, 328, 246, 164, 82, 0.
            For i = 0 To 10
                gg.DrawLine(New Pen(Color.FromArgb(inisetClr(3)), 1), leftDir - 8, i * jg, leftDir, i * jg)
                If i <= 5 Then
                    '上半部
                    gg.DrawString(((Kedu_Max \ 5) * (5 - i)).ToString(), New Font("宋体", 10), New SolidBrush(Color.FromArgb(inisetClr(3))), leftDir - 30, i * jg - 5)
                Else
                    '下半部
                    gg.DrawString(((Kedu_Max \ 5) * (10 - i)).ToString(), New Font("宋体", 10), New SolidBrush(Color.FromArgb(inisetClr(3))), leftDir - 30, i * jg - 5)

                End If

                ' Minor ticks fill the division below tick i, and the middle one is drawn longer.
                If i <> i2 Then
                    For j = 0 To 9
                        If j = 5 Then
                            gg.DrawLine(New Pen(Color.FromArgb(inisetClr(3)), 1), leftDir - 7, i * jg + jg2 * j, leftDir, i * jg + jg2 * j)
                        Else
                            gg.DrawLine(New Pen(Color.FromArgb(inisetClr(3)), 1), leftDir - 5, i * jg + jg2 * j, leftDir, i * jg + jg2 * j)
                        End If
                    Next
                End If
            Next

            If iTraintype = 1 Then
                ' amp is mmHg per pixel, and a sample plots at baseline - value / amp. With
                ' Kedu_Max 410 and bottomheight 410, amp is 2.
                amp = Kedu_Max / (bottomheight / 2)
            End If
            If iTraintype = 2 Or iTraintype = 5 Or iTraintype = 3 Then
                amp = Kedu_Max / (bottomheight / 2)
            End If

            '确定数据显示的起始index
            Dim index_start As Integer = 0

            ' One scroll unit is five samples. If a full window from the scroll position fits in
            ' the data, the view starts there; otherwise it is right-aligned to the last sample.
            ' For example, with 1000 columns, 1800 samples and scroll value 200, 1000 + 1000 >
            ' 1800, so the start is 800.
            If HScrollBarMax.Value * 5 + pic_Display.Width - leftDir <= vDisplayDataIndex Then
                index_start = HScrollBarMax.Value * 5
            Else
                index_start = vDisplayDataIndex - pic_Display.Width + leftDir
                If index_start < 0 Then index_start = 0
            End If
            Dim rect_fra As Rectangle
            '-------------------------
            '（数据库采样为1秒）
            '*****************************
            Dim hrizon_ratio As Single
            ' Pixels per sample, used to place interval boxes. Adjust_X 2 gives 3 pixels; Adjust_X
            ' -4 gives 0.25. Both 0 and -1 give 1.
            If Adjust_X >= 0 Then
                hrizon_ratio = Adjust_X + 1
            Else
                hrizon_ratio = 1 / System.Math.Abs(Adjust_X)
            End If
            '*************************************************
            Dim tmp_value_length As Integer = vTimeTrainDataIndex \ 2
            If Train_value IsNot Nothing Then tmp_value_length = Math.Min(Train_value.Length, tmp_value_length)
            '时间轴显示训练区域
            For i = 0 To tmp_value_length - 1
                If TimeTrainData1(i) > index_start Then
                    '时间差(秒) * 秒间隔 + 显示起始时间
                    rect_fra = New Rectangle((TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 0, (TimeTrainData2(i) - TimeTrainData1(i)) * hrizon_ratio, bottomheight)
                    ' bottomheight \ 2 is the channel 1 baseline; DrawTrainTarget doubles it to
                    ' reach the channel 2 baseline.
                    DrawTrainTarget(gg, i, rect_fra.Left, bottomheight \ 2, rect_fra.Width, amp)
                    index += 1
                End If
            Next

            Dim index_data As Integer = 0
            ' Short time ticks every 10 samples, with a labelled tick every 100, counted on the
            ' absolute sample index so they move with the data when scrolling.
            Dim jgkd As Integer = 10
            Dim index_kd As Integer = 10
            '小于0往右推进(两点连线是：水平方向压缩的图形)
            If Adjust_X >= 0 Then
                ' Segment count is the number of columns divided by pixels per sample, capped by
                ' the samples left. For example, 1000 columns at Adjust_X 1 give 500 segments.
                ' Each segment reads sample i + 1, which stays in bounds because the arrays have
                ' one element past the count.
                Dim data_length As Integer = Math.Min((pic_Display.Width - leftDir) \ (Adjust_X + 1), vDisplayDataIndex - index_start)
                For i = 0 To data_length - 1
                    If iTraintype = 1 Or iTraintype = 3 Then
                        ' y = baseline - value / amp, so higher pressure draws higher on screen.
                        gg.DrawLine(New Pen(Color.FromArgb(inisetClr(1)), 2), index_data + leftDir, bottomheight \ 2 - DisplayData1(index_start + i) / amp, index_data + leftDir + Adjust_X + 1, bottomheight \ 2 - DisplayData1(index_start + i + 1) / amp)
                    End If
                    If iTraintype = 1 Or iTraintype = 2 Or iTraintype = 5 Then
                        gg.DrawLine(New Pen(Color.FromArgb(inisetClr(2)), 2), index_data + leftDir, bottomheight - Displaydata2(index_start + i) / amp, index_data + leftDir + Adjust_X + 1, bottomheight - Displaydata2(index_start + i + 1) / amp)
                    End If


                    Dim time_string As String = ""
                    If ((index_start + i) Mod (10 * index_kd)) = 0 Then '10*10
                        time_string = clsClass1.ConvertToTimeString(index_start + i, index_kd)
                        ' The label is centred on its tick using the measured width and placed one
                        ' text height below the axis.
                        Dim size As SizeF = g.MeasureString(time_string, New Font("宋体", 8, FontStyle.Regular, GraphicsUnit.Pixel))
                        g.DrawLine(Pens.Black, index_data + leftDir, bottomheight, index_data + leftDir, bottomheight + 5)
                        g.DrawString(time_string, New Font("宋体", 8, FontStyle.Regular), _
                        New SolidBrush(Color.Black), index_data + leftDir - size.Width \ 2, bottomheight + size.Height)
                    ElseIf ((index_start + i) Mod index_kd) = 0 Then
                        time_string = clsClass1.ConvertToTimeString(index_start + i, index_kd)
                        Dim size As SizeF = g.MeasureString(time_string, New Font("宋体", 8, FontStyle.Regular, GraphicsUnit.Pixel))
                        g.DrawLine(Pens.Black, index_data + leftDir, bottomheight, index_data + leftDir, bottomheight + 3)
                    End If

                    ' The readout updates only when the mouse X lands exactly on a segment start.
                    ' Between sample columns the previous values remain.
                    If Mouse_xy.X = index_data + leftDir Then
                        If iTraintype = 1 Or iTraintype = 3 Then
                            data_y = bottomheight \ 2 - DisplayData1(index_start + i) / amp
                            data_value = DisplayData1(index_start + i)
                        End If
                        If iTraintype = 1 Or iTraintype = 2 Or iTraintype = 5 Then
                            data_y2 = bottomheight - Displaydata2(index_start + i) / amp
                            data_value2 = Displaydata2(index_start + i)
                        End If
                    End If
                    index_data += (Adjust_X + 1)
                Next
            Else
                '********** 1/2 ***********
                Dim data_length As Integer = (pic_Display.Width - leftDir)
                Dim data1(), data2() As Single
                ReDim data1(data_length)
                ReDim data2(data_length)
                Dim index_data1 As Integer = 0
                ' Pulls the start back so the decimated window ends at the last sample. tmp is
                ' computed before the clamp to 0 below, so on a short recording the copy loop
                ' stops at the last sample and the remaining columns keep 0. For example, 1000
                ' columns at Adjust_X -2 need 2000 samples; with 1800, the start becomes -200 and
                ' tmp 1800.
                If index_start + data_length * Math.Abs(Adjust_X) > vDisplayDataIndex Then
                    index_start = vDisplayDataIndex - data_length * Math.Abs(Adjust_X)
                End If
                Dim tmp As Integer = index_start + data_length * Math.Abs(Adjust_X)
                If index_start < 0 Then index_start = 0
                For i = index_start To tmp - 1 Step Math.Abs(Adjust_X)
                    data1(index_data1) = DisplayData1(i)
                    data2(index_data1) = Displaydata2(i)
                    index_data1 += 1
                Next

                index_data1 = 0
                For i = 0 To data_length - 1
                    If iTraintype = 1 Or iTraintype = 3 Then
                        gg.DrawLine(New Pen(Color.FromArgb(inisetClr(1)), 2), i + leftDir, bottomheight \ 2 - data1(i) / amp, i + leftDir + 1, bottomheight \ 2 - data1(i + 1) / amp)
                    End If
                    ' In this branch channel 2 is drawn for every train type.
                    gg.DrawLine(New Pen(Color.FromArgb(inisetClr(2)), 2), i + leftDir, bottomheight - data2(i) / amp, i + leftDir + 1, bottomheight - data2(i + 1) / amp)

                    Dim time_string As String = ""
                    Dim tmpx As Integer = 0
                    If Adjust_X <= 1 Then
                        tmpx = 1
                    Else
                        tmpx = Math.Abs(Adjust_X)
                    End If

                    ' Ticks test the absolute index of the sample shown in the column. index_data1
                    ' advances |Adjust_X| per column, so a tick appears only where that index
                    ' lands on a multiple of the spacing.
                    If (index_start + index_data1) Mod (10 * tmpx * index_kd) = 0 Then
                        time_string = clsClass1.ConvertToTimeString(index_start + index_data1, index_kd)
                        Dim size As SizeF = g.MeasureString(time_string, New Font("宋体", 8, FontStyle.Regular, GraphicsUnit.Pixel))
                        g.DrawLine(Pens.Black, i + leftDir, bottomheight, i + leftDir, bottomheight + 5)
                        g.DrawString(time_string, New Font("宋体", 8, FontStyle.Regular), _
                        New SolidBrush(Color.Black), i + leftDir - size.Width \ 2, bottomheight + size.Height)
                    ElseIf ((index_start + index_data1) Mod (tmpx * index_kd)) = 0 Then
                        time_string = clsClass1.ConvertToTimeString(index_start + index_data1, index_kd)
                        Dim size As SizeF = g.MeasureString(time_string, New Font("宋体", 8, FontStyle.Regular, GraphicsUnit.Pixel))
                        g.DrawLine(Pens.Black, i + leftDir, bottomheight, i + leftDir, bottomheight + 3)
                    End If
                    '*********************************
                    index_data1 += Math.Abs(Adjust_X)
                    ' In this branch the channel 1 readout is taken only for type 1.
                    If Mouse_xy.X = i + leftDir Then
                        If iTraintype = 1 Then
                            data_y = bottomheight \ 2 - data1(i) / amp
                            data_value = data1(i)
                        End If
                        data_y2 = bottomheight - data2(i) / amp
                        data_value2 = data2(i)
                    End If
                Next
            End If
            '时间轴显示训练区域
            For i = 0 To tmp_value_length - 1
                If TimeTrainData1(i) > index_start Then
                    '绘制训练坐标
                    '时间差(秒) * 秒间隔 + 显示起始时间
                    rect_fra = New Rectangle((TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 0, (TimeTrainData2(i) - TimeTrainData1(i)) * hrizon_ratio, bottomheight)
                    gg.FillRectangle(New SolidBrush(Color.FromArgb(inisetClr(5), Color.FromArgb(inisetClr(4)))), rect_fra)
                    If Train_value Is Nothing Then
                        ' Labels the interval with its 1-based number, followed by its target when
                        ' targets were loaded.
                        gg.DrawString("第" & (i + 1).ToString & "次训练", New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 0)
                    Else

                        gg.DrawString("第" & (i + 1).ToString & "次训练：" & Train_value(i).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 0)
                    End If
                    ' Index 0 holds channel 1 statistics and index 1 channel 2. Maxima start at 0
                    ' by default, so a reported maximum is never below 0.
                    Dim value_max(1) As Single
                    Dim value_sum(1) As Single
                    Dim value_min(1) As Single
                    Dim value_count As Integer = TimeTrainData2(i) - TimeTrainData1(i)

                    ' 用第一个值做最小值
                    If iOperationType = 1 Or iOperationType = 3 Then
                        value_min(0) = DisplayData1(TimeTrainData1(i))
                    End If
                    If iOperationType = 1 Or iOperationType = 2 Or iOperationType = 5 Then
                        value_min(1) = Displaydata2(TimeTrainData1(i))
                    End If
                    ' Walks the value_count samples from the interval start, accumulating max, min
                    ' and sum.
                    For j = TimeTrainData1(i) To TimeTrainData1(i) + value_count - 1
                        If iTraintype = 1 Or iTraintype = 3 Then
                            value_max(0) = Math.Max(DisplayData1(j), value_max(0))
                            value_min(0) = Math.Min(DisplayData1(j), value_min(0))
                            value_sum(0) += DisplayData1(j)
                        End If
                        value_max(1) = Math.Max(Displaydata2(j), value_max(1))
                        value_min(1) = Math.Min(Displaydata2(j), value_min(1))
                        value_sum(1) += Displaydata2(j)
                    Next
                    ' Sum becomes the average. A zero-length interval gives a Single 0/0, which
                    ' yields NaN rather than an exception.
                    value_sum(0) = value_sum(0) / value_count

                    If iTraintype = 1 Or iTraintype = 3 Then
                        gg.DrawString("最大值(mmHg):" & clsClass1.ConvertToCsng_Point(value_max(0), 2).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 20)
                        gg.DrawString("平均值(mmHg):" & clsClass1.ConvertToCsng_Point(value_sum(0), 2).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 35)
                        gg.DrawString("最小值(mmHg):" & clsClass1.ConvertToCsng_Point(value_min(0), 2).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 50)
                    End If
                    If iTraintype = 1 Or iTraintype = 2 Or iTraintype = 5 Then
                        ' The channel 2 average is taken here, before the pressure-difference line
                        ' below uses value_sum(1). Type 1 always passes through this branch first.
                        value_sum(1) = value_sum(1) / value_count
                        gg.DrawString("最大值(mmHg):" & clsClass1.ConvertToCsng_Point(value_max(1), 2).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 70)
                        gg.DrawString("平均值(mmHg):" & clsClass1.ConvertToCsng_Point(value_sum(1), 2).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 85)
                        gg.DrawString("最小值(mmHg):" & clsClass1.ConvertToCsng_Point(value_min(1), 2).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 100)
                    End If

                    ' The sample count is divided by 10 as whole seconds, plus 1. For example, 0
                    ' to 9 samples show 1 and 25 samples show 3.
                    Dim keep_time As Single = value_count \ 10 + 1
                    gg.DrawString("训练持续时间(S):" & clsClass1.ConvertToCsng_Point(keep_time, 2).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 120)
                    ' The target line for type 2 and the difference line for type 1 share y 140;
                    ' they never appear together.
                    If iTraintype = 2 AndAlso Train_value IsNot Nothing Then
                        gg.DrawString("提肛训练目标值(mmHg):" & clsClass1.ConvertToCsng_Point(Train_value(i), 2).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 140)
                    End If
                    If file_type = "bio" And iTraintype = 1 Then
                        ' Average of channel 1 minus average of channel 2 over the interval.
                        gg.DrawString("排便压差:" & clsClass1.ConvertToCsng_Point((value_sum(0) - value_sum(1)), 2).ToString, New Font("宋体", 10, FontStyle.Bold), Brushes.Black, (TimeTrainData1(i) - index_start) * hrizon_ratio + leftDir, 140)
                    End If
                ElseIf TimeTrainData1(i) <= index_start And TimeTrainData2(i) > index_start Then
                    '对于部分在窗口激活显示区域内，部分在外面的数据
                    rect_fra = New Rectangle(leftDir, 0, (TimeTrainData2(i) - index_start) * hrizon_ratio, bottomheight)
                    gg.FillRectangle(New SolidBrush(Color.FromArgb(inisetClr(5), Color.FromArgb(inisetClr(4)))), rect_fra)
                End If
            Next

            ' Cursor: a vertical line at the mouse X, a horizontal line at the channel 1 readout
            ' height, and a value with a dot for each shown channel.
            Dim pp As Pen
            pp = New Pen(Color.Red, 1)
            gg.DrawLine(pp, Mouse_xy.X, 0, Mouse_xy.X, pic_Display.Height)
            gg.DrawLine(pp, leftDir, data_y, pic_Display.Width, data_y)
            If iTraintype = 1 Or iTraintype = 3 Then
                gg.DrawString(Format(data_value, "0.0"), New Font("宋体", 10, FontStyle.Bold), Brushes.Black, Mouse_xy.X, data_y)
                gg.FillEllipse(Brushes.DarkRed, New Rectangle(Mouse_xy.X - 4, data_y - 4, 8, 8))
            End If
            If iTraintype = 1 Or iTraintype = 2 Or iTraintype = 5 Then
                gg.DrawString(Format(data_value2, "0.0"), New Font("宋体", 10, FontStyle.Bold), Brushes.Black, Mouse_xy.X, data_y2)
                gg.FillEllipse(Brushes.DarkBlue, New Rectangle(Mouse_xy.X - 4, data_y2 - 4, 8, 8))
            End If
            ' Disposes the bitmap Graphics that WaveDrawPic created for this frame.
            gg.Dispose()

        Catch ex As Exception
            ' Any drawing error stops the timer so the message is not raised again on every tick.
            ' index reports how many target bars had been drawn.
            Timer1.Enabled = False
            MessageBox.Show(ex.Message.ToString & ", " & index.ToString, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try
    End Sub
    '*******************************************************************************
    Private Sub DrawTrainTarget(ByVal g As Graphics, ByVal h As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal yamp As Single)
        ' With no targets loaded, no bars are drawn.
        If Train_value Is Nothing Then Exit Sub
        If h > Train_value.Length Then Exit Sub
        ' A zero scale would make the height division meaningless, so the method returns.
        If yamp = 0.0F Then Exit Sub
        ' Bar height in pixels is the target divided by mmHg per pixel; for example, a target of
        ' 100 at amp 2 gives 50.
        Dim hgt As Integer = CType(Train_value(h) / yamp, Integer)
        '下降曲线
        If iTraintype = 1 Then
            ' Type 1: a bar rises from the mid baseline to the target, plus a fixed 10-pixel strip
            ' at the bottom baseline (y * 2).
            Dim rec1 As Rectangle = New Rectangle(x, y - hgt, width, hgt)
            g.FillRectangle(New SolidBrush(Color.DarkGreen), rec1)
            Dim rec2 As Rectangle = New Rectangle(x, y * 2 - 10, width, 10)
            g.FillRectangle(New SolidBrush(Color.DarkGreen), rec2)
        ElseIf iTraintype = 2 Or iTraintype = 5 Then
            ' Types 2 and 5: a single bar rising from the bottom baseline.
            Dim rec1 As Rectangle = New Rectangle(x, y * 2 - hgt, width, hgt)
            g.FillRectangle(New SolidBrush(Color.DarkGreen), rec1)
        End If
       
    End Sub
    '*******************************************************************************

    Private Sub frmDisplayVirtualBio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Double buffering and opaque user painting reduce flicker on the form itself; the chart
        ' is still drawn by the timer.
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.Opaque, True)
        SetStyle(ControlStyles.UserPaint, True)

        pic_Display.BorderStyle = BorderStyle.Fixed3D
        WindowState = System.Windows.Forms.FormWindowState.Maximized

        penkedu = New Pen(Color.Red, 1)
        penkedu.DashStyle = Drawing2D.DashStyle.DashDotDot
        ' The buffer must exist before the first tick; Resize replaces it whenever the picture box
        ' changes size.
        bmp = New Bitmap(pic_Display.Width, pic_Display.Height)
        rect = New Rectangle(0, 0, pic_Display.Width, pic_Display.Height)
        clsClass1 = New Class1
        ' Colours are loaded before any drawing, because WaveDraw reads inisetClr on every frame.
        iniSetDisplayColor()
        ' The file path is the start-up folder joined with vBioPath. The timer starts only when
        ' loading succeeds.
        If LoadData(Application.StartupPath + vBioPath) Then
            Dim title As String = ""
            If iTraintype = 1 Then
                title = "自适应式便秘康复治疗"
            ElseIf iTraintype = 2 Then
                title = "大便失禁康复治疗"
            ElseIf iTraintype = 5 Then
                title = "凯格尔训练"
            ElseIf iTraintype = 3 Then
                title = "腹压训练"
            End If
            Select Case file_type
                Case "bio"
                    Me.Text = "生物反馈——" & title & "数据浏览"
                Case "fbio"
                    Me.Text = "生物反馈——腹压训练数据浏览"
                Case "gbio"
                    Me.Text = "生物反馈——肛门松驰训练数据浏览"
            End Select

            ' Recordings under 1800 samples are refused. Closing the form here also runs
            ' FormClosing, which saves the colour settings.
            If vDisplayDataIndex < 1800 Then
                MessageBox.Show("该文件训练时间小于3分钟，被视为非法数据！", "Warning", MessageBoxButtons.OK)
                Timer1.Dispose()
                Me.Close()
                Exit Sub
            End If
            StartView = True
            Timer1.Enabled = True
            ' Each scroll unit covers five samples, matching the multiply by 5 in WaveDraw; 1800
            ' samples give a maximum of 359.
            Me.HScrollBarMax.Maximum = vDisplayDataIndex \ 5 - 1
        End If

    End Sub

    Private Sub iniSetDisplayColor()
        Try
            ' Six lines, one integer each, in inisetClr order. A short or non-numeric file raises
            ' an exception that is shown in a message; later entries stay 0 and the colour buttons
            ' are not updated.
            If System.IO.File.Exists(Application.StartupPath + "\ini\virtualBioClr") Then
                Dim objstr As System.IO.StreamReader = System.IO.File.OpenText(Application.StartupPath + "\ini\virtualBioClr")
                Try
                    Dim g As Integer = 0
                    For g = 0 To 5
                        inisetClr(g) = CInt(objstr.ReadLine.ToString)
                    Next g
                Finally
                    objstr.Close()
                End Try
            Else
                inisetClr(0) = Color.Black.ToArgb
                inisetClr(1) = Color.White.ToArgb
                inisetClr(2) = Color.White.ToArgb
                inisetClr(3) = Color.White.ToArgb
                inisetClr(4) = Color.Aqua.ToArgb
                ' The overlay alpha is out of 255, so 125 is about half transparent.
                inisetClr(5) = 125
            End If
            btnBackColor.BackColor = Color.FromArgb(inisetClr(0))
            btnClr1.BackColor = Color.FromArgb(inisetClr(1))
            btnClr2.BackColor = Color.FromArgb(inisetClr(2))
            btnBiaoClr.BackColor = Color.FromArgb(inisetClr(3))
            btnMarkClr.BackColor = Color.FromArgb(inisetClr(4))
            ' The stored alpha must lie within TrackBar1's range, or this assignment throws.
            TrackBar1.Value = inisetClr(5)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Reads, line by line: a version string, the file type, an optional train type name, the
    ''' sample count, one line per channel for each sample, a marker line, the boundary count with
    ''' its start/end values, and optionally a target marker with a count and values. It returns
    ''' True only on a complete read; after an exception it returns False by default.
    ''' </summary>
    Private Function LoadData(ByVal Data_Path As String) As Boolean
        Dim objstr As System.IO.StreamReader = Nothing
        Try
            Dim i As Integer = 0
            Dim dm As String = ""
            If System.IO.File.Exists(Data_Path) = True Then
                Dim objFileInfo As New System.IO.FileInfo(Data_Path)
                Dim lenth As Integer = CInt(objFileInfo.Length)
                If lenth <= 0 Then
                    MsgBox("文件长度为0，无法读取", MsgBoxStyle.Information, "读取生物反馈文档bio")
                    Return False
                Else
                    objstr = System.IO.File.OpenText(Data_Path)
                End If
                ' The version string is compared as text below, character by character, not
                ' numerically.
                Dim tmp_rhythm As String = objstr.ReadLine.ToString
                file_type = objstr.ReadLine.ToString
                ' An unknown type line is read as the sample count itself. Likewise, an unknown
                ' training name is taken as the count and the type stays 1.
                If file_type = "bio" Or file_type = "fbio" Or file_type = "gbio" Then
                    Dim train_type As String = objstr.ReadLine.ToString
                    If train_type = "自适应式便秘训练" Then
                        iTraintype = 1
                        dm = objstr.ReadLine.ToString
                        vDisplayDataIndex = CInt(dm)
                    ElseIf train_type = "大便失禁训练" Then
                        iTraintype = 2
                        dm = objstr.ReadLine.ToString
                        vDisplayDataIndex = CInt(dm)
                    ElseIf train_type = "凯格尔训练" Then
                        iTraintype = 5
                        dm = objstr.ReadLine.ToString
                        vDisplayDataIndex = CInt(dm)
                    ElseIf train_type = "腹压训练" Then
                        iTraintype = 3
                        dm = objstr.ReadLine.ToString
                        vDisplayDataIndex = CInt(dm)
                    Else
                        vDisplayDataIndex = CInt(train_type)
                    End If
                Else
                    vDisplayDataIndex = CInt(file_type)
                End If
                ' Files older than that version carry the count again on an extra line, which
                ' replaces the one already read.
                If tmp_rhythm < "1.2.0.1" Then

                    vDisplayDataIndex = CInt(objstr.ReadLine.ToString)
                End If
                ReDim DisplayData1(0 To vDisplayDataIndex)
                ReDim Displaydata2(0 To vDisplayDataIndex)
                ' Samples are interleaved: a channel 1 line followed by a channel 2 line.
                For i = 0 To vDisplayDataIndex - 1
                    DisplayData1(i) = CSng(objstr.ReadLine.ToString)
                    Displaydata2(i) = CSng(objstr.ReadLine.ToString)
                Next
                ' Without this marker line, the file is rejected as a different kind of data.
                If objstr.ReadLine.ToString = "写入训练坐标时间" Then
                    vTimeTrainDataIndex = CInt(objstr.ReadLine.ToString)
                    ' An odd count means the last interval has a start but no end. It is closed at
                    ' the last sample and the count is made even. For example, 5 values give 2
                    ' full pairs, a third start ending at vDisplayDataIndex, and a count of 6.
                    If vTimeTrainDataIndex Mod 2 <> 0 Then
                        ReDim TimeTrainData1(0 To (vTimeTrainDataIndex + 1) \ 2)
                        ReDim TimeTrainData2(0 To (vTimeTrainDataIndex + 1) \ 2)
                        For i = 0 To (vTimeTrainDataIndex + 1) \ 2 - 2
                            TimeTrainData1(i) = CInt(objstr.ReadLine.ToString)
                            TimeTrainData2(i) = CInt(objstr.ReadLine.ToString)
                        Next
                        TimeTrainData1((vTimeTrainDataIndex + 1) \ 2 - 1) = CInt(objstr.ReadLine.ToString)
                        TimeTrainData2((vTimeTrainDataIndex + 1) \ 2 - 1) = vDisplayDataIndex
                        vTimeTrainDataIndex += 1
                    Else
                        ReDim TimeTrainData1(0 To vTimeTrainDataIndex \ 2)
                        ReDim TimeTrainData2(0 To vTimeTrainDataIndex \ 2)
                        For i = 0 To vTimeTrainDataIndex \ 2 - 1
                            TimeTrainData1(i) = CInt(objstr.ReadLine.ToString)
                            TimeTrainData2(i) = CInt(objstr.ReadLine.ToString)
                        Next
                    End If
                Else
                    MessageBox.Show("该数据不是虚拟生物反馈训练数据", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    objstr.Close()
                    Return False
                End If
                ' Targets are optional. At end of file ReadLine returns Nothing, which compares
                ' unequal to the marker, so the section is skipped.
                If objstr.ReadLine = "写入训练压力值" Then
                    Dim train_length As Integer
                    train_length = CInt(objstr.ReadLine.ToString)
                    ReDim Train_value(0 To train_length - 1)
                    For i = 0 To train_length - 1
                        Train_value(i) = CInt(objstr.ReadLine.ToString)
                    Next
                End If
                objstr.Close()
                Return True
            Else
                MessageBox.Show("该数据文件不存在！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If


        Catch ex As Exception
            If objstr IsNot Nothing Then objstr.Close()
            MessageBox.Show(ex.Message, "LoadData_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub btnBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackColor.Click

        ' On cancel the current colour is kept.
        If ClrDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        btnBackColor.BackColor = ClrDialog.Color
        inisetClr(0) = ClrDialog.Color.ToArgb
    End Sub

    Private Sub frmDisplayVirtualBio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A zero-width picture box, as when minimised, would make the Bitmap constructor throw, so
        ' resizing is skipped.
        If pic_Display.Width <> 0 Then
            If bmp IsNot Nothing Then bmp.Dispose()
            bmp = New Bitmap(pic_Display.Width, pic_Display.Height)
            rect = New Rectangle(0, 0, pic_Display.Width, pic_Display.Height)
        End If

    End Sub

    Private Sub btnClr1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClr1.Click
        If ClrDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        btnClr1.BackColor = ClrDialog.Color
        inisetClr(1) = ClrDialog.Color.ToArgb
    End Sub

    Private Sub btnClr2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClr2.Click
        If ClrDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        btnClr2.BackColor = ClrDialog.Color
        inisetClr(2) = ClrDialog.Color.ToArgb
    End Sub

    Private Sub btnBiaoClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBiaoClr.Click
        If ClrDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        btnBiaoClr.BackColor = ClrDialog.Color
        inisetClr(3) = ClrDialog.Color.ToArgb
    End Sub

    Private Sub btnMarkClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMarkClr.Click
        If ClrDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        btnMarkClr.BackColor = ClrDialog.Color
        inisetClr(4) = ClrDialog.Color.ToArgb
    End Sub

    Private Sub tspYbtn_f_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspYbtn_f.Click
        ' Lowest reachable value is 35; Kedu_Max \ 5 sets the step between labels.
        If Kedu_Max >= 40 Then
            Kedu_Max = Kedu_Max - 5
        Else
            MessageBox.Show("已经是Y轴最小值", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub tspYbtn_s_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspYbtn_s.Click
        If Kedu_Max <= 500 Then
            Kedu_Max = Kedu_Max + 5
        Else
            MessageBox.Show("已经是Y轴最大值", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub tspXbtn_f_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspXbtn_f.Click
        ' The check is made before the increment, so 11 is the highest value reached.
        If Adjust_X <= 10 Then
            Adjust_X += 1
        Else
            MessageBox.Show("已经是X轴最大值", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    Private Sub tspXbtn_s_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspXbtn_s.Click
        ' The lowest value reached is -21, meaning every 21st sample per pixel.
        If Adjust_X >= -20 Then
            Adjust_X -= 1
        Else
            MessageBox.Show("已经是X轴最小值", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' The alpha takes effect on the next tick because WaveDraw reads it on each frame.
        inisetClr(5) = TrackBar1.Value
    End Sub

    Private Sub frmDisplayVirtualBio_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Settings are saved on every close, including the close forced by a short recording.
        WriteParameterToFile()
        Timer1.Dispose()
    End Sub
    Private Sub WriteParameterToFile()
        Try
            ' The file is rewritten one value per line in the same order iniSetDisplayColor reads.
            ' If the ini folder is missing, CreateText throws and the error is shown.
            If System.IO.File.Exists(Application.StartupPath + "\ini\virtualBioClr") Then
                System.IO.File.Delete(Application.StartupPath + "\ini\virtualBioClr")
            End If
            Dim objStrm As System.IO.StreamWriter
            objStrm = System.IO.File.CreateText(Application.StartupPath + "\ini\virtualBioClr")
            Dim g As Integer = 0
            For g = 0 To 5
                objStrm.WriteLine(inisetClr(g).ToString)
            Next
            objStrm.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '*******************************************************************************
    Private Sub pic_Display_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Display.MouseMove
        ' WaveDraw reads only X, comparing it with column positions on the next tick.
        Mouse_xy.X = e.X
        Mouse_xy.Y = e.Y
    End Sub
End Class

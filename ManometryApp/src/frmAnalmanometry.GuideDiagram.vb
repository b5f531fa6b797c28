' Runs the guided anal-manometry workflow and its live schematic diagram on the main form. The
' relax, adjust and restart buttons move through the guide's steps. They use the step flags and
' the event-marking fields bMarkEvent, Event_CurrentIndex and Event_spanTime, which the rest of
' the form shares. Time_right redraws the catheter schematic into pictureRight_bmp on every tick.
' The mouse handlers drag the inner, outer and third markers, and that drag moves the polygon
' vertices the timer draws. The menu items forward to toolbar buttons, and a timer hands buffered
' biofeedback data to DataDispose.
Imports System.Data.OleDb
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Math
Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

#Region "导航专用变量"

#End Region

    ''' <summary>
    ''' Sets the prompt from the main symptom and the ANO_Daohang guide entry: index 0 for the first
    ''' symptom, 1 for the second, 2 for the rest. The constipation branch tests the strain flag
    ''' first, while the incontinence branch tests squeeze first.
    ''' </summary>
    Private Sub btnRelax_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRelax.Click
        RelaxMarkerbtn()
        Select Case strMainSymptom
            Case "便秘"
                If ANO_Daohang(0).TrainStrain Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '排便' 键！"
                ElseIf ANO_Daohang(0).TrainSquezze Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '提肛' 键！"
                End If
            Case "大便失禁"
                If ANO_Daohang(1).TrainSquezze Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '提肛' 键！"
                ElseIf ANO_Daohang(1).TrainStrain Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '排便' 键！"
                End If
            Case Else
                If ANO_Daohang(2).TrainStrain Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '排便' 键！"
                ElseIf ANO_Daohang(2).TrainSquezze Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '提肛' 键！"
                End If
        End Select
        ' Swapping the buttons means the next press goes to btnOperation and not to another relax.
        btnRelax.Visible = False
        btnOperation.Visible = True
        ' The first relax after the Pro7 step has been cleared gets a 120-long event window.
        ' Clearing Pro7_1 makes that happen only once, and every later relax gets a 20-long
        ' window.
        If Pro7 = False And Pro7_1 = True Then
            ' The event window starts at the current end of tmpData, so the span is counted from
            ' the samples already recorded.
            Event_CurrentIndex = tmpData.Length
            bMarkEvent = True
            Event_spanTime = 120
            Pro7_1 = False
        Else
            Event_CurrentIndex = tmpData.Length
            bMarkEvent = True
            Event_spanTime = 20
        End If
    End Sub

    ''' <summary>
    ''' Baseline adjustment is refused while tspBtnStart is still enabled, meaning recording has not
    ''' started.
    ''' </summary>
    Private Sub btnAdjust_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdjust.Click
        If tspBtnStart.Enabled = True Then
            MsgBox("还未开始检查记录，无法操作")
            Exit Sub
        End If
        ' A pending event window (bMarkEvent still True) blocks the adjustment, and the user is
        ' told how long is left.
        If bMarkEvent = False Then
            adjust_Baseline()
            btnOperation.Enabled = True

            ' After one adjustment the button disables itself and enables btnOperation, so the
            ' guide can only move forward.
            btnAdjust.Enabled = False
            RichTextBox1.Text = "基线调整完毕后，请点击 ‘下一步’ 按钮！"
            Event_CurrentIndex = tmpData.Length
            bMarkEvent = True
            ' A short 5-long window starts, which blocks another adjustment until it runs out.
            Event_spanTime = 5
        Else
            ' The remaining wait is shown as Event_spanTime minus Event_CurrentTime. For example,
            ' a span of 20 with 7 elapsed shows 13.
            MessageBox.Show("请再等" & (Event_spanTime - Event_CurrentTime).ToString & "秒钟后，点击此键", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If MessageBox.Show("退出本次导航，重新开始吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.OK Then
            ' The guide is reset only when the user confirms with OK, and Cancel leaves the
            ' current step untouched.
            ReStartDaohang()
        End If
    End Sub

    ''' <summary>
    ''' Puts the guide back in its initial state: parameters re-initialised, every step flag set to
    ''' True, counters set to 1, and the buttons returned to the start layout.
    ''' </summary>
    Private Sub ReStartDaohang()
        iniAnoDaohang_parameter()
        Pro1 = True
        Pro2 = True
        Pro3 = True
        Pro4 = True
        Pro5 = True
        Pro6 = True
        Pro7 = True
        ' Pro7_1 has to be True again here, or the one-time 120-long relax window in
        ' btnRelax_Click would never happen in a new run.
        Pro7_1 = True
        Pro8 = True
        Pro9 = True
        SessionPro1 = True
        SessionPro2 = True
        SessionPro3 = True
        SessionPro4 = True
        SessionPro5 = True
        SessionPro6 = True
        CurrentStrain_count = 1
        CurrentSqueeze_count = 1
        iJump_num = 1
        iJump_count = 3     '跳跃次数为3
        iRAIR_v = 10
        iRair = 0
        bZeroVolume = True
        iZero = 0
        btnSkip.Enabled = False
        btnRelax.Visible = False
        btnOperation.Text = "开始"
        btnOperation.Enabled = True
        btnOperation.Visible = True
        btnAdjust.Visible = True
        ' btnAdjust stays visible but disabled until a later step enables it.
        btnAdjust.Enabled = False
        Ano_OperateType = False
        RichTextBox1.Text = "欢迎使用示例医疗肛门测压导航系统！"
    End Sub

    ''' <summary>
    ''' Stores a marker value at the sample position of the current data indexes. The indexes count
    ''' interleaved channel values, so integer division by CurrentRunChannels gives the sample
    ''' number. For example, SaveDataIndex 800 with 8 channels writes eventArray(100).
    ''' </summary>
    Private Sub Daohang_RAIR(ByVal rair_value As Integer)
        ' The saved-event array is written only while data is being saved and not paused. The
        ' display array below is written on every call.
        If dataSaving Then
            If bPause = False Then
                Event_Index = SaveDataIndex \ CurrentRunChannels
                eventArray(Event_Index) = rair_value
            End If
        End If
        Default_Index = DisplayDataIndex \ CurrentRunChannels
        DefaultEventArray(Default_Index) = rair_value
    End Sub

#Region "导航显示图"

    ''' <summary>
    ''' Timer handler that rebuilds the whole schematic off screen, then copies it to Picture_Right
    ''' in one DrawImage call. Nothing is drawn while the picture is hidden.
    ''' </summary>
    Private Sub Time_right_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Time_right.Tick
        Try
            If Picture_Right.Visible = False Then Exit Sub
            gr = Graphics.FromImage(pictureRight_bmp)
            gr.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            gr.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            gr.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            gr.FillRectangle(Brushes.White, pictureRight_rect)
            Dim pd_width As Single
            ' The scale factors are cut to one decimal place. For example, a width of 530 with
            ' pr_width 400 gives 1.325, so Int(13.25)/10 gives 1.3.
            pd_width = Int(Picture_Right.Width / pr_width * 10) / 10
            Dim pd_height As Single
            pd_height = Int(Picture_Right.Height / pr_height * 10) / 10
            ' Very small pictures are skipped after the white fill, and the Graphics is disposed
            ' on this early exit too.
            If Picture_Right.Height <= 10 Or Picture_Right.Width <= 10 Then
                gr.Dispose()
                Exit Sub
            End If
            Dim i As Integer
            ' Every branch does the same thing: it scales gPoint2(i) into dPoint(i). All 12
            ' outline vertices therefore follow the vertical offsets that the marker drag wrote
            ' into gPoint2.
            For i = 0 To 11
                If i = 1 Then
                    dPoint(i) = ConvertToPoint(gPoint2(1), pd_width, pd_height)
                ElseIf i = 9 Then
                    dPoint(i) = ConvertToPoint(gPoint2(9), pd_width, pd_height)
                ElseIf i = 2 Then
                    dPoint(i) = ConvertToPoint(gPoint2(2), pd_width, pd_height)
                ElseIf i = 10 Then
                    dPoint(i) = ConvertToPoint(gPoint2(10), pd_width, pd_height)
                ElseIf i = 3 Then
                    dPoint(i) = ConvertToPoint(gPoint2(3), pd_width, pd_height)
                ElseIf i = 4 Then
                    dPoint(i) = ConvertToPoint(gPoint2(4), pd_width, pd_height)
                ElseIf i = 7 Then
                    dPoint(i) = ConvertToPoint(gPoint2(7), pd_width, pd_height)
                ElseIf i = 8 Then
                    dPoint(i) = ConvertToPoint(gPoint2(8), pd_width, pd_height)
                Else
                    dPoint(i) = ConvertToPoint(gPoint2(i), pd_width, pd_height)
                End If
            Next
            gr.FillPolygon(Me.f_brush, dPoint)
            Using polyPen As New Pen(Color.FromArgb(255, 52, 86, 134), 5)
                gr.DrawPolygon(polyPen, dPoint)
            End Using
            Dim nPent As New Pen(Color.Black, 2)        '画笔，黑色画笔 
            Dim dashCapPen As New Pen(Color.Blue, 1)    '画笔，蓝色画笔，虚实线 
            Dim myCap As Drawing2D.CustomLineCap
            Dim heartArrowCap As Drawing2D.AdjustableArrowCap = New Drawing2D.AdjustableArrowCap(6, 6)
            myCap = heartArrowCap
            dashCapPen.CustomStartCap = myCap
            dashCapPen.EndCap = Drawing2D.LineCap.Flat
            dashCapPen.DashStyle = Drawing2D.DashStyle.Dash      '设置虚线类型，DashStyle.Dash = 2 
            Dim channelDistance As Single = 0
            Dim k As Integer = 0
            ' Walks all 8 physical channels and adds up the CatheterJJU spacings for channels 1 to
            ' kk. Only enabled channels get a row k, so rows are packed together. For example,
            ' with spacings of 1 and only channels 0 and 2 enabled, row 0 is labelled P1-0cm and
            ' row 1 is labelled P3-2cm.
            For kk As Integer = 0 To 7
                If kk <> 0 Then
                    channelDistance = channelDistance + CatheterJJU(kk)
                End If
                If ChannelsStatus(kk) Then
                    ' CHoll_Length is indexed by row, not by physical channel, and the sphincter
                    ' length below depends on that.
                    CHoll_Length(k) = channelDistance
                    dashCapPen.Color = WaveClr(k)
                    gr.DrawLine(dashCapPen, 10, CInt(r_H * (k + 0.5)) * pd_height, Picture_Right.Width - 100, CInt(r_H * (k + 0.5) * pd_height))
                    Using pFont As New Font("Times New Roman", 12, FontStyle.Bold), pBrush As New SolidBrush(WaveClr(k))
                        gr.DrawString("P" & (kk + 1).ToString & "-" & CHoll_Length(k).ToString & "cm", pFont, pBrush, Picture_Right.Width - 100, CInt((r_H * (k + 0.5) - 10) * pd_height))
                    End Using
                    k = k + 1
                End If
            Next

            dashCapPen.Color = Color.Black
            Dim cPent As New Pen(Color.Blue, 3)        '画笔，蓝色画笔
            ' Only the marker's Top is scaled by pd_height. Its Left and size stay in picture
            ' pixels, and the mouse hit test uses the same split.
            Dim OutSizeRect As New Rectangle(circle_rect.Left, circle_rect.Top * pd_height, circle_rect.Width, circle_rect.Height)
            gr.DrawEllipse(cPent, OutSizeRect)

            Dim channel_Checkpd As Integer
            channel_Checkpd = (circle_rect.Top + circle_rect.Height \ 2) * pd_height
            ' Finds the 1-based row whose band (i2*r_H, (i2+1)*r_H], scaled by pd_height, holds
            ' the inner marker's centre. If no row matches, nei_channel keeps its value from the
            ' previous tick.
            Dim i2 As Integer
            For i2 = 0 To RunChannels - 1
                If channel_Checkpd > i2 * r_H * pd_height And channel_Checkpd <= (i2 + 1) * r_H * pd_height Then
                    nei_channel = i2 + 1
                    Exit For
                End If
            Next
            Using neiFont As New Font("宋体", 12, FontStyle.Bold)
                gr.DrawString("内-" & nei_channel, neiFont, Brushes.Black, circle_x + 7, (circle_rect.Top + circle_rect.Height \ 2 - 10) * pd_height)
            End Using
            gr.DrawLine(dashCapPen, 10, (circle_rect.Top + circle_rect.Height \ 2) * pd_height, circle_x, (circle_rect.Top + circle_rect.Height \ 2) * pd_height)

            Dim OutSizeRect1 As New Rectangle(circle_rectw.Left, circle_rectw.Top * pd_height, circle_rectw.Width, circle_rectw.Height)
            gr.DrawEllipse(cPent, OutSizeRect1)

            Dim channel_Checkpd1 As Integer
            ' Same lookup for the outer marker, and wai_channel also keeps its last value when
            ' nothing matches.
            channel_Checkpd1 = (circle_rectw.Top + circle_rectw.Height \ 2) * pd_height
            Dim i3 As Integer
            For i3 = 0 To RunChannels - 1
                If channel_Checkpd1 > i3 * r_H * pd_height And channel_Checkpd1 <= (i3 + 1) * r_H * pd_height Then
                    wai_channel = i3 + 1
                    Exit For
                End If
            Next
            Using waiFont As New Font("宋体", 12, FontStyle.Bold)
                gr.DrawString("外-" & wai_channel.ToString, waiFont, Brushes.Black, circle_wx + 7, (circle_rectw.Top + circle_rectw.Height \ 2 - 10) * pd_height)
            End Using
            gr.DrawLine(dashCapPen, 10, (circle_rectw.Top + circle_rectw.Height \ 2) * pd_height, circle_wx, (circle_rectw.Top + circle_rectw.Height \ 2) * pd_height)
            ' The length is printed only when the outer row is above 2. It is the difference in
            ' CHoll_Length between the outer and inner rows, so with lengths {0,1,2,3}, inner row
            ' 1 and outer row 4, it prints 3.
            If wai_channel - 2 > 0 Then
                Using lenFont As New Font("宋体", 10, FontStyle.Bold)
                    gr.DrawString("括约肌长度=" & (CHoll_Length(wai_channel - 1) - CHoll_Length(nei_channel - 1)), lenFont, Brushes.Black, circle_x - 77, (circle_rect.Top + circle_rect.Height) * pd_height)
                End Using
            End If
            If Picture_Right.Height > 0 Then
                Using rectPen As New Pen(Color.FromArgb(255, 52, 86, 134), 2)
                    gr.DrawRectangle(rectPen, New Rectangle(80, 0, 10, Picture_Right.Height))
                End Using
            End If

            Dim i1 As Integer
            ' Draws one small circle on the strip at each row centre, r_H*(i1+0.5).
            For i1 = 0 To RunChannels - 1
                gr.DrawEllipse(Pens.Black, New Rectangle(82, CInt(r_H * (i1 + 0.5) - 3) * pd_height, 6, 6))
            Next

            Dim redPen As New Pen(Color.Red, 1)
            redPen.DashStyle = Drawing2D.DashStyle.Dash
            gr.DrawLine(redPen, 85, 0, 85, Picture_Right.Height)

            gr.FillEllipse(Brushes.LightBlue, Ball_rect)

            Dim nPent1 As New Pen(Color.Black, 2)        '画笔，黑色画笔
            Dim i4 As Integer
            ' The smoothed curve needs at least three points, because SmoothLine reads the first
            ' three and the last three entries of _origListPoint. X is offset by 85 so the curve
            ' starts at the dashed red line.
            If _origListPoint.Count > 2 Then
                SmoothLine()
                For i4 = 0 To _interPoints.Length - 3
                    gr.DrawLine(nPent1, 85 + _interPoints(i4).X * pd_width, _interPoints(i4).Y * pd_height, 85 + _interPoints(i4 + 1).X * pd_width, _interPoints(i4 + 1).Y * pd_height)
                Next
            End If

            nPent.Dispose()
            dashCapPen.Dispose()
            heartArrowCap.Dispose()
            cPent.Dispose()
            redPen.Dispose()
            nPent1.Dispose()
            gr.Dispose()
            ' The bitmap is drawn through CreateGraphics rather than Paint, so the picture holds
            ' the image only until it next repaints. The timer's next tick draws it again.
            Using picGr As Graphics = Picture_Right.CreateGraphics
                picGr.DrawImage(pictureRight_bmp, 0, 0)
            End Using
        Catch ex As Exception
            ' Turning the timer off keeps the same failure from showing a message box on every
            ' later tick.
            MessageBox.Show(ex.StackTrace.ToString & vbCr & "示意图初始化失败，建议重新启动软件", "Time_right_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Time_right.Enabled = False
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Hit-tests the three markers in a fixed order (inner = 1, outer = 2, third = 3), and the
    ''' first hit wins. The inner and outer markers scale their Y bounds by ps_height, which is not
    ''' truncated. The third marker is tested in raw pixels.
    ''' </summary>
    Private Sub Picture_Right_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Picture_Right.MouseMove
        itype = 0
        y_cha = 0
        Dim ps_width As Single
        ps_width = Picture_Right.Width / pr_width
        Dim ps_height As Single
        ps_height = Picture_Right.Height / pr_height
        If e.X() > circle_rect.Left And e.X() < circle_rect.Right Then
            If e.Y() > circle_rect.Top * ps_height And e.Y() < circle_rect.Bottom * ps_height Then
                Me.Cursor = System.Windows.Forms.Cursors.Hand
                itype = 1
            Else
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
            End If
        Else
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
        End If
        '----------wai的判定
        If itype = 0 Then
            If e.X() > circle_rectw.Left And e.X() < circle_rectw.Right Then
                If e.Y() > circle_rectw.Top * ps_height And e.Y() < circle_rectw.Bottom * ps_height Then
                    Me.Cursor = System.Windows.Forms.Cursors.Hand
                    itype = 2
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.Arrow
                End If
            Else
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
            End If
        End If

        If itype = 0 Then
            If e.X() > circle_rectz.Left And e.X() < circle_rectz.Right Then
                If e.Y() > circle_rectz.Top And e.Y() < circle_rectz.Bottom Then
                    Me.Cursor = System.Windows.Forms.Cursors.Hand
                    itype = 3
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.Arrow
                End If
            Else
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
            End If
        End If

        ' During a drag, the offset is measured from the Y where the button went down and added to
        ' the stored base position. Moving is therefore absolute, not cumulative per event. itype
        ' is worked out again on each move, so when the cursor leaves the marker, itype becomes 0
        ' and the marker stops following.
        If (bCircle_move) Then
            Dim i As Integer
            i = e.Y - MousePoint.Y
            Select Case itype
                Case 1
                    y_cha = i
                    circle_rect = New Rectangle(circle_x, circle_y + y_cha, 50, 50)
                    font_y = y_cha

                    ' The inner marker carries outline vertices 1, 2, 9 and 10 with it. They are
                    ' rebuilt from the gPoint base copy, so gPoint stays unchanged until MouseUp.
                    gPoint2(1).Y = gPoint(1).Y + y_cha
                    gPoint2(9).Y = gPoint(9).Y + y_cha
                    gPoint2(10).Y = gPoint(10).Y + y_cha
                    gPoint2(2).Y = gPoint(2).Y + y_cha

                Case 2
                    yw_cha = i
                    circle_rectw = New Rectangle(circle_wx, circle_wy + yw_cha, 50, 50)
                    font_wy = yw_cha

                    ' The outer marker moves outline vertices 3, 4, 7 and 8 in the same way.
                    gPoint2(3).Y = gPoint(3).Y + yw_cha
                    gPoint2(4).Y = gPoint(4).Y + yw_cha
                    gPoint2(7).Y = gPoint(7).Y + yw_cha
                    gPoint2(8).Y = gPoint(8).Y + yw_cha
                Case 3
                    y_cha = e.Y - MousePoint.Y
                    circle_rectz = New Rectangle(circle_zx, circle_zy + y_cha, 50, 50)
                    font_zy = y_cha
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A drag can start only when MouseMove has already set the Hand cursor over a marker and the
    ''' left button is pressed.
    ''' </summary>
    Private Sub Picture_Right_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Picture_Right.MouseDown
        If (e.Button = MouseButtons.Left And Me.Cursor = System.Windows.Forms.Cursors.Hand) Then
            bCircle_move = True
            MousePoint.Y = e.Y
        Else
            bCircle_move = False
        End If
    End Sub

    ''' <summary>
    ''' Commits the last drag offset into the base values circle_y, circle_wy, circle_zy and gPoint.
    ''' The next drag then measures from the new position, and MouseMove stops re-offsetting once
    ''' bCircle_move is False.
    ''' </summary>
    Private Sub Picture_Right_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Picture_Right.MouseUp
        If (bCircle_move) Then
            bCircle_move = False
            Select Case itype
                Case 1
                    circle_y += y_cha
                    gPoint(1).Y = gPoint(1).Y + y_cha
                    gPoint(9).Y = gPoint(9).Y + y_cha
                    gPoint(10).Y = gPoint(10).Y + y_cha
                    gPoint(2).Y = gPoint(2).Y + y_cha
                Case 2
                    circle_wy += yw_cha
                    gPoint(3).Y = gPoint(3).Y + yw_cha
                    gPoint(4).Y = gPoint(4).Y + yw_cha
                    gPoint(7).Y = gPoint(7).Y + yw_cha
                    gPoint(8).Y = gPoint(8).Y + yw_cha
                Case 3
                    circle_zy += y_cha
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds _interPoints from _origListPoint with a four-point cubic blend. Its weights add up to
    ''' 1, and over t from 0 to 0.5 they run from exactly the second point to exactly the third. At
    ''' t = 0.5 that gives f0=0, f1=0, f2=1 and f3=0. Each segment adds 11 points, so n control
    ''' points give 11*(n-1) points, and each join appears twice.
    ''' </summary>
    Private Sub SmoothLine()
        Me._interListPoint.Clear()
        Dim nCount As Integer = 10
        Dim t As Single
        Dim t_step As Single
        Dim t2 As Single
        Dim t3 As Single
        Dim f0 As Single
        Dim f1 As Single
        Dim f2 As Single
        Dim f3 As Single
        Dim xx As Single
        Dim yy As Single

        ' t_step is 1/10/2 = 0.05, so t covers 0 to 0.5 in 11 steps and each piece ends exactly on
        ' its next control point.
        t_step = 1.0 / nCount / 2.0
        For i As Integer = 0 To nCount
            t = i * t_step
            t2 = t * t
            t3 = t2 * t

            f0 = 4.0 * t2 - t - 4.0 * t3
            f1 = 1 - 10.0 * t2 + 12.0 * t3
            f2 = t + 8.0 * t2 - 12.0 * t3
            f3 = 4.0 * t3 - 2.0 * t2

            ' The first piece joins point 0 to point 1 and uses the last point as the neighbour
            ' before it.
            xx = f0 * Me._origListPoint(Me._origListPoint.Count - 1).X + f1 * Me._origListPoint(0).X + _
                    f2 * Me._origListPoint(1).X + f3 * Me._origListPoint(2).X

            yy = f0 * Me._origListPoint(Me._origListPoint.Count - 1).Y + f1 * Me._origListPoint(0).Y + _
                    f2 * Me._origListPoint(1).Y + f3 * Me._origListPoint(2).Y

            Me._interListPoint.Add(New PointF(xx, yy))
        Next

        ' Each middle piece k joins point k+1 to point k+2. With only three points this loop does
        ' not run, and the first and last pieces cover the whole curve.
        For k As Integer = 0 To Me._origListPoint.Count - 4
            For i As Integer = 0 To nCount
                t = i * t_step
                t2 = t * t
                t3 = t2 * t

                f0 = 4.0 * t2 - t - 4.0 * t3
                f1 = 1 - 10.0 * t2 + 12.0 * t3
                f2 = t + 8.0 * t2 - 12.0 * t3
                f3 = 4.0 * t3 - 2.0 * t2

                xx = f0 * Me._origListPoint(k).X + f1 * Me._origListPoint(k + 1).X + _
                        f2 * Me._origListPoint(k + 2).X + f3 * Me._origListPoint(k + 3).X

                yy = f0 * Me._origListPoint(k).Y + f1 * Me._origListPoint(k + 1).Y + _
                        f2 * Me._origListPoint(k + 2).Y + f3 * Me._origListPoint(k + 3).Y

                Me._interListPoint.Add(New PointF(xx, yy))
            Next
        Next

        For i As Integer = 0 To nCount
            t = i * t_step
            t2 = t * t
            t3 = t2 * t

            f0 = 4.0 * t2 - t - 4.0 * t3
            f1 = 1 - 10.0 * t2 + 12.0 * t3
            f2 = t + 8.0 * t2 - 12.0 * t3
            f3 = 4.0 * t3 - 2.0 * t2

            ' The last piece joins the second-to-last point to the last one and uses point 0 as
            ' the neighbour after it.
            xx = f0 * Me._origListPoint(Me._origListPoint.Count - 3).X + f1 * Me._origListPoint(Me._origListPoint.Count - 2).X + _
                    f2 * Me._origListPoint(Me._origListPoint.Count - 1).X + f3 * Me._origListPoint(0).X

            yy = f0 * Me._origListPoint(Me._origListPoint.Count - 3).Y + f1 * Me._origListPoint(Me._origListPoint.Count - 2).Y + _
                    f2 * Me._origListPoint(Me._origListPoint.Count - 1).Y + f3 * Me._origListPoint(0).Y

            Me._interListPoint.Add(New PointF(xx, yy))
        Next

        ' The array gets one more slot than there are interpolated points, so its final element is
        ' left at its default value.
        ReDim _interPoints(_interListPoint.Count)
        For i As Integer = 0 To _interListPoint.Count - 1
            Me._interPoints(i) = Me._interListPoint.Item(i)
        Next
    End Sub

    ''' <summary>
    ''' Scales a point by separate X and Y factors. The implicit conversion back to Integer rounds
    ''' the products.
    ''' </summary>
    Private Function ConvertToPoint(ByVal p As Point, ByVal x As Single, ByVal y As Single) As Point
        Dim result As Point
        result.X = p.X * x
        result.Y = p.Y * y
        Return result
    End Function
#End Region

    Private Sub tspbtnDMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspbtnDMode.Click
        DisplayMode = Not DisplayMode
        If DisplayMode Then
            tspbtnDMode.Text = "翻页模式"
        Else
            tspbtnDMode.Text = "滚动模式"
        End If
    End Sub

    Private Sub tspbtnright_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspbtnright.Click
        Picture_Right.Visible = Not Picture_Right.Visible
        If Not Picture_Right.Visible Then
            tspbtnright.Text = "曲线图"
            tspbtnright.Image = Me.ImageList1.Images(4)
        Else
            tspbtnright.Text = "模拟图"
            tspbtnright.Image = Me.ImageList1.Images(3)
        End If

        ' The waveform bitmap is recreated at picDisplayWave's current size, after the old one is
        ' disposed, so it matches the control's size once the diagram is shown or hidden.
        DisplayWaveWidth = picDisplayWave.Width
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)
    End Sub


    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each menu item raises the matching toolbar button's Click, so both run the same handler.
    ''' </summary>
    Private Sub mtspStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspStart.Click
        tspBtnStart.PerformClick()
    End Sub

    Private Sub mtspPause_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspPause.Click
        tspBtnPause.PerformClick()
    End Sub

    Private Sub mtspStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspStop.Click
        tspBtnStop.PerformClick()
    End Sub

    Private Sub mtspSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspSave.Click
        tspBtnSave.PerformClick()
    End Sub

    Private Sub mtspCab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspCab.Click
        tspbtnCalibration.PerformClick()
    End Sub

    Private Sub mtspLine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspLine.Click
        tspBtnBaseline.PerformClick()
    End Sub

    Private Sub mtspOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspOut.Click
        tspBtnUp.PerformClick()
    End Sub

    Private Sub mtspIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspIn.Click
        tspBtnDown.PerformClick()
    End Sub

    Private Sub mtspCather_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspCather.Click
        tspBtnEquControl.PerformClick()
    End Sub

    Private Sub mtspTool_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspTool.Click
        tspBtnTool.PerformClick()
    End Sub

    Private Sub mtspSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspSet.Click
        tspbtnQuick.PerformClick()
    End Sub

    Private Sub mtspDVD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspDVD.Click
        tspBtnNavigate.PerformClick()
    End Sub

    Private Sub mtspDisplay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspDisplay.Click
        tspbtnDMode.PerformClick()
    End Sub

    Private Sub mtspMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspMode.Click
        tspbtnright.PerformClick()
    End Sub

    ''' <summary>
    ''' A new setup form is created every time and shown modally.
    ''' </summary>
    Private Sub mtspProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mtspProject.Click
        instfrmSystemSetup = New frmSystemSetup
        instfrmSystemSetup.ShowDialog()
    End Sub

    Private Sub DataDisposeTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles DataDisposeTimer.Tick
        ' DataDispose is called only when the biofeedback index shows that data has arrived.
        If bioFeedbackDataIndex > 0 Then
            DataDispose(bioFeedbackDataIndex)
        End If
    End Sub

End Class

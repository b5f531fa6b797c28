' Records user-entered event markers and draws the multi-channel wave display. CustomInput shows a
' dialog and, when text was entered, stores a marker code (marker number plus 250) at the sample
' row reached so far, with its text in a parallel array. It fills two sets: the saving set only
' while recording and not paused, the default set every time. WaveDrawPic paints a background for
' the pause/recording state on the bmp field, lets WaveDraw draw into it, then copies the bitmap
' to picDisplayWave. RightPicDraw draws per-channel scales, channel blocks and time grid lines,
' and fills RightRect and BaseChannelsValue. Drawing errors are written to the Eventlog table and
' shown in a message box.
Imports System
Imports System.Drawing
Imports System.Threading
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports cs_Gr_iDraw
Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

#End Region

#Region "自定义事件"
    Private Sub CustomInput()
        instfrmCustomerInformation = New ManometryApp.frmCustomerInformation
        instfrmCustomerInformation.ShowDialog()

        '用于存事件到数据库
        Try
            ' Nothing is recorded in either set when strCustomerInfo is empty.
            If strCustomerInfo <> "" Then
                If dataSaving = True Then
                    ' Only this branch touches eventArray, strArray and iCustomerIconNum, so the
                    ' saving set gets no marker while recording is off or paused.
                    If bPause <> True Then
                        ' The quotient is truncated to the row. The marker number plus 250 goes in that row, and its text
                        ' goes in strArray at the same number, so the counter is raised only
                        ' afterwards.
                        eventArray(SaveDataIndex \ CurrentRunChannels) = iCustomerIconNum + 250

                        strArray(iCustomerIconNum) = strCustomerInfo
                        iCustomerIconNum = iCustomerIconNum + 1
                    End If
                End If

                ' The default set has its own counter and uses DisplayDataIndex, so it stays
                ' filled when recording is off; e.g. DisplayDataIndex 1600 with 8 channels puts
                ' the code in row 200.
                DefaultEventArray(DisplayDataIndex \ CurrentRunChannels) = iCustomerIconNumDefault + 250

                strArrayDefaultSaving(iCustomerIconNumDefault) = strCustomerInfo
                iCustomerIconNumDefault = iCustomerIconNumDefault + 1
            End If

        Catch ex As Exception
            ' Any failure, such as a counter running past an array's bounds, is only shown in a
            ' message box, and entries written before it remain.
            MessageBox.Show(ex.Message, "CustomInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "右半部分控件 7/18/06  "

    Private Sub RightPicDraw(ByVal gr As Graphics)

        Try
            Dim drawingWidth As Integer = Me.picDisplayWave.Width
            ' Each channel gets an equal band; e.g. height 600, juliHeight8 40 and 4 channels give
            ' 140 pixels, band i spanning i*ii to (i+1)*ii.
            Dim ii As Integer = (picDisplayWave.Height - juliHeight8) \ RunChannels '波形高度
            Dim i, j, k, l As Integer
            Dim p As Integer
            For i = 0 To RunChannels - 1 '画刻度
                ' Ticks sit at quarters up from each band's bottom; p 1 and 2 get 5-pixel ticks, p
                ' 0, 3 and 4 get 10-pixel ones.
                For p = 0 To 4  '画刻度线
                    If p = 1 Or p = 2 Then
                        gr.DrawLine(pen2, picDisplayWave.Width - 80 + 25, (i + 1) * ii - (ii * p \ 4), picDisplayWave.Width - 80 + 30, (i + 1) * ii - (ii * p \ 4))
                    Else
                        gr.DrawLine(pen2, picDisplayWave.Width - 80 + 20, (i + 1) * ii - (ii * p \ 4), picDisplayWave.Width - 80 + 30, (i + 1) * ii - (ii * p \ 4))
                    End If

                    ' The p=4 position is the bottom of the band above, where that band's 0 label
                    ' is already drawn, so only 0 to 3 quarters of ValueY are labelled; ValueY 200
                    ' gives 0, 50, 100, 150.
                    If p <> 4 Then
                        gr.DrawString(CStr(p * ValueY \ 4), font_Mark10, kd_brush(i), picDisplayWave.Width - 80, (i + 1) * ii - (ii * p \ 4) - 5)
                    End If

                Next
            Next
            gr.DrawLine(pen3, picDisplayWave.Width - 80 + 30, 0, picDisplayWave.Width - 80 + 30, (picDisplayWave.Height - juliHeight8))

            For i = 0 To RunChannels - 1 '

                gr.FillRectangle(rectBrush(i), New Rectangle(Me.picDisplayWave.Width - 50, i * ii, 50, ii))
                ' RightRect keeps the same rectangle that was filled, one per running channel.
                RightRect(i) = New Rectangle(Me.picDisplayWave.Width - 50, i * ii, 50, ii)

                Using chBrush As New SolidBrush(channelNumber.fColor)
                    gr.DrawString((i + 1).ToString, font_Mark15, chBrush, Me.picDisplayWave.Width - 40, i * ii + ii \ 2)
                End Using
            Next
            For i = 0 To RunChannels - 1 ' 计算每个通道的底部数值。用来确定一个波形对应的图标位置

                ' Equals the y of each band's lower edge, (i+1)*ii.
                BaseChannelsValue(i) = ((picDisplayWave.Height - juliHeight8) \ RunChannels) * (i + 1)

            Next

            k = DisplayPix * 200 '每 k 个象素s 画一条竖虚线,基准画线是依照200点/s计算的
            ' Grid lines run leftward from the scale area's edge, so the rightmost line is always
            ' at Width-80.
            For i = (picDisplayWave.Width - 80) To 0 Step -k '

                clsgr_draw.Drawbk_line(gr, i, 0, i, picDisplayWave.Height)

            Next

            j = picDisplayWave.Height - 20
            l = picDisplayWave.Width - 80
            ' The arrow spans exactly one grid spacing k, and its label is centred under the arrow
            ' at l - k\2.
            clsgr_draw.DrawArrow_line(gr, l, j, l - k, j)
            Using scaleFont As New Font("宋体", 8, FontStyle.Regular)
                gr.DrawString("20 S", scaleFont, Brushes.LightBlue, l - (k \ 2), j)
            End Using

        Catch ex As Exception
            ' Single quotes in the message are doubled so it fits inside the SQL string literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                 "values('" & _
                 Format(DateTime.Now, "Short Date") & _
                 "','" & "RightPicDraw" & _
                 "','" & Replace(ex.Message, "'", "''") & "')"

            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "FormPaint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Drawing failures also stop TimerRecord.
            TimerRecord.Enabled = False 'Stop Timer

        End Try

    End Sub
    Private Sub WaveDrawPic()

        Try
            g = Graphics.FromImage(bmp)
            g.PixelOffsetMode = PixelOffsetMode.Half
            g.SmoothingMode = SmoothingMode.HighSpeed
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            ' Paused while recording draws silver with a pause notice; recording draws the
            ' configured background; not recording draws plain silver.
            If bPause And dataSaving Then
                g.FillRectangle(Brushes.Silver, rect)
                g.DrawString("暂停中...", font_mark200, Brushes.Red, (picDisplayWave.Width \ 4), (picDisplayWave.Height - 200) \ 2)
            ElseIf dataSaving And bPause = False Then
                Using bgBrush As New SolidBrush(WaveClr(WaveColorIndex.Background))
                    g.FillRectangle(bgBrush, rect)
                End Using
            Else
                g.FillRectangle(Brushes.Silver, rect)
            End If

            Using labelFont As New System.Drawing.Font("宋体", 10, FontStyle.Bold)
                g.DrawString("远端", labelFont, Brushes.Blue, picDisplayWave.Width - 120, 20)
                g.DrawString("近端", labelFont, Brushes.Blue, picDisplayWave.Width - 120, picDisplayWave.Height - 20)
            End Using

            ' WaveDraw draws onto the same bitmap, so the whole frame is built off-screen and then
            ' copied to the picture box in one DrawImage.
            WaveDraw(g)

            Using picGraphics As Graphics = picDisplayWave.CreateGraphics
                picGraphics.DrawImage(bmp, 0, 0)
            End Using

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                 "values('" & _
                 Format(DateTime.Now, "Short Date") & _
                 "','" & "WaveDrawPic" & _
                 "','" & Replace(ex.Message, "'", "''") & "')"

            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "波形显示出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()

        End Try
    End Sub

#End Region

#Region "在Picture上画波形 坐标"
    Private Sub picDisplayWave_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picDisplayWave.Paint

        Try
            Dim gg As Graphics = e.Graphics

            Dim drawingWidth As Integer = DisplayWaveWidth
            Dim drawinghight As Integer = DisplayWaveHeight
            ' Uses the same band height as RightPicDraw, so each dashed line falls on a channel's
            ' lower edge.
            Dim ii As Integer = (picDisplayWave.Height - juliHeight8) \ RunChannels '波形高度

            Using dashPen As New Pen(Color.Red, 1) '画虚线
            dashPen.DashStyle = Drawing2D.DashStyle.Dash

            picDisplayWave.BackColor = WaveClr(WaveColorIndex.Background)

            Dim i As Integer
            For i = 0 To RunChannels - 1 '
                gg.DrawLine(dashPen, 0, (i + 1) * ii, DisplayWaveWidth, (i + 1) * ii)
            Next
            End Using
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                "values('" & _
                Format(DateTime.Now, "Short Date") & _
                "','" & "picDisplayWave_Paint" & _
                "','" & Replace(ex.Message, "'", "''") & "')"

            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, " picDisplayWave_Paint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region


End Class

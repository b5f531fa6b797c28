' Places timed event marks (wet swallow, dry swallow, solid food, deep breath, custom text) on a
' running multi-channel recording and draws the wave display. Each toolbar handler returns while
' tspBtnStart is enabled, calls ChangeCurrentStatues, and opens frmCatheterLength instead of
' marking if catheterLength is still 0. A mark writes a numeric code at the saved-data time slot
' in eventArray, but only while saving and not paused. It always writes the same code at the
' display time slot in DefaultEventArray. Drawing builds the picture on the shared bmp through the
' field g, calls WaveDraw, then copies bmp onto picDisplayWave.
Imports System.IO.Ports
Imports System.Drawing.Drawing2D.PixelOffsetMode
Imports Microsoft.DirectX.DirectSound
Imports GradeLib
Imports RP.PortableDeviceApiLib
Imports RP.IEnumPortableDeviceObjectIDs
Imports System.Threading

Imports YZ_PACS
Imports System.Data   'ado.net
Imports System.Data.OleDb  'ADO.net
Imports ADODB

Imports CFBak
Imports LoginDLL
Imports ManoRpt
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "咽下类"


    ''' <summary>
    ''' Marks a wet swallow with code 201, gives it a running number and fills a timing window in
    ''' timeWS that starts at the display slot.
    ''' </summary>
    Private Sub WetSwallow()
        Try
            If dataSaving Then  '再次判断保存数据
                If Not bPause Then
                    ' Dividing the sample counter by the channel count turns it into a time-slot
                    ' index.
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 201
                End If
            End If
            ' The display mark is written even when not saving or when paused, so the live view
            ' shows every mark.
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 201
            ' WSwallow keeps the swallow's ordinal at its slot (1 for the first, 2 for the
            ' second), and the count keeps growing across the session.
            WSCount += 1
            WSwallow(Default_Index) = WSCount
            ' timeWS spans savingRate * Event_spantime slots. With 10 and 2 that is 20 slots: D
            ' gets 1, D+1 to D+18 get 2, and D+19 gets 3.
            timeWS(Default_Index) = 1  '开始 咽下程式化时间
            For f = Default_Index + 1 To Default_Index + savingRate * Event_spantime - 2
                timeWS(f) = 2
            Next
            timeWS(Default_Index + savingRate * Event_spantime - 1) = 3 '结束
        Catch ex As Exception
            ' An index past the end of any array throws an exception, which is only reported here,
            ' so a mark near the buffer end can be partly written.
            MessageBox.Show(ex.Message, "tspWSwallow_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Marks are accepted only while tspBtnStart is disabled. The same guard is used by every
    ''' handler in this file.
    ''' </summary>
    Private Sub tspDSwallow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDSwallow.Click
        If tspBtnStart.Enabled Then Exit Sub
        ChangeCurrentStatues()
        btnDrySwallow()
    End Sub

    ''' <summary>
    ''' A catheter position must be set first. Otherwise the position dialog opens and no mark is
    ''' made for this click.
    ''' </summary>
    Private Sub btnDrySwallow()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            DrySwallow()
            tsp_Cancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Dry swallow uses code 202 and its own counter, DSCount, but no timeWS window.
    ''' </summary>
    Private Sub DrySwallow()
        Try
            If dataSaving Then  '再次判断保存数据
                If Not bPause Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 202
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 202
            DSCount += 1
            DSwallow(Default_Index) = DSCount
        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspDSwallow_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the dry swallow button, with the checks written inline.
    ''' </summary>
    Private Sub tspSolidFood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSolidFood.Click
        If tspBtnStart.Enabled Then Exit Sub
        ChangeCurrentStatues()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            SolidFood()
            tsp_Cancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Solid food uses code 203 and has no counter or timing window.
    ''' </summary>
    Private Sub SolidFood()
        Try
            If dataSaving Then  '再次判断保存数据
                If Not bPause Then
                    ' "\" truncates as in WetSwallow, so the index stays in the current time
                    ' slot. With 8 channels and SaveDataIndex 807 it gives 100.
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 203
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 203
        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspSolidFood_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Deep-breath button, with the same start-button and catheter checks as the others.
    ''' </summary>
    Private Sub tspDeepBreath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDeepBreath.Click
        If tspBtnStart.Enabled Then Exit Sub
        ChangeCurrentStatues()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            DeepBreath()
            tsp_Cancel.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Deep breath uses code 206 and has no counter or timing window.
    ''' </summary>
    Private Sub DeepBreath()
        Try
            If dataSaving Then  '再次判断保存数据
                If Not bPause Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 206
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 206
        Catch ex As Exception
            MessageBox.Show(ex.Message, "tspSolidFood_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspCustomeInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspCustomeInput.Click
        If tspBtnStart.Enabled Then Exit Sub
        ChangeCurrentStatues()
        CustomInput()
    End Sub

    ''' <summary>
    ''' A custom mark stores user text and uses codes from 250 upward. The code offset doubles as
    ''' the index of the text in a string array.
    ''' </summary>
    Private Sub CustomInput()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            instfrmCustomerInformation = New frmCustomerInformation
            instfrmCustomerInformation.ShowDialog()
            Try
                ' An empty entry, such as a dialog closed without text, adds no mark and advances
                ' no counter.
                If strCustomerInfo = "" Then Exit Sub
                If dataSaving Then   '再次判断保存数据
                    If Not bPause Then
                        ' Saved marks use iCustomerIconNum: the first gives code 250 with its text
                        ' at strArray(0), the next gives 251. This counter advances only while
                        ' saving and not paused.
                        eventArray(SaveDataIndex \ CurrentRunChannels) = iCustomerIconNum + 250
                        strArray(iCustomerIconNum) = strCustomerInfo
                        iCustomerIconNum += 1
                    End If
                End If
                ' The display side keeps its own counter, so after a paused mark the two numbers
                ' differ and the same text can carry different codes in the two arrays.
                DefaultEventArray(DisplayDataIndex \ CurrentRunChannels) = iCustomerIconNumDefault + 250
                strArrayDefaultSaving(iCustomerIconNumDefault) = strCustomerInfo
                iCustomerIconNumDefault += 1
            Catch ex As Exception
                MessageBox.Show(ex.Message, "CustomInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Draws the right margin: a per-channel pressure scale, coloured channel tabs with 1-based
    ''' numbers, vertical grid lines and a labelled time-scale arrow. It also fills RightRect and
    ''' BaseChannelsValue.
    ''' </summary>
    Private Sub RightPicDraw(ByVal gr As Graphics)
        Try
        Dim f1, h2, h3 As Integer, k_heng, i_shu As Integer
        Dim h_heng, B_num As Integer
        Dim rytong1, j, k As Integer, r1 As Rectangle, w1, w2, l1, l2 As Integer
        Dim f1_w1 As Integer, v1_v2 As Integer, ytong1 As Integer
        Dim D_HEIGH, D_Width, counti As Integer
        Dim i_X As Integer, m As Integer
        Dim richangduanD As Integer
        'x代表要画的图像的真实宽度
        f1 = picDisplayWave.Width
        'x1的Height是要画的图像的真实长度
        h2 = picDisplayWave.Height - juliHeight8
        ' h3 is the height of one channel band. Channel i runs from i*h3 down to (i+1)*h3.
        h3 = (h2) \ RunChannels
        D_Width = picDisplayWave.Width - 80
        For i_shu = 0 To RunChannels - 1
            For k_heng = 0 To 4 Step 1
                If k_heng = 1 Or k_heng = 2 Then
                    ' Ticks sit at quarters of the band, and VB evaluates * before \. With h3 =
                    ' 100, channel 0 gets y = 100, 75, 50, 25, 0. Ticks 1 and 2 are drawn shorter.
                    gr.DrawLine(pen2, D_Width + 25, (i_shu + 1) * h3 - h3 * k_heng \ 4, D_Width + 30, (i_shu + 1) * h3 - h3 * k_heng \ 4)
                Else
                    gr.DrawLine(pen2, D_Width + 20, (i_shu + 1) * h3 - h3 * k_heng \ 4, D_Width + 30, (i_shu + 1) * h3 - h3 * k_heng \ 4)
                End If
                If k_heng <> 4 Then
                    ' The labels at those ticks are (k*ValueY)\4 for k = 0 to 3. With ValueY = 200
                    ' they read 0, 50, 100, 150. The top tick has no label.
                    gr.DrawString(k_heng * ValueY \ 4, font_Mark, kd_brush(i_shu), D_Width, (i_shu + 1) * h3 - h3 * k_heng \ 4 - 5)
                End If
            Next
        Next
        gr.DrawLine(pen3, D_Width + 30, 0, D_Width + 30, picDisplayWave.Height)
        ytong1 = 0
        richangduanD = f1 - 50
        D_Width = f1 - 40
        For i_shu = 0 To RunChannels - 1
            r1 = New Rectangle(richangduanD, 0 + i_shu * h3, 50, h3)
            gr.FillRectangle(rectBrush(i_shu), r1)
            ' The tab rectangle of each channel is kept in RightRect.
            RightRect(i_shu) = r1
            Using numBrush As New SolidBrush(channelNumber.fColor)
                gr.DrawString((i_shu + 1).ToString, font_Mark15, numBrush, D_Width, 0 + i_shu * h3 + h3 \ 2)
            End Using
        Next
        '开始画轴 
        For k_heng = 0 To RunChannels - 1
            counti = ((f1 - 80 + 5) + (h2) \ RunChannels) \ 2 + k_heng * h3
            ' BaseChannelsValue holds the bottom y of each band, for example 100, 200, 300 when h3
            ' = 100.
            BaseChannelsValue(k_heng) = h3 * (k_heng + 1)
        Next
        ' B_num is the pixel width of one grid step, and the arrow below marks that step as "20
        ' S".
        B_num = CInt(DisplayPix * 200) '周长，换算以后一圈对应的像素长度
        '画网格竖线
        For h_heng = f1 - 80 To 0 Step -B_num
            clsgr_draw.Drawbk_line(gr, h_heng, 0, h_heng, picDisplayWave.Height)
        Next
        w1 = picDisplayWave.Height - 20
        w2 = picDisplayWave.Width - 80
        l2 = (f1 - 80) - B_num
        ' The arrow runs one grid step, from w2 back to l2, 20 pixels above the bottom edge, with
        ' the label centred under it.
        clsgr_draw.DrawArrow_line(gr, w2, w1, l2, w1)
        Using scaleFont As New System.Drawing.Font("宋体", 8, Drawing.FontStyle.Regular)
            gr.DrawString("20 S", scaleFont, Drawing.Brushes.LightBlue, CInt(l2 + B_num / 2), CInt(w1))
        End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FormPaint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A drawing failure also stops TimerRecord.
            TimerRecord.Enabled = False
        End Try
    End Sub
#Region "绘画波形--bmp"

    ''' <summary>
    ''' Rebuilds the whole frame off-screen on bmp and then copies it to the picture box in one
    ''' step.
    ''' </summary>
    Private Sub WaveDrawPic()
        Try
            ' g is a form field reused for each frame, so the previous Graphics is disposed before
            ' a new one is taken from bmp.
            If g IsNot Nothing Then g.Dispose()
            g = Graphics.FromImage(bmp)
            With g
                .PixelOffsetMode = Half
                .SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighSpeed
                .TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            End With
            ' A silver background with a pause banner means saving is paused. The wave colour
            ' means saving is active. Plain silver means not saving.
            If bPause And dataSaving Then
                g.FillRectangle(Brushes.Silver, rect)
                g.DrawString("暂停中...", font_mark200, Brushes.Red, picDisplayWave.Width \ 4, (picDisplayWave.Height - 200) \ 2)
            ElseIf dataSaving And (Not bPause) Then
                Using waveBgBrush As New SolidBrush(WaveClr(WaveColorIndex.Background))
                    g.FillRectangle(waveBgBrush, rect)
                End Using
            Else
                g.FillRectangle(Brushes.Silver, rect)
            End If
            Using endFont As New System.Drawing.Font("宋体", 10, Drawing.FontStyle.Bold)
                ' The near-end label is drawn at the top and the far-end label at the bottom.
                g.DrawString("近端", endFont, Brushes.Blue, picDisplayWave.Width - 120, 20)
                g.DrawString("远端", endFont, Brushes.Blue, picDisplayWave.Width - 120, picDisplayWave.Height - 20)
            End Using
            ' WaveDraw draws the waves onto the same bitmap Graphics, after the background, so the
            ' traces appear above it.
            WaveDraw(g)
            Using picGr As Graphics = picDisplayWave.CreateGraphics
                picGr.DrawImage(bmp, 0, 0)
            End Using
        Catch ex As Exception
            ' The error is logged to the Eventlog table with the date and the module name. Single
            ' quotes in the message are doubled so the SQL text literal stays intact.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Microsoft.VisualBasic.Format(Date.Now, "Short Date") & "','WaveDrawPic','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "波形显示出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Draws dashed red lines at the bottom of each channel band on the control surface. It uses
    ''' DisplayWaveWidth/DisplayWaveHeight rather than the control's own size.
    ''' </summary>
    Private Sub picDisplayWave_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picDisplayWave.Paint
        Try
            ' This local g hides the form field g used by WaveDrawPic.
            Dim g As Graphics = e.Graphics
            Dim pic_wid As Integer = DisplayWaveWidth
            Dim hei As Integer = DisplayWaveHeight - juliHeight8
            Dim heigh3 As Integer = hei \ RunChannels 'heigh3为通道波形高
            Using h_pen As New Pen(Color.Red, 1)  '上横线条
            h_pen.DashStyle = Drawing2D.DashStyle.Dash
            ' The back colour is reset to the wave background colour on every paint.
            picDisplayWave.BackColor = WaveClr(WaveColorIndex.Background)
            For i As Integer = 0 To RunChannels - 1
                g.DrawLine(h_pen, 0, (i + 1) * heigh3, DisplayWaveWidth, (i + 1) * heigh3)
            Next
            End Using
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Microsoft.VisualBasic.Format(Date.Now, "Short Date") & "','picDisplayWave_Paint','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, " picDisplayWave_Paint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class

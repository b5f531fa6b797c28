Partial Public Class frmANOJiechang
    Inherits System.Windows.Forms.Form

#Region "窗体变量定义"
    'v1.2.1修改显示数据

#End Region

#Region "标记"
    ''' <summary>
    ''' Places a squeeze mark at the sample now on screen and, while recording is live and unpaused,
    ''' at the sample being saved. Both raw sample counters become per-channel indexes by dividing
    ''' by CurrentRunChannels. Any exception, such as an index past the end of an event array, is
    ''' caught here. It is written as a row to the Eventlog table and then shown in a message box,
    ''' so the caller does not see it.
    ''' </summary>
    Private Sub SqueezeMarker()                  '强弹推标记
        Try
            '''v1.2.1修改显示数据
            If dataSaving Then
                ' Only live, unpaused recording writes to the saved event array; the display array
                ' below is marked in every state.
                If bPause = False Then
                    ' Integer division truncates, so 7 samples over 2 channels gives index 3.
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    ' Squeeze marks are tagged 221 in both arrays, cough marks 223 and custom
                    ' marks 250 plus their counter.
                    eventArray(Event_Index) = 221
                End If
            End If
            ' The display mark is written whether or not recording is running, so marks appear on
            ' screen even before saving starts. For example, DisplayDataIndex 1203 with 6 channels
            ' gives index 200.
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 221
            ' QSCount advances on every call, paused or not, so squeeze numbers follow the display
            ' marks rather than the saved ones.
            QSCount += 1
            ' The running squeeze number sits at the same display index as the 221 tag.
            SqueezeCount(Default_Index) = QSCount
        Catch ex As Exception
            ' Single quotes in the message are doubled so they cannot end the SQL literal; the
            ' logged time keeps only the date.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(System.DateTime.Now, "Short Date") & "','" & "SqueezeMarker" & "','" & ex.Message.Replace("'", "''") & "')"
            ' An exception thrown by this logging call is outside the Try, so it leaves the method
            ' to its caller and the message box below is not shown.
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "SqueezeMarker_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The status change runs before the mark is placed; the cough mark is then written and the
    ''' cancel button enabled.
    ''' </summary>
    Private Sub tspDeepBreath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDeepBreath.Click
        '点击按钮发生变化
        ChangeCurrentStatues()
        CoughMarkerbtn()
    End Sub

    ''' <summary>
    ''' tspCancel is enabled even when CoughMarker hit an error, because CoughMarker handles its own
    ''' exceptions and returns normally.
    ''' </summary>
    Private Sub CoughMarkerbtn()
        CoughMarker()
        tspCancel.Enabled = True
    End Sub
    ''' <summary>
    ''' Uses the same index rules as SqueezeMarker, with tag 223 and no counter, so cough marks
    ''' carry no sequence number.
    ''' </summary>
    Private Sub CoughMarker()
        Try
            If dataSaving Then
                If bPause = False Then
                    ' For example, SaveDataIndex 1600 over 4 channels gives saved index 400.
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 223
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 223
        Catch ex As Exception
            ' The error is logged under the name CoughMarker with only the date, then shown to the
            ' user.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(System.DateTime.Now, "Short Date") & "','" & "CoughMarker" & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspSolidFood_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' ChangeCurrentStatues runs before the length check, so the status changes even when no mark
    ''' results.
    ''' </summary>
    Private Sub tspCustomeInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspCustomeInput.Click
        ChangeCurrentStatues()
        ' With no catheter length, no mark is placed; the user enters the length and must click
        ' again.
        If catheterLength = 0.0F Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' A new frmCatheterLength is created for each prompt and shown modally, and this
            ' handler returns after it closes.
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
        Else
            ' tspCancel is enabled after CustomInput returns, even when the text was left blank
            ' and nothing was stored.
            CustomInput()
            tspCancel.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Asks for a free-text note and stores it as a numbered custom mark. The tag is 250 plus the
    ''' note's counter, and the text goes into the string array at that counter, so the tag alone
    ''' finds its text. For example, counter 2 gives tag 252 and strArray(2). Saved marks and
    ''' display marks keep separate counters and string arrays.
    ''' </summary>
    Private Sub CustomInput()
        instfrmCustomerInformation = New frmCustomerInformation
        ' The dialog is modal, so strCustomerInfo is read only after it closes.
        instfrmCustomerInformation.ShowDialog()
        Try
            ' A blank text from the dialog leaves both arrays and both counters unchanged.
            If strCustomerInfo <> "" Then
                ''v1.2.1修改显示数据
                If dataSaving Then
                    If bPause = False Then
                        ' The saved code and its text share the counter value, and the counter
                        ' advances only after both are stored; it only moves while recording, so
                        ' it can fall behind the display counter.
                        eventArray(SaveDataIndex \ CurrentRunChannels) = iCustomerIconNum + 250
                        strArray(iCustomerIconNum) = strCustomerInfo
                        iCustomerIconNum += 1
                    End If
                End If
                ' Example of the two counters drifting apart: two notes entered while paused and
                ' one while live give display tags 250, 251 and 252. The same three notes give a
                ' single saved tag 250, whose text is the third note.
                DefaultEventArray(DisplayDataIndex \ CurrentRunChannels) = iCustomerIconNumDefault + 250
                strArrayDefaultSaving(iCustomerIconNumDefault) = strCustomerInfo
                iCustomerIconNumDefault += 1
            End If
        Catch ex As Exception
            ' Unlike the other markers, an error here is only shown, not written to Eventlog.
            MessageBox.Show(ex.Message, "CustomInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "右边--波形绘画+波形计算"
    ''' <summary>
    ''' Draws the fixed right-hand scale column onto the given Graphics: per-channel ticks with
    ''' value labels, a vertical axis, colored label boxes numbered from 1, and the time grid with
    ''' its scale bar. It also fills RightRect and BaseChannelsValue, which record where each band
    ''' and baseline sit, so both match the band height last drawn. The Graphics is kept in gRight.
    ''' </summary>
    Private Sub RightPicDraw(ByVal gr As Graphics) '画背影
        Try
            gRight = gr
            Dim i, j, picW, picH, picY, picX, gridStep As Integer
            picW = picDisplayWave.Width
            ' Integer division leaves any spare pixels at the bottom; a height of 500 with a gap
            ' of 20 over 8 channels gives 60 px per band.
            picH = (picDisplayWave.Height - juliHeight8) \ RunChannels '每道虚线三等分，共四根，现在给定所需坐标
            ' Band j covers rows j*picH to (j+1)*picH, counted from the top.
            For j = 0 To RunChannels - 1
                ' Ticks sit at quarter heights: short ones at 1/4 and 1/2, long ones at 0, 3/4 and
                ' the band top.
                For i = 0 To 4
                    ' Ticks start at Width-55 or Width-60 and end at the axis at Width-50, so
                    ' short ticks are 5 px and long ones 10 px. With picH 60, tick i = 2 in band 0
                    ' sits at 60 - (60*2)\4 = 30. Labels read i*ValueY/4, so with ValueY 100 a
                    ' band shows 0, 25, 50 and 75.
                    If i = 1 Or i = 2 Then
                        gRight.DrawLine(pen2, picDisplayWave.Width - 80 + 25, (j + 1) * picH - picH * i \ 4, picDisplayWave.Width - 80 + 30, (j + 1) * picH - picH * i \ 4)
                    Else
                        gRight.DrawLine(pen2, picDisplayWave.Width - 80 + 20, (j + 1) * picH - picH * i \ 4, picDisplayWave.Width - 80 + 30, (j + 1) * picH - picH * i \ 4)
                    End If


                    ' The top tick shares its pixel row with the zero tick of the band above, so
                    ' it gets no label.
                    If i = 4 Then

                    Else
                        ' The 5 px lift centers the text on the tick.
                        gRight.DrawString(i * ValueY / 4, font_Mark10, kd_brush(j), picDisplayWave.Width - 80, (j + 1) * picH - picH * i \ 4 - 5)
                    End If

                Next
            Next
            ' The axis stands where the ticks end and the label boxes begin, and runs from the top
            ' down to the juliHeight8 gap at the bottom.
            gRight.DrawLine(pen3, picDisplayWave.Width - 80 + 30, 0, picDisplayWave.Width - 80 + 30, picDisplayWave.Height - juliHeight8)
            For j = 0 To RunChannels - 1
                ' Each box is 50 px wide, flush with the right edge and as tall as its band, so
                ' box j and band j share the same rows.
                gRight.FillRectangle(rectBrush(j), New Rectangle(picDisplayWave.Width - 50, j * picH, 50, picH))
                ' The same rectangles are kept so later code can find each channel's label box.
                RightRect(j) = New Rectangle(picDisplayWave.Width - 50, j * picH, 50, picH)
                ' 绝对位置
                Using numBrush As New SolidBrush(channelNumber.fColor)
                    ' The channel number is drawn 10 px inside the box, at the band's vertical
                    ' middle.
                    gRight.DrawString((j + 1).ToString() & "", font_Mark15, numBrush, picDisplayWave.Width - 40, j * picH + picH \ 2)
                End Using
            Next

            ' tspBtnNavigate_Click repeats this formula after a layout change, so both places must
            ' change together.
            For j = 0 To RunChannels - 1
                ' Each channel's baseline is the bottom edge of its band, the same row as its zero
                ' tick.
                BaseChannelsValue(j) = ((picDisplayWave.Height - juliHeight8) \ RunChannels) * (j + 1)   '设置基线压力值
            Next
            ' One grid spacing is 200 display steps, which is the span the scale bar labels "20
            ' S".
            gridStep = DisplayPix * 200 '按照定的速度*（5s或10s来确定vertical线的大小）
            ' Grid lines start at the scale column's left edge and step leftward by gridStep until
            ' x passes 0. For example, DisplayPix 2 gives gridStep 400, so with width 1000 the
            ' lines fall at 920, 520 and 120.
            For j = picDisplayWave.Width - 80 To 0 Step -gridStep
                clsgr_draw.Drawbk_line(gRight, j, 0, j, picDisplayWave.Height)   '按历史速度显示
            Next
            ' The scale arrow sits 20 px above the bottom and spans one grid step leftward from
            ' the scale column, with its label centred on that span.
            picY = picDisplayWave.Height - 20 '下方20
            picX = picDisplayWave.Width - 80
            clsgr_draw.DrawArrow_line(gRight, picX, picY, picX - gridStep, picY)
            Using scaleFont As New Font("宋体", 8, FontStyle.Regular)
                gRight.DrawString("20 S", scaleFont, Brushes.LightBlue, picX - gridStep \ 2, picY) '画出刻度描述
            End Using
        Catch ex As Exception
            ' If drawing fails, the error is logged with the date and shown, and the column stays
            ' as far as it was drawn.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(System.DateTime.Now, "Short Date") & "','" & "RightPicDraw" & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "FormPaint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Renders one frame of the wave area into bmp: a background that reflects the recording state,
    ''' the two end labels, then the waveforms through WaveDraw. The finished image is copied to
    ''' picDisplayWave in one call. bmp and rect must already match the picture box size;
    ''' tspBtnNavigate_Click and tspbtnright_Click rebuild them when the layout changes.
    ''' </summary>
    Private Sub WaveDrawPic() '画波形图
        Try
            ' Drawing into the bitmap and copying it once keeps partial frames off the screen.
            If g IsNot Nothing Then g.Dispose()
            g = Graphics.FromImage(bmp) '调用缓存区
            ' These settings favor speed for shapes while keeping text antialiased.
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            ' Silver with the pause text means recording is paused, the wave color means live
            ' recording, and plain silver means not recording.
            If (bPause = True) And dataSaving Then
                g.FillRectangle(Brushes.Silver, rect) '画矩形区域，完全填充
                g.DrawString("暂停中...", font_mark200, Brushes.Red, picDisplayWave.Width \ 4, (picDisplayWave.Height - 200) \ 2)
            ElseIf dataSaving And (bPause = False) Then
                Using bgBrush As New SolidBrush(WaveClr(WaveColorIndex.Background))
                    g.FillRectangle(bgBrush, rect) '画矩形区域，完全填充
                End Using
            Else
                g.FillRectangle(Brushes.Silver, rect) '画矩形区域，完全填充
            End If
            ' The two end labels sit 120 px from the right edge, one 20 px below the top and one
            ' 20 px above the bottom.
            Using endFont As New Font("宋体", 10, FontStyle.Bold)
                g.DrawString("远端", endFont, Brushes.Blue, picDisplayWave.Width - 120, 20)
                g.DrawString("近端", endFont, Brushes.Blue, picDisplayWave.Width - 120, picDisplayWave.Height - 20)
            End Using
            ' WaveDraw receives the bitmap's Graphics, so the waves land on top of the background
            ' and labels already drawn.
            WaveDraw(g) '画波形 
            ' Drawing through CreateGraphics is not kept by the control. If it repaints,
            ' picDisplayWave_Paint runs instead, and the waves return with the next call here.
            Using cg As Graphics = Me.picDisplayWave.CreateGraphics()
                cg.DrawImage(bmp, 0, 0) '显示
            End Using
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(System.DateTime.Now, "Short Date") & "','" & "WaveDrawPic" & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "波形显示出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "图像显示区域"
    ''' <summary>
    ''' Repaints the parts the control itself owns. It resets BackColor to the configured background
    ''' and draws one dashed red line along the bottom of each channel band, across
    ''' DisplayWaveWidth.
    ''' </summary>
    Private Sub picDisplayWave_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picDisplayWave.Paint
        Try
            Dim gr As Graphics = e.Graphics
            Dim picW As Integer = DisplayWaveWidth
            Dim picH As Integer = DisplayWaveHeight
            ' This spacing matches the band height in RightPicDraw, so the dashed lines fall on
            ' the channel baselines.
            Dim Space As Integer = (picDisplayWave.Height - juliHeight8) \ RunChannels '8个虚线
            Dim pen As Pen = New Pen(Color.Red, 1)
            pen.DashStyle = Drawing2D.DashStyle.Dash   '新建一只画笔，划虚线
            picDisplayWave.BackColor = WaveClr(WaveColorIndex.Background)
            For i As Integer = 0 To RunChannels - 1

                ' With a spacing of 60 and 8 channels, the lines fall at 60, 120 and so on up to
                ' 480.
                gr.DrawLine(pen, 0, (i + 1) * Space, DisplayWaveWidth, (i + 1) * Space) '画X轴单元格平行线
            Next
            pen.Dispose()
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(System.DateTime.Now, "Short Date") & "','" & "picDisplayWave_Paint" & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, " picDisplayWave_Paint_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ' 外拉 (iUpDown 1) steps the catheter out, 内插 (iUpDown 2) in, by anoDropCatheterValue.
    Private Sub CatheterMove(ByVal sStep As Single, ByVal iUpDown As Integer)
        Try
            ' The status change runs first, even when the catheter length is still unknown.
            ChangeCurrentStatues()
            ' With no length set, the modal dialog is shown and the step is not applied. The marks
            ' below are still written, using whatever catheterLength holds when the dialog closes.
            If catheterLength = 0 Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength()
                instfrmCatheterLength.ShowDialog()
            Else
                ' Stepping out subtracts: a length of 10 with a step of 0.5 becomes 9.5.
                catheterLength = catheterLength + sStep
            End If
            ' The mark is the length doubled, so 9.5 is stored as 19. These indexes divide by
            ' RunChannels, fixed when the form was created, while the marker methods divide by
            ' CurrentRunChannels. The two agree only while the channel count is unchanged.
            If dataSaving And Not bPause Then eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
            DefaultEventArray(DisplayDataIndex \ RunChannels) = catheterLength * 2
            ' The direction goes into UpDownDropEvent at the same display index as the length
            ' mark, so the two can be read together.
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = iUpDown
        Catch ex As Exception
            ' Errors here go through WriteEventlog instead of a hand-built insert.
            clsClass1.WriteEventlog("CatheterMove", ex.Message)
            MessageBox.Show(ex.Message, "CatheterMove_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item share this handler; stepping out passes a negative
    ''' step.
    ''' </summary>
    Private Sub tspBtnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnUp.Click, mtspOut.Click
        CatheterMove(-anoDropCatheterValue, 1)
    End Sub

    ''' <summary>
    ''' Stepping in passes the positive step.
    ''' </summary>
    Private Sub tspBtnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnDown.Click, mtspIn.Click
        CatheterMove(anoDropCatheterValue, 2)
    End Sub

    ''' <summary>
    ''' Toggles the bottom panel, then re-reads the wave box height and rebuilds rect and bmp at
    ''' that size, keeping the stored width. Baselines are recomputed with the same band formula
    ''' RightPicDraw uses, so BaseChannelsValue matches the new band height.
    ''' </summary>
    Private Sub tspBtnNavigate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnNavigate.Click, mtspDVD.Click
        panBottom.Visible = Not panBottom.Visible
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        ' The old bitmap is disposed before it is replaced.
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)
        For i As Integer = 0 To RunChannels - 1
            BaseChannelsValue(i) = (picDisplayWave.Height - juliHeight8) \ RunChannels * (i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Closing asks for confirmation, and any answer but Yes cancels the close. On Yes, display
    ''' stops and, if recording, fileLength is set just before Confirmed_SaveData runs; for example,
    ''' SaveDataIndex 1000 gives 999.
    ''' </summary>
    Private Sub frmANOJiechang_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MessageBox.Show("您确定要退出结肠测压系统吗？", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            StartDisplayWave = False
            If dataSaving Then
                fileLength = SaveDataIndex - 1
                clsclsSavedata.Confirmed_SaveData()
            End If
            ' The timers are disabled only on a confirmed close; a cancelled close leaves them
            ' running.
            TimerRecord.Enabled = False
            Timer1.Enabled = False
            Timer2.Enabled = False
            RealTimer.Enabled = False
            Time_right.Enabled = False
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Ignored until display has started. ValueX times savingRate gives the number of samples shown
    ''' across the width, and DisplayPix is pixels per sample. ValueX 10 at savingRate 50 gives 500
    ''' samples, and a width of 1000 then gives DisplayPix 2, which also sets RightPicDraw's grid
    ''' step.
    ''' </summary>
    Private Sub NumericX_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericX.ValueChanged
        Try
            If StartDisplayWave Then
                ValueX = NumericX.Value
                DisplayDatalength = ValueX * savingRate
                DisplayPix = DisplayWaveWidth / DisplayDatalength
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("NumericX_ValueChanged", ex.Message)
            MessageBox.Show(ex.Message, "Numeric_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Also ignored before display starts. ScaleY is the new range over MinValueY, so 200 over 50
    ''' gives 4, and ValueY sets the scale labels RightPicDraw draws.
    ''' </summary>
    Private Sub NumericY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericY.ValueChanged
        Try
            If StartDisplayWave Then
                ScaleY = NumericY.Value / MinValueY
                ValueY = NumericY.Value
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("NumericY_ValueChanged", ex.Message)
            MessageBox.Show(ex.Message, "NumericY_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts. PageUp and PageDown move the catheter like the toolbar buttons. The
    ''' arrow keys step the two range controls, and each change then raises that control's
    ''' ValueChanged handler; focus moves to the control being changed.
    ''' </summary>
    Private Sub frmANOJiechang_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.PageUp
                    CatheterMove(-anoDropCatheterValue, 1)
                Case Keys.PageDown
                    CatheterMove(anoDropCatheterValue, 2)
                Case Keys.Up
                    NumericY.Focus()
                    ' The increase is allowed only while the value is at least two increments
                    ' below Maximum. With Maximum 300 and Increment 10, the highest value
                    ' reachable this way is 290.
                    If NumericY.Value <= NumericY.Maximum - 2 * NumericY.Increment Then NumericY.Value += NumericY.Increment
                Case Keys.Down
                    NumericY.Focus()
                    ' The decrease is allowed only from 16 upward, so with Increment 10 a value of
                    ' 20 drops to 10 and stops there.
                    If NumericY.Value >= 16 Then NumericY.Value -= NumericY.Increment
                Case Keys.Left
                    NumericX.Focus()
                    ' The time axis uses the same limits as the range axis.
                    If NumericX.Value >= 16 Then NumericX.Value -= NumericX.Increment
                Case Keys.Right
                    NumericX.Focus()
                    If NumericX.Value <= NumericX.Maximum - 2 * NumericX.Increment Then NumericX.Value += NumericX.Increment
            End Select
        Catch ex As Exception
            clsClass1.WriteEventlog("frmANOJiechang_KeyUp", ex.Message)
            MessageBox.Show(ex.Message, "键盘释放_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' While unpaused, confirming pauses saving by setting bPause directly, relabels the pause
    ''' button and this menu item, and sets the tank pressure to 0. Unlike tspBtnPause_Click, it
    ''' neither checks dataSaving nor calls CloseWaterBall. When already paused by either path,
    ''' confirming restores the pressure but leaves bPause set, so saving resumes only through the
    ''' pause button.
    ''' </summary>
    Private Sub TMenuTank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TMenuTank.Click
        Try
            If Not bPause Then
                If MessageBox.Show("正在测压操作过程中，如果您要设置水箱压力，数据保存需要暂停，您真的要设置水箱压力吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                    bPause = True
                    tspBtnPause.Text = "取消暂停"
                    TMenuTank.Text = "水箱压力恢复"
                    TankPressure(0)
                End If
            ElseIf MessageBox.Show("水箱操作完毕，您现在可以恢复水箱压力", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
                TMenuTank.Text = "水箱压力调零"
                ' Pressure is capped at 100 before it is restored, and the cap is written back:
                ' 150 becomes 100, while lower values pass through.
                If CurrentPressure > 100 Then CurrentPressure = 100
                TankPressure(CurrentPressure)
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("TMenuTank_Click", ex.Message)
            MessageBox.Show(ex.Message, "水箱压力设置_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Pause works only while saving. Each click flips bPause, which the marker methods check
    ''' before writing saved marks. It calls CloseWaterBall on pause and OpenWaterBall on resume,
    ''' with the same byte.
    ''' </summary>
    Private Sub tspBtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnPause.Click, mtspPause.Click
        Try
            If dataSaving Then
                bPause = Not bPause
                If bPause Then
                    tspBtnPause.Text = "取消暂停"
                    CloseWaterBall(OpenWaterByte)
                Else
                    tspBtnPause.Text = "暂停"
                    OpenWaterBall(OpenWaterByte)
                End If
            Else
                MessageBox.Show("数据还没有保存，不执行暂停功能！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("tspBtnPause_Click", ex.Message)
            MessageBox.Show(ex.Message, "暂停_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class

' Turns raw bytes from a biofeedback device into channel samples, records training data, and runs
' an on-screen training session drawn on a DirectDraw back surface. A timer passes the received
' byte count to DataDispose, which decodes frames into tmpData/tmpCount. During training,
' GetTrainMeettingInformation is called with a horizontal position objX. For each live target in
' OSpirit, it shows countdown and prompt text, plays cues, marks start and end events, scores the
' finished contraction and sets the next targets. The DrawTrainLine routines render the trace as a
' colour-keyed fill and keep each bitmap in tempSaveBmp1/2 until the target ends and its sprite
' takes ownership. State is shared through form fields such as HadTrainCount, TrainPause and the
' sound flags.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectDraw
Partial Public Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form
#Region "定义DirectX需要的：device,surface"
#End Region
#Region " Windows 窗体设计器生成的代码 "
#End Region

    ''' <summary>
    ''' Decoding runs only once bytes have arrived, and bioFeedbackDataIndex is passed as the end of
    ''' the received data.
    ''' </summary>
    Private Sub DataDisposeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataDisposeTimer.Tick
        If bioFeedbackDataIndex > 0 Then
            DataDispose(bioFeedbackDataIndex)
        End If
    End Sub

    ''' <summary>
    ''' 解析bioFeedbackData中到data_num为止收到的字节(GAP-24A、USB MDG-08A、MEDGT)，原始数据追加到
    ''' tmpData/tmpCount。data_index在两次调用间保留，未收全的帧下次再解析。
    ''' </summary>
    Public Sub DataDispose(ByVal data_num As Long)
        ' Any exception during decoding is shown in a message box together with the byte count, so
        ' it does not propagate out of the tick handler.
        Try
            ' The protocol is chosen from the device description, and an unmatched description
            ' decodes nothing.
            If FT_Description = "GAP-24A" Then
                clsClass1.ExplainDataGAP24A(data_num, tmpData, tmpCount, baselineAdd)
            ElseIf FT_Description = "USB MDG-08A" Then
                Dim i As Integer
                ' data_index persists across calls. m_ProtecolDataLength keeps the previous
                ' frame's length, which guards the loop before the new length byte is read. The
                ' loop stops while a frame could still run past data_num or the buffer end,
                ' leaving those bytes for the next tick.
                Do While ((data_index + m_ProtecolDataLength) < data_num And (data_index + m_ProtecolDataLength) < bioFeedbackData.Length)
                    ' A frame starts with bytes 0x55 0x55 0x04 followed by a payload length byte.
                    ' Any other byte is skipped one at a time to resynchronise.
                    If (bioFeedbackData(data_index) = &H55 And bioFeedbackData(data_index + 1) = &H55 And bioFeedbackData(data_index + 2) = &H4) Then
                        ' A payload length of 16 gives 22 and a length of 18 gives 24; the frame
                        ' actually spans this value plus one bytes. Any other length leaves the
                        ' previous value in place.
                        Select Case bioFeedbackData(data_index + 3)
                            Case 16
                                m_ProtecolDataLength = 22
                            Case 18
                                m_ProtecolDataLength = 24
                        End Select
                        ' The completeness check is repeated with the new length. If the frame is
                        ' incomplete, the loop stops without advancing, so the same header is read
                        ' again next call.
                        If (data_index + m_ProtecolDataLength) >= data_num Then Exit Do
                        ' i is the first byte after the payload, and the tail 0xAA 0xAA must sit
                        ' at i+1 and i+2. Example: length 16 gives i = data_index+20 and the tail
                        ' at +21 and +22, so the frame is 23 bytes.
                        i = data_index + 3 + bioFeedbackData(data_index + 3) + 1
                        If (bioFeedbackData(i + 1) = &HAA And bioFeedbackData(i + 2) = &HAA) Then
                            ' 16或18字节的负载中前16字节是8个通道(高字节在前)
                            For command_i As Integer = data_index + 4 To data_index + 4 + 15 Step 2
                                ' tmpData grows by doubling when full, so each append has room.
                                ' This relies on tmpData starting with at least one element.
                                If tmpCount >= tmpData.Length Then ReDim Preserve tmpData(tmpData.Length * 2 - 1)
                                ' Each channel is a big-endian 16-bit value (high*256+low) scaled
                                ' by 1.4*1.2/16. For example, bytes 0x01,0x00 give 256*1.68/16 =
                                ' 26.88. The eight channels are appended in order, so tmpData is
                                ' interleaved per frame.
                                tmpData(tmpCount) = (CSng(bioFeedbackData(command_i)) * 256 + CSng(bioFeedbackData(command_i + 1))) * 1.4 * 1.2 / 16
                                tmpCount += 1
                            Next
                            If bioFeedbackData(data_index + 3) = 18 Then
                                ' 18字节时其后2字节是温度(0.1℃)
                                tspStatusTvalue.Text = Format((CInt(bioFeedbackData(data_index + 20)) * 256 + CInt(bioFeedbackData(data_index + 21))) / 10, "0.0")
                            ElseIf tspStatusT.Visible Then
                                ' When a frame has no temperature field, the temperature items are
                                ' hidden; the Visible check avoids repeating this on every frame.
                                SetStatusTemperature(False)
                            End If
                            ' The index skips the whole frame, m_ProtecolDataLength+1 bytes (23
                            ' for a 16-byte payload), and lands on the next header.
                            data_index += m_ProtecolDataLength + 1
                        Else
                            ' The header matched but the tail did not, so the index steps one byte
                            ' and a header inside the bad frame can still be found.
                            data_index += 1
                        End If
                    Else
                        data_index += 1
                    End If
                Loop
            ElseIf FT_Description = "MEDGT" Then
                Dim DataType As String = ""
                ' MEDGT decoding is delegated to clsClass1. It fills tmpData/tmpCount and updates
                ' the m_SolidCP temperatures shown below.
                clsClass1.DealwithMEDGT_Data(bioFeedbackData, data_num, DataType, tmpData, tmpCount, baselineAdd)
                ' The baseline temperature is appended as realtime/baseline, to one decimal, only
                ' once it is positive.
                If m_SolidCP.fTbaseline > 0 Then
                    tspStatusTvalue.Text = Format(m_SolidCP.fRealtimeT, "0.0") & "/" & Format(m_SolidCP.fTbaseline, "0.0")
                Else
                    tspStatusTvalue.Text = Format(m_SolidCP.fRealtimeT, "0.0")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString & "   数据异常：" + data_num.ToString, "DataDispose_Error")
        End Try
    End Sub

    ''' <summary>
    ''' 记录一对训练数据(腹部、括约肌)，写入.bio文件。
    ''' </summary>
    Private Sub SaveTrain_data(ByVal ch1 As Single, ByVal ch2 As Single)
        ' Samples are dropped silently once TrainSaveData1 is full. Both arrays share
        ' TrainSaveDataIndex, so TrainSaveData2 must be at least as long.
        If TrainSaveDataIndex >= TrainSaveData1.Length Then Exit Sub
        TrainSaveData1(TrainSaveDataIndex) = ch1
        TrainSaveData2(TrainSaveDataIndex) = ch2
        TrainSaveDataIndex += 1
    End Sub

    ''' <summary>
    ''' 记录一次收缩开始或结束时训练数据的位置。
    ''' </summary>
    Private Sub SaveTime_Index(ByVal iIndex As Integer)
        ' TrainSumTime holds TrainSaveData indexes at each contraction start and end. Entries come
        ' in start/end pairs unless an end is skipped while paused, and overflow is dropped.
        If TrainSumTimeIndex >= TrainSumTime.Length Then Exit Sub
        TrainSumTime(TrainSumTimeIndex) = iIndex
        TrainSumTimeIndex += 1
    End Sub

    ''' <summary>
    ''' 记录一次收缩的训练压力。
    ''' </summary>
    Private Sub SaveTrain_value(ByVal iPressure As Integer)
        ' One pressure is recorded per contraction, captured at the start mark; calls past the
        ' array end are ignored.
        If Trainvalue_index >= Train_Value.Length Then Exit Sub
        Train_Value(Trainvalue_index) = iPressure
        Trainvalue_index += 1
    End Sub
    ''' <summary>
    ''' Shows or hides the temperature label and its value together.
    ''' </summary>
    Private Sub SetStatusTemperature(ByVal bflag As Boolean)
        tspStatusT.Visible = bflag
        tspStatusTvalue.Visible = bflag
    End Sub

    ''' <summary>
    ''' iEventMark is set to 1 before baseline zeroing restarts.
    ''' </summary>
    Private Sub btnZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZero.Click
        iEventMark = 1
        btnAjust_Baseline2016()

    End Sub
    ''' <summary>
    ''' Restarts baseline zeroing by resetting AdjustBaselineIndex and clearing the first eight
    ''' accumulators, so collection starts fresh. Both buttons are hidden while it runs, and
    ''' btnAdjust is re-enabled while hidden.
    ''' </summary>
    Private Sub btnAjust_Baseline2016()
        AdjustBaselineIndex = 0
        bAdjustBaselineZero = True
        System.Array.Clear(tempArrayBaseLine, 0, 8)
        btnZero.Visible = False
        btnAdjust.Visible = False
        btnAdjust.Enabled = True
    End Sub
#Region "SubDrawTrainLine1_1--直针,DrawTrainLine2_1--弯针"
    ''' <summary>
    ''' 画训练曲线的第一根针，叠加此颜色，不会增加曲线的透明度
    ''' </summary>
    ''' <param name="_p">轨迹点数组</param>
    ''' <param name="l">精灵组成成员的个数</param>
    ''' <param name="obs_h">曲线平均高度</param>
    Private Sub DrawTrainLine1_1(ByVal _p As Point(), ByVal x As Integer, ByVal y As Integer, ByVal l As Integer, ByVal obs_h As Integer)
        Try
            ' At least two points are needed to give the shape a width.
            If l <= 1 Then Return
            ' pp holds l+2 points: the l trace points plus two closing points dropped to baseline
            ' y. The filled polygon therefore covers the area between the trace and y.
            Dim pp = New Point(l + 1) {}
            For i = 0 To l - 1
                pp(i) = _p(i)
            Next
            pp(l).X = pp(l - 1).X
            pp(l).Y = y
            pp(l + 1).X = pp(0).X
            pp(l + 1).Y = y

            Dim _SolidBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 255))
            ' The width runs from the first to the last trace point, so it is positive only when X
            ' increases along _p.
            Dim w As Integer = _p(l - 1).X - _p(0).X
            Dim yMax As Integer = 0
            Dim yMin As Integer = 10000
            Dim jj As Integer = 1000
            ' Bounds are taken over the trace and the first closing point. The smallest X and Y
            ' become the bitmap origin.
            For i As Integer = 0 To l
                yMax = Math.Max(yMax, pp(i).Y)
                yMin = Math.Min(yMin, pp(i).Y)
                jj = Math.Min(jj, pp(i).X)

            Next
            ' All l+2 points are shifted so the shape's bounding box starts at (0,0) in bitmap
            ' space.
            For i As Integer = 0 To l + 1
                pp(i).X -= jj
                pp(i).Y -= yMin
            Next
            ' The height is the caller's obs_h, not the measured yMax-yMin, so the bitmap can crop
            ' or pad the shape vertically.
            Dim h As Integer = obs_h
            ' A zero-sized bitmap cannot be created, so nothing is drawn in that case.
            If h = 0 Or w = 0 Then _SolidBrush.Dispose() : Return
            Dim _bmp = New Bitmap(w, h)
            Dim _graphics As Graphics = Graphics.FromImage(_bmp)
            _graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            _graphics.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            _graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            ' The background is filled with magenta (255,0,255), the colour key set below, so only
            ' the red polygon appears when blitted.
            _graphics.FillRectangle(_SolidBrush, New Rectangle(0, 0, w, h))
            _graphics.FillPolygon(System.Drawing.Brushes.Red, pp)


            _SolidBrush.Dispose()

            Dim _surfacedesc As SurfaceDescription
            Dim _surface As Surface
            ' An offscreen plain surface in video memory is built from the bitmap on device vDev.
            Dim _caps As New SurfaceCaps
            _caps.OffScreenPlain = True
            _caps.VideoMemory = True
            _surfacedesc = New SurfaceDescription(_caps)

            _surface = New Surface(_bmp, _surfacedesc, vDev)

            Dim _colork As New ColorKey
            _colork.ColorSpaceHighValue = RGB(255, 0, 255)
            _colork.ColorSpaceLowValue = RGB(255, 0, 255)

            ' A source colour key with equal low and high values makes exactly that magenta
            ' transparent during DrawFast.
            _surface.SetColorKey(ColorKeyFlags.SourceDraw, _colork)

            ' When the trace starts on screen, the bitmap is placed at its first X with its top at
            ' y.
            If _p(0).X >= 0 Then
                vBackSurface.DrawFast(_p(0).X, y, _surface, New Rectangle(0, 0, w, h), DrawFastFlags.SourceColorKey)
            Else
                ' The trace begins left of the screen, so the count of points with negative X
                ' becomes the pixel crop into the bitmap, which matches when points are one pixel
                ' apart. For example, 5 such points crop 5 columns and the rest draws at x = 0.
                ' This reads _p(0) through _p(l), so _p needs l+1 elements.
                Dim count As Integer = 0
                For k As Integer = 0 To l
                    If _p(k).X < 0 Then
                        count += 1
                    End If
                Next
                vBackSurface.DrawFast(0, y, _surface, New Rectangle(count, 0, w - count, h), DrawFastFlags.SourceColorKey)

            End If

            ' The surface and graphics object are released on each call. The bitmap is kept in
            ' tempSaveBmp1, disposing the previous one, until GetTrainMeettingInformation hands it
            ' to the sprite.
            _graphics.Dispose()
            _surface.Dispose()
            If Me.tempSaveBmp1 IsNot Nothing Then Me.tempSaveBmp1.Dispose()
            Me.tempSaveBmp1 = _bmp
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DrawTrainLine1_1_ERROR")

        End Try

    End Sub

    ''' <summary>
    ''' 画训练曲线的第二根针，叠加此颜色，就会增加曲线的透明度
    ''' </summary>
    ''' <param name="obs_h">曲线平均高度</param>
    Private Sub DrawTrainLine2_1(ByVal _p As Point(), ByVal x As Integer, ByVal y As Integer, ByVal l As Integer, ByVal obs_h As Integer)
        Try
            If l <= 1 Then Return
            Dim pp = New Point(l + 1) {}
            For i = 0 To l - 1
                pp(i) = _p(i)
            Next
            pp(l).X = pp(l - 1).X
            ' The closing points sit 10*ampBeishu below y, whereas DrawTrainLine1_1 closes at y
            ' itself.
            pp(l).Y = y + 10 * ampBeishu
            pp(l + 1).X = pp(0).X
            pp(l + 1).Y = y + 10 * ampBeishu

            Dim _SolidBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 0, 255))
            Dim w As Integer = _p(l - 1).X - _p(0).X
            Dim yMax As Integer = 0
            Dim yMin As Integer = 10000

            Dim jj As Integer = 1000


            For i As Integer = 0 To l
                yMax = Math.Max(yMax, pp(i).Y)
                yMin = Math.Min(yMin, pp(i).Y)
                jj = Math.Min(jj, pp(i).X)


            Next
            For i As Integer = 0 To l + 1
                pp(i).X -= jj
                pp(i).Y -= yMin
            Next
            ' The height is measured from the bounds, which include the lowered closing point,
            ' instead of coming from the fixed obs_h.
            Dim h = yMax - yMin
            If h = 0 Or w = 0 Then _SolidBrush.Dispose() : Return
            Dim _bmp = New Bitmap(w, h)
            Dim _graphics As Graphics = Graphics.FromImage(_bmp)
            _graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            _graphics.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            _graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            _graphics.FillRectangle(_SolidBrush, New Rectangle(0, 0, w, h))
            _graphics.FillPolygon(System.Drawing.Brushes.Red, pp)
            _SolidBrush.Dispose()

            Dim _surfacedesc As SurfaceDescription
            Dim _surface As Surface
            Dim _caps As New SurfaceCaps
            _caps.OffScreenPlain = True
            _caps.VideoMemory = True
            _surfacedesc = New SurfaceDescription(_caps)

            _surface = New Surface(_bmp, _surfacedesc, vDev)

            Dim _colork As New ColorKey
            _colork.ColorSpaceHighValue = RGB(255, 0, 255)
            _colork.ColorSpaceLowValue = RGB(255, 0, 255)

            _surface.SetColorKey(ColorKeyFlags.SourceDraw, _colork)

            ' A bitmap taller than 20 is raised by h-20, so its bottom sits at y+20. For example,
            ' h = 50 gives a top of y-30.
            If _p(0).X >= 0 Then
                Dim decY As Integer = 0
                If h > 20 Then
                    decY = h - 20
                End If
                vBackSurface.DrawFast(_p(0).X, y - decY, _surface, New Rectangle(0, 0, w, h), DrawFastFlags.SourceColorKey)
            Else
                ' This uses the same left crop as DrawTrainLine1_1 and the same lift, written as
                ' Math.Max(h-20, 0).
                Dim count As Integer = 0
                For k As Integer = 0 To l
                    If _p(k).X < 0 Then
                        count += 1
                    End If
                Next
                vBackSurface.DrawFast(0, y - Math.Max(h - 20, 0), _surface, New Rectangle(count, 0, w - count, h), DrawFastFlags.SourceColorKey)
            End If

            ' The bitmap is kept in tempSaveBmp2 in the same way as tempSaveBmp1, and the previous
            ' one is disposed.
            _graphics.Dispose()
            _surface.Dispose()
            If Me.tempSaveBmp2 IsNot Nothing Then Me.tempSaveBmp2.Dispose()
            Me.tempSaveBmp2 = _bmp
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DrawTrainLine2_1_ERROR")

        End Try

    End Sub

#End Region
#Region "训练时列表显示,something want to display"

    Private Sub DisplayWordInformation(ByVal msg As String, ByVal x As Integer, ByVal y As Integer, ByVal _color As Color, ByVal _fonthandle As Integer)
        Try

            ' Font and colour are set first. Text is then drawn only if x is positive and at least
            ' 100 px from the right edge and y is inside the picture; otherwise a message box is
            ' shown instead.
            vBackSurface.FontHandle = _fonthandle
            vBackSurface.ForeColor = _color
            If x <= 0 Or x >= PicBackground.Width - 100 Then
                MsgBox("显示内容超出屏幕宽度范围")
                Return
            End If
            If y < 0 Or y >= PicBackground.Height Then
                MsgBox("显示内容超出屏幕高度范围")
                Return
            End If
            vBackSurface.DrawText(x, y, msg.ToString, False)
        Catch ex As Exception
            MessageBox.Show(ex.StackTrace.ToString, "DisplayWordInformation_Error")
        End Try

    End Sub
#End Region

#Region "WindowLongLib"

#End Region
#Region "----显示信息开始时间及结束时间"
    Private Sub GetTrainMeettingInformation(ByRef msg As String, ByVal objX As Integer, ByRef itype As Integer)
        ' msg is cleared on each call. A later matching window, or a later live sprite, overwrites
        ' it, except for the countdown windows, which end the scan. itype is written only
        ' alongside a message.
        msg = ""

        ' Sprite slots 0 through 10 are scanned, so OSpirit needs at least 11 entries.
        For i = 0 To 10
            If OSpirit(i).blife = True Then
                Dim iDec As Integer = 200
                ' Sprites far from objX are skipped; the active span runs from xstart-200 to
                ' xend+280.
                If objX < OSpirit(i).xstart - iDec Or objX > OSpirit(i).xend + 280 Then
                    Continue For
                End If
                ' ③ shows for xstart-200 < objX < xstart-170. The first entry also starts baseline
                ' collection by resetting the index and clearing eight slots, guarded by
                ' bAdjustBaseLine123.
                If objX > (OSpirit(i).xstart - iDec) And objX < (OSpirit(i).xstart - iDec + 30) Then
                    msg = "③"
                    itype = 1000
                    If Not bAdjustBaseLine123 Then
                        AdjustBaselineIndex = 0
                        bAdjustBaseLine123 = True
                        System.Array.Clear(ftempBaseLine123, 0, 8)
                    End If
                    Exit For
                End If
                iDec = 160
                ' ② shows for xstart-160 < objX < xstart-130.
                If objX > (OSpirit(i).xstart - iDec) And objX < (OSpirit(i).xstart - iDec + 30) Then
                    msg = "②" ''时间还没有到
                    itype = 1000
                    Exit For
                End If
                iDec = 120
                ' ① shows for xstart-120 < objX < xstart-90. All three countdown windows use Exit
                ' For, so no later check runs inside them.
                If objX > OSpirit(i).xstart - iDec And objX < (OSpirit(i).xstart - iDec + 30) Then
                    msg = "①" ''时间还没到
                    itype = 1000
                    Exit For
                End If
                iDec = 120
                ' Because ① exits first, this action prompt is effectively seen for xstart-90 <=
                ' objX < xstart-70. It sets the event counters to 2, while the relax window below
                ' sets them to 1.
                If objX > OSpirit(i).xstart - iDec And objX < (OSpirit(i).xstart - iDec + 50) Then
                    If iOperationType = 1 Or iOperationType = 3 Then
                        msg = "请做排便动作"
                    ElseIf iOperationType = 2 Or iOperationType = 5 Then
                        msg = "请做提肛（夹紧肛门）动作"
                    End If
                    itype = 1001
                    EventTrainCount = 2
                    iEventTrainCount = 2
                End If
                If objX > OSpirit(i).xend And objX < OSpirit(i).xend + 80 Then
                    msg = "请放松休息"
                    itype = 1001
                    EventTrainCount = 1
                    iEventTrainCount = 1
                End If
                ' Once past the target end, the relax text is drawn on every call.
                If objX > OSpirit(i).xend Then
                    DisplayPJInformation2(3)
                End If

                ' The cue plays once per target, guarded by bTrainPlaySound. Because ② exits up to
                ' xstart-130, it first fires at objX = xstart-130 for integer positions. Types 2
                ' and 5 also capture the target height, which type 5 later scores against.
                If objX > (OSpirit(i).xstart - iDec - 30) And objX < OSpirit(i).xstart - iDec + 50 And Not bTrainPlaySound Then
                    If iOperationType = 1 Or iOperationType = 3 Then
                        PlaySound("Snd\bio0008.wav")
                    ElseIf iOperationType = 2 Or iOperationType = 5 Then
                        PlaySound("Snd\bio0021.wav")
                        fCurrentTrainHigh = OSpirit(i).bheight
                        If iOperationType = 5 Then Pjia_Count = 0

                    End If
                    bTrainPlaySound = True
                    bRelaxPlaySound = False
                End If
                ' Inside the target, the guide line is on and bwar is set. In the first SpeedX
                ' past the end, both are cleared and the pending trace bitmaps move to the sprite;
                ' the second moves only for type 1. Nulling the temp field stops the next
                ' DrawTrainLine call from disposing a bitmap the sprite now holds.
                If objX > OSpirit(i).xstart And objX < OSpirit(i).xend Then
                    bdisplayLine = True
                    DisplayPJInformation2(6)
                    OSpirit(i).bwar = True

                ElseIf (objX >= OSpirit(i).xend) And (objX < OSpirit(i).xend + SpeedX) Then
                    bdisplayLine = False
                    OSpirit(i).bwar = False
                    If OSpirit(i).bmp_TrainLine1 Is Nothing And tempSaveBmp1 IsNot Nothing Then
                        OSpirit(i).bmp_TrainLine1 = tempSaveBmp1
                        tempSaveBmp1 = Nothing
                    End If
                    If iOperationType = 1 Then
                        If OSpirit(i).bmp_TrainLine2 Is Nothing And tempSaveBmp2 IsNot Nothing Then
                            OSpirit(i).bmp_TrainLine2 = tempSaveBmp2
                            tempSaveBmp2 = Nothing
                        End If
                    End If

                End If
                ' This start window is one SpeedX wide. It writes event 222 at the current sample
                ' row (SaveDataIndex \ CurrentRunChannels), the TrainSaveData start index and the
                ' first target pressure.
                If objX >= OSpirit(i).xstart And objX < OSpirit(i).xstart + SpeedX Then
                    If bSaveBio = True Then
                        Dim tt As Integer = SaveDataIndex \ CurrentRunChannels ''保存开始训练的时间标
                        eventArray(tt) = 222
                        SaveTime_Index(TrainSaveDataIndex)
                        SaveTrain_value(CartoonFir.Pressure)
                    End If
                End If
                ' At the end window, event 220 and the end index are recorded, with the index
                ' skipped while paused. Scoring and the target update follow in the same step.
                If objX >= OSpirit(i).xend And objX < OSpirit(i).xend + SpeedX Then
                    Dim iPressure As Single
                    If bSaveBio = True Then
                        Dim tt As Integer = SaveDataIndex \ CurrentRunChannels ''保存结束训练的时间标
                        eventArray(tt) = 220
                        If TrainPause = False Then
                            SaveTime_Index(TrainSaveDataIndex)
                        End If
                    End If
                    ' The score uses the current first-target pressure. For type 5 it uses the
                    ' captured height integer-divided by ampBeishu, e.g. 100 \ 2 = 50.
                    iPressure = CartoonFir.Pressure
                    If iOperationType = 5 Then
                        iPressure = fCurrentTrainHigh \ ampBeishu
                    End If

                    If HadTrainCount <= 2 Then
                        GetTrainResult1 = CalculateRectangle2016(1, fTraindata1, OSpirit(i).pLength, iPressure, iPressure)
                    Else
                        GetTrainResult1 = CalculateRectangle2016(1, fTraindata1, OSpirit(i).pLength, iPressure, iPressure)
                    End If
                    OSpirit(i).scores1 = GetTrainResult1

                    ' Types 1 and 3 also score channel 2: against a fixed 10 in the first three
                    ' rounds, then against the second target pressure.
                    If iOperationType = 1 Or iOperationType = 3 Then
                        If HadTrainCount <= 2 Then
                            GetTrainResult2 = CalculateRectangle2016(2, fTraindata2, OSpirit(i).pLength, 10, 10)

                        Else
                            GetTrainResult2 = CalculateRectangle2016(2, fTraindata2, OSpirit(i).pLength, CartoonSec.Pressure, CartoonSec.Pressure)
                        End If
                        OSpirit(i).scores2 = GetTrainResult2

                    End If
                    ' For types 2 and 5, GetTrainResult2 keeps its earlier value, because only
                    ' types 1 and 3 recompute it.
                    ScreenSave(GetTrainResult1, GetTrainResult2)


                    ' The difference result1-result2 is accumulated in rounds 0 to 2. Round 3 adds
                    ' a fourth and integer-divides by 4, giving their average if the sum started
                    ' at zero. From round 4 each difference goes to Ano_Pressure(HadTrainCount-4),
                    ' starting at index 0.
                    If iOperationType = 1 Or iOperationType = 3 Then
                        If HadTrainCount > 3 Then
                            Ano_Pressure(HadTrainCount - 4) = GetTrainResult1 - GetTrainResult2

                        ElseIf HadTrainCount = 3 Then
                            iniAno_Pressure += GetTrainResult1 - GetTrainResult2
                            iniAno_Pressure \= 4
                        ElseIf HadTrainCount < 3 Then
                            iniAno_Pressure += GetTrainResult1 - GetTrainResult2
                        End If

                    End If
                    ' For the first three rounds, the next targets reset to initial parameters.
                    ' After that, CoordinatedTrain adjusts them from the scores and they are
                    ' clamped to the configured ranges.
                    If HadTrainCount <= 2 Then
                        If iOperationType = 1 Or iOperationType = 3 Then
                            If iGender = 0 Then
                                CartoonFir.Pressure = BParameter.iniRp
                            ElseIf iGender = 1 Then
                                CartoonFir.Pressure = BParameter.iniRp
                            End If
                            CartoonFir.DuringTime = BParameter.iniTrainTime
                            CartoonSec.Pressure = BParameter.iniSp
                        ElseIf iOperationType = 2 Or iOperationType = 5 Then
                            If iGender = 0 Then
                                CartoonFir.Pressure = BParameter.iniSp
                            ElseIf iGender = 1 Then
                                CartoonFir.Pressure = BParameter.iniSp
                            End If
                            CartoonFir.DuringTime = BParameter.iniTrainTime
                            CartoonSec.Pressure = 10
                        End If
                    Else
                        Select Case iOperationType
                            Case 1, 3
                                CoordinatedTrain(1, GetTrainResult1, GetTrainResult2, CartoonFir.DuringTime)
                                CartoonFir.Pressure = CartoonFir.Pressure
                                CartoonFir.DuringTime = CartoonFir.DuringTime
                                CartoonSec.Pressure = CartoonSec.Pressure

                                ' For types 1 and 3, the first pressure is clamped to Rp, the
                                ' duration to iTrainTime and the second pressure to Sp. For
                                ' example, with Rp.fmax 80 a pressure of 95 becomes 80.
                                If CartoonFir.Pressure > BParameter.Rp.fmax Then
                                    CartoonFir.Pressure = BParameter.Rp.fmax
                                End If
                                If CartoonFir.Pressure < BParameter.Rp.fmin Then
                                    CartoonFir.Pressure = BParameter.Rp.fmin
                                End If
                                If CartoonFir.DuringTime > BParameter.iTrainTime.fmax Then
                                    CartoonFir.DuringTime = BParameter.iTrainTime.fmax
                                End If
                                If CartoonFir.DuringTime < BParameter.iTrainTime.fmin Then
                                    CartoonFir.DuringTime = BParameter.iTrainTime.fmin
                                End If
                                If CartoonSec.Pressure > BParameter.Sp.fmax Then
                                    CartoonSec.Pressure = BParameter.Sp.fmax
                                End If
                                If CartoonSec.Pressure < BParameter.Sp.fmin Then
                                    CartoonSec.Pressure = BParameter.Sp.fmin
                                End If
                            Case 2, 5
                                CoordinatedTrain(4, GetTrainResult1, GetTrainResult2, CartoonFir.DuringTime)
                                CartoonFir.Pressure = CartoonFir.Pressure
                                CartoonFir.DuringTime = CartoonFir.DuringTime
                                CartoonSec.Pressure = CartoonSec.Pressure
                                ' Types 2 and 5 clamp the first pressure to the Sp range, and the
                                ' second pressure is not clamped here.
                                If CartoonFir.Pressure > BParameter.Sp.fmax Then
                                    CartoonFir.Pressure = BParameter.Sp.fmax
                                End If
                                If CartoonFir.Pressure < BParameter.Sp.fmin Then
                                    CartoonFir.Pressure = BParameter.Sp.fmin
                                End If

                                With CartoonFir
                                    If .DuringTime > BParameter.iTrainTime.fmax Then
                                        .DuringTime = BParameter.iTrainTime.fmax
                                    End If
                                    If .DuringTime < BParameter.iTrainTime.fmin Then
                                        .DuringTime = BParameter.iTrainTime.fmin
                                    End If
                                End With

                        End Select
                    End If


                    ' The round counter advances only while the session is neither paused nor
                    ' finished.
                    If TrainPause Or TrainOver Then
                    Else
                        HadTrainCount += 1
                    End If

                    ' A rest pause starts at MaxTrainCount\2 + 3 rounds, and the session ends at
                    ' MaxTrainCount + 3. For example, 20 pauses at 13 and ends at 23. The Not
                    ' checks make each trigger fire once.
                    If HadTrainCount = MaxTrainCount \ 2 + 3 And Not TrainPause Then
                        PlaySound("Snd\bio0019.wav")
                        TrainPause = True
                        ObjectStartRun = False
                        bPreDataTime = True
                        RelaxTimeAction = True
                    End If

                    If HadTrainCount = MaxTrainCount + 3 And Not TrainOver Then
                        PlaySound("Snd\bio0018.wav")
                        TrainOver = True
                        ObjectStartRun = False
                        bPreDataT_Stop = True
                    End If

                End If
                ' The score display runs for any live sprite whose scores1 is non-negative.
                If OSpirit(i).scores1 >= 0 Then
                    DisplayPJInformation()
                End If
                ' The relax sound plays once past the end and re-arms the cue sound for the next
                ' target.
                If objX > OSpirit(i).xend And Not bRelaxPlaySound Then

                    PlaySound("Snd\bio0010.wav")
                    bTrainPlaySound = False
                    bRelaxPlaySound = True
                End If
            End If
        Next i
    End Sub
#End Region
#Region "--画中间所要显示的图形--"
    Private Sub DisplayPJInformation2(ByVal l As Integer)
        ' Draws one prompt on the back surface chosen by code l. Codes 7 to 11 and 100 draw
        ' nothing, and unlisted codes fall through.
        Select Case l
            Case 0
                vBackSurface.ForeColor = Color.Blue
                vBackSurface.FontHandle = hfont5
                vBackSurface.DrawText(PicBackground.Width \ 8, PicBackground.Height \ 2, "肛缘置零完成,请将导管插入肛门9厘米，然后点击 请调整基线位置 按钮！", False)
            Case 1
                ' Image prompts are centred using the width of a bmp_Tips bitmap but blit the
                ' prebuilt surface from vRemindTrainSurface.
                vBackSurface.DrawFast((PicBackground.Width - bmp_Tips(1).Width) \ 2, PicBackground.Height \ 2, vRemindTrainSurface(17), DrawFastFlags.SourceColorKey)
            Case 2
                vBackSurface.ForeColor = Color.Blue
                vBackSurface.FontHandle = hfont5
                vBackSurface.DrawText(PicBackground.Width \ 8, PicBackground.Height \ 2, "基线调整完毕，请做一个提肛动作，同时点击提肛按钮！", False)
            Case 3
                vBackSurface.ForeColor = Color.Blue
                vBackSurface.FontHandle = hfont5
                vBackSurface.DrawText(PicBackground.Width \ 4, CInt(PicBackground.Height * 0.625), "请放松休息！", False)
                ' Code 3 is drawn on every call while relaxing. After 50 calls, EventCount is set
                ' to 100 and the counter restarts.
                PublicCount += 1
                If PublicCount >= 50 Then
                    EventCount = 100
                    PublicCount = 0
                End If
            Case 4
                vBackSurface.ForeColor = Color.Blue
                vBackSurface.FontHandle = hfont5
                vBackSurface.DrawText(PicBackground.Width \ 4, PicBackground.Height \ 4 + 40, "训练正式开始！", False)
            Case 5
                Select Case iOperationType
                    Case 1
                        vBackSurface.ForeColor = Color.Blue
                        vBackSurface.FontHandle = hfont5
                        vBackSurface.DrawText(PicBackground.Width \ 4, PicBackground.Height \ 4 + 40, "请做排便动作！", False)
                    Case 2, 5
                        vBackSurface.ForeColor = Color.Blue
                        vBackSurface.FontHandle = hfont5
                        vBackSurface.DrawText(PicBackground.Width \ 4, PicBackground.Height \ 4 + 40, "请做提肛动作！", False)
                End Select
            Case 6
                Select Case iOperationType
                    Case 1
                        ' For type 1, both prompts are suppressed while bBioNoChange is set; type
                        ' 3 gets no text in this case.
                        If Not bBioNoChange Then
                            vBackSurface.ForeColor = Color.Blue
                            vBackSurface.FontHandle = hfont5
                            vBackSurface.DrawText(PicBackground.Width \ 4, PicBackground.Height \ 4 + 40, "请收缩腹部！", False)
                            vBackSurface.ForeColor = Color.Blue
                            vBackSurface.FontHandle = hfont5
                            vBackSurface.DrawText(PicBackground.Width \ 4, PicBackground.Height * 3 \ 4, "请放松肛门！", False)
                        End If
                    Case 2, 5
                        vBackSurface.ForeColor = Color.Blue
                        vBackSurface.FontHandle = hfont5
                        vBackSurface.DrawText(PicBackground.Width \ 4, PicBackground.Height \ 4 + 40, "请收缩肛门！", False)
                End Select
            Case 7
            Case 8
            Case 12
                vBackSurface.DrawFast((PicBackground.Width - bmp_Tips(13).Width) \ 2, PicBackground.Height \ 2, vRemindTrainSurface(19), DrawFastFlags.SourceColorKey)
            Case 13
                vBackSurface.ForeColor = Color.Blue
                vBackSurface.FontHandle = hfont5
                vBackSurface.DrawText(PicBackground.Width \ 8, PicBackground.Height \ 2, "请将导管放在肛门口，进行<肛缘置零>！", False)
            Case 100
            Case 9
            Case 10
            Case 11
        End Select
    End Sub
#End Region

End Class

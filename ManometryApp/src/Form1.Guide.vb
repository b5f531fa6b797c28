' Drives the guided esophageal manometry screen of the main form: a timer-driven display of eight
' balloon indicators, a step-by-step navigation wizard, event marking and device-button polling.
' RealTimer_Tick either queries the connected tank device over the FTDI link or redraws the
' indicators and blinks the next-action button. btn4_Click moves the wizard through insertion,
' baseline, LES, peristalsis and UES phases, driven by the EsoProject_Flow settings that
' iniDaohang_Parameter loads. It relabels btn3, whose caption then selects the swallow or baseline
' action. A btn3 action starts a countdown through bWetSwallow, intWetSwallowTime and
' Event_spantime, and btn3 refuses new presses until that flag clears. GetEventCode turns button
' frames from the device into the same click handlers the menu uses.
Imports YZ_PACS.YZConst
Imports System.Drawing.Drawing2D
Imports Microsoft.DirectX.DirectSound
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    '-----All on screen variable




    '以下为基线调整所用的变量


    Private Sub RealTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimer.Tick
        Dim WR As Byte()
        Dim bytesWritten As Int32
        ' The MDCON controller combined with any of the three listed device descriptions takes the
        ' Rt24TankPressure path. Every other combination falls through to the single-device query
        ' or to the drawing branch.
        If (FT_MDCONDescription = "MDCON") And ((FT_Description = "GAP-24A") Or (FT_Description = "USB <-> Serial") Or (FT_Description = "GAP-08A")) Then
            Call Rt24TankPressure()
        Else

            ' Only a GAP-24A reporting iVersion 1 is polled with this 11-byte frame. The reply is
            ' not read here, and the label just shows whatever CurrentPressure already holds.
            If FT_Description = "GAP-24A" And iVersion = 1 Then
                WR = New Byte() {85, 85, 5, 0, 0, 0, 0, 0, 0, 170, 170}
                If LinkDeviceOK Then
                    Dim ftstatus As FT_STATUS
                    ftstatus = FT_Write(FT_Handle, WR, 11, bytesWritten)
                    If ftstatus = FT_STATUS.FT_OK Then
                    End If
                End If

                tspTankRealtime.Text = CurrentPressure.ToString()
            Else
                Call MainDraw()

                ' Leaves pause once the pressure shown in the label exceeds CurrentPressure by at
                ' least 10. For example, 300 shown against 285 gives 290 >= 285, so bPause clears.
                If CInt(tspTankRealtime.Text) - 10 >= CurrentPressure And bPause = True Then bPause = False

                ' btn_count cycles through 0..100. It wraps from 101 to 0, so 0 itself counts as a
                ' multiple of 5.
                btn_count = btn_count + 1
                If btn_count > 100 Then btn_count = 0


                ' On every fifth tick the active wizard button (btn3 before Pro2 is cleared, btn4
                ' after) is tinted. The other ticks reset both buttons, which makes the button
                ' blink. While a countdown is running (bWetSwallow True), the tint is transparent,
                ' so the blinking stops until the countdown ends.
                If btn_count Mod 5 = 0 Then
                    If bWetSwallow = False Then
                        If Pro2 = False Then
                            btn3.BackColor = Color.SkyBlue
                        Else
                            btn4.BackColor = Color.SkyBlue
                        End If
                    Else
                        If Pro2 = False Then
                            btn3.BackColor = Color.Transparent
                        Else
                            btn4.BackColor = Color.Transparent
                        End If
                    End If
                Else
                    btn4.BackColor = Color.Transparent
                    btn3.BackColor = Color.Transparent
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Renders all eight balloon indicators into the off-screen bitmap bmpBtn and then copies that
    ''' bitmap to PictureBox1 in one draw. Drawing off-screen first keeps the box from showing a
    ''' half-painted frame.
    ''' </summary>
    Private Sub MainDraw()
        Dim i As Integer
        Try
            i = 0

            gg = Graphics.FromImage(bmpBtn)
            gg.PixelOffsetMode = PixelOffsetMode.Half

            gg.SmoothingMode = SmoothingMode.HighSpeed
            gg.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

            ' Clears the whole box area with the background brush, so indicators from the previous
            ' frame do not remain.
            gg.FillRectangle(sdBrushes, New Rectangle(0, 0, PictureBox1.Width, PictureBox1.Height))
            Dim fnt As New Font("隶书", 10, FontStyle.Bold)

            ' When paused, active balloons use image 1 in the yellow rectangles with yellow
            ' numbers. When running, active balloons use image 2 in the red rectangles with green
            ' numbers. Inactive balloons always use image 0 in the red rectangles.
            If bPause = True Then
                For i = 0 To 7
                    If WaterBallStatus(i) Then
                        gg.DrawImage(tmpBit(1), tmpRectYellow(i))
                        ' The 1-based channel number is drawn just below its rectangle, a quarter
                        ' of the width in from the left edge.
                        gg.DrawString(i + 1, fnt, Brushes.Yellow, tmpRectYellow(i).Left + tmpRectYellow(i).Width \ 4, tmpRectYellow(i).Top + tmpRectYellow(i).Height)
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(i))
                        gg.DrawString(i + 1, fnt, Brushes.DarkRed, tmpRectRed(i).Left + tmpRectRed(i).Width \ 4, tmpRectRed(i).Top + tmpRectRed(i).Height)
                    End If
                Next
            Else
                For i = 0 To 7
                    If WaterBallStatus(i) Then
                        gg.DrawImage(tmpBit(2), tmpRectRed(i))

                        gg.DrawString(i + 1, fnt, Brushes.Green, tmpRectRed(i).Left + tmpRectRed(i).Width \ 4, tmpRectRed(i).Top + tmpRectRed(i).Height)
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(i))
                        gg.DrawString(i + 1, fnt, Brushes.DarkRed, tmpRectRed(i).Left + tmpRectRed(i).Width \ 4, tmpRectRed(i).Top + tmpRectRed(i).Height)
                    End If
                Next
            End If

            ' Only the Graphics objects and the font are released; bmpBtn is kept and redrawn on every tick.
            gg.Dispose()
            fnt.Dispose()
            Dim pg As Graphics = PictureBox1.CreateGraphics
            pg.DrawImage(bmpBtn, 0, 0)
            pg.Dispose()

        Catch ex As Exception
            ' Quotes in the exception text are doubled so the message stays inside the SQL string
            ' literal. Only the short date is recorded, not the time.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now(), "Short Date") & "','MainDraw','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "MainDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub


    '#Region "Tank DataGet"

    Private Sub RtTankPressure()
        ' Sends the 8-byte inquiry frame once when the device link is up. Nothing is read back
        ' here, and a failed write is ignored silently.
        Try
            Dim ReadData(7) As Byte
            Dim WR(7) As Byte
            WR(0) = 85      'Inquiring protocol
            WR(1) = 85
            WR(2) = 6
            WR(3) = 0
            WR(4) = 0
            WR(5) = 0
            WR(6) = 170
            WR(7) = 170

            Dim BytesToWrite As Int32 = 8
            Dim bytesWritten As Int32

            If LinkDeviceOK = True Then
                Dim ftstatus As FT_STATUS
                ftstatus = FT_Write(FT_Handle, WR, BytesToWrite, bytesWritten)
                If ftstatus = FT_STATUS.FT_OK Then
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now(), "Short Date") & "','RtTankPressure','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The key-setting dialog is modal, so the file it edits is reread only after the dialog
    ''' closes. The menu captions then show the new keys at once.
    ''' </summary>
    Private Sub tspBtnQuick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnQuick.Click
        instfrmSetBtnKey = New frmSetBtnKey
        instfrmSetBtnKey.ShowDialog()
        Call ReadEsoToFile()
    End Sub

    Private Sub ReadEsoToFile()
        Dim FSO As IO.StreamReader = Nothing
        Dim i As Integer
        Dim sLine(5) As String

        Try
            If System.IO.File.Exists(Application.StartupPath + "\ini\EsoParameter") = True Then
                FSO = IO.File.OpenText(Application.StartupPath + "\ini\EsoParameter") '打开编辑好的EsoParameter
                For i = 0 To 5
                    ' The file must hold at least six lines, in the order frmSetBtnKey writes them:
                    ' wet, dry, food, breath, custom, cancel. A missing line makes ReadLine return
                    ' Nothing, the ToString call throws, the reader is closed and no label is changed.
                    sLine(i) = Trim(Replace(FSO.ReadLine.ToString(), "Alt+", ""))
                Next
                FSO.Close()
                tspWSwallow.Text = "湿　　咽" + "(" + Chr(38) + sLine(0).ToString + ")"
                tspDSwallow.Text = "干　　咽" + "(" + Chr(38) + sLine(1).ToString + ")"
                tspDeepBreath.Text = "深 呼 吸" + "(" + Chr(38) + sLine(3).ToString + ")"
                tspSolidFood.Text = "固体食物" + "(" + Chr(38) + sLine(2).ToString + ")"
                tspCustomeInput.Text = "自 定 义" + "(" + Chr(38) + sLine(4).ToString + ")"
                tsp_Cancel.Text = "取消标记" + "(" + Chr(38) + sLine(5).ToString + ")"
            End If

        Catch ex As Exception
            If FSO IsNot Nothing Then FSO.Close()
            MessageBox.Show(ex.Message, "ReadEsoToFile_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub tspBtnBaseline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnBaseline.Click
        Call btnAdjust_Baseline()
    End Sub

    ''' <summary>
    ''' Starts a baseline capture by arming bAdjustBaseline and allocating 50 sample slots per
    ''' channel plus one baseline value per channel. With 8 channels, for example, AdjustBaseline
    ''' gets indices 0..399. The button is disabled so a second click cannot reallocate the buffers
    ''' and reset the index while samples are being gathered.
    ''' </summary>
    Private Sub btnAdjust_Baseline()
        Try
            bAdjustBaseline = True
            ReDim AdjustBaseline(0 To 50 * RunChannels - 1)
            AdjustBaselineIndex = 0
            ReDim baseline(0 To RunChannels - 1)
            tspBtnBaseline.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "基线调整_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub tsp_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsp_Cancel.Click

        Dim i As Integer

        ' Cancelling a mark only makes sense while recording, that is, while the Start button is
        ' disabled.
        If tspBtnStart.Enabled = True Then
            Exit Sub
        End If

        ' Clears the event code at the current mark. It then zeroes the marker span that starts at
        ' Default_Index, which is savingRate × Event_spantime samples long. For example, with a
        ' rate of 100 and a 20-second wet swallow, that is 2000 entries of timeWS.
        eventArray(Event_Index) = 0
        DefaultEventArray(Default_Index) = 0
        For i = Default_Index To Default_Index + savingRate * Event_spantime - 1
            timeWS(i) = 0
        Next

        ' Ending the countdown here lets btn3 accept the next swallow immediately and restarts the
        ' button blinking in RealTimer_Tick.
        If bWetSwallow = True Then bWetSwallow = False
        tsp_Cancel.Enabled = False
    End Sub

    Private Sub ChangeCurrentStatues()
        ' Triggers the save routine only when saving is not already active, so repeated calls do
        ' not toggle it back.
        If dataSaving Then
        Else
            Call btnSaveClick()
        End If
    End Sub


    Private Sub btn1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn1.Click
        If tspBtnStart.Enabled Then
            MsgBox("还未开始检查记录，无法操作")
            Exit Sub
        End If
        CatheterUp()
    End Sub
    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        If tspBtnStart.Enabled Then
            MsgBox("还未开始检查记录，无法操作")
            Exit Sub
        End If
        CatheterDown()
    End Sub
    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click


        If tspBtnStart.Enabled Then
            '----------还未开始检查记录-----------------    
            MsgBox("还未开始检查记录，无法操作")
            Exit Sub
        End If

        If bWetSwallow = True Then
            MessageBox.Show("请在倒计时完毕后，再点击此键", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The caption is set by btn4_Click, and the Case strings must match it exactly, including
        ' the double space. Each case records the current data length as the countdown start,
        ' raises bWetSwallow, and sets the countdown length in seconds: 20 for wet, 10 for dry, 5
        ' for baseline.
        Select Case btn3.Text
            Case "湿  咽"
                btnWetSwallow()
                Event_num = Event_num + 1
                ' daohang_mark 2 (LES phase) appends the channel and count lists built in
                ' btn4_Click. Mark 3 (peristalsis) shows the plain prompt. Any other mark leaves
                ' the guide text unchanged.
                Select Case daohang_mark
                    Case 2
                        txtGuide.Text = "请患者吞咽水。当每次患者吞咽时按 '湿咽' 键。等待20秒后做下次吞咽。" + "#" + Event_num.ToString + "，(LES测定方法：请外拉导管，每当导管指定" + WetString + "通道位于LES时，然后做指定对应通道" + WetCount + "个湿咽。) "
                    Case 3
                        txtGuide.Text = "请患者吞咽水。当每次患者吞咽时按 '湿咽' 键。等待20秒后做下次吞咽。" + "#" + Event_num.ToString + "" + ""

                End Select

                intWetSwallowTime = tmpData.Length
                bWetSwallow = True
                Event_spantime = 20

            Case "干  咽"
                btnDrySwallow()
                Event_num = Event_num + 1
                txtGuide.Text = "请患者吞咽口水。当每次患者吞咽时按 '干咽' 键。等10秒后做下次干咽。" + "#" + Event_num.ToString + "，(UES测定方法：请外拉导管，每当导管指定" + DryString + "通道位于UES时，然后做指定对应通道" + DryCount + "个干咽。)"
                intWetSwallowTime = tmpData.Length
                bWetSwallow = True
                Event_spantime = 10

            Case "调整基线"
                btnAdjust_Baseline()
                intWetSwallowTime = tmpData.Length
                bWetSwallow = True
                Event_spantime = 5
                txtGuide.Text = "基线调整过程中，5秒钟后，确定各通道压力曲线是否都在0mmHg附近，如果是，请点击 ‘LES测定’ 键；否则，请点击 ‘调整基线’ 键！"
                ' Re-enables btn4, which was disabled during the 120-second rest, so the user can
                ' move on once the baseline looks right.
                btn4.Enabled = True

        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If tspBtnStart.Enabled Then
            '----------还未开始检查记录-----------------    
            MsgBox("还未开始检查记录，无法操作")
            Exit Sub
        End If

        If MessageBox.Show("您想退出自动导航系统并重新开始吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
            txtGuide.Text = "欢迎使用示例医疗提供的食管测压自动导航系统！"

            btn4.Text = "开  始"

            Button1.Text = "完成退出"

            ' Restoring every step flag to True sends the next btn4 click back to the first wizard
            ' step.
            Pro1 = True    '用于标识一个标定流程中的第几步
            Pro2 = True
            Pro3 = True
            Pro4 = True
            Pro5 = True
            Pro6 = True

            bDao_Dry = False   '用于标识是否到了自动导航的阶段  
            bDao_LES = False
            bDao_wet = False

            btn4.Enabled = True    '用于判断开始标定前，及标定完成按钮的可见性

            daohang_mark = 0

            ' Reloads the phase settings, because the wizard clears each EsoProject_Flow phase
            ' flag as it passes that phase. Defaults are used if loading fails.
            If Not clsClass1.LoadEsoParameter() Then
                clsClass1.InitializationEsoParameter()
            End If

            Call btnStop()

        End If


    End Sub


    ''' <summary>
    ''' Advances the wizard one step per click. Pro1 and Pro2 cover catheter insertion and the rest
    ''' period. After that, the first phase flag still True among bLES, bMano and bUES picks the
    ''' branch, and that branch clears its own flag so the next click reaches the following phase.
    ''' The caption set on btn4 always names the phase the next click will run.
    ''' </summary>
    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click

        Dim LES_num As Integer

        Try

            If Pro1 = True Then

                ' The wizard starts recording itself if the user has not already done so.
                If tspBtnStart.Enabled Then StartRecord()

                '开始导航的第一个步骤
                txtGuide.Text = "请将测压导管缓慢插入体内，直至鼻腔口导管刻度为70cm，点击 ‘下一步’ 键"
                btn4.Text = "下一步"
                Pro1 = False
                btn3.Enabled = True
            Else

                If Pro2 = True Then

                    If MessageBox.Show("患者鼻腔口导管刻度为70cm吗？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.Yes Then
                        ' CatheterJJU(0) is added to the fixed 70 cm insertion mark to give the
                        ' recorded catheter length.
                        catheterLength = 70 + CatheterJJU(0)

                        txtGuide.Text = "让患者躺在床上放松休息，2分钟后，点击 ‘调整基线’ 键。"
                        btn3.Text = "调整基线"

                        btn4.Enabled = False

                        ' Starts a 120-second rest countdown. btn4 stays disabled until the
                        ' baseline action in btn3_Click enables it again.
                        intWetSwallowTime = tmpData.Length
                        bWetSwallow = True
                        Event_spantime = 120

                        Pro2 = False
                        If EsoProject_Flow.bLES = True Then
                            btn4.Text = "LES测定"
                            Pro2 = False
                        ElseIf EsoProject_Flow.bMano = True Then
                            btn4.Text = "食管蠕动测定"
                            EsoProject_Flow.bLES = False
                        ElseIf EsoProject_Flow.bUES = True Then
                            btn4.Text = "UES测定"
                            EsoProject_Flow.bMano = False
                        Else
                            btn4.Text = "完  成"
                        End If

                    Else
                        txtGuide.Text = "请将测压导管缓慢插入内体，直至鼻腔口导管刻度为70cm，点击 ‘下一步’ 键"
                    End If

                ElseIf EsoProject_Flow.bLES = True Then

                    Event_num = 0

                    btn3.Text = "湿  咽"
                    daohang_mark = 2
                    bDao_LES = True

                    ' LES_type 1 guides a single channel; LES_type 2 lists every selected channel
                    ' together with the nonzero wet-swallow counts.
                    Select Case EsoProject_Flow.LES_type

                        Case 1  '测定完整LES条件下

                            Dim LES_chann As Integer
                            ' Keeps the highest selected channel index and then converts it to
                            ' 1-based. For example, with indices 1, 3, 5 and 7 selected, the
                            ' result is channel 8. If no channel is selected, the result is
                            ' channel 1.
                            For LES_chann = 0 To 7
                                If EsoProject_Flow.LES_channels(LES_chann) Then
                                    LES_num = LES_chann
                                End If
                            Next

                            LES_num = LES_num + 1

                            WetString = LES_num
                            WetCount = EsoProject_Flow.LES_wetNum(LES_num - 1).ToString()

                            txtGuide.Text = "接下去做LES测定：请外拉导管，直至第" + LES_num.ToString + "通道位于LES时，然后做" + EsoProject_Flow.LES_wetNum(LES_num - 1).ToString + "个湿咽。"

                        Case 2  '测定食管下端括约肌过程中，任意通道个数，次数

                            '坐标x,y
                            Dim y As String = ""
                            Dim x As String = ""
                            ' The two lists are built independently: channels come from
                            ' LES_channels and counts from nonzero LES_wetNum entries. Each entry
                            ' ends with a comma, so the default odd-index selection gives
                            ' "2,4,6,8,".
                            For LES_num = 0 To 7
                                If EsoProject_Flow.LES_channels(LES_num) Then
                                    y = y + (LES_num + 1).ToString + ","
                                End If

                                If EsoProject_Flow.LES_wetNum(LES_num) <> 0 Then
                                    x = x + EsoProject_Flow.LES_wetNum(LES_num).ToString + ","
                                End If
                            Next

                            WetString = y
                            WetCount = x

                            txtGuide.Text = "接下去做LES测定：请外拉导管，每当导管指定" + y.ToString + "通道位于LES时，然后做指定对应通道" + x.ToString + "个湿咽。"

                    End Select

                    If EsoProject_Flow.bMano = True Then
                        btn4.Text = "食管蠕动测定"
                        EsoProject_Flow.bLES = False
                    ElseIf EsoProject_Flow.bUES = True Then
                        btn4.Text = "UES测定"
                        EsoProject_Flow.bMano = False
                        EsoProject_Flow.bLES = False

                    Else
                        btn4.Text = "完  成"
                        EsoProject_Flow.bLES = False
                    End If

                ElseIf EsoProject_Flow.bMano = True Then
                    Event_num = 0
                    btn3.Text = "湿  咽"
                    daohang_mark = 3


                    bDao_wet = True
                    bDao_LES = False


                    ' With seven or more channels, the most distal channel is placed at the LES.
                    ' With fewer channels, it is placed 5 cm away from the LES.
                    If RunChannels >= 7 Then
                        txtGuide.Text = "食管蠕动测定：请外拉导管，在" + RunChannels.ToString + "通道中，最远端通道处于LES位置时，请做" + EsoProject_Flow.Mano_wetNum.ToString + "湿咽动作。"
                    Else
                        txtGuide.Text = "食管蠕动测定：请外拉导管，在" + RunChannels.ToString + "通道中，最远端通道距离LES 5cm时，请做" + EsoProject_Flow.Mano_wetNum.ToString + "湿咽动作。"
                    End If

                    If EsoProject_Flow.bUES = True Then
                        btn4.Text = "UES测定"
                        EsoProject_Flow.bMano = False
                    Else
                        btn4.Text = "完  成"
                        EsoProject_Flow.bMano = False
                    End If

                ElseIf EsoProject_Flow.bUES = True Then
                    Event_num = 0
                    btn3.Text = "干  咽"

                    bDao_Dry = True
                    bDao_wet = False

                    Dim y1 As String = ""
                    Dim x1 As String = ""

                    ' Builds the UES channel and dry-swallow count lists in the same way as the
                    ' LES type 2 branch. DryString and DryCount are stored so btn3_Click can
                    ' repeat them in each dry-swallow prompt.
                    For LES_num = 0 To 7
                        If EsoProject_Flow.UES_channels(LES_num) Then
                            y1 = y1 + (LES_num + 1).ToString + ","
                        End If
                        If EsoProject_Flow.UES_wetNum(LES_num) <> 0 Then
                            x1 = x1 + EsoProject_Flow.UES_wetNum(LES_num).ToString + ","
                        End If
                    Next

                    DryString = y1.ToString
                    DryCount = x1.ToString


                    txtGuide.Text = "UES测定：请外拉导管，每当导管指定" + y1 + "通道位于UES时，然后做指定对应通道" + x1.ToString + "个干咽。"
                    btn4.Text = "完  成"
                    EsoProject_Flow.bUES = False

                Else


                    ' Once every phase flag is cleared, only a click on the "完  成" caption does
                    ' anything. After confirmation, recording stops and btn3 is disabled. Pro1
                    ' stays False, so later clicks keep landing here until Button1 resets the
                    ' wizard.
                    If btn4.Text = "完  成" Then

                        If MessageBox.Show("您确定要完成导航吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then

                            btnStop()
                            btn3.Enabled = False
                            Button1.Text = "重新开始"
                            daohang_mark = 0
                        End If
                    End If

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub iniDaohang_Parameter()

        Dim i As Integer

        Dim FLR As IO.BinaryReader

        ' Each flow array is resized to eight entries (0..7) while keeping existing values. The
        ' wet-count and LES-only arrays are never read from the file, so they keep whatever they
        ' held before.
        ReDim Preserve EsoProject_Flow.LES_channels(7)
        ReDim Preserve EsoProject_Flow.LES_wetNum(7)

        ReDim Preserve EsoProject_Flow.UES_channels(7)
        ReDim Preserve EsoProject_Flow.UES_wetNum(7)

        ReDim Preserve EsoProject_Flow.LES_Onlychannels(7)
        ReDim Preserve EsoProject_Flow.LES_OnlyNum(7)

        ' The file is read strictly in this order: bLES, LES_type, 8 LES channel flags, bMano,
        ' Mano_wetNum, bUES, UES_type, 8 UES channel flags. A shorter file makes a Read call
        ' throw, and this method does not catch it.
        If System.IO.File.Exists(Application.StartupPath + "\ini\EsoProject001.e") Then  '判断此文件是否存在，，如果存在则读文件
            FLR = New IO.BinaryReader(IO.File.Open(Application.StartupPath + "\ini\EsoProject001.e", IO.FileMode.OpenOrCreate))

            EsoProject_Flow.bLES = FLR.ReadBoolean
            EsoProject_Flow.LES_type = FLR.ReadInt32
            For i = 0 To 7
                EsoProject_Flow.LES_channels(i) = FLR.ReadBoolean
            Next
            EsoProject_Flow.bMano = FLR.ReadBoolean
            EsoProject_Flow.Mano_wetNum = FLR.ReadInt32
            EsoProject_Flow.bUES = FLR.ReadBoolean
            EsoProject_Flow.UES_type = FLR.ReadInt32
            For i = 0 To 7
                EsoProject_Flow.UES_channels(i) = FLR.ReadBoolean
            Next

            FLR.Close()
        Else
            '如果文件不存在则赋初始值
            EsoProject_Flow.bLES = True
            EsoProject_Flow.LES_type = 2

            ' By default, odd indices are selected, which are 1-based channels 2, 4, 6 and 8.
            For i = 0 To 7
                If i Mod 2 = 0 Then
                    EsoProject_Flow.LES_channels(i) = False
                Else
                    EsoProject_Flow.LES_channels(i) = True
                End If
            Next

            EsoProject_Flow.bMano = True
            EsoProject_Flow.Mano_wetNum = 10

            EsoProject_Flow.bUES = True
            EsoProject_Flow.UES_type = 2

            For i = 0 To 7
                If i = 2 Or i = 5 Then   '干咽的初始设置是第3，6通道 
                    EsoProject_Flow.UES_channels(i) = True
                Else
                    EsoProject_Flow.UES_channels(i) = False
                End If
            Next
        End If

    End Sub

    Private Sub tspbtnDMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnDMode.Click
        DisplayMode = Not DisplayMode
        ' The caption simply follows the DisplayMode flag, with one label for each of the two
        ' states.
        If DisplayMode = True Then
            tspbtnDMode.Text = "翻页模式"
        Else
            tspbtnDMode.Text = "滚动模式"
        End If
    End Sub

    ''' <summary>
    ''' Polls the FTDI receive queue and scans it for 8-byte button frames. A frame starts with 85,
    ''' 85, 20 and ends with 170, 170, and its three middle bytes pick menu actions. Each action is
    ''' run by calling the matching click handler with Nothing arguments, exactly as a menu click
    ''' would. ftstatus here is the form-level field, not a local.
    ''' </summary>
    Private Sub GetEventCode()
        Dim ReadData() As Byte
        Dim Readed As Integer
        Dim RxBytes As Integer = 10
        Dim TxBytes As Integer = 10
        Dim EventDWord As Integer = 11
        Dim j As Integer

        Try                                                      '读端口状态
            If LinkDeviceOK = True Then
                Thread.Sleep(10)
                ' FT_GetStatus replaces the initial values with the current queue counts. Only the
                ' receive count is used afterward.
                FT_GetStatus(FT_Handle, RxBytes, TxBytes, EventDWord)
                If RxBytes > 0 Then
                    ' ReDim with RxBytes allocates RxBytes + 1 bytes. The extra zero byte lets the
                    ' scan read up to index RxBytes; that byte can never equal 170, so it cannot
                    ' complete a false frame.
                    ReDim ReadData(RxBytes)
                    ftstatus = FT_Read(FT_Handle, ReadData, RxBytes, Readed)
                    If ftstatus = FT_STATUS.FT_OK Then
                        ' A frame can start no later than RxBytes − 7. For example, 8 queued bytes
                        ' give the single start position 0. Fewer than 7 bytes means the loop does
                        ' not run at all.
                        For j = 0 To RxBytes - 7
                            If ReadData(j) = 85 And ReadData(j + 1) = 85 And ReadData(j + 2) = 20 And ReadData(j + 6) = 170 And ReadData(j + 7) = 170 Then
                                Select Case ReadData(j + 3)
                                    Case 1
                                        Call tspDeepBreath_Click(Nothing, Nothing)

                                    Case 4
                                        Call tspDSwallow_Click(Nothing, Nothing)
                                    Case 8
                                        Call tspBtnDown_Click(Nothing, Nothing)

                                End Select

                                Select Case ReadData(j + 4)
                                    Case 1
                                        Call tspWSwallow_Click(Nothing, Nothing)
                                    Case 4
                                        Call tspSolidFood_Click(Nothing, Nothing)
                                    Case 8
                                        Call tspBtnUp_Click(Nothing, Nothing)
                                End Select

                                ' In the third byte, only the value 8 triggers an action; 1 and 4
                                ' are accepted and ignored.
                                Select Case ReadData(j + 5)
                                    Case 1
                                    Case 4
                                    Case 8
                                        Call tspCustomeInput_Click(Nothing, Nothing)
                                End Select
                                ' Together with the loop's own step, this moves j 7 positions
                                ' ahead, onto the frame's last 170 byte. The next real check
                                ' therefore begins just after the frame.
                                j = j + 6
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now(), "Short Date") & "','GetPressureData','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message & "数据:" & Readed.ToString, "数据采集出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Processes the buffered biofeedback data only when at least one sample is waiting, and passes
    ''' the count of waiting samples to DataDispose.
    ''' </summary>
    Private Sub DataDisposeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataDisposeTimer.Tick
        If bioFeedbackDataIndex > 0 Then
            DataDispose(bioFeedbackDataIndex)
        End If
    End Sub

End Class

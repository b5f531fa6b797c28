Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectSound
Imports Microsoft.DirectX.DirectDraw
Imports System.IO.Ports
Imports YZ_ADOData.YZ_ADOData
Imports System.Data.OleDb
Imports ImageEvent.frmImageEvent
Imports System.Drawing.Drawing2D
Partial Public Class frmANOJiechang
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs a flag with a channel number as a value type.
    ''' </summary>
    Public Structure outLES
        Public bmark As Boolean
        Public channelNum As Integer
    End Structure


    '-----------------------导航图片 用变量记载-------------------


    '------------右边模拟图的变量---------------------

    '----------------------------------------------------导航图片 用变量记载---------
    Private Sub btnRelax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRelax.Click
        ' The relax mark is placed first; the prompt text then depends on which guide entry is
        ' active.
        RelaxMarkerbtn()
        ' The symptom picks the guide entry: 便秘 uses ANO_Daohang(0), 大便失禁 uses entry 1, and any
        ' other value uses entry 2. If neither the strain nor the squeeze flag is set for that
        ' entry, the prompt is left as it was.
        Select Case strMainSymptom
            Case "便秘"
                If ANO_Daohang(0).TrainStrain = True Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '排便' 键！"
                ElseIf ANO_Daohang(0).TrainSquezze = True Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '提肛' 键！"
                End If
            Case "大便失禁"
                If ANO_Daohang(1).TrainSquezze = True Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '提肛' 键！"
                ElseIf ANO_Daohang(1).TrainStrain = True Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '排便' 键！"
                End If
            Case Else
                If ANO_Daohang(2).TrainStrain = True Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '排便' 键！"
                ElseIf ANO_Daohang(2).TrainSquezze = True Then
                    RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作，同时点击 '提肛' 键！"
                End If
        End Select
        ' The relax and operation buttons swap, so the next click is on the operation step.
        btnRelax.Visible = False
        btnOperation.Visible = True
        ' The longer span applies only when Pro7 is false and Pro7_1 is still true.
        If Pro7 = False And Pro7_1 = True Then '针对暂停情况
            ' The current sample count becomes the event start index, and the timed span begins
            ' from it. The 120 s span is used once after a pause, because Pro7_1 is cleared here.
            ' Later relax presses use 20 s.
            Event_CurrentIndex = tmpData.Length
            bMarkEvent = True
            Event_spanTime = 120
            Pro7_1 = False
        Else
            ' Event_CurrentIndex takes the tmpData length at the moment of the press, so the span
            ' is measured from that sample.
            Event_CurrentIndex = tmpData.Length
            bMarkEvent = True
            Event_spanTime = 20
        End If
    End Sub

    Private Sub btnAdjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdjust.Click
        ' Baseline adjustment is refused while a timed event is running. The message shows the
        ' remaining seconds: for example, span 5 and current 2 shows 3.
        If bMarkEvent = False Then
            ' adjust_Baseline runs, then the operation button is enabled and btnAdjust disabled,
            ' so this button cannot repeat the adjustment until it is enabled again.
            adjust_Baseline()
            btnOperation.Enabled = True
            btnAdjust.Enabled = False

            RichTextBox1.Text = "基线调整完毕后，请点击 ‘下一步’ 按钮！"
            ' Starts a 5 s timed event after adjustment; until it ends, another adjust click only
            ' shows the wait message.
            Event_CurrentIndex = tmpData.Length
            bMarkEvent = True
            Event_spanTime = 5

        Else
            MessageBox.Show("请再等" & (Event_spanTime - Event_CurrentTime).ToString & "秒钟后，点击此键", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
#Region "Jump"
    ''' <summary>
    ''' Skips part of the guided sequence for the active symptom's guide entry, where the first
    ''' stage flag still set decides the stage. The strain and squeeze stages ask to skip only on
    ''' every second click; RAIR and TrainSession ask at once. Confirming clears that stage's flag
    ''' and sets btnOperation to the next stage's label, and cancelling leaves the stage active.
    ''' </summary>
    Private Sub btnSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip.Click

        ' An enabled start button is taken to mean recording has not begun, and nothing else
        ' changes.
        If tspBtnStart.Enabled = True Then
            MsgBox("还未开始检查记录，无法操作")
        Else
            Select Case strMainSymptom
                Case "便秘"

                    ' For entry 0, the order is strain, squeeze, RAIR, then TrainSession, and a
                    ' confirmed skip moves btnOperation on to the next of these.
                    If ANO_Daohang(0).TrainStrain = True Then
                        ' The prompt follows the button's current label; any other label leaves it
                        ' unchanged.
                        Select Case btnOperation.Text
                            Case "排便"
                                RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作！"
                            Case "放松"
                                RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & ",当患者完成动作时，马上点击 ‘放松’ 键！"
                        End Select
                        ' Each button's visibility flips on its own, so when one is shown and the
                        ' other hidden, they swap.
                        If btnOperation.Visible = False Then
                            btnOperation.Visible = True
                        Else
                            btnOperation.Visible = False
                        End If
                        If btnRelax.Visible = False Then
                            btnRelax.Visible = True
                        Else
                            btnRelax.Visible = False
                        End If
                        ' iJump_num starts at 1 and iJump_count is 3. The first click brings the
                        ' counter to 2, the second reaches 3 and asks. The counter returns to 1
                        ' whichever answer is given, so the question comes on every second click.
                        iJump_num += 1
                        If iJump_num = iJump_count Then
                            If MessageBox.Show("您要跳过这排便测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                ANO_Daohang(0).TrainStrain = False
                                ' On a skip, both buttons are forced to a known state, operation
                                ' shown and relax hidden, whatever the toggles above left.
                                btnOperation.Visible = True
                                btnRelax.Visible = False
                                ' The next click reaches the squeeze branch only while that
                                ' entry's squeeze flag is set; otherwise it falls through to RAIR
                                ' or TrainSession.
                                btnOperation.Text = "提肛"
                                RichTextBox1.Text = "指导患者做准确的提肛动作！"
                                iJump_num = 1
                            Else
                                iJump_num = 1
                            End If
                        End If
                    ElseIf ANO_Daohang(0).TrainSquezze = True Then
                        Select Case btnOperation.Text
                            Case "放松"
                                RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentStrain_count.ToString & ",当患者完成动作时，马上点击 ‘放松’ 键！"
                            Case "提肛"
                                RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作！"
                        End Select
                        If btnOperation.Visible = False Then
                            btnOperation.Visible = True
                        Else
                            btnOperation.Visible = False
                        End If
                        If btnRelax.Visible = False Then
                            btnRelax.Visible = True
                        Else
                            btnRelax.Visible = False
                        End If
                        iJump_num += 1
                        If iJump_num = iJump_count Then
                            If MessageBox.Show("您要跳过这提肛测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                ANO_Daohang(0).TrainSquezze = False
                                btnOperation.Visible = True
                                btnRelax.Visible = False
                                ' After the squeeze stage, the operation button moves on to RAIR.
                                btnOperation.Text = "RAIR测试"
                                RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                iJump_num = 1
                            Else
                                iJump_num = 1
                            End If
                        End If
                    ElseIf ANO_Daohang(0).TrainRAIR = True Then
                        ' RAIR asks on every click, with no counter or button toggle, and a cancel
                        ' changes nothing.
                        If MessageBox.Show("您要跳过这RAIR测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            btnRelax.Visible = False
                            btnOperation.Visible = True
                            btnOperation.Text = "感觉测试"
                            RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                            ANO_Daohang(0).TrainRAIR = False
                        End If

                    ElseIf ANO_Daohang(0).TrainSession = True Then
                        ' Skipping the last stage disables Timer1 and calls Stoptspbtn, and no
                        ' next stage label is set.
                        If MessageBox.Show("您要跳过这感觉测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            btnRelax.Visible = False
                            btnOperation.Visible = True
                            ANO_Daohang(0).TrainSession = False
                            Timer1.Enabled = False
                            Stoptspbtn()
                        End If
                    End If
                Case "大便失禁"
                    ' For entry 1, the first two stages run in the opposite order: squeeze, then
                    ' strain, then RAIR and TrainSession.
                    If ANO_Daohang(1).TrainSquezze = True Then
                        Select Case btnOperation.Text

                            Case "提肛"
                                RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作！"
                            Case "放松"
                                RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & ",当患者完成动作时，马上点击 ‘放松’ 键！"
                        End Select
                        If btnOperation.Visible = False Then
                            btnOperation.Visible = True
                        Else
                            btnOperation.Visible = False
                        End If
                        If btnRelax.Visible = False Then
                            btnRelax.Visible = True
                        Else
                            btnRelax.Visible = False
                        End If
                        iJump_num += 1
                        If iJump_num = iJump_count Then
                            If MessageBox.Show("您要跳过这提肛测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                ANO_Daohang(1).TrainSquezze = False
                                btnOperation.Visible = True
                                btnRelax.Visible = False
                                ' For this entry, squeeze is followed by strain, labelled 排便.
                                btnOperation.Text = "排便"
                                RichTextBox1.Text = "指导患者做准确的排便动作！"
                                iJump_num = 1
                            Else
                                iJump_num = 1
                            End If
                        End If
                    ElseIf ANO_Daohang(1).TrainStrain = True Then
                        Select Case btnOperation.Text
                            Case "放松"
                                RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & ",当患者完成动作时，马上点击 ‘放松’ 键！"
                            Case "提肛"
                                RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作！"
                        End Select
                        If btnOperation.Visible = False Then
                            btnOperation.Visible = True
                        Else
                            btnOperation.Visible = False
                        End If
                        If btnRelax.Visible = False Then
                            btnRelax.Visible = True
                        Else
                            btnRelax.Visible = False
                        End If
                        iJump_num += 1
                        If iJump_num = iJump_count Then
                            If MessageBox.Show("您要跳过这排便测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                ANO_Daohang(1).TrainStrain = False
                                btnOperation.Visible = True
                                btnRelax.Visible = False
                                ' After strain, this entry moves on to RAIR, as the other entries
                                ' do after squeeze.
                                btnOperation.Text = "RAIR测试"
                                RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                iJump_num = 1
                            Else
                                iJump_num = 1
                            End If
                        End If
                    ElseIf ANO_Daohang(1).TrainRAIR = True Then
                        If MessageBox.Show("您要跳过这RAIR测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            btnRelax.Visible = False
                            btnOperation.Visible = True
                            btnOperation.Text = "感觉测试"
                            RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                            ANO_Daohang(1).TrainRAIR = False
                        End If

                    ElseIf ANO_Daohang(1).TrainSession = True Then
                        If MessageBox.Show("您要跳过这感觉测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            btnRelax.Visible = False
                            btnOperation.Visible = True
                            ANO_Daohang(1).TrainSession = False
                            Timer1.Enabled = False
                            Stoptspbtn()
                        End If
                    End If
                Case Else
                    ' Entry 2, used for any other symptom, repeats entry 0's order and handling.
                    If ANO_Daohang(2).TrainStrain = True Then
                        Select Case btnOperation.Text
                            Case "排便"
                                RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作！"
                            Case "放松"
                                RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & ",当患者完成动作时，马上点击 ‘放松’ 键！"
                        End Select
                        If btnOperation.Visible = False Then
                            btnOperation.Visible = True
                        Else
                            btnOperation.Visible = False
                        End If
                        If btnRelax.Visible = False Then
                            btnRelax.Visible = True
                        Else
                            btnRelax.Visible = False
                        End If
                        iJump_num += 1
                        If iJump_num = iJump_count Then
                            If MessageBox.Show("您要跳过这排便测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                ANO_Daohang(2).TrainStrain = False
                                btnOperation.Visible = True
                                btnRelax.Visible = False
                                btnOperation.Text = "提肛"
                                RichTextBox1.Text = "指导患者做准确的提肛动作！"
                                iJump_num = 1
                            Else
                                iJump_num = 1
                            End If
                        End If
                    ElseIf ANO_Daohang(2).TrainSquezze = True Then
                        Select Case btnOperation.Text
                            Case "放松"
                                RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentStrain_count.ToString & ",当患者完成动作时，马上点击 ‘放松’ 键！"
                            Case "提肛"
                                RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作！"
                        End Select
                        If btnOperation.Visible = False Then
                            btnOperation.Visible = True
                        Else
                            btnOperation.Visible = False
                        End If
                        If btnRelax.Visible = False Then
                            btnRelax.Visible = True
                        Else
                            btnRelax.Visible = False
                        End If
                        iJump_num += 1
                        If iJump_num = iJump_count Then
                            If MessageBox.Show("您要跳过这提肛测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                ANO_Daohang(2).TrainSquezze = False
                                btnOperation.Visible = True
                                btnRelax.Visible = False
                                btnOperation.Text = "RAIR测试"
                                RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                iJump_num = 1
                            Else
                                iJump_num = 1
                            End If
                        End If
                    ElseIf ANO_Daohang(2).TrainRAIR = True Then
                        If MessageBox.Show("您要跳过这RAIR测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            btnRelax.Visible = False
                            btnOperation.Visible = True
                            btnOperation.Text = "感觉测试"
                            RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                            ANO_Daohang(2).TrainRAIR = False
                        End If

                    ElseIf ANO_Daohang(2).TrainSession = True Then
                        ' Entry 2 ends the same way as the others, by stopping Timer1 and calling
                        ' Stoptspbtn.
                        If MessageBox.Show("您要跳过这感觉测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            btnRelax.Visible = False
                            btnOperation.Visible = True
                            ANO_Daohang(2).TrainSession = False
                            Timer1.Enabled = False
                            Stoptspbtn()
                        End If
                    End If
            End Select
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Restarting needs confirmation; Cancel keeps the current guided run.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If MessageBox.Show("退出本次导航，重新开始吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
            ReStartDaohang()
        End If
    End Sub
    Private Sub ReStartDaohang()
        ' Parameters are reset before the flags and counters, so the step flags all start true for
        ' the new guided run.
        iniAnoDaohang_parameter()
        ' Every Pro step flag is set again, including Pro7_1, so the 120 s span after a pause is
        ' available once more.
        Pro1 = True
        Pro2 = True
        Pro3 = True
        Pro4 = True
        Pro5 = True
        Pro6 = True
        Pro7 = True
        Pro7_1 = True
        Pro8 = True
        Pro9 = True

        ' The SessionPro flags are reset along with the main step flags.
        SessionPro1 = True
        SessionPro2 = True
        SessionPro3 = True
        SessionPro4 = True
        SessionPro5 = True
        SessionPro6 = True
        ' Both action counters go back to 1, so prompt numbering starts over.
        CurrentStrain_count = 1
        CurrentSqueeze_count = 1

        ' The skip counters return to their starting values, so a half-counted skip from the
        ' previous run is dropped.
        iJump_num = 1
        iJump_count = 3
        ' The RAIR value and the zero-volume state are restored to the same starting values as the
        ' field defaults.
        iRAIR_v = 10
        iRair = 0
        bZeroVolume = True
        iZero = 0
        ' The buttons return to the first step: skip disabled, relax hidden, operation labelled 开始
        ' and enabled, and adjust visible but disabled.
        btnSkip.Enabled = False
        btnRelax.Visible = False
        btnOperation.Text = "开始"
        btnOperation.Enabled = True
        btnOperation.Visible = True
        btnAdjust.Visible = True
        btnAdjust.Enabled = False

        Ano_OperateType = False
        RichTextBox1.Text = "欢迎使用示例医疗肛门测压导航系统！"
    End Sub
    ''' <summary>
    ''' Writes a RAIR value as an event tag at the current sample, in the same two arrays and under
    ''' the same recording rules as the marker methods. It has no Try, so an exception reaches the
    ''' caller.
    ''' </summary>
    Private Sub Daohang_RAIR(ByVal rair_value As Integer)
        If dataSaving Then
            If bPause Then
            Else
                ' `\` truncates. For example, 805 \ 8 gives event index 100. The saved
                ' event array is written only while saving and not paused, but the display array
                ' is always written.
                Event_Index = (SaveDataIndex \ CurrentRunChannels)
                eventArray(Event_Index) = rair_value
            End If
        End If
        ' The display array takes the value whether or not recording is running.
        Default_Index = (DisplayDataIndex \ CurrentRunChannels)
        DefaultEventArray(Default_Index) = rair_value
    End Sub
    '-------------------------------------------1导航图片显示----------------------------------
    Private Sub Time_right_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Time_right.Tick
        ' Redraws the right-hand guide diagram into pictureRight_bmp on each tick. It draws the
        ' outline from gPoint2, one dashed leader and label per enabled channel, the two markers
        ' with the channel rows they fall in, and the probe bar. When there are enough points, it
        ' also draws the smoothed curve from _origListPoint. Scale factors are rounded exactly as
        ' in Picture_Right_MouseMove.
        Try
            ' While the diagram is hidden, the tick does nothing and the bitmap keeps its last
            ' frame.
            If Picture_Right.Visible = False Then
                Exit Sub
            End If

            ' gr gets a new Graphics on the bitmap each tick; it is disposed after drawing or in
            ' the Catch.
            gr = Graphics.FromImage(pictureRight_bmp)
            gr.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            gr.SmoothingMode = SmoothingMode.HighSpeed
            gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            ' The whole bitmap area is cleared to white first, so no part of the previous frame
            ' remains.
            gr.FillRectangle(Brushes.White, pictureRight_rect)

            ' pr_width and pr_height are the base size the layout coordinates are defined for, and
            ' the ratios scale that layout to the current box.
            If Not (Picture_Right.Height <= 10 Or Picture_Right.Width <= 10) Then
                ' The scale factor is rounded to one decimal. For example, 460 / 300 = 1.533, then
                ' CInt(15.33) = 15, giving 1.5. The diagram therefore only rescales in 0.1 steps.
                Dim pro_width As Single = CInt(Picture_Right.Width / pr_width * 10) / 10
                Dim pro_height As Single = CInt(Picture_Right.Height / pr_height * 10) / 10

                '---Draw
                For I_temp As Integer = 0 To 11

                    ' Every branch maps gPoint2 at the same index, so all twelve outline points
                    ' are scaled alike. gPoint2 holds the outline including any drag still in
                    ' progress.
                    If I_temp = 1 Then
                        dPoint(I_temp) = ConvertToPoint(gPoint2(1), pro_width, pro_height)
                    ElseIf I_temp = 9 Then
                        dPoint(I_temp) = ConvertToPoint(gPoint2(9), pro_width, pro_height)
                    ElseIf I_temp = 2 Then
                        dPoint(I_temp) = ConvertToPoint(gPoint2(2), pro_width, pro_height)
                    ElseIf I_temp = 10 Then
                        dPoint(I_temp) = ConvertToPoint(gPoint2(10), pro_width, pro_height)
                    ElseIf I_temp = 3 Then
                        dPoint(I_temp) = ConvertToPoint(gPoint2(3), pro_width, pro_height)
                    ElseIf I_temp = 4 Then
                        dPoint(I_temp) = ConvertToPoint(gPoint2(4), pro_width, pro_height)
                    ElseIf I_temp = 7 Then
                        dPoint(I_temp) = ConvertToPoint(gPoint2(7), pro_width, pro_height)
                    ElseIf I_temp = 8 Then
                        dPoint(I_temp) = ConvertToPoint(gPoint2(8), pro_width, pro_height)
                    Else
                        dPoint(I_temp) = ConvertToPoint(gPoint2(I_temp), pro_width, pro_height)
                    End If

                Next
                ' The outline is filled, then stroked with a 5 px border.
                gr.FillPolygon(f_brush, dPoint)
                Using polyPen As New Pen(Color.FromArgb(52, 86, 134), 5)
                    gr.DrawPolygon(polyPen, dPoint)
                End Using

                '-----------画其他------------
                Dim pen2 As Pen = New Pen(Color.Black, 2)
                ' pen3 draws dashed leader lines with an arrow cap at the start point.
                Dim pen3 As Pen = New Pen(Color.Blue, 1)

                Dim cap As Drawing2D.AdjustableArrowCap
                Dim startCap As Drawing2D.CustomLineCap
                cap = New Drawing2D.AdjustableArrowCap(6, 6)
                startCap = cap
                pen3.CustomStartCap = cap
                pen3.EndCap = LineCap.Flat
                pen3.DashStyle = Drawing2D.DashStyle.Dash
                Dim temp_y As Single = 0
                Dim itemp As Integer = 0
                ' temp_y adds every CatheterJJU spacing from P2 onward, whether or not that
                ' channel is enabled. Distances therefore stay true along the catheter. Rows are
                ' packed, though, by itemp, which only counts enabled channels. For example, with
                ' spacing 1 cm and only P1 and P3 on, row 0 shows 0 cm and row 1 shows 2 cm.
                For k As Integer = 0 To 7
                    If k <> 0 Then : temp_y += CatheterJJU(k) : End If
                    If ChannelsStatus(k) Then
                        ' CHoll_Length is filled by row, and rows count enabled channels only, so
                        ' a later lookup by row number reads the cumulative distance for that row.
                        CHoll_Length(itemp) = temp_y
                        ' The color follows the row, not the channel number k.
                        pen3.Color = WaveClr(itemp)
                        ' Row centres sit at r_H * (row + 0.5); with r_H 40, row 1 is centred at
                        ' 60 before scaling.
                        gr.DrawLine(pen3, 10, CInt(r_H * (itemp + 0.5)) * pro_height, Picture_Right.Width - 100, CInt(r_H * (itemp + 0.5) * pro_height))
                        ' The label reads P, the channel number k + 1 and the distance, such as
                        ' P3-2cm, placed 10 px above the row centre before scaling.
                        Using lblFont As New Font("Times New Roman", 12, FontStyle.Bold), lblBrush As New SolidBrush(WaveClr(itemp))
                            gr.DrawString("P" & (k + 1).ToString & "-" & (CHoll_Length(itemp).ToString & "cm"), lblFont, lblBrush, Picture_Right.Width - 100, CInt((r_H * (itemp + 0.5) - 10) * pro_height))
                        End Using
                        itemp += 1
                    End If
                Next
                pen3.Color = Color.Black
                '------------画导管 '------------------------------
                Dim pen6 As Pen = New Pen(Color.Blue, 3)
                ' Only Y is scaled; marker X and size stay in unscaled pixels. The hit test in
                ' Picture_Right_MouseMove must use the same convention.
                Dim new_rect As New Rectangle(circle_rect.Left, circle_rect.Top * pro_height, circle_rect.Width, circle_rect.Height)
                gr.DrawEllipse(pen6, new_rect)
                ' The marker centre is mapped to a 1-based channel row by finding the band (r_H*i,
                ' r_H*(i+1)] that contains it. For example, with r_H 40 and scale 1, centre 95
                ' falls in (80,120] and gives channel 3. If no band matches, nei_channel keeps its
                ' previous value.
                Dim temp_nei As Integer = (circle_rect.Top + circle_rect.Height \ 2) * pro_height
                For itemp_nei As Integer = 0 To RunChannels - 1
                    If (temp_nei > r_H * (itemp_nei) * pro_height And temp_nei <= r_H * (itemp_nei + 1) * pro_height) Then
                        nei_channel = itemp_nei + 1
                        Exit For
                    End If

                Next

                ' The label uses circle_x rather than the rectangle's left edge; the two match
                ' because Picture_Right_MouseMove rebuilds circle_rect at circle_x.
                Using neiFont As New Font("宋体", 12, FontStyle.Bold)
                    gr.DrawString("内-" & nei_channel, neiFont, Brushes.Black, circle_x + 7, (circle_rect.Top + circle_rect.Height \ 2 - 10) * pro_height)
                End Using
                ' A dashed leader runs from x = 10 to the marker's left edge at its centre row.
                gr.DrawLine(pen3, 10, (circle_rect.Top + circle_rect.Height \ 2) * pro_height, circle_x, (circle_rect.Top + circle_rect.Height \ 2) * pro_height)

                ' The outer marker repeats the inner one's steps with circle_rectw and yields
                ' wai_channel.
                Dim new_rectw As New Rectangle(circle_rectw.Left, circle_rectw.Top * pro_height, circle_rectw.Width, circle_rectw.Height)
                gr.DrawEllipse(pen6, new_rectw)
                Dim temp_wai As Integer = (circle_rectw.Top + circle_rectw.Height \ 2) * pro_height
                For itemp_wai As Integer = 0 To RunChannels - 1
                    If (temp_wai > r_H * (itemp_wai) * pro_height And temp_wai <= r_H * (itemp_wai + 1) * pro_height) Then
                        wai_channel = itemp_wai + 1
                        Exit For
                    End If

                Next
                Using waiFont As New Font("宋体", 12, FontStyle.Bold)
                    gr.DrawString("外-" & wai_channel.ToString, waiFont, Brushes.Black, circle_wx + 7, (circle_rectw.Top + circle_rectw.Height \ 2 - 10) * pro_height)
                End Using
                gr.DrawLine(pen3, 10, (circle_rectw.Top + circle_rectw.Height \ 2) * pro_height, circle_wx, (circle_rectw.Top + circle_rectw.Height \ 2) * pro_height)
                ' Channel numbers are 1-based, so CHoll_Length is indexed with channel - 1. The
                ' length is the cumulative distance at the outer row minus that at the inner row,
                ' and it is shown only when the outer marker is past row 2.
                If wai_channel - 2 > 0 Then
                    ' & binds more loosely than -, so the difference is computed before being
                    ' appended. With 1 cm spacing and every channel on, outer 4 and inner 2 give 3
                    ' - 1 = 2.
                    Using lenFont As New Font("宋体", 10, FontStyle.Bold)
                        gr.DrawString("括约肌长度=" & CHoll_Length(wai_channel - 1) - CHoll_Length(nei_channel - 1), lenFont, Brushes.Black, circle_x - 77, (circle_rect.Top + circle_rect.Height) * pro_height)
                    End Using
                End If
                '-----------画其他--------------

                If Picture_Right.Height > 0 Then
                    Using rectPen As New Pen(Color.FromArgb(52, 86, 134), 2)
                        ' The probe bar spans x 80 to 90 over the full height, and the dots and
                        ' the dashed line below sit at its centre, x = 85.
                        gr.DrawRectangle(rectPen, New Rectangle(80, 0, 10, Picture_Right.Height))
                    End Using
                End If
                ' The dots follow RunChannels, while the leader lines above follow the enabled
                ' channels in ChannelsStatus; their rows line up when those counts agree.
                For idot As Integer = 0 To RunChannels - 1
                    ' One dot per running channel is placed at each row centre on the probe bar,
                    ' with 3 subtracted to centre a 6 px circle.
                    gr.DrawEllipse(Pens.Black, New Rectangle(82, (r_H * (idot + 0.5) - 3) * pro_height, 6, 6))
                Next
                Dim pen_line As New Pen(Color.Red, 1)
                pen_line.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                gr.DrawLine(pen_line, 85, 0, 85, Picture_Right.Height)

                '------------画导管 '----------------------
                gr.FillEllipse(Brushes.LightBlue, Ball_rect)

                Dim pen7 As Pen = New Pen(Color.Black, 2)
                ' At least three points are needed, because SmoothLine reads points 0 to 2 and the
                ' last three in its end segments.
                If (_origListPoint.Count > 2) Then
                    SmoothLine()
                    ' Pairs run up to index Length - 2, the last real interpolated point. X is
                    ' shifted by 85 so the curve sits on the dashed probe line drawn at x = 85.
                    For t_intJ As Integer = 0 To _interPoints.Length - 3
                        gr.DrawLine(pen7, 85.0F + _interPoints(t_intJ).X * pro_width, _interPoints(t_intJ).Y * pro_height, 85.0F + _interPoints(t_intJ + 1).X * pro_width, _interPoints(t_intJ + 1).Y * pro_height)
                    Next
                End If
                ' The pens and the cap are disposed at the end of the sized drawing.
                pen2.Dispose() : pen3.Dispose() : cap.Dispose()
                pen6.Dispose() : pen_line.Dispose() : pen7.Dispose()
            End If

            ' gr is disposed before the copy, since the bitmap is only read from then on.
            gr.Dispose()

            ' The frame is built off-screen in pictureRight_bmp and copied in one call to avoid
            ' partial redraws. When the box is 10 px or smaller, only the cleared white bitmap is
            ' copied.
            Using picGr As Graphics = Picture_Right.CreateGraphics()
                picGr.DrawImage(pictureRight_bmp, 0, 0)
            End Using
        Catch ex As Exception
            ' On error, gr is disposed and the message shown, without writing to Eventlog.
            If gr IsNot Nothing Then gr.Dispose()
            MessageBox.Show(ex.Message.ToString, "Time_right_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Tracks the pointer over the guide diagram to find which marker is under it and, during a
    ''' drag, previews the marker's new position.
    ''' </summary>
    Private Sub Picture_Right_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture_Right.MouseMove
        ' itype is recomputed on every move, and the drag switch below uses it. A drag therefore
        ' only updates while the pointer is still over a marker. The test order gives the inner
        ' marker priority, then the outer, then the third; the third is tested in unscaled Y.
        itype = 0
        y_cha = 0
        ' The scale factors are rounded exactly as in Time_right_Tick, so the hit areas match the
        ' drawn positions.
        Dim pro_width As Single = CInt(Picture_Right.Width / pr_width * 10) / 10
        Dim pro_height As Single = CInt(Picture_Right.Height / pr_height * 10) / 10
        ' The bounds are strict, so the edge pixels of a 50 px marker do not count as hits.
        If e.X > circle_rect.Left And e.X < circle_rect.Right Then
            If e.Y > circle_rect.Top * pro_height And e.Y < circle_rect.Bottom * pro_height Then
                Me.Cursor = Cursors.Hand
                itype = 1
            Else
                Me.Cursor = Cursors.Arrow
            End If
        Else
            Me.Cursor = Cursors.Arrow
        End If
        ' The outer marker is tested only if the inner one missed.
        If itype = 0 Then
            If e.X > circle_rectw.Left And e.X < circle_rectw.Right Then
                If e.Y > circle_rectw.Top * pro_height And e.Y < circle_rectw.Bottom * pro_height Then
                    Me.Cursor = Cursors.Hand
                    itype = 2
                Else
                    Me.Cursor = Cursors.Arrow
                End If
            Else
                Me.Cursor = Cursors.Arrow
            End If
        End If
        If itype = 0 Then
            If e.X > circle_rectz.Left And e.X < circle_rectz.Right Then
                If e.Y > circle_rectz.Top And e.Y < circle_rectz.Bottom Then
                    Me.Cursor = Cursors.Hand
                    itype = 3
                Else
                    Me.Cursor = Cursors.Arrow
                End If
            Else
                Me.Cursor = Cursors.Arrow
            End If
        End If


        If bCircle_move = True Then
            ' The offset is measured from the MouseDown position, not the previous move. gPoint
            ' stays the base outline and gPoint2 holds the preview, so repeated moves do not
            ' accumulate.
            Dim t_cha As Integer = e.Y - MousePoint.Y
            Select Case itype
                Case 1 '-------内括约肌
                    y_cha = t_cha
                    ' The rectangle is rebuilt from the committed circle_y plus the offset. A
                    ' MouseDown at Y 200 and a move to 230 put it 30 px lower and move outline
                    ' points 1, 2, 9 and 10 by 30.
                    circle_rect = New Rectangle(circle_x, circle_y + y_cha, 50, 50)
                    font_y = y_cha
                    gPoint2(1).Y = gPoint(1).Y + y_cha
                    gPoint2(9).Y = gPoint(9).Y + y_cha
                    gPoint2(10).Y = gPoint(10).Y + y_cha

                    gPoint2(2).Y = gPoint(2).Y + y_cha
                Case 2 '-----外括约肌 
                    ' The outer marker moves points 3, 4, 7 and 8 instead, and keeps its offset in
                    ' yw_cha.
                    yw_cha = t_cha
                    circle_rectw = New Rectangle(circle_wx, circle_wy + yw_cha, 50, 50)
                    font_wy = yw_cha
                    gPoint2(3).Y = gPoint(3).Y + yw_cha
                    gPoint2(4).Y = gPoint(4).Y + yw_cha
                    gPoint2(7).Y = gPoint(7).Y + yw_cha
                    gPoint2(8).Y = gPoint(8).Y + yw_cha
                Case 3
                    ' The third marker has no outline points; only its rectangle and font offset
                    ' change.
                    y_cha = e.Y - MousePoint.Y
                    circle_rectz = New Rectangle(circle_zx, circle_zy + y_cha, 50, 50)
                    font_zy = y_cha
            End Select
        End If
    End Sub

    Private Sub Picture_Right_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture_Right.MouseDown
        ' A drag can start only if the last MouseMove found a marker and set the hand cursor.
        If e.Button = Windows.Forms.MouseButtons.Left And Me.Cursor = Cursors.Hand Then
            bCircle_move = True
            ' Only Y is stored, so drags are vertical only.
            MousePoint.Y = e.Y
        Else
            bCircle_move = False
        End If
    End Sub

    ''' <summary>
    ''' Commits the drag on release. The marker is chosen by itype as last set by
    ''' Picture_Right_MouseMove, and the offsets are the last ones that handler computed.
    ''' </summary>
    Private Sub Picture_Right_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture_Right.MouseUp

        ' The drag flag is cleared before committing, so moves after release no longer preview.
        If bCircle_move = True Then
            bCircle_move = False
            Select Case itype
                Case 1 '-------内括约肌 
                    ' Commits the last drag offset into the base outline and the marker position.
                    ' Without this, the next drag would start again from the pre-drag position.
                    circle_y += y_cha : gPoint(1).Y = gPoint(1).Y + y_cha
                    gPoint(9).Y = gPoint(9).Y + y_cha
                    gPoint(10).Y = gPoint(10).Y + y_cha
                    gPoint(2).Y = gPoint(2).Y + y_cha
                Case 2 '---------外括约肌 
                    ' The outer commit uses yw_cha for the same points it moved during the
                    ' preview.
                    circle_wy = circle_wy + yw_cha
                    gPoint(3).Y = gPoint(3).Y + yw_cha
                    gPoint(4).Y = gPoint(4).Y + yw_cha
                    gPoint(7).Y = gPoint(7).Y + yw_cha
                    gPoint(8).Y = gPoint(8).Y + yw_cha
                Case 3
                    ' The third marker commits only its Y position.
                    circle_zy += y_cha
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Treats the points as a closed loop: the first segment starts from the last point and the
    ''' final segment wraps back to point 0. Weights b0..b3 always sum to 1. At t = 0, b1 = 1, so
    ''' the curve starts on the second control point. At t = 0.5 the weights are 0, 0, 1, 0, so it
    ''' lands exactly on the third. Each segment is therefore sampled only for t from 0 to 0.5.
    ''' </summary>
    Private Sub SmoothLine() '将折线进行平滑
        ' The list is rebuilt from scratch on each call, so it follows the current _origListPoint.
        ' The curve runs from point 0 to the last point; the last point and point 0 also act as
        ' outer weights at the two ends.
        _interListPoint.Clear()
        Dim t As Single, t2 As Single, t3 As Single
        Dim stepValue As Integer = 10
        ' 0.5 / 10 = 0.05, so each segment yields 11 points (t = 0, 0.05 … 0.5). With N control
        ' points the list holds 11 * (N - 1) points in total.
        Dim realStep As Single = 0.5 / stepValue

        Dim b0 As Single, b1 As Single
        Dim b2 As Single, b3 As Single
        Dim newX As Single, newY As Single
        For intI As Integer = 0 To stepValue
            t = intI * realStep
            t2 = t * t
            t3 = t2 * t
            ' At t = 0.25 the weights are -0.0625, 0.5625, 0.5625 and -0.0625. The sample
            ' therefore lies near the midpoint of the two middle points, with small negative pulls
            ' from the outer two.
            b0 = 4 * t2 - t - 4 * t3
            b1 = 1 - 10 * t2 + 12 * t3
            b2 = t + 8 * t2 - 12 * t3
            b3 = 4 * t3 - 2 * t2
            ' The first segment runs from point 0 to point 1, with the last point as its leading
            ' weight.
            newX = b0 * _origListPoint(_origListPoint.Count - 1).X + b1 * _origListPoint(0).X + b2 * _origListPoint(1).X + b3 * _origListPoint(2).X
            newY = b0 * _origListPoint(_origListPoint.Count - 1).Y + b1 * _origListPoint(0).Y + b2 * _origListPoint(1).Y + b3 * _origListPoint(2).Y
            _interListPoint.Add(New PointF(newX, newY))
        Next
        ' Middle segment i runs from point i + 1 to point i + 2; with exactly three points, this
        ' loop runs zero times.
        For intI As Integer = 0 To _origListPoint.Count - 4
            For intJ As Integer = 0 To stepValue
                t = intJ * realStep
                t2 = t * t
                t3 = t2 * t
                b0 = 4 * t2 - t - 4 * t3
                b1 = 1 - 10 * t2 + 12 * t3
                b2 = t + 8 * t2 - 12 * t3
                b3 = 4 * t3 - 2 * t2
                newX = b0 * _origListPoint(intI).X + b1 * _origListPoint(intI + 1).X + b2 * _origListPoint(intI + 2).X + b3 * _origListPoint(intI + 3).X
                newY = b0 * _origListPoint(intI).Y + b1 * _origListPoint(intI + 1).Y + b2 * _origListPoint(intI + 2).Y + b3 * _origListPoint(intI + 3).Y
                _interListPoint.Add(New PointF(newX, newY))
            Next
        Next
        For intI As Integer = 0 To stepValue
            t = intI * realStep
            t2 = t * t
            t3 = t2 * t
            b0 = 4 * t2 - t - 4 * t3
            b1 = 1 - 10 * t2 + 12 * t3
            b2 = t + 8 * t2 - 12 * t3
            b3 = 4 * t3 - 2 * t2
            ' The last segment runs from the second-to-last point to the last, with point 0 as its
            ' trailing weight. Each segment's final sample equals the next segment's first, so
            ' every inner control point appears twice in the list.
            newX = b0 * _origListPoint(_origListPoint.Count - 3).X + b1 * _origListPoint(_origListPoint.Count - 2).X + b2 * _origListPoint(_origListPoint.Count - 1).X + b3 * _origListPoint(0).X
            newY = b0 * _origListPoint(_origListPoint.Count - 3).Y + b1 * _origListPoint(_origListPoint.Count - 2).Y + b2 * _origListPoint(_origListPoint.Count - 1).Y + b3 * _origListPoint(0).Y
            _interListPoint.Add(New PointF(newX, newY))
        Next
        ' ReDim takes an upper bound, so the array gets one more slot than the list. The last
        ' element stays at (0,0), which is why the drawing loop stops at Length - 3.
        ReDim _interPoints(_interListPoint.Count)
        ' For example, 5 points give 44 samples and a 45-slot array, and drawing pairs run up to
        ' indices 42 and 43.
        For intI As Integer = 0 To _interListPoint.Count - 1
            _interPoints(intI) = _interListPoint(intI)
        Next
    End Sub
    ''' <summary>
    ''' Scales a point by separate X and Y factors: (100, 60) at 1.5 and 1.0 becomes (150, 60).
    ''' </summary>
    Private Function ConvertToPoint(ByVal p As Point, ByVal x As Single, ByVal y As Single) As Point
        Dim p2 As Point
        ' Single times Integer assigned to an Integer component is rounded to the nearest whole
        ' pixel, ties to even.
        p2.X = p.X * x
        p2.Y = p.Y * y
        Return p2
    End Function
    Private Sub tspbtnDMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspbtnDMode.Click, mtspDisplay.Click
        ' Each click flips DisplayMode and relabels the button to match the new value.
        DisplayMode = Not DisplayMode
        If DisplayMode Then
            tspbtnDMode.Text = "翻页模式"
        Else
            tspbtnDMode.Text = "滚动模式"
        End If
    End Sub
    Private Sub tspbtnright_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspbtnright.Click, mtspMode.Click
        ' The button text and image follow the new visibility: image 4 when the diagram is hidden,
        ' image 3 when it is shown.
        Picture_Right.Visible = Not Picture_Right.Visible
        If Picture_Right.Visible = False Then
            tspbtnright.Text = "曲线图"
            tspbtnright.Image = ImageList1.Images(4)
        Else
            tspbtnright.Text = "模拟图"
            tspbtnright.Image = ImageList1.Images(3)
        End If
        ' The picture box size is re-read after toggling the right panel, and the wave bitmap is
        ' rebuilt to match the current size.
        DisplayWaveWidth = picDisplayWave.Width
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        ' The old bitmap is disposed before it is replaced.
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)
    End Sub
    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtspExit.Click
        ' Going through Close raises FormClosing, so the exit confirmation and save still apply.
        Me.Close()
    End Sub

    Private Sub mtspStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtspStart.Click
        ' The menu item reuses the toolbar start handler and passes its own sender.
        tspBtnStart_Click(sender, e)
    End Sub

    Private Sub mtspProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtspProject.Click
        ' A new project dialog is created on each click and shown modally, so this form waits
        ' until it closes.
        instfrmSystemSetup = New frmSystemSetup
        instfrmSystemSetup.ShowDialog()
    End Sub

End Class

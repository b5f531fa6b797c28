' Runs a step-by-step guided esophageal manometry session on the form. btn4 moves through the
' stages in a fixed ElseIf order: Pro1, then Pro2, then the bLES, bMano and bUES flags of
' EsoProject_Flow, then finish. Each stage clears the flag that got it there, so the next press
' falls through to the following stage. btn3 performs whichever action its caption names. Each
' action sets bWetSwallow and Event_spantime, which lock btn3 while a countdown runs.
' iniDaohang_Parameter sizes and fills the EsoProject_Flow arrays that btn4_Click indexes 0 to 7,
' and Button1 resets the flags to restart the session.
Option Strict Off
Option Explicit On
Imports System.IO
Partial Public Class frmOddis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares a fresh baseline pass. AdjustBaseline holds 50 samples per running channel, so 8
    ''' channels give indices 0 to 399. The index goes back to 0 so collection starts over, and
    ''' baseline keeps one value per channel. ReDim without Preserve discards the old values.
    ''' </summary>
    Private Sub btnAdjust_Baseline()
        Try
            bAdjustBaseline = True 'used when filtering is done in main program
            ReDim AdjustBaseline(50 * RunChannels - 1)
            AdjustBaselineIndex = 0
            ReDim baseline(RunChannels - 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "基线调整_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the event just marked. It zeroes the marker slots and clears savingRate *
    ''' Event_spantime entries of timeWS from Default_Index onward; for example, a rate of 100 and a
    ''' 20 s span clear 2000 entries.
    ''' </summary>
    Private Sub tsp_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsp_Cancel.Click
        Dim i As Integer
        eventArray(Event_Index) = 0
        DefaultEventArray(Default_Index) = 0
        For i = Default_Index To Default_Index + savingRate * Event_spantime - 1
            timeWS(i) = 0
        Next i
        ' Clearing bWetSwallow ends the countdown lock, so btn3 accepts presses again.
        If bWetSwallow = True Then bWetSwallow = False
        tsp_Cancel.Enabled = False

    End Sub

    Private Sub ChangeCurrentStatues()
        ' btnSaveClick is called only when dataSaving is False.
        If dataSaving = False Then btnSaveClick()
    End Sub

    Private Sub btn1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn1.Click
        CatheterUp()
    End Sub

    Private Sub btn2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn2.Click
        CatheterDown()
    End Sub

    Private Sub btn3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn3.Click
        ' bWetSwallow stays True for the Event_spantime countdown, and any press during that time
        ' only shows a wait message.
        If bWetSwallow = True Then
            MessageBox.Show("请在倒计时完毕后，再点击此键", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Dispatches on the caption that btn4_Click or the baseline stage assigned, so the case
        ' strings must match those captions exactly, including the double space.
        Select Case btn3.Text
            Case "湿  咽"
                btnWetSwallow()
                Event_num += 1
                ' daohang_mark is 2 in the LES stage and 3 in the motility stage. Any other value
                ' leaves the guide text unchanged. The LES text reuses WetString and WetCount
                ' built in btn4_Click.
                Select Case daohang_mark
                    Case 2
                        Me.txtGuide.Text = "请患者吞咽水。当每次患者吞咽时按 '湿咽' 键。等待20秒后做下次吞咽。#" + Event_num.ToString + "，(LES测定方法：请外拉导管，每当导管指定" + WetString + "通道位于LES时，然后做指定对应通道" + WetCount + "个湿咽。) "

                    Case 3
                        Me.txtGuide.Text = "请患者吞咽水。当每次患者吞咽时按 '湿咽' 键。等待20秒后做下次吞咽。#" + Event_num.ToString() & ""
                End Select

                ' Records the last index of tmpData as the countdown start point.
                intWetSwallowTime = UBound(tmpData)
                bWetSwallow = True
                ' Wet swallows wait 20 s, dry swallows 10 s and baseline adjustment 5 s.
                Event_spantime = 20
            Case "干  咽"
                btnDrySwallow()
                Event_num += 1
                Me.txtGuide.Text = "请患者吞咽口水。当每次患者吞咽时按 '干咽' 键。等10秒后做下次干咽。#" + Event_num.ToString + "，(UES测定方法：请外拉导管，每当导管指定" + DryString + "通道位于UES时，然后做指定对应通道" + DryCount + "个干咽。)"
                intWetSwallowTime = UBound(tmpData)
                bWetSwallow = True
                Event_spantime = 10
            Case "调整基线"
                btnAdjust_Baseline()
                intWetSwallowTime = UBound(tmpData)
                bWetSwallow = True
                Event_spantime = 5
                Me.txtGuide.Text = "基线调整过程中，5秒钟后，确定各通道压力曲线是否都在0mmHg附近，如果是，请点击 ‘LES测定’ 键；否则，请点击 ‘调整基线’ 键！"
                ' Re-enables btn4, which the Pro2 stage disabled, so the next stage can start only
                ' after at least one baseline adjustment.
                btn4.Enabled = True
        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' On OK, sets all Pro flags back to True so btn4 starts again from the first stage. It
        ' reloads the flow parameters through clsClass1, falls back to initialization when loading
        ' returns False, and stops recording.
        If MessageBox.Show("您想退出自动导航系统并重新开始吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
            Me.txtGuide.Text = "欢迎使用示例医疗提供食管测压自动导航系统！"
            Me.btn4.Text = "开  始"
            Me.Button1.Text = "完成退出"
            Pro1 = True
            Pro2 = True
            Pro3 = True
            Pro4 = True
            Pro5 = True
            Pro6 = True

            bDao_Dry = False
            bDao_LES = False
            bDao_wet = False
            Me.btn4.Enabled = True
            daohang_mark = 0
            If clsClass1.LoadEsoParameter = False Then
                clsClass1.InitializationEsoParameter()
            End If
            btnStop()
        End If
    End Sub

    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click

        Dim tmp_channel As Integer

        Try
            If Pro1 = True Then
                'the first time press the btn
                If tspBtnStart.Enabled = True Then StartRecord()
                Me.txtGuide.Text = "请将测压导管缓慢插入体内，直至鼻腔口导管刻度为70cm，点击 ‘下一步’ 键"
                btn4.Text = "下一步"
                Pro1 = False
                btn3.Enabled = True
            ElseIf Pro2 = True Then
                If MessageBox.Show("患者鼻腔口导管刻度为70cm吗？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    ' catheterLength is the 70 cm insertion mark plus the first CatheterJJU entry.
                    catheterLength = 70 + CatheterJJU(0)
                    Me.txtGuide.Text = "让患者躺在床上放松休息，2分钟后，点击 ‘调整基线’ 键。"
                    Me.btn3.Text = "调整基线"
                    btn4.Enabled = False
                    ' Starts a 120 s rest countdown from tmpData.Length. btn4 stays disabled until
                    ' the baseline action runs.
                    intWetSwallowTime = tmpData.Length
                    bWetSwallow = True
                    Event_spantime = 120
                    Pro2 = False
                    ' Only the caption is chosen here. The stage flags stay as loaded, so the next
                    ' btn4 press enters the first enabled stage.
                    If EsoProject_Flow.bLES = True Then
                        Me.btn4.Text = "LES测定"
                        Pro2 = False
                    ElseIf EsoProject_Flow.bMano = True Then
                        Me.btn4.Text = "食管蠕动测定"
                        EsoProject_Flow.bLES = False
                    ElseIf EsoProject_Flow.bUES = True Then
                        Me.btn4.Text = "UES测定"
                        EsoProject_Flow.bMano = False
                    Else
                        Me.btn4.Text = "完  成"
                    End If
                Else
                    Me.txtGuide.Text = "请将测压导管缓慢插入内体，直至鼻腔口导管刻度为70cm，点击 ‘下一步’ 键"
                End If

            ElseIf EsoProject_Flow.bLES = True Then
                Event_num = 0
                Me.btn3.Text = "湿  咽"
                daohang_mark = 2
                bDao_LES = True
                ' Type 1 uses a single channel. The loop keeps the last selected index, so if
                ' indices 1 and 3 are set, tmp_channel becomes 3, the channel is shown as 4 and
                ' the count comes from LES_wetNum(3).
                Select Case EsoProject_Flow.LES_type
                    Case 1
                        For i As Integer = 0 To 7
                            If EsoProject_Flow.LES_channels(i) = True Then
                                tmp_channel = i
                            End If
                        Next i

                        tmp_channel += 1

                        WetString = tmp_channel
                        WetCount = EsoProject_Flow.LES_wetNum(tmp_channel - 1).ToString

                        Me.txtGuide.Text = "接下去做LES测定：请外拉导管，直至第" + tmp_channel.ToString + "通道位于LES时，然后做" + EsoProject_Flow.LES_wetNum(tmp_channel - 1).ToString + "个湿咽。"

                    ' Type 2 lists every selected channel with a trailing comma; the defaults give
                    ' "2,4,6,8,". countnumString collects only non-zero counts, so the two lists
                    ' pair up only by position.
                    Case 2
                        Dim tmpString As String = ""
                        Dim countnumString As String = ""
                        For tmp_channel = 0 To 7
                            If EsoProject_Flow.LES_channels(tmp_channel) = True Then
                                tmpString = tmpString + (tmp_channel + 1).ToString + ","
                            End If

                            If EsoProject_Flow.LES_wetNum(tmp_channel) <> 0 Then
                                countnumString = countnumString + EsoProject_Flow.LES_wetNum(tmp_channel).ToString + ","
                            End If
                        Next tmp_channel

                        WetString = tmpString
                        WetCount = countnumString
                        Me.txtGuide.Text = "接下去做LES测定：请外拉导管，每当导管指定" + tmpString.ToString + "通道位于LES时，然后做指定对应通道" + countnumString.ToString + "个湿咽。"

                End Select

                ' Sets the caption for the following stage and clears bLES, so the next press
                ' falls through to motility or UES.
                If EsoProject_Flow.bMano = True Then
                    Me.btn4.Text = "食管蠕动测定"
                    EsoProject_Flow.bLES = False
                ElseIf EsoProject_Flow.bUES = True Then
                    Me.btn4.Text = "UES测定"
                    EsoProject_Flow.bMano = False
                    EsoProject_Flow.bLES = False
                Else
                    Me.btn4.Text = "完  成"
                    EsoProject_Flow.bLES = False
                End If

            ElseIf EsoProject_Flow.bMano = True Then
                Event_num = 0
                Me.btn3.Text = "湿  咽"
                daohang_mark = 3
                bDao_wet = True
                bDao_LES = False

                ' With 7 or more channels, the guide places the most distal channel at the LES.
                ' With fewer, it places that channel 5 cm from the LES.
                If RunChannels >= 7 Then
                    Me.txtGuide.Text = "食管蠕动测定：请外拉导管，在" + RunChannels.ToString + "通道中，最远端通道处于LES位置时，请做" + EsoProject_Flow.Mano_wetNum.ToString + "湿咽动作。"
                Else
                    Me.txtGuide.Text = "食管蠕动测定：请外拉导管，在" + RunChannels.ToString + "通道中，最远端通道距离LES 5cm时，请做" + EsoProject_Flow.Mano_wetNum.ToString + "湿咽动作。"
                End If

                If EsoProject_Flow.bUES = True Then
                    Me.btn4.Text = "UES测定"
                    EsoProject_Flow.bMano = False
                Else
                    Me.btn4.Text = "完  成"
                    EsoProject_Flow.bMano = False
                End If

            ElseIf EsoProject_Flow.bUES = True Then
                Event_num = 0
                Me.btn3.Text = "干  咽"
                bDao_Dry = True
                bDao_wet = False
                Dim tmpString As String = ""
                Dim countnumString As String = ""
                ' Builds the UES channel and count lists the same way as LES type 2. DryString and
                ' DryCount then feed the dry-swallow text in btn3_Click.
                For tmp_channel = 0 To 7
                    If EsoProject_Flow.UES_channels(tmp_channel) = True Then
                        tmpString = tmpString + (tmp_channel + 1).ToString + ","
                    End If
                    If EsoProject_Flow.UES_wetNum(tmp_channel) <> 0 Then
                        countnumString = countnumString + EsoProject_Flow.UES_wetNum(tmp_channel).ToString + ","
                    End If
                Next tmp_channel

                DryString = tmpString.ToString
                DryCount = countnumString.ToString

                Me.txtGuide.Text = "UES测定：请外拉导管，每当导管指定" + tmpString + "通道位于UES时，然后做指定对应通道" + countnumString.ToString + "个干咽。"
                Me.btn4.Text = "完  成"
                EsoProject_Flow.bUES = False

                'the last test
            ElseIf Me.btn4.Text = "完  成" Then
                If MessageBox.Show("您确定要完成导航吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                    btnStop()
                    Me.btn3.Enabled = False
                    Me.Button1.Text = "重新开始"
                    daohang_mark = 0
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' ReDim Preserve gives each of the six arrays 8 elements and keeps existing values. The file
    ''' is read in this order: Boolean bLES, Int32 LES_type, 8 Booleans, Boolean bMano, Int32
    ''' Mano_wetNum, Boolean bUES, Int32 UES_type, 8 Booleans. Whatever writes the file must use the
    ''' same order. LES_wetNum and UES_wetNum are not read here, so they keep their earlier values.
    ''' </summary>
    Private Sub iniDaohang_Parameter()
        Dim reader As BinaryReader
        Dim i As Integer
        ReDim Preserve EsoProject_Flow.LES_channels(7)
        ReDim Preserve EsoProject_Flow.LES_wetNum(7)
        ReDim Preserve EsoProject_Flow.UES_channels(7)
        ReDim Preserve EsoProject_Flow.UES_wetNum(7)
        ReDim Preserve EsoProject_Flow.LES_Onlychannels(7)
        ReDim Preserve EsoProject_Flow.LES_OnlyNum(7)
        If File.Exists(Application.StartupPath + "\ini\EsoProject001.e") Then
            reader = New BinaryReader(File.Open(Application.StartupPath + "\ini\EsoProject001.e", FileMode.OpenOrCreate))
            EsoProject_Flow.bLES = reader.ReadBoolean
            EsoProject_Flow.LES_type = reader.ReadInt32

            For i = 0 To 7
                EsoProject_Flow.LES_channels(i) = reader.ReadBoolean
            Next i

            EsoProject_Flow.bMano = reader.ReadBoolean
            EsoProject_Flow.Mano_wetNum = reader.ReadInt32
            EsoProject_Flow.bUES = reader.ReadBoolean
            EsoProject_Flow.UES_type = reader.ReadInt32
            For i = 0 To 7
                EsoProject_Flow.UES_channels(i) = reader.ReadBoolean
            Next i
            reader.Close()
        Else '直接赋值
            ' The defaults enable all three stages. LES uses type 2 with the odd indices, which
            ' are channels 2, 4, 6 and 8. Motility uses 10 wet swallows, and UES uses indices 2
            ' and 5, which are channels 3 and 6.
            EsoProject_Flow.bLES = True
            EsoProject_Flow.LES_type = 2
            For i = 0 To 7
                If (i Mod 2) = 0 Then
                    EsoProject_Flow.LES_channels(i) = False
                Else
                    EsoProject_Flow.LES_channels(i) = True
                End If
            Next i

            EsoProject_Flow.bMano = True
            EsoProject_Flow.Mano_wetNum = 10
            EsoProject_Flow.bUES = True
            EsoProject_Flow.UES_type = 2
            For i = 0 To 7
                If i = 2 Or i = 5 Then
                    EsoProject_Flow.UES_channels(i) = True
                Else
                    EsoProject_Flow.UES_channels(i) = False
                End If
            Next i
        End If

    End Sub

    Private Sub tspbtnDMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnDMode.Click
        ' Flips DisplayMode and labels the button page mode when it is True and scroll mode when
        ' it is False.
        DisplayMode = Not DisplayMode
        If DisplayMode = True Then
            tspbtnDMode.Text = "翻页模式"
        Else
            tspbtnDMode.Text = "滚动模式"
        End If
    End Sub


End Class '完成

' Runs a step-by-step guided esophageal manometry session on the form. btn4 moves through the
' stages: start recording, confirm the catheter depth, adjust the baseline, then LES, esophageal
' motility and UES measurement, and finally finish. Each click runs exactly one branch and clears
' that stage's flag, so the next click reaches the next stage. btn3 marks swallows or a baseline
' adjustment and starts a countdown (bWetSwallow, Event_spantime, intWetSwallowTime) that blocks
' further marks until it ends. Button1 resets the whole sequence, and iniDaohang_Parameter loads
' the stage configuration in EsoProject_Flow that btn4 reads.
Imports YZManometry.R6
Imports ImageEvent
Imports System.Runtime.InteropServices.Marshal
Imports System.IO
Imports ManoRpt
Imports YZ_PACS.BusinessLogic

Partial Public Class frmGrWeidou
    Inherits System.Windows.Forms.Form

#Region "   Advise Baseline"


    ''' <summary>
    ''' Prepares a baseline adjustment: a buffer of 50 samples per running channel and a per-channel
    ''' baseline array, e.g. RunChannels = 8 gives AdjustBaseline(0..399) and baseline(0..7), with
    ''' the write index reset to 0.
    ''' </summary>
    Private Sub btnAdjust_Baseline()

        Try
            bAdjustBaseline = True
            ReDim AdjustBaseline(50 * RunChannels - 1)
            AdjustBaselineIndex = 0
            ReDim baseline(RunChannels - 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "基线调整_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


#Region "   Eso Ani"


    ''' <summary>
    ''' Undoes the most recent event mark by zeroing its entries in both event arrays and its span
    ''' in timeWS, then ends the running countdown.
    ''' </summary>
    Private Sub tsp_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsp_Cancel.Click
        eventArray(Event_Index) = 0
        DefaultEventArray(Default_Index) = 0
        ' The cleared span is savingRate * Event_spantime entries from Default_Index, e.g. 50 and
        ' 20 clear 1000 entries; Event_spantime must still hold the value of the event being
        ' cancelled.
        For i As Integer = Default_Index To Default_Index + savingRate * Event_spantime - 1
            timeWS(i) = 0
        Next

        If bWetSwallow = True Then
            bWetSwallow = False
        End If
        tsp_Cancel.Enabled = False
    End Sub

    ''' <summary>
    ''' Starts saving only when saving is not already in progress.
    ''' </summary>
    Private Sub ChangeCurrentStatues()
        If dataSaving = False Then
            btnSaveClick()
        End If
    End Sub

    Private Sub btn1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn1.Click
        CatheterUp()
    End Sub

    Private Sub btn2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn2.Click
        CatheterDown()
    End Sub

    Private Sub btn3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn3.Click
        ' A new mark is refused while the previous event's countdown is still running.
        If bWetSwallow = True Then
            MessageBox.Show("请在倒计时完毕后，再点击此键", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The cases compare against btn3's label, so these strings (double spaces included) must
        ' match the labels that btn4_Click assigns.
        Select Case btn3.Text
            Case "湿  咽"
                btnWetSwallow()
                Event_num += 1

                ' daohang_mark comes from btn4_Click: 2 is the LES stage, 3 the motility stage.
                ' Any other value leaves the guide text unchanged.
                Select Case daohang_mark
                    Case 2
                        txtGuide.Text = "请患者吞咽水。当每次患者吞咽时按 '湿咽' 键。等待20秒后做下次吞咽。#" & Event_num.ToString & "，" & "(LES测定方法：请外拉导管，每当导管指定" & WetString & "通道位于LES时，然后做指定对应通道" & WetCount & "个湿咽。) "
                    Case 3
                        txtGuide.Text = "请患者吞咽水。当每次患者吞咽时按 '湿咽' 键。等待20秒后做下次吞咽。#" & Event_num.ToString & ""
                End Select

                ' The countdown starts at the current length of tmpData and lasts Event_spantime
                ' seconds: 20 for a wet swallow, 10 for a dry swallow, 5 for a baseline
                ' adjustment.
                intWetSwallowTime = tmpData.Length
                bWetSwallow = True
                Event_spantime = 20

            Case "干  咽"
                btnDrySwallow()
                Event_num += 1
                txtGuide.Text = "请患者吞咽口水。当每次患者吞咽时按 '干咽' 键。等10秒后做下次干咽。#" & Event_num.ToString & "，" & "(UES测定方法：请外拉导管，每当导管指定" & DryString & "通道位于UES时，然后做指定对应通道" & DryCount & "个干咽。)"
                intWetSwallowTime = tmpData.Length
                bWetSwallow = True
                Event_spantime = 10

            Case "调整基线"
                btnAdjust_Baseline()
                intWetSwallowTime = tmpData.Length
                bWetSwallow = True
                Event_spantime = 5


                txtGuide.Text = "基线调整过程中，5秒钟后，确定各通道压力曲线是否都在0mmHg附近，如果是，请点击 ‘LES测定’ 键；否则，请点击 ‘调整基线’ 键！"
                ' Re-enables btn4 (disabled during the 2-minute rest in the Pro2 step) so the user
                ' can move on once the baseline looks right.
                btn4.Enabled = True
        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Resets the guide: setting all Pro flags back to True makes btn4 begin again at the first
        ' step.
        If MessageBox.Show("您想退出自动导航系统并重新开始吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then

            txtGuide.Text = "欢迎使用示例医疗提供食管测压自动导航系统！"
            btn4.Text = "开  始"
            Button1.Text = "完成退出"
            Pro1 = True  'process
            Pro2 = True
            Pro3 = True
            Pro4 = True
            Pro5 = True
            Pro6 = True


            bDao_Dry = False 'daohang_mark
            bDao_LES = False
            bDao_wet = False
            btn4.Enabled = True
            daohang_mark = 0

            ' Reloads the stored parameters and falls back to initialized defaults when loading
            ' returns False.
            If clsClass1.LoadEsoParameter() = False Then
                clsClass1.InitializationEsoParameter()
            End If
            btnStop()
        End If
    End Sub

    ''' <summary>
    ''' Each click runs the first branch whose condition holds. Pro1 and Pro2 come first, then the
    ''' stages still enabled in EsoProject_Flow, and finally completion once every stage flag is
    ''' False.
    ''' </summary>
    Private Sub btn4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn4.Click
        Dim i, mark As Integer
        Try '1
            If Pro1 = True Then
                If tspBtnStart.Enabled = True Then
                    StartRecord()
                End If
                txtGuide.Text = "请将测压导管缓慢插入体内，直至鼻腔口导管刻度为70cm，点击 ‘下一步’ 键"
                btn4.Text = "下一步"
                Pro1 = False
                btn3.Enabled = True

            ElseIf Pro2 = True Then
                If MessageBox.Show("患者鼻腔口导管刻度为70cm吗？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    ' The catheter length is the 70 cm insertion mark plus the first CatheterJJU
                    ' entry.
                    catheterLength = 70 + CatheterJJU(0)
                    txtGuide.Text = "让患者躺在床上放松休息，2分钟后，点击 ‘调整基线’ 键。"
                    btn3.Text = "调整基线"
                    btn4.Enabled = False

                    intWetSwallowTime = tmpData.Length
                    bWetSwallow = True
                    ' Starts a 120-second rest countdown. btn3 is now labelled for baseline
                    ' adjustment and btn4 stays disabled until that is done.
                    Event_spantime = 120
                    Pro2 = False

                    ' btn4's label is set to the name of the first enabled stage, which is the one
                    ' the next click will run.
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

                Select Case EsoProject_Flow.LES_type
                    ' Type 1 uses a single channel: the loop keeps the highest selected index. For
                    ' example, if channels 1 and 3 are selected, mark becomes 3 and then channel
                    ' 4, and its wet count comes from LES_wetNum(3).
                    Case 1
                        For i = 0 To 7
                            If EsoProject_Flow.LES_channels(i) = True Then
                                mark = i
                            End If

                        Next i

                        mark += 1
                        WetString = mark
                        WetCount = EsoProject_Flow.LES_wetNum(mark - 1).ToString
                        txtGuide.Text = "接下去做LES测定：请外拉导管，直至第" & mark.ToString & "通道位于LES时，然后做" & EsoProject_Flow.LES_wetNum(mark - 1).ToString & "个湿咽。"

                    ' Type 2 lists every selected channel and every non-zero wet count as
                    ' comma-terminated strings. With the default odd-index selection, this gives
                    ' "2,4,6,8,".
                    Case 2
                        Dim strWetString As String = ""
                        Dim strWetCount As String = ""
                        For i = 0 To 7
                            If EsoProject_Flow.LES_channels(i) = True Then
                                strWetString += (i + 1).ToString & ","
                            End If

                            If EsoProject_Flow.LES_wetNum(i) <> 0 Then
                                strWetCount += EsoProject_Flow.LES_wetNum(i).ToString & ","
                            End If
                        Next i

                        WetString = strWetString
                        WetCount = strWetCount
                        txtGuide.Text = "接下去做LES测定：请外拉导管，每当导管指定" & strWetString.ToString & "通道位于LES时，然后做指定对应通道" & strWetCount.ToString & "个湿咽。"

                End Select

                ' Clearing bLES here, and any skipped flags, makes the next click fall through to
                ' the next enabled stage; the label names that stage.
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

                ' With 7 or more channels, the most distal channel is placed at the LES; with
                ' fewer, it is placed 5 cm from it.
                If RunChannels >= 7 Then
                    txtGuide.Text = "食管蠕动测定：请外拉导管，在" & RunChannels.ToString & "通道中，最远端通道处于LES位置时，请做" & EsoProject_Flow.Mano_wetNum.ToString & "湿咽动作。"
                Else
                    txtGuide.Text = "食管蠕动测定：请外拉导管，在" & RunChannels.ToString & "通道中，最远端通道距离LES 5cm时，请做" & EsoProject_Flow.Mano_wetNum.ToString & "湿咽动作。"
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

                ' Builds the UES channel and dry-swallow count lists the same way as LES type 2.
                ' The default channels give "3,6,".
                Dim strDryString As String = ""
                Dim strDryCount As String = ""
                For i = 0 To 7
                    If EsoProject_Flow.UES_channels(i) = True Then
                        strDryString += (i + 1).ToString & ","
                    End If

                    If EsoProject_Flow.UES_wetNum(i) <> 0 Then
                        strDryCount += EsoProject_Flow.UES_wetNum(i).ToString & ","
                    End If
                Next i

                DryString = strDryString.ToString
                DryCount = strDryCount.ToString
                txtGuide.Text = "UES测定：请外拉导管，每当导管指定" & strDryString & "通道位于UES时，然后做指定对应通道" & strDryCount.ToString & "个干咽。"

                btn4.Text = "完  成"
                ' UES is always the last stage, so clearing its flag leaves only the completion
                ' branch for the next click.
                EsoProject_Flow.bUES = False


            ElseIf btn4.Text = "完  成" Then
                If MessageBox.Show("您确定要完成导航吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                    btnStop()
                    btn3.Enabled = False
                    Button1.Text = "重新开始"
                    daohang_mark = 0
                End If


            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub


    ''' <summary>
    ''' ReDim Preserve sizes each flow array to 8 elements (indices 0..7) and keeps any values
    ''' already there.
    ''' </summary>
    Private Sub iniDaohang_Parameter()

        ReDim Preserve EsoProject_Flow.LES_channels(7)
        ReDim Preserve EsoProject_Flow.LES_wetNum(7)

        ReDim Preserve EsoProject_Flow.UES_channels(7)
        ReDim Preserve EsoProject_Flow.UES_wetNum(7)
        ReDim Preserve EsoProject_Flow.LES_Onlychannels(7)
        ReDim Preserve EsoProject_Flow.LES_OnlyNum(7)


        ' The file is read in this fixed order: Boolean, Int32, 8 Booleans for LES; Boolean and
        ' Int32 for motility; Boolean, Int32, 8 Booleans for UES. The writer must use the same
        ' order, or every later field shifts.
        If File.Exists(Application.StartupPath & "\ini\EsoProject001.e") Then
            Dim m_Reader As BinaryReader = New BinaryReader(File.Open(Application.StartupPath & "\ini\EsoProject001.e", FileMode.OpenOrCreate))

            EsoProject_Flow.bLES = m_Reader.ReadBoolean
            EsoProject_Flow.LES_type = m_Reader.ReadInt32
            For i As Integer = 0 To 7
                EsoProject_Flow.LES_channels(i) = m_Reader.ReadBoolean
            Next


            EsoProject_Flow.bMano = m_Reader.ReadBoolean
            EsoProject_Flow.Mano_wetNum = m_Reader.ReadInt32

            EsoProject_Flow.bUES = m_Reader.ReadBoolean
            EsoProject_Flow.UES_type = m_Reader.ReadInt32
            For i As Integer = 0 To 7
                EsoProject_Flow.UES_channels(i) = m_Reader.ReadBoolean
            Next

            m_Reader.Close()

        Else
            ' The defaults, used when no file exists, enable all three stages. LES is type 2 on
            ' channels 2,4,6,8, motility uses 10 wet swallows, and UES is type 2 on channels 3 and
            ' 6.
            EsoProject_Flow.bLES = True
            EsoProject_Flow.LES_type = 2
            For i As Integer = 0 To 7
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
            For i As Integer = 0 To 7
                If i = 2 Or i = 5 Then
                    EsoProject_Flow.UES_channels(i) = True
                Else
                    EsoProject_Flow.UES_channels(i) = False
                End If
            Next
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Toggles the display mode. True shows the page-turn label and False the scroll label.
    ''' </summary>
    Private Sub tspbtnDMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspbtnDMode.Click
        DisplayMode = Not DisplayMode
        If DisplayMode = True Then
            tspbtnDMode.Text = "翻页模式"
        Else
            tspbtnDMode.Text = "滚动模式"
        End If
    End Sub
End Class

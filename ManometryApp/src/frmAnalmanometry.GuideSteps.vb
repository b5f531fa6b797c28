Option Strict Off
Option Explicit On
Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectSound
Partial Public Class frmAnalmanometry
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Each click advances one step of the examination. The current step is the first flag still
    ''' set in the ElseIf chain, so the branch order fixes the sequence, not the numbers in the flag
    ''' names: Pro8, Pro1, Pro2, Pro3, Pro4, Pro5, Pro6, Pro9, Pro7, then the tests. Most steps
    ''' clear their own flag. A step that leaves its flag set runs again on the next click.
    ''' </summary>
    Private Sub btnOperation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOperation.Click
        ' The complaint dialog is shown only until a complaint is chosen. If it closes with
        ' strMainSymptom empty, the flag stays False and this click ends. The dialog and parameter
        ' load then run again on the next click.
        If Ano_OperateType = False Then
            ' The complaint dialog is created again on every click that reaches this block.
            ' strMainSymptom is read only after ShowDialog returns, so the value the dialog leaves
            ' there decides two things: whether the examination starts, and which of the three
            ' Case blocks below handles every later click.
            instfrmAnoType = New frmANOType
            instfrmAnoType.ShowDialog()
            ' Once Ano_OperateType is True, this whole block is skipped. This method therefore
            ' asks for the complaint and loads the parameters once per examination, unless
            ' Ano_OperateType is set back to False.
            If strMainSymptom <> "" Then
                Ano_OperateType = True
            End If
            ' If the load reports failure, InitializationAnoParameter runs instead, so the flows
            ' below run only after one of the two.
            If clsClass1.LoadAnoParameter() = False Then
                clsClass1.InitializationAnoParameter()
            End If
            If Ano_OperateType = False Then Return
        End If
        ' The complaint selects the flow and the ANO_Daohang entry. Constipation uses index 0,
        ' incontinence index 1, and anything else index 2. All three blocks share the same step
        ' flags, counters and RAIR state, and each is written out in full. A change to one step
        ' therefore usually has to be repeated in all three. The blocks differ only in the window
        ' title, the order the tests are offered in, and the span lengths after strains and
        ' squeezes.
        Select Case strMainSymptom
            ' Select Case compares the whole of strMainSymptom with each label. A complaint with
            ' extra spaces or any other text is not matched here or by the incontinence label, and
            ' falls through to Case Else, which reads ANO_Daohang(2).
            Case "便秘"
                ' Baseline step. The operation button is disabled and the adjust button is shown,
                ' so this button can't move the flow on until it is enabled again.
                If Pro8 Then
                    ' The title is set only in the baseline step, as form_Title followed by the
                    ' flow name. It therefore keeps naming the running flow for the rest of the
                    ' examination.
                    Me.Text = form_Title & "便秘测压导航系统"
                    ' In this method btnSkip stays disabled through the baseline, insertion, cough
                    ' and catheter-length steps. It is enabled again by a strain or squeeze click
                    ' that is still below its count, by each RAIR click and by each sensation
                    ' click.
                    Me.btnSkip.Enabled = False
                    ' btnRelax stays hidden until the Pro7 step. From then on, the Pro7 step and
                    ' the strain and squeeze steps show it while hiding this button.
                    Me.btnRelax.Visible = False
                    Me.RichTextBox1.Text = "请将测压导管水平放置于患者肛门位置，10秒钟后，点击 ‘调整基线’ 键，使得各通道压力在0mmHg附近！"
                    Me.btnOperation.Text = "下一步"
                    Me.btnOperation.Enabled = False
                    Me.btnAdjust.Visible = True
                    Me.btnAdjust.Enabled = True
                    ' Pro8 is cleared in the same click that disables this button. Whenever the
                    ' button next accepts a click, the chain goes straight to the Pro1 step and
                    ' the baseline prompt is not shown again.
                    Pro8 = False
                    ' Starts a marked span at the current length of tmpData. Event_spanTime 10
                    ' matches the 10-second wait in the prompt. While bMarkEvent is True, the
                    ' strain and squeeze steps refuse clicks.
                    Event_CurrentIndex = Me.tmpData.Length
                    bMarkEvent = True
                    Event_spanTime = 10
                ElseIf Pro1 Then
                    ' The Pro1 step only shows the insertion prompt and clears its flag. It starts
                    ' no marker or span, and the position is confirmed by the Pro2 step on the
                    ' next click.
                    Me.RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
                    Pro1 = False
                ElseIf Pro2 Then
                    ' Cancel leaves Pro2 set and repeats the insertion prompt, so the position is
                    ' asked for again until it is confirmed.
                    If MessageBox.Show("请确定导管在患者肛门口刻度约10cm。", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        ' catheterLength holds the mark at the anus plus the offset
                        ' CatheterJJU(0). With CatheterJJU(0) = 2 it becomes 12, and the Pro9 step
                        ' subtracts the offset again to show 10 cm.
                        catheterLength = 10.0! + CatheterJJU(0)
                        Me.RichTextBox1.Text = "让患者放松休息，20秒钟后，点击 ‘下一步’ 键。"
                        Pro2 = False
                        ' tmpData.Length is read after the message box has closed. The 20-unit
                        ' rest span therefore starts from the length tmpData has at confirmation,
                        ' not at the moment of the click.
                        Event_CurrentIndex = Me.tmpData.Length
                        bMarkEvent = True
                        ' A span of 20 matches the 20-second rest in the prompt.
                        Event_spanTime = 20
                    Else
                        Me.RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
                    End If
                ElseIf Pro3 Then
                    ' The target channel depends on the channel count: channel 6 when more than
                    ' six channels run, channel 3 otherwise.
                    If RunChannels > 6 Then
                        ' Both branches clear Pro3, so the step runs once whatever the channel
                        ' count. With RunChannels = 6 the prompt names channel 3; with 7 or more
                        ' it names channel 6.
                        Me.RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第6通道附近。"
                        Pro3 = False
                    Else
                        Me.RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第3通道附近。"
                        Pro3 = False
                    End If
                ElseIf Pro4 Then
                    ' This click only changes the prompt and the button text. The two coughs are
                    ' marked on the next two clicks, by the Pro5 and Pro6 steps.
                    Me.RichTextBox1.Text = "让患者咳嗽一下，点击 ‘咳嗽’ 键，同时观察各通道压力值变化！"
                    Me.btnOperation.Text = "咳嗽"
                    ' Pro4 is cleared without recording anything. The first cough marker is
                    ' written only when the operator clicks again after the patient has coughed.
                    Pro4 = False
                ElseIf Pro5 Then
                    ' First cough marker. The Pro6 step records the second.
                    Call CoughMarkerbtn()
                    ' CoughMarkerbtn runs before the prompt changes, so the marker belongs to the
                    ' cough asked for on the previous click. The new prompt then asks for the
                    ' second one.
                    Me.RichTextBox1.Text = "让患者再咳嗽一下，点击 ‘咳嗽’ 键。"
                    Pro5 = False
                ElseIf Pro6 Then
                    Call CoughMarkerbtn()
                    Me.RichTextBox1.Text = "请输入患者肛门口导管刻度，点击 ‘导管长度’ 键！"
                    ' The label changes to the catheter-length text, so the next click on this
                    ' button runs the Pro9 step.
                    Me.btnOperation.Text = "导管长度"
                    Pro6 = False
                ElseIf Pro9 Then
                    ' Cancel here only skips frmCatheterLength, and Pro9 is still cleared below.
                    ' In the Pro2 step, by contrast, Cancel keeps the step and repeats it.
                    If MessageBox.Show("您需要重新确定导管在体内的位置吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        ' frmCatheterLength opens only when re-measuring is requested. Otherwise
                        ' catheterLength is used as it stands.
                        instfrmCatheterLength = New frmCatheterLength
                        instfrmCatheterLength.ShowDialog()
                    End If
                    Dim intCJU As Integer
                    ' intCJU stays 0 when catheterLength is not above the offset, so the prompt
                    ' then reads 0 cm. Under Option Strict Off the difference is rounded when
                    ' stored: 12.6 - 2 shows 11, and a half goes to the even number, so 12.5 - 2
                    ' shows 10.
                    If catheterLength > CatheterJJU(0) Then
                        intCJU = catheterLength - CatheterJJU(0)
                    End If
                    Me.RichTextBox1.Text = "当前患者内体肛门口导管刻度在" & intCJU.ToString & "cm"
                    Pro9 = False
                    ' The label goes back to the next-step text. The following click runs the Pro7
                    ' step, the last fixed step before the tests.
                    Me.btnOperation.Text = "下一步"
                ElseIf Pro7 Then
                    ' The operation button is hidden and the relax button shown. Its label is set
                    ' now to the first enabled test, checked in the order strain, squeeze, RAIR,
                    ' sensation. With no test enabled, the prompt switches to removing the
                    ' catheter.
                    Me.RichTextBox1.Text = "让患者放松休息2分钟，点击 ‘放松’ 键。"
                    ' The button is hidden while its label is chosen below. The label is therefore
                    ' already in place whenever the button is shown again.
                    Me.btnOperation.Visible = False
                    Me.btnRelax.Visible = True
                    ' The labels are tested in the same order as the ElseIf branches after Pro7.
                    ' The label names the branch that the next click will take, as long as the
                    ' Train flags do not change in between.
                    If ANO_Daohang(0).TrainStrain = True Then
                        Me.btnOperation.Text = "排便"
                    ElseIf ANO_Daohang(0).TrainSquezze = True Then
                        Me.btnOperation.Text = "提肛"
                    ElseIf ANO_Daohang(0).TrainRAIR = True Then
                        Me.btnOperation.Text = "RAIR测试"
                    ElseIf ANO_Daohang(0).TrainSession = True Then
                        Me.btnOperation.Text = "感觉测试"
                    Else
                        ' With no test enabled, every branch of the chain is false from now on.
                        ' Later clicks on this button then do nothing in this method.
                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                        Me.btnOperation.Text = "导航完成"
                    End If
                    Pro7 = False
                ElseIf ANO_Daohang(0).TrainStrain = True Then
                    ' A click during a running countdown is refused before anything is recorded.
                    ' Otherwise the marker is recorded before the counter check, so every accepted
                    ' click adds one strain marker, including the last.
                    If bMarkEvent = True Then
                        MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        StrainMarkerbtn()
                    End If
                    ' A new span of 15 starts after each strain. In this flow squeezes get 10, and
                    ' the incontinence flow reverses the two.
                    Event_CurrentIndex = Me.tmpData.Length
                    bMarkEvent = True
                    Event_spanTime = 15
                    ' The counter is shown before it is incremented. When it equals
                    ' Train_StrainCount, the last attempt is announced, the next enabled test is
                    ' chosen and TrainStrain is cleared, so the next click reaches the following
                    ' test. Example: with a count of 3 and a counter starting at 1, the clicks
                    ' show #1(3), then #2(3), then #3(3), which ends the series.
                    If CurrentStrain_count < ANO_Daohang(0).Train_StrainCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(0).Train_StrainCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        CurrentStrain_count += 1
                        ' This button is hidden after each accepted strain. Besides the countdown
                        ' guard above, another strain click also needs the button to be shown
                        ' again.
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        ' btnSkip is enabled from the first accepted strain onwards. The
                        ' final-strain branch below leaves it as it is.
                        Me.btnSkip.Enabled = True
                    ElseIf CurrentStrain_count = ANO_Daohang(0).Train_StrainCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(0).Train_StrainCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        ' The next label leaves out strain but otherwise keeps the Pro7 order. The
                        ' prompt keeps the final #N text, unless no test remains; then it is
                        ' replaced by the catheter-removal prompt.
                        If ANO_Daohang(0).TrainSquezze = True Then
                            Me.btnOperation.Text = "提肛"
                        ElseIf ANO_Daohang(0).TrainRAIR = True Then
                            Me.btnOperation.Text = "RAIR测试"
                        ElseIf ANO_Daohang(0).TrainSession = True Then
                            Me.btnOperation.Text = "感觉测试"
                        Else
                            Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                            Me.btnOperation.Text = "导航完成"
                        End If
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        ' iJump_num is set to 1 at the end of every strain and squeeze series in
                        ' this method, and it is not read here.
                        iJump_num = 1
                        ' Clearing TrainStrain sends the next click to the squeeze branch or a
                        ' later one. CurrentStrain_count keeps its final value, because this
                        ' method never resets it.
                        ANO_Daohang(0).TrainStrain = False
                    End If
                ElseIf ANO_Daohang(0).TrainSquezze = True Then
                    If bMarkEvent = True Then
                        MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        ' A click refused by the guard above exits before SqueezeMarkerbtn, the
                        ' span and the counter. A refused click therefore leaves no trace except
                        ' the message.
                        SqueezeMarkerbtn()
                    End If
                    Event_CurrentIndex = Me.tmpData.Length
                    bMarkEvent = True
                    Event_spanTime = 10
                    ' Same counting as the strain series, with squeezes.
                    If CurrentSqueeze_count < ANO_Daohang(0).Train_SquezzeCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(0).Train_SquezzeCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        ' Example with Train_SquezzeCount = 2 and the counter at 1. The first
                        ' accepted click shows #1(2) and raises the counter to 2. The second shows
                        ' #2(2), takes the equality branch, clears TrainSquezze and picks the next
                        ' test.
                        CurrentSqueeze_count += 1
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        Me.btnSkip.Enabled = True
                    ElseIf CurrentSqueeze_count = ANO_Daohang(0).Train_SquezzeCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(0).Train_SquezzeCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        ' In this final branch the buttons are switched before the next test is
                        ' chosen. The strain branch switches them afterwards, and the end state is
                        ' the same either way.
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        ' Unlike the strain series, the prompt for the next test replaces the #N
                        ' text at once.
                        If ANO_Daohang(0).TrainRAIR = True Then
                            Me.btnOperation.Text = "RAIR测试"
                            Me.RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                        ElseIf ANO_Daohang(0).TrainSession = True Then
                            Me.btnOperation.Text = "感觉测试"
                            Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                        Else
                            Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                            Me.btnOperation.Text = "导航完成"
                        End If
                        iJump_num = 1
                        ' TrainStrain is already False whenever this branch runs in this flow.
                        ' Clearing TrainSquezze therefore sends the next click to the RAIR branch
                        ' or the sensation branch.
                        ANO_Daohang(0).TrainSquezze = False
                    End If
                ElseIf ANO_Daohang(0).TrainRAIR = True Then
                    ' btnSkip is enabled before the dialog opens, so a cancelled RAIR trial still
                    ' leaves it enabled.
                    Me.btnSkip.Enabled = True
                    ' RAIR alternates between two kinds of trial. In a zero-volume trial
                    ' bZeroVolume is False and frmRAIR is given 0. Otherwise frmRAIR is given the
                    ' current volume iRAIR_v.
                    If bZeroVolume = False Then
                        SetRAIR_value = 0.0!
                        ' GetRAIR_value is preset to 0.0001 before frmRAIR opens. If it still
                        ' holds that value afterwards, the dialog is treated as cancelled. The
                        ' click then ends with nothing recorded and no state changed.
                        GetRAIR_value = 0.0001
                        instfrmRAIR = New frmRAIR
                        instfrmRAIR.ShowDialog()
                        ' A result below 300 that is not the preset value matches none of these
                        ' branches. Nothing is recorded and bZeroVolume stays False, so the next
                        ' click repeats a zero-volume trial.
                        If GetRAIR_value = 0.0001 Then
                            Exit Sub
                        ElseIf GetRAIR_value >= 300.0! And GetRAIR_value < 600.0! Then
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = True
                            ' With iRAIR_v at 0 or below, neither step branch runs. The result is
                            ' still recorded, but the volume and the prompt stay as they were.
                            If iRAIR_v > 0 And iRAIR_v < 20 Then
                                iRAIR_v += 5
                                Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                            ElseIf iRAIR_v >= 20 Then
                                iRAIR_v += 10
                                ' The limit is checked after the step. 50 becomes 60 and is
                                ' offered again, while 60 becomes 70 and ends the test, so a
                                ' stepped volume above 60 is never carried into another trial.
                                If iRAIR_v > 60 Then
                                    ' TrainRAIR is cleared before the next label is picked. Only
                                    ' the sensation test or the end of the examination can follow
                                    ' RAIR.
                                    ANO_Daohang(0).TrainRAIR = False
                                    If ANO_Daohang(0).TrainSession = True Then
                                        Me.btnOperation.Text = "感觉测试"
                                        Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                                    Else
                                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                                        Me.btnOperation.Text = "导航完成"
                                    End If
                                Else
                                    Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                End If
                            End If
                        ElseIf GetRAIR_value >= 600 Then
                            ' A result of 600 or more is recorded and also moves on to a
                            ' current-volume trial. The volume steps only once iZero reaches 3,
                            ' and iZero is never reset in this method. Example: the first two such
                            ' results leave iRAIR_v at 10; the third raises it to 15, and so does
                            ' every later one.
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = True
                            iZero += 1
                            If iZero >= 3 Then
                                If iRAIR_v > 0 And iRAIR_v < 20 Then
                                    iRAIR_v += 5
                                    Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                ElseIf iRAIR_v >= 20 Then
                                    iRAIR_v += 10
                                    If iRAIR_v > 60 Then
                                        ANO_Daohang(0).TrainRAIR = False
                                        If ANO_Daohang(0).TrainSession = True Then
                                            Me.btnOperation.Text = "感觉测试"
                                            Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                                        Else
                                            Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                                            Me.btnOperation.Text = "导航完成"
                                        End If
                                    Else
                                        Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                    End If
                                End If
                            Else
                                ' Below three such results the volume is left as it is.
                                iRAIR_v = iRAIR_v
                            End If
                        End If
                    Else
                        ' Current-volume trial: frmRAIR is given iRAIR_v.
                        SetRAIR_value = iRAIR_v
                        GetRAIR_value = 0.0001
                        instfrmRAIR = New frmRAIR
                        instfrmRAIR.ShowDialog()
                        If GetRAIR_value = 0.0001 Then
                            Exit Sub
                        ElseIf GetRAIR_value >= 300.0! And GetRAIR_value < 600.0! Then
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = True
                            If iRAIR_v > 0 And iRAIR_v < 20 Then
                                iRAIR_v += 5
                                Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                            ElseIf iRAIR_v >= 20 Then
                                iRAIR_v += 10
                                If iRAIR_v > 60 Then
                                    ANO_Daohang(0).TrainRAIR = False
                                    If ANO_Daohang(0).TrainSession = True Then
                                        Me.btnOperation.Text = "感觉测试"
                                        Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                                    Else
                                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                                        Me.btnOperation.Text = "导航完成"
                                    End If
                                Else
                                    Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                End If
                            End If
                        ElseIf GetRAIR_value >= 600 Then
                            ' A result of 600 or more here is recorded but leaves iRAIR_v and
                            ' iZero unchanged. Clearing bZeroVolume makes the next trial a
                            ' zero-volume one, and the kept volume is offered again only after
                            ' that.
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = False
                            Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                        End If
                    End If
                ElseIf ANO_Daohang(0).TrainSession = True Then
                    ' Each sensation marker is recorded one click after its label appears. A click
                    ' on the button labelled first sensation runs the SessionPro2 branch, which
                    ' calls FirstSensationbtn. Urge, distress and maximum tolerance follow the
                    ' same pattern.
                    Me.btnSkip.Enabled = True
                    '充气方式测压
                    If SessionPro1 = True Then
                        ' The SessionPro1 step records nothing. It only shows the inflation
                        ' instruction and sets the first-sensation label for the click that will
                        ' record it.
                        Me.RichTextBox1.Text = "询问患者在充气过程中有无感觉，当患者告知有感觉时，点击 ‘第一感觉’ 键"
                        SessionPro1 = False
                        Me.btnOperation.Text = "第一感觉"
                    ElseIf SessionPro2 = True Then
                        Call FirstSensationbtn()
                        ' Each of SessionPro2 to SessionPro5 clears its own flag after its marker.
                        ' Each sensation is therefore recorded once, unless its flag is set again.
                        SessionPro2 = False
                        Me.RichTextBox1.Text = "继续向患者体内充气，当患者告知有便意时，点击 ‘有便意’ 键。"
                        Me.btnOperation.Text = "有便意"
                    ElseIf SessionPro3 = True Then
                        Call Defecationbtn()
                        SessionPro3 = False
                        Me.RichTextBox1.Text = "继续向患者体内充气，当患者告知有窘迫感时，点击 ‘窘迫感’ 键。"
                        Me.btnOperation.Text = "窘迫感"
                    ElseIf SessionPro4 = True Then
                        Call distressbtn()
                        SessionPro4 = False
                        Me.RichTextBox1.Text = "继续向患者体内充气，当患者告知无法忍受时，点击 ‘最大忍受’ 键。"
                        Me.btnOperation.Text = "最大忍受"
                    ElseIf SessionPro5 = True Then
                        Call MaximTolerancebtn()
                        SessionPro5 = False
                        ' After maximum tolerance the label reads navigation complete, and the
                        ' next click runs the SessionPro6 step. If SessionPro6 is False, that
                        ' click and all later ones do nothing here while TrainSession stays set.
                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                        Me.btnOperation.Text = "导航完成"
                    ElseIf SessionPro6 = True Then
                        ' TrainSession is cleared first, so later clicks match no branch. In this
                        ' method only this step calls Stoptspbtn and disables Timer1. The paths
                        ' that reach navigation complete without the sensation test do neither.
                        ANO_Daohang(0).TrainSession = False
                        Call Stoptspbtn()
                        Me.Timer1.Enabled = False
                    End If
                End If
            ' Incontinence flow, reading ANO_Daohang(1). The steps match the constipation flow
            ' except where noted.
            Case "大便失禁"
                If Pro8 Then
                    ' Only the title text differs in this baseline step. The span, the button
                    ' states and the flag handling are the same as in the constipation flow.
                    Me.Text = form_Title & "大便失禁测压导航系统"
                    Me.btnSkip.Enabled = False
                    Me.btnRelax.Visible = False
                    Me.RichTextBox1.Text = "请将测压导管水平放置于患者肛门位置，10秒钟后，点击 ‘调整基线’ 键，使得各通道压力在0mmHg附近！"
                    Me.btnOperation.Text = "下一步"
                    Me.btnOperation.Enabled = False
                    Me.btnAdjust.Visible = True
                    Me.btnAdjust.Enabled = True
                    Pro8 = False
                    Event_CurrentIndex = Me.tmpData.Length
                    bMarkEvent = True
                    Event_spanTime = 10
                ElseIf Pro1 Then
                    Me.RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
                    Pro1 = False
                ElseIf Pro2 Then
                    If MessageBox.Show("请确定导管在患者肛门口刻度约10cm。", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        ' The offset comes from CatheterJJU(0) in every flow. The test settings,
                        ' by contrast, come from the flow's own ANO_Daohang entry.
                        catheterLength = 10.0! + CatheterJJU(0)
                        Me.RichTextBox1.Text = "让患者放松休息，20秒钟后，点击 ‘下一步’ 键。"
                        Pro2 = False
                        Event_CurrentIndex = Me.tmpData.Length
                        bMarkEvent = True
                        Event_spanTime = 20
                    Else
                        Me.RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
                    End If
                ElseIf Pro3 Then
                    If RunChannels > 6 Then
                        Me.RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第6通道附近。"
                        Pro3 = False
                    Else
                        Me.RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第3通道附近。"
                        Pro3 = False
                    End If
                ElseIf Pro4 Then
                    Me.RichTextBox1.Text = "让患者咳嗽一下，点击 ‘咳嗽’ 键，同时观察各通道压力值变化！"
                    Me.btnOperation.Text = "咳嗽"
                    Pro4 = False
                ElseIf Pro5 Then
                    Call CoughMarkerbtn()
                    Me.RichTextBox1.Text = "让患者再咳嗽一下，点击 ‘咳嗽’ 键。"
                    Pro5 = False
                ElseIf Pro6 Then
                    Call CoughMarkerbtn()
                    Me.RichTextBox1.Text = "请输入患者肛门口导管刻度，点击 ‘导管长度’ 键！"
                    Me.btnOperation.Text = "导管长度"
                    Pro6 = False
                ElseIf Pro9 Then
                    If MessageBox.Show("您需要重新确定导管在体内的位置吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        instfrmCatheterLength = New frmCatheterLength
                        instfrmCatheterLength.ShowDialog()
                    End If
                    Dim intCJU As Integer
                    If catheterLength > CatheterJJU(0) Then
                        intCJU = catheterLength - CatheterJJU(0)
                    End If
                    Me.RichTextBox1.Text = "当前患者内体肛门口导管刻度在" & intCJU.ToString & "cm"
                    Pro9 = False
                    Me.btnOperation.Text = "下一步"
                ElseIf Pro7 Then
                    Me.RichTextBox1.Text = "让患者放松休息2分钟，点击 ‘放松’ 键。"
                    Me.btnOperation.Visible = False
                    Me.btnRelax.Visible = True
                    ' Squeeze is offered before strain in this flow.
                    If ANO_Daohang(1).TrainSquezze = True Then
                        Me.btnOperation.Text = "提肛"
                    ElseIf ANO_Daohang(1).TrainStrain = True Then
                        Me.btnOperation.Text = "排便"
                    ElseIf ANO_Daohang(1).TrainRAIR = True Then
                        Me.btnOperation.Text = "RAIR测试"
                    ElseIf ANO_Daohang(1).TrainSession = True Then
                        Me.btnOperation.Text = "感觉测试"
                    Else
                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                        Me.btnOperation.Text = "导航完成"
                    End If
                    Pro7 = False
                ElseIf ANO_Daohang(1).TrainSquezze = True Then
                    If bMarkEvent = True Then
                        MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        SqueezeMarkerbtn()
                    End If
                    Event_CurrentIndex = Me.tmpData.Length
                    bMarkEvent = True
                    ' Squeezes get a span of 15 here and strains 10, the reverse of the
                    ' constipation flow.
                    Event_spanTime = 15
                    ' The limit comes from ANO_Daohang(1), so this flow can have its own squeeze
                    ' count. CurrentSqueeze_count is the same field the other two flows use.
                    If CurrentSqueeze_count < ANO_Daohang(1).Train_SquezzeCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(1).Train_SquezzeCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        CurrentSqueeze_count += 1
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        Me.btnSkip.Enabled = True
                    ElseIf CurrentSqueeze_count = ANO_Daohang(1).Train_SquezzeCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(1).Train_SquezzeCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        ' After the squeezes, strain is offered first, then RAIR, then sensation.
                        ' As in the constipation strain series, the prompt keeps the final #N text
                        ' unless no test remains.
                        If ANO_Daohang(1).TrainStrain = True Then
                            Me.btnOperation.Text = "排便"
                        ElseIf ANO_Daohang(1).TrainRAIR = True Then
                            Me.btnOperation.Text = "RAIR测试"
                        ElseIf ANO_Daohang(1).TrainSession = True Then
                            Me.btnOperation.Text = "感觉测试"
                        Else
                            Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                            Me.btnOperation.Text = "导航完成"
                        End If
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        iJump_num = 1
                        ANO_Daohang(1).TrainSquezze = False
                    End If
                ElseIf ANO_Daohang(1).TrainStrain = True Then
                    If bMarkEvent = True Then
                        MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        StrainMarkerbtn()
                    End If
                    Event_CurrentIndex = Me.tmpData.Length
                    bMarkEvent = True
                    Event_spanTime = 10
                    ' Same counting as the squeeze series, with strains.
                    If CurrentStrain_count < ANO_Daohang(1).Train_StrainCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(1).Train_StrainCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        CurrentStrain_count += 1
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        Me.btnSkip.Enabled = True
                    ElseIf CurrentStrain_count = ANO_Daohang(1).Train_StrainCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(1).Train_StrainCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        ' Here the instructions for the next test replace the #N text at once, as
                        ' the squeeze series does in the constipation flow.
                        If ANO_Daohang(1).TrainRAIR = True Then
                            Me.btnOperation.Text = "RAIR测试"
                            Me.RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                        ElseIf ANO_Daohang(1).TrainSession = True Then
                            Me.btnOperation.Text = "感觉测试"
                            Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                        Else
                            Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                            Me.btnOperation.Text = "导航完成"
                        End If
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        iJump_num = 1
                        ANO_Daohang(1).TrainStrain = False
                    End If
                ElseIf ANO_Daohang(1).TrainRAIR = True Then
                    ' As in the other flows, btnSkip is enabled before frmRAIR opens, so a
                    ' cancelled trial still enables it.
                    Me.btnSkip.Enabled = True
                    ' Same zero-volume and current-volume alternation as in the constipation flow.
                    If bZeroVolume = False Then
                        SetRAIR_value = 0.0!
                        GetRAIR_value = 0.0001
                        instfrmRAIR = New frmRAIR
                        instfrmRAIR.ShowDialog()
                        ' A result below 300 that is not the preset value falls through every
                        ' branch here as well, so the same zero-volume trial is repeated.
                        If GetRAIR_value = 0.0001 Then
                            Exit Sub
                        ElseIf GetRAIR_value >= 300.0! And GetRAIR_value < 600.0! Then
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = True
                            If iRAIR_v > 0 And iRAIR_v < 20 Then
                                iRAIR_v += 5
                                Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                            ElseIf iRAIR_v >= 20 Then
                                iRAIR_v += 10
                                If iRAIR_v > 60 Then
                                    ANO_Daohang(1).TrainRAIR = False
                                    If ANO_Daohang(1).TrainSession = True Then
                                        Me.btnOperation.Text = "感觉测试"
                                        Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                                    Else
                                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                                        Me.btnOperation.Text = "导航完成"
                                    End If
                                Else
                                    Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                End If
                            End If
                        ElseIf GetRAIR_value >= 600 Then
                            ' iZero is incremented only in zero-volume trials that give 600 or
                            ' more. It is the same field the other flows use, so earlier results
                            ' count towards the three-result rule.
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = True
                            iZero += 1
                            If iZero >= 3 Then
                                If iRAIR_v > 0 And iRAIR_v < 20 Then
                                    iRAIR_v += 5
                                    Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                ElseIf iRAIR_v >= 20 Then
                                    iRAIR_v += 10
                                    If iRAIR_v > 60 Then
                                        ANO_Daohang(1).TrainRAIR = False
                                        If ANO_Daohang(1).TrainSession = True Then
                                            Me.btnOperation.Text = "感觉测试"
                                            Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                                        Else
                                            Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                                            Me.btnOperation.Text = "导航完成"
                                        End If
                                    Else
                                        Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                    End If
                                End If
                            Else
                                iRAIR_v = iRAIR_v
                            End If
                        End If
                    Else
                        ' The current volume is passed in whatever state the earlier trials left
                        ' it. A volume of 0 is passed as 0, and a later result then cannot step
                        ' it.
                        SetRAIR_value = iRAIR_v
                        GetRAIR_value = 0.0001
                        instfrmRAIR = New frmRAIR
                        instfrmRAIR.ShowDialog()
                        If GetRAIR_value = 0.0001 Then
                            Exit Sub
                        ElseIf GetRAIR_value >= 300.0! And GetRAIR_value < 600.0! Then
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = True
                            If iRAIR_v > 0 And iRAIR_v < 20 Then
                                iRAIR_v += 5
                                Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                            ElseIf iRAIR_v >= 20 Then
                                iRAIR_v += 10
                                If iRAIR_v > 60 Then
                                    ' TrainRAIR is cleared after the next label is chosen. This
                                    ' gives the same result as the order used in the other blocks.
                                    If ANO_Daohang(1).TrainSession = True Then
                                        Me.btnOperation.Text = "感觉测试"
                                        Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                                    Else
                                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                                        Me.btnOperation.Text = "导航完成"
                                    End If
                                    ANO_Daohang(1).TrainRAIR = False
                                Else
                                    Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                End If
                            End If
                        ElseIf GetRAIR_value >= 600 Then
                            ' A result of 600 or more returns to a zero-volume trial without
                            ' changing iRAIR_v, as in the constipation flow.
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = False
                            Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                        End If
                    End If
                ElseIf ANO_Daohang(1).TrainSession = True Then
                    Me.btnSkip.Enabled = True
                    '充气方式测压
                    If SessionPro1 = True Then
                        ' The sensation steps use the same SessionPro flags as the other flows.
                        ' Only TrainSession is read from this flow's entry.
                        Me.RichTextBox1.Text = "询问患者在充气过程中有无感觉，当患者告知有感觉时，点击 ‘第一感觉’ 键"
                        SessionPro1 = False
                        Me.btnOperation.Text = "第一感觉"
                    ElseIf SessionPro2 = True Then
                        Call FirstSensationbtn()
                        SessionPro2 = False
                        Me.RichTextBox1.Text = "继续向患者体内充气，当患者告知有便意时，点击 ‘有便意’ 键。"
                        Me.btnOperation.Text = "有便意"
                    ElseIf SessionPro3 = True Then
                        Call Defecationbtn()
                        SessionPro3 = False
                        Me.RichTextBox1.Text = "继续向患者体内充气，当患者告知有窘迫感时，点击 ‘窘迫感’ 键。"
                        Me.btnOperation.Text = "窘迫感"
                    ElseIf SessionPro4 = True Then
                        Call distressbtn()
                        SessionPro4 = False
                        Me.RichTextBox1.Text = "继续向患者体内充气，当患者告知无法忍受时，点击 ‘最大忍受’ 键。"
                        Me.btnOperation.Text = "最大忍受"
                    ElseIf SessionPro5 = True Then
                        ' After maximum tolerance only the SessionPro6 step remains. It is the one
                        ' place in this flow that stops recording and the timer.
                        Call MaximTolerancebtn()
                        SessionPro5 = False
                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                        Me.btnOperation.Text = "导航完成"
                    ElseIf SessionPro6 = True Then
                        ' TrainSession for index 1 is cleared before Stoptspbtn runs, so no branch
                        ' of this flow matches on later clicks.
                        ANO_Daohang(1).TrainSession = False
                        Call Stoptspbtn()
                        Me.Timer1.Enabled = False
                    End If
                End If
            ' Any other complaint, including an empty one, uses ANO_Daohang(2), with the same test
            ' order and spans as the constipation flow.
            Case Else
                If Pro8 Then
                    ' The title for the general flow is set once here. The remaining steps mirror
                    ' the constipation flow, reading ANO_Daohang(2).
                    Me.Text = form_Title & "肛直肠测压导航系统"
                    Me.btnSkip.Enabled = False
                    Me.btnRelax.Visible = False
                    Me.RichTextBox1.Text = "请将测压导管水平放置于患者肛门位置，10秒钟后，点击 ‘调整基线’ 键，使得各通道压力在0mmHg附近！"
                    Me.btnOperation.Text = "下一步"
                    Me.btnOperation.Enabled = False
                    Me.btnAdjust.Visible = True
                    Me.btnAdjust.Enabled = True
                    Pro8 = False
                    Event_CurrentIndex = Me.tmpData.Length
                    bMarkEvent = True
                    Event_spanTime = 10
                ElseIf Pro1 Then
                    Me.RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
                    Pro1 = False
                ElseIf Pro2 Then
                    If MessageBox.Show("请确定导管在患者肛门口刻度约10cm。", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        ' catheterLength is replaced by this fixed value on each confirmation, so
                        ' any earlier value is gone before the Pro9 step reads it.
                        catheterLength = 10.0! + CatheterJJU(0)
                        Me.RichTextBox1.Text = "让患者放松休息，20秒钟后，点击 ‘下一步’ 键。"
                        Pro2 = False
                        Event_CurrentIndex = Me.tmpData.Length
                        bMarkEvent = True
                        Event_spanTime = 20
                    Else
                        Me.RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
                    End If
                ElseIf Pro3 Then
                    ' The target channel depends on RunChannels alone. The flow index plays no
                    ' part in it.
                    If RunChannels > 6 Then
                        Me.RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第6通道附近。"
                        Pro3 = False
                    Else
                        Me.RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第3通道附近。"
                        Pro3 = False
                    End If
                ElseIf Pro4 Then
                    Me.RichTextBox1.Text = "让患者咳嗽一下，点击 ‘咳嗽’ 键，同时观察各通道压力值变化！"
                    Me.btnOperation.Text = "咳嗽"
                    Pro4 = False
                ElseIf Pro5 Then
                    Call CoughMarkerbtn()
                    Me.RichTextBox1.Text = "让患者再咳嗽一下，点击 ‘咳嗽’ 键。"
                    Pro5 = False
                ElseIf Pro6 Then
                    Call CoughMarkerbtn()
                    Me.RichTextBox1.Text = "请输入患者肛门口导管刻度，点击 ‘导管长度’ 键！"
                    Me.btnOperation.Text = "导管长度"
                    Pro6 = False
                ElseIf Pro9 Then
                    ' OK opens frmCatheterLength before intCJU is worked out, so any change the
                    ' dialog makes to catheterLength is reflected in the prompt.
                    If MessageBox.Show("您需要重新确定导管在体内的位置吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        instfrmCatheterLength = New frmCatheterLength
                        instfrmCatheterLength.ShowDialog()
                    End If
                    Dim intCJU As Integer
                    If catheterLength > CatheterJJU(0) Then
                        intCJU = catheterLength - CatheterJJU(0)
                    End If
                    Me.RichTextBox1.Text = "当前患者内体肛门口导管刻度在" & intCJU.ToString & "cm"
                    Pro9 = False
                    Me.btnOperation.Text = "下一步"
                ElseIf Pro7 Then
                    Me.RichTextBox1.Text = "让患者放松休息2分钟，点击 ‘放松’ 键。"
                    Me.btnOperation.Visible = False
                    Me.btnRelax.Visible = True
                    ' Strain is offered first here, as in the constipation flow.
                    If ANO_Daohang(2).TrainStrain = True Then
                        Me.btnOperation.Text = "排便"
                    ElseIf ANO_Daohang(2).TrainSquezze = True Then
                        Me.btnOperation.Text = "提肛"
                    ElseIf ANO_Daohang(2).TrainRAIR = True Then
                        Me.btnOperation.Text = "RAIR测试"
                    ElseIf ANO_Daohang(2).TrainSession = True Then
                        Me.btnOperation.Text = "感觉测试"
                    Else
                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                        Me.btnOperation.Text = "导航完成"
                    End If
                    Pro7 = False
                ElseIf ANO_Daohang(2).TrainStrain = True Then
                    If bMarkEvent = True Then
                        MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        StrainMarkerbtn()
                    End If
                    Event_CurrentIndex = Me.tmpData.Length
                    bMarkEvent = True
                    Event_spanTime = 15
                    ' Example with Train_StrainCount = 1 and the counter at 1. The first accepted
                    ' click skips this branch, takes the equality branch, shows #1(1) and ends the
                    ' series on that one strain.
                    If CurrentStrain_count < ANO_Daohang(2).Train_StrainCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(2).Train_StrainCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        CurrentStrain_count += 1
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        Me.btnSkip.Enabled = True
                    ElseIf CurrentStrain_count = ANO_Daohang(2).Train_StrainCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(2).Train_StrainCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        If ANO_Daohang(2).TrainSquezze = True Then
                            Me.btnOperation.Text = "提肛"
                        ElseIf ANO_Daohang(2).TrainRAIR = True Then
                            Me.btnOperation.Text = "RAIR测试"
                        ElseIf ANO_Daohang(2).TrainSession = True Then
                            Me.btnOperation.Text = "感觉测试"
                        Else
                            Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                            Me.btnOperation.Text = "导航完成"
                        End If
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        ' iJump_num is set to 1 here as well, when the strain series of this flow
                        ' ends.
                        iJump_num = 1
                        ANO_Daohang(2).TrainStrain = False
                    End If
                ElseIf ANO_Daohang(2).TrainSquezze = True Then
                    If bMarkEvent = True Then
                        MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        SqueezeMarkerbtn()
                    End If
                    Event_CurrentIndex = Me.tmpData.Length
                    bMarkEvent = True
                    ' Squeezes get a span of 10 in this flow, the same as in the constipation
                    ' flow.
                    Event_spanTime = 10
                    If CurrentSqueeze_count < ANO_Daohang(2).Train_SquezzeCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(2).Train_SquezzeCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        CurrentSqueeze_count += 1
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        Me.btnSkip.Enabled = True
                    ElseIf CurrentSqueeze_count = ANO_Daohang(2).Train_SquezzeCount Then
                        Me.RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(2).Train_SquezzeCount.ToString & ")," & "当患者完成动作时，马上点击 ‘放松’ 键！"
                        Me.btnOperation.Visible = False
                        Me.btnRelax.Visible = True
                        ' The RAIR or sensation instructions replace the final #N text at once, as
                        ' in the constipation squeeze series.
                        If ANO_Daohang(2).TrainRAIR = True Then
                            Me.btnOperation.Text = "RAIR测试"
                            Me.RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                        ElseIf ANO_Daohang(2).TrainSession = True Then
                            Me.btnOperation.Text = "感觉测试"
                            Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                        Else
                            Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                            Me.btnOperation.Text = "导航完成"
                        End If
                        iJump_num = 1
                        ANO_Daohang(2).TrainSquezze = False
                    End If
                ElseIf ANO_Daohang(2).TrainRAIR = True Then
                    ' btnSkip is enabled on every RAIR click of this flow, whatever the dialog
                    ' returns.
                    Me.btnSkip.Enabled = True
                    ' Same zero-volume and current-volume alternation as in the constipation flow.
                    If bZeroVolume = False Then
                        SetRAIR_value = 0.0!
                        GetRAIR_value = 0.0001
                        instfrmRAIR = New frmRAIR
                        instfrmRAIR.ShowDialog()
                        ' The preset value is checked first. A dialog that leaves it untouched
                        ' ends the click before Daohang_RAIR, bZeroVolume or the volume are
                        ' changed.
                        If GetRAIR_value = 0.0001 Then
                            Exit Sub
                        ElseIf GetRAIR_value >= 300.0! And GetRAIR_value < 600.0! Then
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = True
                            If iRAIR_v > 0 And iRAIR_v < 20 Then
                                iRAIR_v += 5
                                Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                            ElseIf iRAIR_v >= 20 Then
                                iRAIR_v += 10
                                If iRAIR_v > 60 Then
                                    ANO_Daohang(2).TrainRAIR = False
                                    If ANO_Daohang(2).TrainSession = True Then
                                        Me.btnOperation.Text = "感觉测试"
                                        Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                                    Else
                                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                                        Me.btnOperation.Text = "导航完成"
                                    End If
                                Else
                                    Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                End If
                            End If
                        ElseIf GetRAIR_value >= 600 Then
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = True
                            iZero += 1
                            ' Below three results of 600 or more, the volume is not stepped.
                            ' bZeroVolume has still been set True above, so the next trial is a
                            ' current-volume one.
                            If iZero >= 3 Then
                                If iRAIR_v > 0 And iRAIR_v < 20 Then
                                    iRAIR_v += 5
                                    Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                ElseIf iRAIR_v >= 20 Then
                                    iRAIR_v += 10
                                    If iRAIR_v > 60 Then
                                        ANO_Daohang(2).TrainRAIR = False
                                        If ANO_Daohang(2).TrainSession = True Then
                                            Me.btnOperation.Text = "感觉测试"
                                            Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                                        Else
                                            Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                                            Me.btnOperation.Text = "导航完成"
                                        End If
                                    Else
                                        Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                    End If
                                End If
                            Else
                                iRAIR_v = iRAIR_v
                            End If
                        End If
                    Else
                        ' SetRAIR_value is taken from iRAIR_v, which the earlier mid-range results
                        ' in this or another flow may already have stepped.
                        SetRAIR_value = iRAIR_v
                        GetRAIR_value = 0.0001
                        instfrmRAIR = New frmRAIR
                        instfrmRAIR.ShowDialog()
                        If GetRAIR_value = 0.0001 Then
                            Exit Sub
                        ElseIf GetRAIR_value >= 300.0! And GetRAIR_value < 600.0! Then
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = True
                            If iRAIR_v > 0 And iRAIR_v < 20 Then
                                iRAIR_v += 5
                                Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                            ElseIf iRAIR_v >= 20 Then
                                iRAIR_v += 10
                                If iRAIR_v > 60 Then
                                    ANO_Daohang(2).TrainRAIR = False
                                    If ANO_Daohang(2).TrainSession = True Then
                                        Me.btnOperation.Text = "感觉测试"
                                        Me.RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                                    Else
                                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                                        Me.btnOperation.Text = "导航完成"
                                    End If
                                Else
                                    Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                End If
                            End If
                        ElseIf GetRAIR_value >= 600 Then
                            ' A high result in a current-volume trial clears bZeroVolume, so the
                            ' next click runs a zero-volume trial.
                            Call Daohang_RAIR(GetRAIR_value)
                            bZeroVolume = False
                            Me.RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                        End If
                    End If
                ElseIf ANO_Daohang(2).TrainSession = True Then
                    ' Sensation markers lag their labels by one click, as in the constipation
                    ' flow.
                    Me.btnSkip.Enabled = True
                    '充气方式测压
                    If SessionPro1 = True Then
                        ' The first sensation click only prepares the label. Recording starts with
                        ' the following click.
                        Me.RichTextBox1.Text = "询问患者在充气过程中有无感觉，当患者告知有感觉时，点击 ‘第一感觉’ 键"
                        SessionPro1 = False
                        Me.btnOperation.Text = "第一感觉"
                    ElseIf SessionPro2 = True Then
                        Call FirstSensationbtn()
                        SessionPro2 = False
                        Me.RichTextBox1.Text = "继续向患者体内充气，当患者告知有便意时，点击 ‘有便意’ 键。"
                        Me.btnOperation.Text = "有便意"
                    ElseIf SessionPro3 = True Then
                        Call Defecationbtn()
                        SessionPro3 = False
                        Me.RichTextBox1.Text = "继续向患者体内充气，当患者告知有窘迫感时，点击 ‘窘迫感’ 键。"
                        Me.btnOperation.Text = "窘迫感"
                    ElseIf SessionPro4 = True Then
                        Call distressbtn()
                        SessionPro4 = False
                        Me.RichTextBox1.Text = "继续向患者体内充气，当患者告知无法忍受时，点击 ‘最大忍受’ 键。"
                        Me.btnOperation.Text = "最大忍受"
                    ElseIf SessionPro5 = True Then
                        ' MaximTolerancebtn records the last sensation marker. Stoptspbtn is not
                        ' called until the SessionPro6 step on the next click.
                        Call MaximTolerancebtn()
                        SessionPro5 = False
                        Me.RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                        Me.btnOperation.Text = "导航完成"
                    ElseIf SessionPro6 = True Then
                        ' Clearing TrainSession for index 2 ends this flow's chain. Stoptspbtn
                        ' runs before Timer1 is disabled.
                        ANO_Daohang(2).TrainSession = False
                        Call Stoptspbtn()
                        Me.Timer1.Enabled = False
                    End If
                End If
        End Select
    End Sub

End Class

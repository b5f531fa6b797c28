' Runs a guided anorectal manometry session one click at a time. Each press of the operation
' button advances one step: it rewrites the instruction in RichTextBox1 and changes the caption,
' visibility and enabled state of the operation, relax, skip and adjust buttons. The step is
' picked by the first set flag in the chain Pro8, Pro1, Pro2, Pro3, Pro4, Pro5, Pro6, Pro9, Pro7,
' and then by the first training phase still enabled in ANO_Daohang for the chosen symptom. Each
' step clears its own flag, so the next click falls through to the following step. Timed steps
' store tmpData.Length as the event start and set bMarkEvent and Event_spanTime, and the strain
' and squeeze steps refuse to run while bMarkEvent is still True. The marker helpers record
' events, while the frmANOType, frmCatheterLength and frmRAIR dialogs pass their results back
' through shared fields read after each dialog closes.
Imports System
Imports System.Windows.Forms
Imports System.Drawing


Partial Public Class frmANOJiechang
  Inherits System.Windows.Forms.Form


  '肛直肠
#Region "ano"


  ''' <summary>
  ''' Handles every press of the operation button, and the shared flags decide what one press does.
  ''' Nothing follows the Select, so a Return inside a step only ends the click early. A step that
  ''' returns without clearing its flag runs again on the next click.
  ''' </summary>
  Private Sub btnOperation_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnOperation.Click

    ' On the first click no examination type is known yet, so the type dialog is shown modally
    ' before anything else.
    If Ano_OperateType = False Then
      instfrmAnoType = New frmANOType
      instfrmAnoType.ShowDialog()
      ' A non-empty strMainSymptom after the dialog closes counts as a chosen type, so later
      ' clicks skip the dialog and go straight to the steps.
      If strMainSymptom <> "" Then Ano_OperateType = True
      ' Stored ANO parameters are loaded on this first pass, and the defaults from
      ' InitializationAnoParameter are used when loading returns False.
      If clsClass1.LoadAnoParameter = False Then
        clsClass1.InitializationAnoParameter()
      End If
      ' If no type was chosen, the click ends here with Ano_OperateType still False, so the next
      ' click opens the type dialog again.
      If Ano_OperateType = False Then Return
    End If
    ' Only the exact constipation and incontinence strings get their own branch, using
    ' ANO_Daohang(0) and ANO_Daohang(1). Every other value, including an empty one, goes to Case
    ' Else with ANO_Daohang(2).
    Select Case strMainSymptom
      Case "便秘"
        ' Pro8 is the baseline step and sits first in the ElseIf chain. Only the first True flag
        ' runs on a click, so when all flags start True the steps run in the order they are tested
        ' here.
        If Pro8 = True Then
          Me.Text = form_Title & "便秘测压导航系统"
          ' Skip stays disabled and relax hidden during catheter setup. Skip is enabled again only
          ' by a training step further down.
          btnSkip.Enabled = False
          btnRelax.Visible = False
          RichTextBox1.Text = "请将测压导管水平放置于患者肛门位置，10秒钟后，点击 ‘调整基线’ 键，使得各通道压力在0mmHg附近！"
          btnOperation.Text = "下一步"
          ' The operation button is disabled on this step and the adjust button shown and enabled
          ' in its place. The next step therefore can't be reached with this button from here; the
          ' prompt sends the operator to the baseline adjustment.
          btnOperation.Enabled = False
          btnAdjust.Visible = True
          btnAdjust.Enabled = True
          Pro8 = False
          ' Starts a countdown at the current sample count of tmpData with Event_spanTime 10,
          ' matching the 10-second wait in the prompt. Setting bMarkEvent here also blocks the
          ' strain and squeeze steps until it is cleared.
          Me.Event_CurrentIndex = tmpData.Length
          Me.bMarkEvent = True
          Me.Event_spanTime = 10
        ElseIf Pro1 = True Then
          ' Shows only the insertion instruction and clears Pro1; the position is confirmed on the
          ' next click.
          RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
          Pro1 = False
        ElseIf Pro2 = True Then
          ' Pro2 is cleared only when OK is pressed. On Cancel the insertion prompt is shown again
          ' and the flag stays set, so the next click asks for the confirmation again.
          If MessageBox.Show("请确定导管在患者肛门口刻度约10cm。", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
            ' The reading at the anus is assumed to be 10 cm and is stored with the CatheterJJU(0)
            ' offset added. For example, an offset of 5 gives catheterLength 15, which the Pro9
            ' step turns back into 10 for display.
            catheterLength = 10 + CatheterJJU(0)
            RichTextBox1.Text = "让患者放松休息，20秒钟后，点击 ‘下一步’ 键。"
            Pro2 = False
            ' Starts a rest countdown with Event_spanTime 20 from the current end of tmpData,
            ' matching the 20-second rest in the prompt.
            Me.Event_CurrentIndex = tmpData.Length
            Me.bMarkEvent = True
            Me.Event_spanTime = 20
          Else
            RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
            Return
          End If
        ElseIf Pro3 = True Then
          ' Catheters with more than 6 running channels are pulled back until peak pressure sits
          ' near channel 6, and all others near channel 3. Both paths clear Pro3, so the extra
          ' Return on the second path changes nothing.
          If RunChannels > 6 Then
            RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第6通道附近。"
            Pro3 = False
          Else
            RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第3通道附近。"
            Pro3 = False
            Return
          End If
        ElseIf Pro4 = True Then
          ' This click only relabels the button as the cough button. The coughs themselves are
          ' marked on the next two clicks, by the Pro5 and Pro6 steps.
          RichTextBox1.Text = "让患者咳嗽一下，点击 ‘咳嗽’ 键，同时观察各通道压力值变化！"
          btnOperation.Text = "咳嗽"
          Pro4 = False
        ElseIf Pro5 = True Then
          ' Records the first cough marker, then asks for a second cough.
          CoughMarkerbtn()
          RichTextBox1.Text = "让患者再咳嗽一下，点击 ‘咳嗽’ 键。"
          Pro5 = False
        ElseIf Pro6 = True Then
          ' Records the second cough marker and switches the button to the catheter-length step
          ' handled by Pro9.
          CoughMarkerbtn()
          RichTextBox1.Text = "请输入患者肛门口导管刻度，点击 ‘导管长度’ 键！"
          btnOperation.Text = "导管长度"
          Pro6 = False
        ElseIf Pro9 = True Then
          ' The catheter-length dialog opens only on OK. Either way, the depth shown afterwards is
          ' computed from catheterLength as it stands once the question is answered.
          If MessageBox.Show("您需要重新确定导管在体内的位置吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
          End If
          ' JJU starts at 0 and is set only when catheterLength exceeds the CatheterJJU(0) offset,
          ' so a length at or below the offset displays 0 cm. With catheterLength 15 and offset 5
          ' it displays 10 cm.
          Dim JJU As Integer
          If catheterLength > CatheterJJU(0) Then
            JJU = catheterLength - CatheterJJU(0)
          End If
          RichTextBox1.Text = "当前患者内体肛门口导管刻度在" & JJU.ToString & "cm"
          Pro9 = False
          btnOperation.Text = "下一步"
        ElseIf Pro7 = True Then
          ' The operation button is hidden and relax shown, which ends the setup steps. The
          ' caption is preset to the first enabled phase, in the order strain, squeeze, RAIR,
          ' sensation. If no phase is enabled, the prompt becomes the remove-catheter message
          ' instead.
          RichTextBox1.Text = "让患者放松休息2分钟，点击 ‘放松’ 键。"
          btnOperation.Visible = False
          btnRelax.Visible = True
          If ANO_Daohang(0).TrainStrain = True Then
            btnOperation.Text = "排便"
          ElseIf ANO_Daohang(0).TrainSquezze = True Then
            btnOperation.Text = "提肛"
          ElseIf ANO_Daohang(0).TrainRAIR = True Then
            btnOperation.Text = "RAIR测试"
          ElseIf ANO_Daohang(0).TrainSession = True Then
            btnOperation.Text = "感觉测试"
          Else
            RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
            btnOperation.Text = "导航完成"
          End If
          Pro7 = False
        ElseIf ANO_Daohang(0).TrainStrain = True Then
          ' While bMarkEvent is still True from the last countdown, a new strain is refused with a
          ' message to wait for the countdown to finish, so repetitions can't overlap.
          If bMarkEvent = True Then
            MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Else
            ' The strain marker is recorded and a 15-second countdown started before the
            ' repetition count is checked, so every accepted click marks an event.
            StrainMarkerbtn()
            Me.Event_CurrentIndex = tmpData.Length
            Me.bMarkEvent = True
            Me.Event_spanTime = 15
            ' The prompt shows the repetition number before the count is incremented. For example,
            ' with Train_StrainCount 3 and a count starting at 1, clicks show #1(3) and #2(3), and
            ' the click at count 3 is the last one.
            If CurrentStrain_count < ANO_Daohang(0).Train_StrainCount Then
              RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(0).Train_StrainCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              CurrentStrain_count += 1
              btnOperation.Visible = False
              btnRelax.Visible = True
              btnSkip.Enabled = True
            ElseIf CurrentStrain_count = ANO_Daohang(0).Train_StrainCount Then
              RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(0).Train_StrainCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              If ANO_Daohang(0).TrainSquezze = True Then
                btnOperation.Text = "提肛"
              ElseIf ANO_Daohang(0).TrainRAIR = True Then
                btnOperation.Text = "RAIR测试"
              ElseIf ANO_Daohang(0).TrainSession = True Then
                btnOperation.Text = "感觉测试"
              Else
                RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                btnOperation.Text = "导航完成"
              End If
              btnOperation.Visible = False
              btnRelax.Visible = True
              iJump_num = 1
              ' Clearing TrainStrain makes the next accepted click fall through to the following
              ' phase in the ElseIf chain.
              ANO_Daohang(0).TrainStrain = False
            End If
          End If
        ElseIf ANO_Daohang(0).TrainSquezze = True Then
          ' Squeeze follows the same wait check as strain.
          If bMarkEvent = True Then
            MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Else
            ' The squeeze marker is recorded with a 10-second countdown, shorter than the 15
            ' seconds strain uses in this branch.
            SqueezeMarkerbtn()
            Me.Event_CurrentIndex = tmpData.Length
            Me.bMarkEvent = True
            Me.Event_spanTime = 10
            ' Counting works as for strain: below Train_SquezzeCount the count is shown and then
            ' incremented, and at the limit the phase ends.
            If CurrentSqueeze_count < ANO_Daohang(0).Train_SquezzeCount Then
              RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(0).Train_SquezzeCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              CurrentSqueeze_count += 1
              btnOperation.Visible = False
              btnRelax.Visible = True
              btnSkip.Enabled = True
            ElseIf CurrentSqueeze_count = ANO_Daohang(0).Train_SquezzeCount Then
              ' On the last squeeze the repetition prompt is overwritten by the instructions for
              ' the next enabled phase, RAIR or sensation, or by the remove-catheter message.
              RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(0).Train_SquezzeCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              btnOperation.Visible = False
              btnRelax.Visible = True
              If ANO_Daohang(0).TrainRAIR = True Then
                btnOperation.Text = "RAIR测试"
                RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
              ElseIf ANO_Daohang(0).TrainSession = True Then
                btnOperation.Text = "感觉测试"
                RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
              Else
                RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                btnOperation.Text = "导航完成"
              End If
              iJump_num = 1
              ANO_Daohang(0).TrainSquezze = False
            End If
          End If
        ElseIf ANO_Daohang(0).TrainRAIR = True Then
          ' RAIR clicks alternate between two dialog modes tracked by bZeroVolume. False opens
          ' frmRAIR with SetRAIR_value 0; True opens it preset to the current volume iRAIR_v.
          btnSkip.Enabled = True
          If bZeroVolume = False Then
            SetRAIR_value = 0
            ' GetRAIR_value is primed with 0.0001. If frmRAIR leaves it unchanged, the click ends
            ' with nothing recorded and the same mode is used again next time.
            GetRAIR_value = 0.0001
            instfrmRAIR = New frmRAIR
            instfrmRAIR.ShowDialog()
            If GetRAIR_value = 0.0001 Then Return

            ' A result from 300 up to but not including 600 is recorded through Daohang_RAIR and
            ' moves the volume on: by 5 below 20, by 10 from 20, and the phase ends once it passes
            ' 60. Starting at 10, the volumes run 15, 20, 30, 40, 50, 60, 70, ending at 70. An
            ' iRAIR_v of 0 or less matches neither branch and never advances.
            If GetRAIR_value >= 300 And GetRAIR_value < 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = True
              If iRAIR_v > 0 And iRAIR_v < 20 Then
                iRAIR_v += 5
                RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
              ElseIf iRAIR_v >= 20 Then
                iRAIR_v += 10
                If iRAIR_v > 60 Then
                  ANO_Daohang(0).TrainRAIR = False
                  If ANO_Daohang(0).TrainSession = True Then
                    btnOperation.Text = "感觉测试"
                    RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                  Else
                    RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                    btnOperation.Text = "导航完成"
                  End If
                Else
                  RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                End If
              End If
            ElseIf GetRAIR_value >= 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = True
              iZero += 1
              If iZero < 3 Then
                ' Keeps iRAIR_v unchanged until iZero reaches 3.
                iRAIR_v = iRAIR_v
              Else
                If iRAIR_v > 0 And iRAIR_v < 20 Then
                  iRAIR_v += 5
                  RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                ElseIf iRAIR_v >= 20 Then
                  iRAIR_v += 10
                  ' Passing 60 ends the RAIR phase exactly as in the 300–599 path.
                  If iRAIR_v > 60 Then
                    ANO_Daohang(0).TrainRAIR = False
                    If ANO_Daohang(0).TrainSession = True Then
                      btnOperation.Text = "感觉测试"
                      RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                    Else
                      RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                      btnOperation.Text = "导航完成"
                    End If
                  Else
                    RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                  End If
                End If
              End If
            End If
          Else
            ' In the preset mode the dialog opens with the current volume. A 300–599 result
            ' advances iRAIR_v exactly as in the zero-volume mode.
            SetRAIR_value = iRAIR_v
            GetRAIR_value = 0.0001
            instfrmRAIR = New frmRAIR
            instfrmRAIR.ShowDialog()
            If GetRAIR_value = 0.0001 Then Return
            If GetRAIR_value >= 300 And GetRAIR_value < 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = True
              If iRAIR_v > 0 And iRAIR_v < 20 Then
                iRAIR_v += 5
                RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
              ElseIf iRAIR_v >= 20 Then
                iRAIR_v += 10
                If iRAIR_v > 60 Then
                  ANO_Daohang(0).TrainRAIR = False
                  If ANO_Daohang(0).TrainSession = True Then
                    btnOperation.Text = "感觉测试"
                    RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                  Else
                    RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                    btnOperation.Text = "导航完成"
                  End If
                Else
                  RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                End If
              End If
            ElseIf GetRAIR_value >= 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = False
              RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
            End If
          End If
        ElseIf ANO_Daohang(0).TrainSession = True Then
          ' The sensation test is a fixed sequence of SessionPro flags. The first click only sets
          ' the caption; each later click records the sensation named on the button, then relabels
          ' it for the next one.
          btnSkip.Enabled = True
          If SessionPro1 = True Then
            RichTextBox1.Text = "询问患者在充气过程中有无感觉，当患者告知有感觉时，点击 ‘第一感觉’ 键"
            SessionPro1 = False
            btnOperation.Text = "第一感觉"
          ElseIf SessionPro2 = True Then
            ' Records the first-sensation marker when the patient reports feeling the balloon.
            FirstSensationbtn()
            SessionPro2 = False
            RichTextBox1.Text = "继续向患者体内充气，当患者告知有便意时，点击 ‘有便意’ 键。"
            btnOperation.Text = "有便意"
          ElseIf SessionPro3 = True Then
            ' Records the urge-to-defecate marker.
            Defecationbtn()
            SessionPro3 = False
            RichTextBox1.Text = "继续向患者体内充气，当患者告知有窘迫感时，点击 ‘窘迫感’ 键。"
            btnOperation.Text = "窘迫感"
          ElseIf SessionPro4 = True Then
            ' Records the distress marker.
            distressbtn()
            SessionPro4 = False
            RichTextBox1.Text = "继续向患者体内充气，当患者告知无法忍受时，点击 ‘最大忍受’ 键。"
            btnOperation.Text = "最大忍受"
          ElseIf SessionPro5 = True Then
            ' Records the maximum-tolerance marker and ends the test with the remove-catheter
            ' prompt.
            MaximTolerancebtn()
            SessionPro5 = False
            RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
            btnOperation.Text = "导航完成"
          ElseIf SessionPro6 = True Then
            ' The final click clears TrainSession, calls Stoptspbtn and stops Timer1. Every
            ' earlier flag is already cleared at this point, so later clicks match no branch.
            ANO_Daohang(0).TrainSession = False
            Stoptspbtn()
            Timer1.Enabled = False
          End If
        End If
      ' The incontinence branch repeats the same setup steps but reads ANO_Daohang(1) and runs
      ' squeeze before strain.
      Case "大便失禁"
        If Pro8 = True Then
          ' The caption names the incontinence navigation mode; the baseline countdown and button
          ' states match the constipation branch.
          Me.Text = form_Title & "大便失禁测压导航系统"
          btnSkip.Enabled = False
          btnRelax.Visible = False
          RichTextBox1.Text = "请将测压导管水平放置于患者肛门位置，10秒钟后，点击 ‘调整基线’ 键，使得各通道压力在0mmHg附近！"
          btnOperation.Text = "下一步"
          btnOperation.Enabled = False
          btnAdjust.Visible = True
          btnAdjust.Enabled = True
          Pro8 = False
          Me.Event_CurrentIndex = tmpData.Length
          Me.bMarkEvent = True
          Me.Event_spanTime = 10
        ElseIf Pro1 = True Then
          RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
          Pro1 = False
        ElseIf Pro2 = True Then
          ' As in the constipation branch, Cancel leaves Pro2 set, so the confirmation is asked
          ' again on the next click.
          If MessageBox.Show("请确定导管在患者肛门口刻度约10cm。", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
            catheterLength = 10 + CatheterJJU(0)
            RichTextBox1.Text = "让患者放松休息，20秒钟后，点击 ‘下一步’ 键。"
            Pro2 = False
            Me.Event_CurrentIndex = tmpData.Length
            Me.bMarkEvent = True
            Me.Event_spanTime = 20
          Else
            RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
            Return
          End If
        ElseIf Pro3 = True Then
          ' More than 6 running channels targets channel 6, otherwise channel 3.
          If RunChannels > 6 Then
            RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第6通道附近。"
            Pro3 = False
          Else
            RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第3通道附近。"
            Pro3 = False
            Return
          End If
        ElseIf Pro4 = True Then
          RichTextBox1.Text = "让患者咳嗽一下，点击 ‘咳嗽’ 键，同时观察各通道压力值变化！"
          btnOperation.Text = "咳嗽"
          Pro4 = False
        ElseIf Pro5 = True Then
          ' Records the first of the two cough markers.
          CoughMarkerbtn()
          RichTextBox1.Text = "让患者再咳嗽一下，点击 ‘咳嗽’ 键。"
          Pro5 = False
        ElseIf Pro6 = True Then
          CoughMarkerbtn()
          RichTextBox1.Text = "请输入患者肛门口导管刻度，点击 ‘导管长度’ 键！"
          btnOperation.Text = "导管长度"
          Pro6 = False
        ElseIf Pro9 = True Then
          If MessageBox.Show("您需要重新确定导管在体内的位置吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
          End If
          ' Same depth calculation as the constipation branch: a catheterLength at or below
          ' CatheterJJU(0) shows 0 cm.
          Dim JJU As Integer
          If catheterLength > CatheterJJU(0) Then
            JJU = catheterLength - CatheterJJU(0)
          End If
          RichTextBox1.Text = "当前患者内体肛门口导管刻度在" & JJU.ToString & "cm"
          Pro9 = False
          btnOperation.Text = "下一步"
        ElseIf Pro7 = True Then
          RichTextBox1.Text = "让患者放松休息2分钟，点击 ‘放松’ 键。"
          btnOperation.Visible = False
          btnRelax.Visible = True
          ' The caption order here is squeeze, strain, RAIR, sensation, the same order in which
          ' the ElseIf chain below tests the phases.
          If ANO_Daohang(1).TrainSquezze = True Then
            btnOperation.Text = "提肛"
          ElseIf ANO_Daohang(1).TrainStrain = True Then
            btnOperation.Text = "排便"
          ElseIf ANO_Daohang(1).TrainRAIR = True Then
            btnOperation.Text = "RAIR测试"
          ElseIf ANO_Daohang(1).TrainSession = True Then
            btnOperation.Text = "感觉测试"
          Else
            RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
            btnOperation.Text = "导航完成"
          End If
          Pro7 = False
        ElseIf ANO_Daohang(1).TrainSquezze = True Then
          If bMarkEvent = True Then
            MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Else
            SqueezeMarkerbtn()
            Me.Event_CurrentIndex = tmpData.Length
            Me.bMarkEvent = True
            Me.Event_spanTime = 15
            ' Same counting rule as the other branches, checked against Train_SquezzeCount in
            ' ANO_Daohang(1).
            If CurrentSqueeze_count < ANO_Daohang(1).Train_SquezzeCount Then
              RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(1).Train_SquezzeCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              CurrentSqueeze_count += 1
              btnOperation.Visible = False
              btnRelax.Visible = True
              btnSkip.Enabled = True
            ElseIf CurrentSqueeze_count = ANO_Daohang(1).Train_SquezzeCount Then
              RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(1).Train_SquezzeCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              ' After the last squeeze the next phase offered is strain, then RAIR, then
              ' sensation.
              If ANO_Daohang(1).TrainStrain = True Then
                btnOperation.Text = "排便"
              ElseIf ANO_Daohang(1).TrainRAIR = True Then
                btnOperation.Text = "RAIR测试"
              ElseIf ANO_Daohang(1).TrainSession = True Then
                btnOperation.Text = "感觉测试"
              Else
                RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                btnOperation.Text = "导航完成"
              End If
              btnOperation.Visible = False
              btnRelax.Visible = True
              iJump_num = 1
              ANO_Daohang(1).TrainSquezze = False
            End If
          End If
        ElseIf ANO_Daohang(1).TrainStrain = True Then
          ' Strain here waits for the squeeze countdown in the same way.
          If bMarkEvent = True Then
            MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Else
            ' Strain uses a 10-second countdown in this branch.
            StrainMarkerbtn()
            Me.Event_CurrentIndex = tmpData.Length
            Me.bMarkEvent = True
            Me.Event_spanTime = 10
            If CurrentStrain_count < ANO_Daohang(1).Train_StrainCount Then
              RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(1).Train_StrainCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              CurrentStrain_count += 1
              btnOperation.Visible = False
              btnRelax.Visible = True
              btnSkip.Enabled = True
            ElseIf CurrentStrain_count = ANO_Daohang(1).Train_StrainCount Then
              RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(1).Train_StrainCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              ' After the last strain, the prompt is replaced by the RAIR or sensation
              ' instructions, or by the remove-catheter message.
              If ANO_Daohang(1).TrainRAIR = True Then
                btnOperation.Text = "RAIR测试"
                RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
              ElseIf ANO_Daohang(1).TrainSession = True Then
                btnOperation.Text = "感觉测试"
                RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
              Else
                RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                btnOperation.Text = "导航完成"
              End If
              btnOperation.Visible = False
              btnRelax.Visible = True
              iJump_num = 1
              ANO_Daohang(1).TrainStrain = False
            End If
          End If
        ElseIf ANO_Daohang(1).TrainRAIR = True Then
          ' RAIR handling matches the constipation branch, reading and clearing the flags in
          ' ANO_Daohang(1).
          btnSkip.Enabled = True
          If bZeroVolume = False Then
            SetRAIR_value = 0
            GetRAIR_value = 0.0001
            instfrmRAIR = New frmRAIR
            instfrmRAIR.ShowDialog()
            ' An unchanged 0.0001 means frmRAIR returned no result, so nothing changes.
            If GetRAIR_value = 0.0001 Then Return

            If GetRAIR_value >= 300 And GetRAIR_value < 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = True
              If iRAIR_v > 0 And iRAIR_v < 20 Then
                iRAIR_v += 5
                RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
              ElseIf iRAIR_v >= 20 Then
                iRAIR_v += 10
                If iRAIR_v > 60 Then
                  ANO_Daohang(1).TrainRAIR = False
                  If ANO_Daohang(1).TrainSession = True Then
                    btnOperation.Text = "感觉测试"
                    RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                  Else
                    RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                    btnOperation.Text = "导航完成"
                  End If
                Else
                  RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                End If
              End If
            ElseIf GetRAIR_value >= 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = True
              ' Again the volume advances only from the third result of 600 or more.
              iZero += 1
              If iZero < 3 Then
                iRAIR_v = iRAIR_v
              Else
                If iRAIR_v > 0 And iRAIR_v < 20 Then
                  iRAIR_v += 5
                  RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                ElseIf iRAIR_v >= 20 Then
                  iRAIR_v += 10
                  If iRAIR_v > 60 Then
                    ANO_Daohang(1).TrainRAIR = False
                    If ANO_Daohang(1).TrainSession = True Then
                      btnOperation.Text = "感觉测试"
                      RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                    Else
                      RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                      btnOperation.Text = "导航完成"
                    End If
                  Else
                    RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                  End If
                End If
              End If
            End If
          Else
            SetRAIR_value = iRAIR_v
            GetRAIR_value = 0.0001
            instfrmRAIR = New frmRAIR
            instfrmRAIR.ShowDialog()
            ' Preset mode: the dialog opened with iRAIR_v, and the 0.0001 check again ends the
            ' click when no result came back.
            If GetRAIR_value = 0.0001 Then Return
            If GetRAIR_value >= 300 And GetRAIR_value < 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = True
              If iRAIR_v > 0 And iRAIR_v < 20 Then
                iRAIR_v += 5
                RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
              ElseIf iRAIR_v >= 20 Then
                iRAIR_v += 10
                ' Here TrainRAIR is cleared after the caption is chosen rather than before. The
                ' outcome is the same, because the caption choice reads only TrainSession.
                If iRAIR_v > 60 Then
                  If ANO_Daohang(1).TrainSession = True Then
                    btnOperation.Text = "感觉测试"
                    RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                  Else
                    RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                    btnOperation.Text = "导航完成"
                  End If
                  ANO_Daohang(1).TrainRAIR = False
                Else
                  RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                End If
              End If
            ElseIf GetRAIR_value >= 600 Then
              Daohang_RAIR(GetRAIR_value)
              ' Returns to the zero-volume mode for the next click.
              bZeroVolume = False
              RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
            End If
          End If
        ElseIf ANO_Daohang(1).TrainSession = True Then
          ' The sensation sequence is identical to the constipation branch.
          btnSkip.Enabled = True
          If SessionPro1 = True Then
            RichTextBox1.Text = "询问患者在充气过程中有无感觉，当患者告知有感觉时，点击 ‘第一感觉’ 键"
            SessionPro1 = False
            btnOperation.Text = "第一感觉"
          ElseIf SessionPro2 = True Then
            FirstSensationbtn()
            SessionPro2 = False
            RichTextBox1.Text = "继续向患者体内充气，当患者告知有便意时，点击 ‘有便意’ 键。"
            btnOperation.Text = "有便意"
          ElseIf SessionPro3 = True Then
            Defecationbtn()
            SessionPro3 = False
            RichTextBox1.Text = "继续向患者体内充气，当患者告知有窘迫感时，点击 ‘窘迫感’ 键。"
            btnOperation.Text = "窘迫感"
          ElseIf SessionPro4 = True Then
            distressbtn()
            SessionPro4 = False
            RichTextBox1.Text = "继续向患者体内充气，当患者告知无法忍受时，点击 ‘最大忍受’ 键。"
            btnOperation.Text = "最大忍受"
          ElseIf SessionPro5 = True Then
            MaximTolerancebtn()
            SessionPro5 = False
            RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
            btnOperation.Text = "导航完成"
          ElseIf SessionPro6 = True Then
            ' Ends the last phase for ANO_Daohang(1) and stops Stoptspbtn's recording and Timer1.
            ANO_Daohang(1).TrainSession = False
            Stoptspbtn()
            Timer1.Enabled = False
          End If
        End If
      ' Every other symptom uses ANO_Daohang(2), with strain before squeeze and the same countdown
      ' lengths as the constipation branch.
      Case Else '"肛直肠"
        If Pro8 = True Then
          ' The caption names the anorectal navigation mode; the steps that follow match the
          ' constipation branch.
          Me.Text = form_Title & "肛直肠测压导航系统"
          btnSkip.Enabled = False
          btnRelax.Visible = False
          RichTextBox1.Text = "请将测压导管水平放置于患者肛门位置，10秒钟后，点击 ‘调整基线’ 键，使得各通道压力在0mmHg附近！"
          btnOperation.Text = "下一步"
          btnOperation.Enabled = False
          btnAdjust.Visible = True
          btnAdjust.Enabled = True
          Pro8 = False
          Me.Event_CurrentIndex = tmpData.Length
          Me.bMarkEvent = True
          Me.Event_spanTime = 10
        ElseIf Pro1 = True Then
          RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
          Pro1 = False
        ElseIf Pro2 = True Then
          ' Cancel keeps Pro2 set, so the position is confirmed again on the next click.
          If MessageBox.Show("请确定导管在患者肛门口刻度约10cm。", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
            catheterLength = 10 + CatheterJJU(0)
            RichTextBox1.Text = "让患者放松休息，20秒钟后，点击 ‘下一步’ 键。"
            Pro2 = False
            Me.Event_CurrentIndex = tmpData.Length
            Me.bMarkEvent = True
            Me.Event_spanTime = 20
          Else
            RichTextBox1.Text = "将导管缓慢插入体内，使得所有通道均在直肠位置(肛门口导管刻度约10cm)。"
            Return
          End If
        ElseIf Pro3 = True Then
          ' The channel-count rule matches the other branches.
          If RunChannels > 6 Then
            RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第6通道附近。"
            Pro3 = False
          Else
            RichTextBox1.Text = "缓慢地外拉导管，使得最大压力出现在第3通道附近。"
            Pro3 = False
            Return
          End If
        ElseIf Pro4 = True Then
          RichTextBox1.Text = "让患者咳嗽一下，点击 ‘咳嗽’ 键，同时观察各通道压力值变化！"
          btnOperation.Text = "咳嗽"
          Pro4 = False
        ElseIf Pro5 = True Then
          CoughMarkerbtn()
          RichTextBox1.Text = "让患者再咳嗽一下，点击 ‘咳嗽’ 键。"
          Pro5 = False
        ElseIf Pro6 = True Then
          CoughMarkerbtn()
          RichTextBox1.Text = "请输入患者肛门口导管刻度，点击 ‘导管长度’ 键！"
          btnOperation.Text = "导管长度"
          Pro6 = False
        ElseIf Pro9 = True Then
          If MessageBox.Show("您需要重新确定导管在体内的位置吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
            instfrmCatheterLength = New frmCatheterLength
            instfrmCatheterLength.ShowDialog()
          End If
          ' JJU stays 0 unless catheterLength exceeds the CatheterJJU(0) offset.
          Dim JJU As Integer
          If catheterLength > CatheterJJU(0) Then
            JJU = catheterLength - CatheterJJU(0)
          End If
          RichTextBox1.Text = "当前患者内体肛门口导管刻度在" & JJU.ToString & "cm"
          Pro9 = False
          btnOperation.Text = "下一步"
        ElseIf Pro7 = True Then
          RichTextBox1.Text = "让患者放松休息2分钟，点击 ‘放松’ 键。"
          btnOperation.Visible = False
          btnRelax.Visible = True
          ' The caption is preset to the first enabled phase in ANO_Daohang(2): strain, squeeze,
          ' RAIR, then sensation.
          If ANO_Daohang(2).TrainStrain = True Then
            btnOperation.Text = "排便"
          ElseIf ANO_Daohang(2).TrainSquezze = True Then
            btnOperation.Text = "提肛"
          ElseIf ANO_Daohang(2).TrainRAIR = True Then
            btnOperation.Text = "RAIR测试"
          ElseIf ANO_Daohang(2).TrainSession = True Then
            btnOperation.Text = "感觉测试"
          Else
            RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
            btnOperation.Text = "导航完成"
          End If
          Pro7 = False
        ElseIf ANO_Daohang(2).TrainStrain = True Then
          ' Strain clicks are refused while the previous countdown's bMarkEvent is still set.
          If bMarkEvent = True Then
            MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Else
            StrainMarkerbtn()
            Me.Event_CurrentIndex = tmpData.Length
            Me.bMarkEvent = True
            ' Strain gets the 15-second countdown here, squeeze 10.
            Me.Event_spanTime = 15
            If CurrentStrain_count < ANO_Daohang(2).Train_StrainCount Then
              RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(2).Train_StrainCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              CurrentStrain_count += 1
              btnOperation.Visible = False
              btnRelax.Visible = True
              btnSkip.Enabled = True
            ElseIf CurrentStrain_count = ANO_Daohang(2).Train_StrainCount Then
              RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & "(" & ANO_Daohang(2).Train_StrainCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              ' After the last strain, the caption moves to squeeze, RAIR or sensation.
              If ANO_Daohang(2).TrainSquezze = True Then
                btnOperation.Text = "提肛"
              ElseIf ANO_Daohang(2).TrainRAIR = True Then
                btnOperation.Text = "RAIR测试"
              ElseIf ANO_Daohang(2).TrainSession = True Then
                btnOperation.Text = "感觉测试"
              Else
                RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                btnOperation.Text = "导航完成"
              End If
              btnOperation.Visible = False
              btnRelax.Visible = True
              iJump_num = 1
              ANO_Daohang(2).TrainStrain = False
            End If
          End If
        ElseIf ANO_Daohang(2).TrainSquezze = True Then
          ' Squeeze follows the same wait check and counting as strain, using Train_SquezzeCount.
          If bMarkEvent = True Then
            MessageBox.Show("请在倒计时完毕后，再点击此键！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Else
            SqueezeMarkerbtn()
            Me.Event_CurrentIndex = tmpData.Length
            Me.bMarkEvent = True
            Me.Event_spanTime = 10
            If CurrentSqueeze_count < ANO_Daohang(2).Train_SquezzeCount Then
              RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(2).Train_SquezzeCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              CurrentSqueeze_count += 1
              btnOperation.Visible = False
              btnRelax.Visible = True
              btnSkip.Enabled = True
            ElseIf CurrentSqueeze_count = ANO_Daohang(2).Train_SquezzeCount Then
              RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & "(" & ANO_Daohang(2).Train_SquezzeCount.ToString & ")" & ",当患者完成动作时，马上点击 ‘放松’ 键！"
              btnOperation.Visible = False
              btnRelax.Visible = True
              ' After the last squeeze, the prompt is replaced by the RAIR or sensation
              ' instructions, or by the remove-catheter message.
              If ANO_Daohang(2).TrainRAIR = True Then
                btnOperation.Text = "RAIR测试"
                RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
              ElseIf ANO_Daohang(2).TrainSession = True Then
                btnOperation.Text = "感觉测试"
                RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
              Else
                RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                btnOperation.Text = "导航完成"
              End If
              iJump_num = 1
              ANO_Daohang(2).TrainSquezze = False
            End If
          End If
        ElseIf ANO_Daohang(2).TrainRAIR = True Then
          btnSkip.Enabled = True
          ' The zero-volume RAIR mode, identical to the other branches apart from using
          ' ANO_Daohang(2).
          If bZeroVolume = False Then
            SetRAIR_value = 0
            GetRAIR_value = 0.0001
            instfrmRAIR = New frmRAIR
            instfrmRAIR.ShowDialog()
            If GetRAIR_value = 0.0001 Then Return

            If GetRAIR_value >= 300 And GetRAIR_value < 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = True
              If iRAIR_v > 0 And iRAIR_v < 20 Then
                iRAIR_v += 5
                RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
              ElseIf iRAIR_v >= 20 Then
                iRAIR_v += 10
                If iRAIR_v > 60 Then
                  ANO_Daohang(2).TrainRAIR = False
                  If ANO_Daohang(2).TrainSession = True Then
                    btnOperation.Text = "感觉测试"
                    RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                  Else
                    RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                    btnOperation.Text = "导航完成"
                  End If
                Else
                  RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                End If
              End If
            ElseIf GetRAIR_value >= 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = True
              iZero += 1
              ' iRAIR_v is held until the third result of 600 or more.
              If iZero < 3 Then
                iRAIR_v = iRAIR_v
              Else
                If iRAIR_v > 0 And iRAIR_v < 20 Then
                  iRAIR_v += 5
                  RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                ElseIf iRAIR_v >= 20 Then
                  iRAIR_v += 10
                  If iRAIR_v > 60 Then
                    ANO_Daohang(2).TrainRAIR = False
                    If ANO_Daohang(2).TrainSession = True Then
                      btnOperation.Text = "感觉测试"
                      RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                    Else
                      RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                      btnOperation.Text = "导航完成"
                    End If
                  Else
                    RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                  End If
                End If
              End If
            End If
          Else
            ' Preset mode, with the dialog opened at the current volume iRAIR_v.
            SetRAIR_value = iRAIR_v
            GetRAIR_value = 0.0001
            instfrmRAIR = New frmRAIR
            instfrmRAIR.ShowDialog()
            If GetRAIR_value = 0.0001 Then Return
            If GetRAIR_value >= 300 And GetRAIR_value < 600 Then
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = True
              If iRAIR_v > 0 And iRAIR_v < 20 Then
                iRAIR_v += 5
                RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
              ElseIf iRAIR_v >= 20 Then
                iRAIR_v += 10
                If iRAIR_v > 60 Then
                  ANO_Daohang(2).TrainRAIR = False
                  If ANO_Daohang(2).TrainSession = True Then
                    btnOperation.Text = "感觉测试"
                    RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                  Else
                    RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
                    btnOperation.Text = "导航完成"
                  End If
                Else
                  RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                End If
              End If
            ElseIf GetRAIR_value >= 600 Then
              ' A result of 600 or more here switches back to the zero-volume mode.
              Daohang_RAIR(GetRAIR_value)
              bZeroVolume = False
              RichTextBox1.Text = "提示：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
            End If
          End If
        ElseIf ANO_Daohang(2).TrainSession = True Then
          btnSkip.Enabled = True
          ' The sensation sequence for ANO_Daohang(2), stepping through SessionPro1 to
          ' SessionPro6.
          If SessionPro1 = True Then
            RichTextBox1.Text = "询问患者在充气过程中有无感觉，当患者告知有感觉时，点击 ‘第一感觉’ 键"
            SessionPro1 = False
            btnOperation.Text = "第一感觉"
          ElseIf SessionPro2 = True Then
            FirstSensationbtn()
            SessionPro2 = False
            RichTextBox1.Text = "继续向患者体内充气，当患者告知有便意时，点击 ‘有便意’ 键。"
            btnOperation.Text = "有便意"
          ElseIf SessionPro3 = True Then
            Defecationbtn()
            SessionPro3 = False
            RichTextBox1.Text = "继续向患者体内充气，当患者告知有窘迫感时，点击 ‘窘迫感’ 键。"
            btnOperation.Text = "窘迫感"
          ElseIf SessionPro4 = True Then
            distressbtn()
            SessionPro4 = False
            RichTextBox1.Text = "继续向患者体内充气，当患者告知无法忍受时，点击 ‘最大忍受’ 键。"
            btnOperation.Text = "最大忍受"
          ElseIf SessionPro5 = True Then
            MaximTolerancebtn()
            SessionPro5 = False
            RichTextBox1.Text = "请放掉体内气体，并卸下体内测压导管！"
            btnOperation.Text = "导航完成"
          ElseIf SessionPro6 = True Then
            ' The final click ends the session for this symptom, calling Stoptspbtn and disabling
            ' Timer1.
            ANO_Daohang(2).TrainSession = False
            Stoptspbtn()
            Timer1.Enabled = False
          End If
        End If
    End Select

  End Sub


#End Region

End Class

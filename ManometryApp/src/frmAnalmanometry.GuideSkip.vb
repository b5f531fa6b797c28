' Part of the manometry form that reads tank pressure from a USB device through the ModulFtd2XX
' wrapper, loads quick-annotation key labels, starts baseline collection, cancels the newest event
' marker and steps the operator through a guided test sequence. For the pressure read, the code
' picks one of three device handles by comparing description strings, drains stale bytes, sends an
' 11-byte request, checks the 11-byte reply, and resets the chosen handle after any failed write
' or read. The other handlers share form state. tspBtnStart.Enabled being True means recording has
' not started, Event_Index and Default_Index point at the newest markers, and the ANO_Daohang
' stage flags together with iJump_num and iJump_count drive the skip sequence.
Imports ADODB
Imports System.IO
Imports YZ_PACS
Imports ImageEvent
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

#Region "Tank Pressure"
    ''' <summary>
    ''' Sends the fixed 8-byte request on the plain FT_Handle while LinkDeviceOK is set. No reply is
    ''' read here, and nothing is done when the write returns FT_OK.
    ''' </summary>
    Private Sub RtTankPressure()
        Try
            Dim aSoildData() As Byte = {&H55, &H55, &H6, &H0, &H0, &H0, &HAA, &HAA}
            Dim SendLength As Integer = 8
            Dim rcv_Ary(SendLength - 1) As Byte
            If LinkDeviceOK Then
                Dim ftstatus As ModulFtd2XX.FT_STATUS
                ftstatus = ModulFtd2XX.FT_Write(ModulFtd2XX.FT_Handle, aSoildData, 8, 8)
                If ftstatus = ModulFtd2XX.FT_STATUS.FT_OK Then

                End If
            End If

        Catch ex As Exception
            ' Every failure is written to the Eventlog table with a short-date timestamp and then
            ' shown to the user. Single quotes in the message are doubled so it stays inside the
            ' SQL string literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','RtTankPressure','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads tank pressure from whichever device configuration is active, using the same three-way
    ''' handle choice for drain, write, read and reset. The handle is the solid handle for USB
    ''' MDG-08A, the plain handle for GAP-24A without MDCON, or the MDCON handle when MDCON is
    ''' paired with GAP-24A, USB &lt;-&gt; Serial or GAP-08A.
    ''' </summary>
    Private Sub Rt24TankPressure()
        Try
            Dim rcvBytes As Integer
            Dim aSoildData() As Byte = {&H55, &H55, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &HAA, &HAA}
            ' In the MDG-08A configuration the third request byte becomes &HC. The reply check
            ' further down expects that same value at index 2, while the other configurations keep
            ' and expect &H5.
            If ModulFtd2XX.FT_DescriptionSolid = STRDescriptionName And ModulFtd2XX.FT_Description = "USB MDG-08A" Then
                aSoildData(2) = &HC
            End If
            ' The receive buffer is sized to the 11-byte reply, the same length as the request.
            Dim rcv_Ary() As Byte
            Dim rcvLength As Integer = 11
            ReDim rcv_Ary(rcvLength - 1)
            If LinkDeviceOK Then
                Dim i As Integer
                Dim j As Integer
                Dim k As Integer
                Dim ftstatus As ModulFtd2XX.FT_STATUS
                Dim writeOK As Boolean
                ' Leftover bytes are drained from the solid-device queue first, so the 11-byte
                ' read below gets the reply to this request and not an older one. The plain or
                ' MDCON handle is drained too when it is the device being queried.
                FT_GetStatus(ModulFtd2XX.FT_HandleSolid, i, j, k)
                ' The first value FT_GetStatus returns is the count of bytes waiting in the
                ' receive queue. They are read into a throwaway array and dropped.
                If i > 0 Then
                    Dim arydata(i - 1) As Byte
                    ModulFtd2XX.FT_Read(ModulFtd2XX.FT_HandleSolid, arydata, i, i)
                End If
                ' This drain uses the same conditions as the write and read below, so only the
                ' handle that will be queried is emptied.
                If ModulFtd2XX.FT_Description = "GAP-24A" And ModulFtd2XX.FT_MDCONDescription = "" Then
                    FT_GetStatus(ModulFtd2XX.FT_Handle, i, j, k)
                    If i > 0 Then
                        Dim arydata(i - 1) As Byte
                        ModulFtd2XX.FT_Read(ModulFtd2XX.FT_Handle, arydata, i, i)
                    End If
                ElseIf ModulFtd2XX.FT_MDCONDescription = "MDCON" And (ModulFtd2XX.FT_Description = "GAP-24A" Or ModulFtd2XX.FT_Description = "USB <-> Serial" Or ModulFtd2XX.FT_Description = "GAP-08A") Then
                    FT_GetStatus(ModulFtd2XX.ft_MDCONHandle, i, j, k)
                    If i > 0 Then
                        Dim arydata(i - 1) As Byte
                        ModulFtd2XX.FT_Read(ModulFtd2XX.ft_MDCONHandle, arydata, i, i)
                    End If
                End If

                ' If none of the three configurations matches, nothing is written and ftstatus
                ' keeps its default value of zero.
                If ModulFtd2XX.FT_DescriptionSolid = STRDescriptionName And ModulFtd2XX.FT_Description = "USB MDG-08A" Then
                    ftstatus = ModulFtd2XX.FT_Write(ModulFtd2XX.FT_HandleSolid, aSoildData, 11, 11)
                ElseIf ModulFtd2XX.FT_Description = "GAP-24A" And ModulFtd2XX.FT_MDCONDescription = "" Then
                    ftstatus = ModulFtd2XX.FT_Write(ModulFtd2XX.FT_Handle, aSoildData, 11, 11)
                ElseIf ModulFtd2XX.FT_MDCONDescription = "MDCON" And (ModulFtd2XX.FT_Description = "GAP-24A" Or ModulFtd2XX.FT_Description = "USB <-> Serial" Or ModulFtd2XX.FT_Description = "GAP-08A") Then
                    ftstatus = ModulFtd2XX.FT_Write(ModulFtd2XX.ft_MDCONHandle, aSoildData, 11, 11)
                End If
                ' writeOK records a failure of either the write or the following read. Only its
                ' False state triggers the device reset at the end.
                writeOK = True
                If CType(ftstatus, UInt32) <> 0 Then
                    writeOK = False
                End If

                ' The read is attempted only after a successful write. It asks for 11 bytes from
                ' the same handle that was written to.
                If ftstatus = ModulFtd2XX.FT_STATUS.FT_OK Then
                    If ModulFtd2XX.FT_DescriptionSolid = STRDescriptionName And ModulFtd2XX.FT_Description = "USB MDG-08A" Then
                        ftstatus = ModulFtd2XX.FT_Read(ModulFtd2XX.FT_HandleSolid, rcv_Ary, rcvLength, rcvBytes)
                    ElseIf ModulFtd2XX.FT_Description = "GAP-24A" And ModulFtd2XX.FT_MDCONDescription = "" Then
                        ftstatus = ModulFtd2XX.FT_Read(ModulFtd2XX.FT_Handle, rcv_Ary, rcvLength, rcvBytes)
                    ElseIf (ModulFtd2XX.FT_Description = "GAP-24A" Or ModulFtd2XX.FT_Description = "USB <-> Serial" Or ModulFtd2XX.FT_Description = "GAP-08A") And ModulFtd2XX.FT_MDCONDescription = "MDCON" Then
                        ftstatus = ModulFtd2XX.FT_Read(ModulFtd2XX.ft_MDCONHandle, rcv_Ary, rcvLength, rcvBytes)
                    End If
                    If CType(ftstatus, UInt32) <> 0 Then
                        writeOK = False
                    End If
                    If ftstatus = ModulFtd2XX.FT_STATUS.FT_OK Then
                        ' A reply is used only when it carries the expected leading and trailing
                        ' byte pairs and the expected third byte. Any other reply leaves the
                        ' displayed value unchanged.
                        If ModulFtd2XX.FT_DescriptionSolid = STRDescriptionName And ModulFtd2XX.FT_Description = "USB MDG-08A" Then
                            If rcv_Ary(0) = &H55 And rcv_Ary(1) = &H55 And rcv_Ary(2) = &HC And rcv_Ary(9) = &HAA And rcv_Ary(10) = &HAA Then
                                ' Bytes 7 and 8 form a big-endian value. For example, &H01 and
                                ' &H2C give 1*256 + 44 = 300.
                                RealTimeTankPressure = (rcv_Ary(7) * 256 + rcv_Ary(8))
                                ' The string is converted back to a number for the integer
                                ' division, so 300 shows as "30". The undivided value is kept in
                                ' m_SolidWPressure.
                                tspTankRealtime.Text = (RealTimeTankPressure.ToString \ 10)
                                m_SolidWPressure = RealTimeTankPressure
                            End If
                        ElseIf ModulFtd2XX.FT_Description = "GAP-24A" Or ModulFtd2XX.FT_Description = "USB <-> Serial" Or ModulFtd2XX.FT_Description = "GAP-08A" Or iVersion = 2 Then
                            ' This branch tests the description alone or iVersion = 2, without the
                            ' MDCON check used for the read. The reply value here comes from bytes
                            ' 3 and 4 instead of 7 and 8.
                            If rcv_Ary(0) = &H55 And rcv_Ary(1) = &H55 And rcv_Ary(2) = &H5 And rcv_Ary(9) = &HAA And rcv_Ary(10) = &HAA Then
                                RealTimeTankPressure = (rcv_Ary(3) * 256 + rcv_Ary(4))
                                ' A reading within ±2 of CurrentPressure displays CurrentPressure,
                                ' which stops the label flickering around a set value. With
                                ' CurrentPressure = 40, a reading of 42 shows "40" and a reading
                                ' of 43 shows "43".
                                If RealTimeTankPressure <= CurrentPressure + 2 And RealTimeTankPressure >= CurrentPressure - 2 Then
                                    tspTankRealtime.Text = CurrentPressure.ToString
                                Else
                                    tspTankRealtime.Text = (CType(RealTimeTankPressure, Int64) \ 1).ToString
                                End If
                            End If
                        End If

                    End If
                End If
                ' After a failed write or read, each matching handle is reset. These are three
                ' independent If blocks rather than an ElseIf chain, and each uses the same
                ' condition as its drain, write and read.
                If writeOK = False Then
                    If ModulFtd2XX.FT_DescriptionSolid = STRDescriptionName And ModulFtd2XX.FT_Description = "USB MDG-08A" Then
                        ModulFtd2XX.FT_ResetDevice(ModulFtd2XX.FT_HandleSolid)
                    End If
                    If ModulFtd2XX.FT_MDCONDescription = "MDCON" And (ModulFtd2XX.FT_Description = "GAP-24A" Or ModulFtd2XX.FT_Description = "USB <-> Serial" Or ModulFtd2XX.FT_Description = "GAP-08A") Then
                        ModulFtd2XX.FT_ResetDevice(ModulFtd2XX.ft_MDCONHandle)
                    End If
                    If ModulFtd2XX.FT_Description = "GAP-24A" And ModulFtd2XX.FT_MDCONDescription = "" Then
                        ModulFtd2XX.FT_ResetDevice(ModulFtd2XX.FT_Handle)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Failures here are logged and shown under the same module name and caption as
            ' RtTankPressure.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','RtTankPressure','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Quick input"
    ''' <summary>
    ''' ShowDialog blocks until the key-setting dialog closes. Only then is the key file re-read, so
    ''' the menu labels reflect whatever the file holds at that point.
    ''' </summary>
    Private Sub tspbtnQuick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnQuick.Click
        instfrmSetBtnKey = New frmSetBtnKey
        instfrmSetBtnKey.ShowDialog()
        ReadAnoToFile()
    End Sub

    ''' <summary>
    ''' Rebuilds the 13 annotation menu captions from ini\AnoParameter. Each line supplies the
    ''' access key placed after "&amp;" in one caption, in fixed order from tspCQQ to tspCancel. If
    ''' the file is missing, the captions are left as they are.
    ''' </summary>
    Private Sub ReadAnoToFile()
        Dim fp As StreamReader = Nothing
        Try
            Dim index As Integer
            ' AnoPa(12) declares 13 slots, indices 0 to 12, one per caption.
            Dim AnoPa(12) As String

            If File.Exists(Application.StartupPath & "\ini\AnoParameter") Then
                fp = File.OpenText(Application.StartupPath & "\ini\AnoParameter")
                index = 0
                Do
                    ' The "Alt+" prefix is stripped so only the key remains. For example, "Alt+Q"
                    ' becomes "Q" and the first caption becomes "吹 气 球(&Q)". If the file has fewer
                    ' than 13 lines, ReadLine returns Nothing, .ToString throws, and no caption is
                    ' changed.
                    AnoPa(index) = Trim(Replace(fp.ReadLine.ToString, "Alt+", ""))
                    index = index + 1
                    ' The loop stops after index 12 is filled, so any lines after the 13th are
                    ' ignored.
                    If index > 12 Then
                        Exit Do
                    End If
                Loop
                fp.Close()

                tspCQQ.Text = "吹 气 球(&" & AnoPa(0).ToString & ")"
                tspDeepBreath.Text = "咳    嗽(&" & AnoPa(1).ToString & ")"
                tspWSwallow.Text = "排　　便(&" & AnoPa(2).ToString & ")"
                tspDSwallow.Text = "放    松(&" & AnoPa(3).ToString & ")"
                tspSolidFood.Text = "提    肛(&" & AnoPa(4).ToString & ")"
                tspCustomeInput.Text = "自 定 义(&" & AnoPa(5).ToString & ")"
                tspFeel.Text = "有 感 觉(&" & AnoPa(6).ToString & ")"
                tspBY.Text = "有 便 意(&" & AnoPa(7).ToString & ")"
                tspJP.Text = "窘 迫 感(&" & AnoPa(8).ToString & ")"
                tspCS.Text = "最大承受(&" & AnoPa(9).ToString & ")"
                tspRY.Text = "RAIR 有(&" & AnoPa(10).ToString & ")"
                tspRW.Text = "RAIR 无(&" & AnoPa(11).ToString & ")"
                tspCancel.Text = "取消标记(&" & AnoPa(12).ToString & ")"


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ReadAnoToFile_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally block closes the reader even when reading threw partway through the
            ' file.
            If fp IsNot Nothing Then
                fp.Close()
            End If
        End Try

    End Sub


#End Region

#Region "Baseline Adjust"
    Private Sub tspBtnBaseline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnBaseline.Click
        adjust_Baseline()
    End Sub

    ''' <summary>
    ''' Starts a baseline collection. It raises bAdjustBaseline, sizes AdjustBaseline to 50 slots
    ''' per channel and resets both the fill index and the per-channel baseline array. For example,
    ''' RunChannels = 8 gives 400 slots, indexed 0 to 399.
    ''' </summary>
    Private Sub adjust_Baseline()
        Try
            bAdjustBaseline = True
            ReDim AdjustBaseline(50 * RunChannels - 1)
            AdjustBaselineIndex = 0
            ReDim baseline(RunChannels - 1)

            ' The button is disabled so a second click cannot reallocate and clear the buffers
            ' while collection is under way.
            tspBtnBaseline.Enabled = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "基线调整_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Revoke Toolstripbutton"
    ''' <summary>
    ''' Cancelling a marker is allowed only while recording is running, which is when the start
    ''' button is disabled.
    ''' </summary>
    Private Sub tspCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspCancel.Click
        If tspBtnStart.Enabled = True Then
            Exit Sub
        End If
        ' Zeroing the entry at each index clears the newest marker. An index of -1 means no marker
        ' to clear, so that array is skipped.
        If Event_Index >= 0 Then eventArray(Event_Index) = 0
        If Default_Index >= 0 Then DefaultEventArray(Default_Index) = 0
        ' The button disables itself, so each marker can be cancelled only once.
        tspCancel.Enabled = False
    End Sub
#End Region

#Region "ChangeCurrentStatues"


    ''' <summary>
    ''' Event_Index and Default_Index are set to -1 so a later cancel clears nothing. A save then
    ''' starts unless one is already running.
    ''' </summary>
    Private Sub ChangeCurrentStatues()
        Event_Index = -1 : Default_Index = -1
        If dataSaving = False Then
            btnSaveClick()
        End If

    End Sub

#End Region

#Region "Jump"
    ''' <summary>
    ''' Advances the guided sequence when the operator skips an action. The stage flags form an
    ''' ElseIf chain, so only the first flag still set is handled, and clearing it on confirmation
    ''' makes the next press handle the following stage.
    ''' </summary>
    Private Sub btnSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip.Click

        If tspBtnStart.Enabled = True Then
            MsgBox("还未开始检查记录，无法操作")
        Else
            ' 便秘 uses ANO_Daohang(0) and 大便失禁 uses ANO_Daohang(1); any other symptom uses
            ' ANO_Daohang(2). The stage order is strain, squeeze, RAIR, sensation for (0) and (2),
            ' and squeeze, strain, RAIR, sensation for (1).
            Select Case strMainSymptom
                Case "便秘"

                    ' The instruction text follows btnOperation's caption. When it shows the
                    ' action, the patient is told to rest; when it shows 放松, the patient is told
                    ' to perform the action with the current count.
                    If ANO_Daohang(0).TrainStrain = True Then
                        Select Case btnOperation.Text
                            Case "排便"
                                RichTextBox1.Text = "让患者放松休息，20秒钟后，接下去准备做下一个动作！"
                            Case "放松"
                                RichTextBox1.Text = "指导患者做准确的排便动作，#" & CurrentStrain_count.ToString & ",当患者完成动作时，马上点击 ‘放松’ 键！"
                        End Select
                        ' btnOperation and btnRelax are each flipped, so they swap which one is
                        ' visible on every press.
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
                        ' iJump_num counts presses within the current stage. When it reaches
                        ' iJump_count, the operator is asked whether to leave the stage. After a
                        ' reset to 1 with iJump_count = 3, the second press reaches 3 and prompts.
                        iJump_num += 1
                        ' On OK the stage flag is cleared and btnOperation shows the next stage,
                        ' with btnRelax hidden. On Cancel the stage stays. iJump_num goes back to
                        ' 1 either way, so the prompt returns after the same number of presses.
                        If iJump_num = iJump_count Then
                            If MessageBox.Show("您要跳过这排便测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                ANO_Daohang(0).TrainStrain = False
                                btnOperation.Visible = True
                                btnRelax.Visible = False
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
                                RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & ",当患者完成动作时，马上点击 ‘放松’ 键！"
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
                                btnOperation.Text = "RAIR测试"
                                RichTextBox1.Text = "操作方法：准备好充气动作，点击 'RAIR测试' 键，然后马上快速向体内气囊充入抽出指定容积的气体，同时询问患者有无感觉。"
                                iJump_num = 1
                            Else
                                iJump_num = 1
                            End If
                        End If
                    ElseIf ANO_Daohang(0).TrainRAIR = True Then
                        If MessageBox.Show("您要跳过这RAIR测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            btnRelax.Visible = False
                            btnOperation.Visible = True
                            btnOperation.Text = "感觉测试"
                            RichTextBox1.Text = "操作方法：缓慢向患者体内气囊充气，询问并记录患者的感觉反映。"
                            ANO_Daohang(0).TrainRAIR = False
                        End If

                    ElseIf ANO_Daohang(0).TrainSession = True Then
                        If MessageBox.Show("您要跳过这感觉测试，进入下一组操作吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            btnRelax.Visible = False
                            btnOperation.Visible = True
                            ANO_Daohang(0).TrainSession = False
                            ' Skipping the sensation stage, the last one, stops Timer1 and calls
                            ' Stoptspbtn, which ends the guided run.
                            Timer1.Enabled = False
                            Stoptspbtn()
                        End If
                    End If
                ' The incontinence sequence runs the squeeze stage before the strain stage.
                ' Confirming the squeeze skip hands over to 排便, and confirming the strain skip
                ' hands over to the RAIR test.
                Case "大便失禁"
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
                ' Every other symptom follows the same stage order as 便秘, using ANO_Daohang(2).
                Case Else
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
                                RichTextBox1.Text = "指导患者做准确的提肛动作，#" & CurrentSqueeze_count.ToString & ",当患者完成动作时，马上点击 ‘放松’ 键！"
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
End Class

Imports System.Data.OleDb
Imports ManometryApp

' The colon manometry form (frmANOJiechang, 结肠测压系统) has no entry in the main window: it is
' shown here as frmMain shows the anorectal form, with what the main window leaves by then (patient,
' doctor, operator, an 8-channel catheter, the device linked with the tank at its start pressure),
' and records from the device stand-in.
Public Class ColonTests

    Private Shared ReadOnly Property ColFile As String
        Get
            Return Path.Combine(Application.StartupPath, "colfiles", "10000张三.col")
        End Get
    End Property

    ' step(frm, iStep) runs on the form's queue, one at a time, every 100 ms until the form closes,
    ' and returns the next step; the dialogs it opens are answered meanwhile.
    Private Shared Function Record(ByVal [step] As Func(Of frmANOJiechang, Integer, Integer)) As Dictionary(Of String, String)
        NewDatabase().Close()
        If File.Exists(ColFile) Then File.Delete(ColFile)
        Call New Class1().LinkAccess()
        strPatientNumber = "P001" : strPatientName = "张三" : strGender = "男" : strAge = "50"
        strDoctorName = "王医生" : strOperateName = "李护士"
        For i = 0 To 7 : ChannelsStatus(i) = True : CatheterJJU(i) = 3 : Next
        CurrentRunChannels = 8 : strCatheterName = "COL8" : strCatheterType = "结肠测压"
        OpenWaterByte = 255 : CloseWaterByte = 0 : bCatheterStatus = True
        m_CatheterStyle = "液态"
        ScaleX = 1.0F : ScaleY = 1.0F
        LinkTheDevice()

        Dim frm As New frmANOJiechang, iStep As Integer, bBusy As Boolean
        Dim seen = WhileDialogs(Sub() frm.ShowDialog(),
            Function(f)
                Dim frmLength = TryCast(f, frmCatheterLength)
                If frmLength IsNot Nothing AndAlso frmLength.Tag Is Nothing Then
                    frmLength.Tag = "OK"
                    frmLength.txtCatheterLength.Text = "20"
                    f.BeginInvoke(New Action(AddressOf frmLength.btnOK.PerformClick))
                End If
                If f IsNot frm Then Return frmLength IsNot Nothing
                If Not bBusy AndAlso iStep >= 0 Then
                    bBusy = True
                    frm.BeginInvoke(Sub()
                                        iStep = [step](frm, iStep)
                                        If iStep < 0 Then frm.tspBtnClose.PerformClick()
                                        bBusy = False
                                    End Sub)
                End If
                Return True
            End Function)
        frm.Dispose()
        Assert.DoesNotContain(seen.Keys, Function(k) k.Contains("_Error"))
        Return seen
    End Function

    ' 开始, 保存, some 100 samples a channel, 停止, 关闭: Study has the colon study and
    ' colfiles\10000张三.col its header and the stand-in's pressures.
    <Fact>
    Public Sub RecordingIsSavedAsAColonStudy()
        Dim iSamples As Integer
        Dim seen = Record(Function(frm, iStep)
                              If iStep = 0 Then
                                  frm.tspBtnStart.PerformClick()
                                  frm.tspBtnSave.PerformClick()
                              ElseIf SaveDataIndex > 800 Then
                                  frm.tspBtnStop.PerformClick()
                                  iSamples = SaveDataIndex
                                  Return -1
                              End If
                              Return 1
                          End Function)
        Assert.Equal({"title:数据保存提示", "title:Warning"}, seen.Keys)
        Using cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Data\GI.mdb")
            cnn.Open()
            Using rd = New OleDbCommand("SELECT 病人编号, 操作编号, 操作类型, 数据路径, 医生, 操作者 FROM Study", cnn).ExecuteReader()
                Assert.True(rd.Read())
                Assert.Equal("P001|10000|结肠测压|\colfiles\10000张三.col|王医生|李护士", String.Join("|", Enumerable.Range(0, 6).Select(Function(i) rd(i))))
                Assert.False(rd.Read())
            End Using
        End Using
        Using r As New BinaryReader(File.OpenRead(ColFile))
            r.ReadString()
            Assert.Equal(iSamples, r.ReadInt32())
            r.ReadInt32() : r.ReadString() : r.ReadString() : r.ReadInt32()
            Assert.Equal("COLM", r.ReadString())
            r.ReadInt32() : r.ReadInt32()
            Assert.Equal(8, r.ReadInt32())
            r.ReadString()
            For i = 0 To 7 : r.ReadSingle() : Next
            r.ReadString()
            For i = 0 To 7 : r.ReadInt32() : Next
            Assert.Equal(r.BaseStream.Position + (iSamples \ 8) * (8 * 4 + 4), r.BaseStream.Length)
            For i = 0 To 7 : Assert.InRange(r.ReadSingle(), 5.0F, 90.0F) : Next
        End Using
    End Sub

    ' 外拉/内插导管 step the catheter by anoDropCatheterValue and mark the sample (the first asks the
    ' catheter's position, 20 cm + the 3 cm offset, and opens the recording); 暂停 holds the saving
    ' while 20 more frames are shown, 取消暂停 goes on; 停止 ends the recording.
    <Fact>
    Public Sub CatheterPauseAndStopChangeTheRecording()
        Dim iHeld, iShown As Integer, lst As New List(Of String)
        Record(Function(frm, iStep)
                   Select Case iStep
                       Case 0
                           frm.tspBtnStart.PerformClick()
                           frm.tspBtnUp.PerformClick()
                           For Each btn In {frm.tspBtnUp, frm.tspBtnDown}
                               btn.PerformClick()
                               lst.Add(catheterLength & "/" & UpDownDropEvent(DisplayDataIndex \ 8) & "/" & DefaultEventArray(DisplayDataIndex \ 8) & "/" & eventArray(SaveDataIndex \ 8))
                           Next
                       Case 1, 2
                           If DisplayDataIndex < iShown + 160 Then Return iStep
                           lst.Add((SaveDataIndex > iHeld).ToString())
                       Case 3
                           frm.tspBtnStop.PerformClick()
                           lst.Add(dataSaving & "/" & frm.tspBtnStart.Enabled & "/" & frm.Timer2.Enabled)
                           Return -1
                   End Select
                   If iStep < 2 Then
                       frm.tspBtnPause.PerformClick()
                       lst.Add(frm.tspBtnPause.Text)
                   End If
                   iHeld = SaveDataIndex
                   iShown = DisplayDataIndex
                   Return iStep + 1
               End Function)
        Assert.Equal({"21/1/42/42", "23/2/46/46", "取消暂停", "False", "暂停", "True", "False/True/False"}, lst)
    End Sub

End Class

Imports ManometryApp

' The anorectal recording (frmAnalmanometry, 肛直肠测压) against the device stand-in: from the main
' window, or with the form created and shown as LoadPrograme_EXE does once the main window has a
' patient, doctor, operator and catheter chosen and the device linked.
Public Class AnoTests

    ''' <summary>
    ''' The recording is expected under the study number 10000 and the patient's name; the first
    ''' test also finds this same relative path listed as the study's data path.
    ''' </summary>
    Private Shared ReadOnly Property AnoFile As String
        Get
            Return Path.Combine(Application.StartupPath, "anofiles", "10000张三.ano")
        End Get
    End Property

    ''' <summary>
    ''' The caller owns the returned connection. File.Delete ignores a missing file, so the first
    ''' run works too, and ReadEvents never sees a recording left by an earlier test.
    ''' </summary>
    Private Shared Function NewStudy() As Data.OleDb.OleDbConnection
        Dim cnn = NewDatabase()
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "anofiles"))
        File.Delete(AnoFile)
        Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P001", "张三", "男")
        Return cnn
    End Function

    ' What the main window leaves for the 8-channel catheter 'ANO8' (1 cm to the first sensor).
    Private Shared Sub Prepare()
        Call New Class1().LinkAccess()
        strPatientNumber = "P001" : strPatientName = "张三" : strGender = "男" : strAge = ""
        strDoctorName = "王医生" : strOperateName = "李护士"
        ' All eight channels are switched on, matching the channel count of 8 that ReadEvents
        ' checks in the file header.
        For i = 0 To 7
            ChannelsStatus(i) = True
            CatheterJJU(i) = 1
        Next
        CurrentRunChannels = 8
        strCatheterName = "ANO8" : strCatheterType = "肛直肠测压"
        OpenWaterByte = 255 : CloseWaterByte = 0 : bCatheterStatus = True
        m_CatheterStyle = "液态"
        ScaleX = 1.0F : ScaleY = 1.0F
        m_RunModuleName = "ANO"
        LinkTheDevice()
    End Sub

    ' Shows the form as LoadPrograme_EXE does; script(form, f) answers each form WhileDialogs meets meanwhile.
    Private Shared Function InAnoForm(ByVal script As Func(Of frmAnalmanometry, Form, Boolean)) As Dictionary(Of String, String)
        ' The script gets the frmAnalmanometry found among the open forms, or Nothing while none
        ' is open, together with the form WhileDialogs met. Its Boolean goes back to WhileDialogs
        ' unchanged.
        Prepare()
        Return WhileDialogs(Sub() Call New frmAnalmanometry().ShowDialog(),
                            Function(f) script(Application.OpenForms.OfType(Of frmAnalmanometry)().FirstOrDefault(), f))
    End Function

    ' The number of values and the event code of each frame of the .ano file, laid out as
    ' ClsSaveData writes an anorectal recording.
    Private Shared Function ReadEvents(ByRef iLength As Integer) As List(Of Integer)
        Dim lst As New List(Of Integer)
        ' The header is read field by field in the order it was written. Any field added or moved
        ' shifts every later read, and the ANOM and channel-count asserts then fail or throw.
        Using r As New BinaryReader(File.OpenRead(AnoFile))
            r.ReadString()
            ' This is the stored count of values, 8 per frame. The tests compare it with the
            ' SaveDataIndex taken when saving ended.
            iLength = r.ReadInt32()
            r.ReadInt32()
            r.ReadString() : r.ReadString() : r.ReadInt32() : Assert.Equal("ANOM", r.ReadString())
            r.ReadInt32() : r.ReadInt32() : Assert.Equal(8, r.ReadInt32())
            r.ReadString()
            ' Each block holds one value per channel: 8 floats, then 8 integers, and after the
            ' next strings 8 booleans.
            For i = 0 To 7 : r.ReadSingle() : Next
            r.ReadString()
            For i = 0 To 7 : r.ReadInt32() : Next
            r.ReadString() : r.ReadSingle() : r.ReadString() : r.ReadInt32() : r.ReadString()
            For i = 0 To 7 : r.ReadBoolean() : Next
            ' After the header, every frame is 8 floats (36 bytes with its Int32 event code). A
            ' file cut inside a frame makes ReadSingle or ReadInt32 throw EndOfStreamException,
            ' not end the loop.
            Do While r.BaseStream.Position < r.BaseStream.Length
                For i = 0 To 7 : r.ReadSingle() : Next
                lst.Add(r.ReadInt32())
            Loop
        End Using
        Return lst
    End Function

    ' A timed rest of the guide (bMarkEvent) is still running.
    Private Shared Function Resting(ByVal ano As frmAnalmanometry) As Boolean
        ' The private field is read by reflection. If it is renamed, GetField returns Nothing and
        ' GetValue throws a NullReferenceException.
        Return CBool(GetType(frmAnalmanometry).GetField("bMarkEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(ano))
    End Function

    <Fact>
    Public Sub RecordingFromTheMainWindowIsSavedWithItsMarksAndListed()
        Using cnn = NewStudy()
            Execute(cnn, "INSERT INTO Person (医生编号, 医生名字, 职务) VALUES (?, ?, ?)", "D01", "王医生", "医生")
            Execute(cnn, "INSERT INTO Person (医生编号, 医生名字, 职务) VALUES (?, ?, ?)", "D02", "李护士", "操作者")
            ' The values go into every column by position: number, name, type, eight sensor
            ' positions of 1, then the channel status string with all eight on.
            Execute(cnn, "INSERT INTO Catheter VALUES (?, ?, ?, 1, 1, 1, 1, 1, 1, 1, 1, ?)", "C01", "ANO8", "下消化道测压导管", "1+1+1+1+1+1+1+1")
        End Using
        CopyImages()
        ' Prepare is not used on this path, so the scale is set here before the main window opens.
        ScaleX = 1.0F : ScaleY = 1.0F
        ' iStep drives the run. 0 waits for patients, 1 waits for the recording form, 2 to 6 place
        ' the marks, 7 to 9 stop and close, and 10 means the study was listed.
        Dim iStep, iAt, iLength As Integer, bBusy As Boolean
        Dim strListed As String = ""
        ' 内插 (asks the position: 10 cm), 外拉, 咳嗽 and 有感觉 (50 ml), each a little apart.
        Dim marks As Action(Of frmAnalmanometry)() = {
            Sub(a) a.tspBtnDown.PerformClick(), Sub(a) a.mtspOut.PerformClick(),
            Sub(a) a.tspDeepBreath.PerformClick(), Sub(a) a.tspFeel.PerformClick()}
        Dim seen = StartProgram(Function(f)
                If ChooseTheCatheter(f) Then Return True
                Dim frmLength = TryCast(f, frmCatheterLength)
                ' Tag marks the dialog as answered, so a second callback for the same dialog does
                ' nothing. BeginInvoke lets this callback return before the modal OK click runs.
                If frmLength IsNot Nothing AndAlso frmLength.Tag Is Nothing Then
                    frmLength.Tag = "OK"
                    frmLength.txtCatheterLength.Text = "10"
                    f.BeginInvoke(New Action(AddressOf frmLength.btnOK.PerformClick))
                    Return True
                End If
                Dim frmVolume = TryCast(f, frmfirstSensationVolume)
                If frmVolume IsNot Nothing AndAlso frmVolume.Tag Is Nothing Then
                    frmVolume.Tag = "OK"
                    frmVolume.txtMaxmunlerance.Text = "50"
                    f.BeginInvoke(New Action(AddressOf frmVolume.btnOK.PerformClick))
                    Return True
                End If
                Dim frm = TryCast(f, frmMain)
                If frm IsNot Nothing Then
                    If iStep = 0 AndAlso frm.dgPatient.RowCount > 0 Then
                        iStep = 1
                        StartRecording(frm, "肛直肠测压", frm.tspMenuANOM)
                    ElseIf iStep = 9 AndAlso frm.dgPatientData.RowCount = 1 Then
                        iStep = 10
                        ' The first five cells of the only study row are joined with "|". They are
                        ' compared below with the patient, study number, test type, catheter and
                        ' data path.
                        strListed = String.Join("|", From c As DataGridViewCell In frm.dgPatientData.Rows(0).Cells Take 5 Select c.Value)
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    End If
                    Return True
                End If
                Dim ano = TryCast(f, frmAnalmanometry)
                If ano Is Nothing OrElse Not ano.Visible Then Return False
                If iStep = 1 Then
                    iStep = 2
                    ano.BeginInvoke(New Action(AddressOf ano.mtspStart.PerformClick))
                ElseIf iStep >= 2 AndAlso iStep <= 5 AndAlso Not bBusy AndAlso DisplayDataIndex > iAt + 80 Then
                    ' The next mark once the click of the last one, with its dialogs, has returned.
                    iStep += 1
                    bBusy = True
                    ' iStep has already been raised to 3 to 6 here, so iStep - 3 picks marks 0 to
                    ' 3 in order: 内插, 外拉, 咳嗽, 有感觉.
                    Dim mark = marks(iStep - 3)
                    ano.BeginInvoke(New Action(Sub()
                                                   mark(ano)
                                                   iAt = DisplayDataIndex
                                                   bBusy = False
                                               End Sub))
                ElseIf iStep = 6 AndAlso Not bBusy AndAlso DisplayDataIndex > iAt + 80 AndAlso SaveDataIndex > 640 Then
                    iStep = 7
                    ano.BeginInvoke(New Action(Sub()
                                                   ano.tspBtnStop.PerformClick()
                                                   ' The saved count is taken right after the stop. The
                                                   ' file length is later compared with it, so nothing
                                                   ' may be saved between the stop and the close.
                                                   iAt = SaveDataIndex
                                                   iStep = 8
                                                   ano.tspBtnClose.PerformClick()
                                                   ' iStep reaches 9 only after the close click has
                                                   ' returned. The main-window branch waits for that
                                                   ' and for the new study row.
                                                   iStep = 9
                                               End Sub))
                End If
                Return True
            End Function)
        Assert.Equal(10, iStep)
        Assert.DoesNotContain(seen.Keys, Function(k) k.EndsWith("_Error"))
        Assert.Equal("P001|10000|肛直肠测压|ANO8|\anofiles\10000张三.ano", strListed)
        Dim events = ReadEvents(iLength)
        Assert.Equal(iAt, iLength)
        ' 8 values per frame, so 648 values would mean 81 frames each carrying an event code, most
        ' of them 0.
        Assert.Equal(iLength \ 8, events.Count)
        ' The catheter at 10 + 1 cm, then 2 cm out, stored as twice its length; cough; 50 ml felt.
        Assert.Equal({22, 18, 223, 1050}, events.Where(Function(v) v <> 0))
    End Sub

    <Fact>
    Public Sub PauseStopsTheSamplesFromBeingSaved()
        ' Only the fresh database and the emptied anofiles folder are needed, so the connection is
        ' closed at once.
        NewStudy().Close()
        Dim iStep, iPaused, iAfterPause, iShown As Integer
        Dim seen = InAnoForm(Function(ano, f)
                                 ' Every other form, dialogs included, is left to WhileDialogs by
                                 ' returning False.
                                 If f IsNot ano Then Return False
                                 If iStep = 0 Then
                                     iStep = 1
                                     ano.BeginInvoke(New Action(Sub()
                                                                    ano.tspBtnStart.PerformClick()
                                                                    ano.tspBtnSave.PerformClick()
                                                                End Sub))
                                 ElseIf iStep = 1 AndAlso SaveDataIndex > 80 Then
                                     iStep = 2
                                     ano.BeginInvoke(New Action(Sub()
                                                                    catheterLength = 4
                                                                    ano.tspWSwallow.PerformClick()
                                                                    ano.tspBtnPause.PerformClick()
                                                                    iPaused = SaveDataIndex
                                                                    iShown = DisplayDataIndex
                                                                End Sub))
                                 ElseIf iStep = 2 AndAlso DisplayDataIndex > iShown + 160 Then
                                     iStep = 3
                                     ano.BeginInvoke(New Action(Sub()
                                                                    ' 放松 marked while paused, then withdrawn: the strain mark stays.
                                                                    ano.tspDSwallow.PerformClick()
                                                                    ano.tspCancel.PerformClick()
                                                                    iAfterPause = SaveDataIndex
                                                                    ano.tspBtnPause.PerformClick()
                                                                End Sub))
                                 ElseIf iStep = 3 AndAlso SaveDataIndex > 640 Then
                                     iStep = 4
                                     ano.BeginInvoke(New Action(AddressOf ano.tspBtnClose.PerformClick))
                                 End If
                                 Return True
                             End Function)
        Assert.Equal(4, iStep)
        Assert.DoesNotContain(seen.Keys, Function(k) k.EndsWith("_Error"))
        ' Equal counts before and after the paused stretch: no sample was saved while paused.
        Assert.Equal(iPaused, iAfterPause)
        Dim iLength As Integer
        ' Only 222 is left among the event codes; no other code is stored for the cancelled mark.
        Assert.Equal({222}, ReadEvents(iLength).Where(Function(v) v <> 0))
        Assert.Equal(SaveDataIndex, iLength)
    End Sub

    <Fact>
    Public Sub RairStepOfTheGuideStoresItsVolumeCode()
        NewStudy().Close()
        ' The guide's set-up (frmSystemSetup writes it): for each complaint only the RAIR test.
        Using w As New BinaryWriter(File.Create(Path.Combine(Application.StartupPath, "ini", "ano_daohang.a")))
            For i = 0 To 2
                w.Write(False) : w.Write(False) : w.Write(True) : w.Write(False)
                w.Write(10) : w.Write(10) : w.Write(20)
            Next
        End Using
        Dim iStep As Integer
        Dim strGuide As String = Nothing
        Dim seen = InAnoForm(Function(ano, f)
                                 Dim frmType = TryCast(f, frmANOType)
                                 If frmType IsNot Nothing Then
                                     frmType.rdoConstipation.Checked = True
                                     f.BeginInvoke(New Action(AddressOf frmType.btnOK.PerformClick))
                                     Return True
                                 End If
                                 Dim frmLength = TryCast(f, frmCatheterLength)
                                 If frmLength IsNot Nothing Then
                                     frmLength.txtCatheterLength.Text = "4"
                                     f.BeginInvoke(New Action(AddressOf frmLength.btnOK.PerformClick))
                                     Return True
                                 End If
                                 Dim frmRair = TryCast(f, frmRAIR)
                                 If frmRair IsNot Nothing Then
                                     ' iStep becomes 3 just before the posted clicks that reach
                                     ' RAIR测试. The first RAIR dialog is answered felt, and setting
                                     ' iStep to 4 makes every later one answered not felt.
                                     Dim btn = If(iStep = 3, frmRair.btnFeelYes, frmRair.btnFeelNo)
                                     f.BeginInvoke(New Action(AddressOf btn.PerformClick))
                                     iStep = 4
                                     Return True
                                 End If
                                 If f IsNot ano Then Return False
                                 If iStep = 0 Then
                                     iStep = 1
                                     ano.BeginInvoke(New Action(Sub()
                                                                    ' Order matters: the guide is switched on, the
                                                                    ' recording started and saving begun before the
                                                                    ' guide's first step is taken.
                                                                    ano.tspBtnNavigate.PerformClick()
                                                                    ano.tspBtnStart.PerformClick()
                                                                    ano.tspBtnSave.PerformClick()
                                                                    ano.btnOperation.PerformClick()
                                                                End Sub))
                                 ElseIf iStep = 1 AndAlso ano.btnAdjust.Enabled AndAlso Not Resting(ano) Then
                                     ' 调整基线 is taken once the 10 s at rest have passed.
                                     ano.BeginInvoke(New Action(Sub()
                                                                    ano.btnAdjust.PerformClick()
                                                                    ' If btnOperation is still disabled, iStep stays 1
                                                                    ' and the adjustment is tried again on a later
                                                                    ' callback.
                                                                    If ano.btnOperation.Enabled Then iStep = 2
                                                                End Sub))
                                 ElseIf iStep = 2 Then
                                     ' 下一步 through the insertion, position, coughs and length, 放松, then RAIR测试.
                                     iStep = 3
                                     ano.BeginInvoke(New Action(Sub()
                                                                    ' Up to 12 next-step clicks are made, each only
                                                                    ' while the button is visible; the remaining ones do
                                                                    ' nothing once it is hidden.
                                                                    For i = 1 To 12
                                                                        If ano.btnOperation.Visible Then ano.btnOperation.PerformClick()
                                                                    Next
                                                                    ano.btnRelax.PerformClick()
                                                                    ano.btnOperation.PerformClick()
                                                                    ' Not felt from then on: the volume rises 15, 20, 30 … and past 60 the guide ends.
                                                                    For i = 1 To 20
                                                                        ' The button is clicked again only while it still
                                                                        ' reads RAIR测试. Its final text is kept and must be
                                                                        ' 导航完成, showing the guide ran to its end within 20
                                                                        ' clicks.
                                                                        If ano.btnOperation.Text = "RAIR测试" Then ano.btnOperation.PerformClick()
                                                                    Next
                                                                    strGuide = ano.btnOperation.Text
                                                                End Sub))
                                 ElseIf iStep = 4 AndAlso strGuide IsNot Nothing AndAlso SaveDataIndex > 640 Then
                                     iStep = 5
                                     ano.BeginInvoke(New Action(AddressOf ano.tspBtnClose.PerformClick))
                                 End If
                                 Return True
                             End Function)
        Assert.Equal(5, iStep)
        Assert.DoesNotContain(seen.Keys, Function(k) k.EndsWith("_Error"))
        Assert.Equal("导航完成", strGuide)
        Dim iLength As Integer
        Dim events = ReadEvents(iLength)
        ' Both codes must appear somewhere among the frame events; their order and position are
        ' not checked.
        Assert.Contains(610, events)
        Assert.Contains(360, events)
    End Sub

End Class

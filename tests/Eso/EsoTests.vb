Imports ManometryApp

' The oesophageal recording (Form1, 食管测压) against the device stand-in: from the main window, or
' with Form1 created and shown as LoadPrograme_EXE does once the main window has a patient,
' doctor, operator and catheter chosen and the device linked (frmHardSelected).
Public Class EsoTests

    ' What frmMCatheter leaves for an 8-channel catheter row 'ESO8', 3 cm apart.
    Private Shared Sub ChooseCatheter()
        For i = 0 To 7
            ' Turns all eight channels on; the Baseline test turns channel 0 off again after
            ' Prepare.
            ChannelsStatus(i) = True
            CatheterJJU(i) = 3
        Next
        CurrentRunChannels = 8
        strCatheterName = "ESO8"
        strCatheterType = "食管测压"
        OpenWaterByte = 255
        CloseWaterByte = 0
        bCatheterStatus = True
    End Sub

    Private Shared Function NewStudy() As Data.OleDb.OleDbConnection
        ' The connection is returned still open, so a caller can add rows before closing it.
        Dim cnn = NewDatabase()
        ' The folder is created before File.Delete, which throws DirectoryNotFoundException for a
        ' missing folder but not for a missing file. Deleting the file stops header reads from
        ' seeing an earlier test's recording.
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "esofiles"))
        File.Delete(EsoFile)
        ' The patient row matches the strPatientNumber and strPatientName that Prepare sets.
        Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P001", "张三", "男")
        Return cnn
    End Function

    Private Shared ReadOnly Property EsoFile As String
        Get
            ' 10000 is the operation number that the listing test expects in the main window's
            ' row.
            Return Path.Combine(Application.StartupPath, "esofiles", "10000张三.eso")
        End Get
    End Property

    Private Shared Sub Prepare()
        ' Fills in what the main window would have left before Form1 opens. Access is linked
        ' first, and the device is linked last, once the catheter and the scales are set.
        Call New Class1().LinkAccess()
        strPatientNumber = "P001" : strPatientName = "张三" : strGender = "男" : strAge = ""
        strDoctorName = "王医生" : strOperateName = "李护士"
        ChooseCatheter()
        m_CatheterStyle = "液态"
        ' The scales frmMain.Variable leaves before any programme starts.
        ScaleX = 1.0F : ScaleY = 1.0F
        LinkTheDevice()
    End Sub

    Private Shared Sub InForm1(ByVal answer As Func(Of Form, Boolean))
        Prepare()
        ' Form1 is shown modally inside WhileDialogs, so answer can act on it and on the dialogs
        ' it opens.
        WhileDialogs(Sub() Call New Form1().ShowDialog(), answer)
    End Sub

    ' Reads an .eso header as ClsSaveData writes it; returns where the samples start.
    Private Shared Function ReadHeader(ByRef iLength As Integer, ByRef iMarks As Integer) As Long
        ' Reads in the order it was written: each ReadString takes a length-prefixed string.
        ' iLength counts channel values, so iLength \ 8 is the number of frames.
        Using r As New BinaryReader(File.OpenRead(EsoFile))
            r.ReadString()
            iLength = r.ReadInt32()
            iMarks = r.ReadInt32()
            ' Skips the fields between the mark count and the channel block without checking them.
            r.ReadString() : r.ReadString() : r.ReadInt32() : r.ReadString() : r.ReadInt32() : r.ReadInt32() : r.ReadInt32()
            r.ReadString()
            ' One Single per channel, then a string, then one Int32 per channel.
            For i = 0 To 7 : r.ReadSingle() : Next
            r.ReadString()
            For i = 0 To 7 : r.ReadInt32() : Next
            ' The position after the header is where the frames begin. Callers use it to work out
            ' the expected file length or to seek to the first frame.
            Return r.BaseStream.Position
        End Using
    End Function

    <Fact>
    Public Sub RecordingFromTheMainWindowIsSavedAndListed()
        Using cnn = NewStudy()
            Execute(cnn, "INSERT INTO Person (医生编号, 医生名字, 职务) VALUES (?, ?, ?)", "D01", "王医生", "医生")
            Execute(cnn, "INSERT INTO Person (医生编号, 医生名字, 职务) VALUES (?, ?, ?)", "D02", "李护士", "操作者")
            ' The eight 3s match the 3 cm spacing that ChooseCatheter gives ESO8.
            Execute(cnn, "INSERT INTO Catheter VALUES (?, ?, ?, 3, 3, 3, 3, 3, 3, 3, 3, ?)", "C01", "ESO8", "上消化道测压导管", "1+1+1+1+1+1+1+1")
        End Using
        Dim iStep, iSamples, iLength, iMarks As Integer, lData, lFile As Long
        Dim strListed As String = ""
        StartProgram(Function(f)
                If ChooseTheCatheter(f) Then Return True
                Dim frm = TryCast(f, frmMain)
                If frm IsNot Nothing Then
                    ' Stage 0 waits for the patient grid to fill before starting the oesophageal
                    ' recording from the main window's menu.
                    If iStep = 0 AndAlso frm.dgPatient.RowCount > 0 Then
                        iStep = 1
                        StartRecording(frm, "食管测压", frm.tspMenuESOM)
                    ElseIf iStep = 5 AndAlso frm.dgPatientData.RowCount = 1 Then
                        iStep = 6
                        ' The first five cells of the single listed study are joined with "|" to
                        ' compare against the expected row.
                        strListed = String.Join("|", From c As DataGridViewCell In frm.dgPatientData.Rows(0).Cells Take 5 Select c.Value)
                        lFile = New FileInfo(EsoFile).Length
                        lData = ReadHeader(iLength, iMarks)
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    End If
                    Return True
                End If
                Dim f1 = TryCast(f, Form1)
                If f1 Is Nothing Then Return False
                If iStep = 1 Then
                    iStep = 2
                    f1.BeginInvoke(New Action(AddressOf f1.tspBtnStart.PerformClick))
                ElseIf iStep = 2 AndAlso DisplayDataIndex > 0 Then
                    iStep = 3
                    f1.BeginInvoke(New Action(AddressOf f1.tspBtnSave.PerformClick))
                ElseIf iStep = 3 AndAlso SaveDataIndex > 640 Then
                    iStep = 4
                    ' Stop, the count and the close run in one queued action, so iSamples is the
                    ' count right after stopping. iStep = 5 is set before the close so the
                    ' main-window stage can match when frmMain comes back.
                    f1.BeginInvoke(New Action(Sub()
                                                  f1.tspBtnStop.PerformClick()
                                                  iSamples = SaveDataIndex
                                                  iStep = 5
                                                  f1.tspBtnClose.PerformClick()
                                              End Sub))
                End If
                Return True
            End Function)
        ' An iStep of 6 shows the main-window stage actually ran after Form1 closed.
        Assert.Equal(6, iStep)
        Assert.Equal("P001|10000|食管测压|ESO8|\esofiles\10000张三.eso", strListed)
        Assert.Equal(iSamples, iLength)
        Assert.Equal(0, iMarks)
        ' Each frame is 8 Singles and one Int32 event, 36 bytes. For example, 648 values give 81
        ' frames and 2916 bytes after the header.
        Assert.Equal(lData + (iSamples \ 8) * (8 * 4 + 4), lFile)
    End Sub

    <Fact>
    Public Sub CustomMarkTextIsStoredInTheEsoFile()
        ' Form1 is shown on its own here, without the main window.
        NewStudy().Close()
        Dim iStep As Integer
        InForm1(Function(f)
                    Dim f1 = TryCast(f, Form1)
                    If f1 IsNot Nothing Then
                        ' The first click on the custom input is answered by frmCatheterLength
                        ' (stage 1). The second opens frmCustomerInformation (stage 3).
                        If iStep = 0 Then
                            iStep = 1
                            f1.BeginInvoke(New Action(AddressOf f1.tspBtnStart.PerformClick))
                            f1.BeginInvoke(New Action(AddressOf f1.tspCustomeInput.PerformClick))
                        ElseIf iStep = 2 Then
                            iStep = 3
                            f1.BeginInvoke(New Action(AddressOf f1.tspCustomeInput.PerformClick))
                        ElseIf iStep = 4 AndAlso iCustomerIconNum = 1 AndAlso SaveDataIndex > 640 AndAlso SaveDataIndex \ 8 > Array.IndexOf(eventArray, 250) + 1 Then
                            ' 关闭 once the note is stored and the recording has gone past its sample.
                            iStep = 5
                            f1.BeginInvoke(New Action(AddressOf f1.tspBtnClose.PerformClick))
                        End If
                        Return True
                    End If
                    Dim frmLength = TryCast(f, frmCatheterLength)
                    If frmLength IsNot Nothing AndAlso iStep = 1 Then
                        iStep = 2
                        frmLength.txtCatheterLength.Text = "40"
                        f.BeginInvoke(New Action(AddressOf frmLength.btnOK.PerformClick))
                        Return True
                    End If
                    Dim frmText = TryCast(f, frmCustomerInformation)
                    If frmText IsNot Nothing AndAlso iStep = 3 Then
                        iStep = 4
                        frmText.txtCustomerInfo.Text = "咳嗽"
                        f.BeginInvoke(New Action(AddressOf frmText.btnOK.PerformClick))
                        Return True
                    End If
                    Return False
                End Function)
        Assert.Equal(5, iStep)
        ' 43 is the 40 typed into frmCatheterLength plus 3.
        Assert.Equal(43.0F, catheterLength)
        Dim iLength, iMarks As Integer
        Dim lData As Long = ReadHeader(iLength, iMarks)
        Using r As New BinaryReader(File.OpenRead(EsoFile))
            r.BaseStream.Position = lData
            Assert.Equal(1, iMarks)
            Dim events As New List(Of Integer)
            ' Walks every whole frame, keeping only its event value. After the frames, the
            ' header's one mark is followed by its text, and the file must end right there.
            For i = 1 To iLength \ 8
                For c = 0 To 7 : r.ReadSingle() : Next
                events.Add(r.ReadInt32())
            Next
            ' The only nonzero event is 250, which is the value the close condition searched
            ' eventArray for.
            Assert.Equal({250}, events.Where(Function(v) v <> 0))
            Assert.Equal("咳嗽", r.ReadString())
            Assert.Equal(r.BaseStream.Length, r.BaseStream.Position)
        End Using
    End Sub

    <Fact>
    Public Sub CalibrationAtTwoHeightsIsAppliedToTheRecording()
        NewStudy().Close()
        ' 压力校准 asks for the catheter low, then 50 cm high; the stand-in is told each height.
        Dim iStep As Integer, iInformation As Integer
        Dim values As New List(Of Single)
        Try
            InForm1(Function(f)
                        If f.Text = "Warning" Then Environment.SetEnvironmentVariable("FTD2XX_HEIGHT_CM", "0")
                        If f.Text = "Information" AndAlso f.Tag Is Nothing Then
                            f.Tag = "OK"
                            iInformation += 1
                            If iInformation = 1 Then Environment.SetEnvironmentVariable("FTD2XX_HEIGHT_CM", "50")
                            If iInformation = 2 Then Environment.SetEnvironmentVariable("FTD2XX_HEIGHT_CM", Nothing)
                        End If
                        Dim f1 = TryCast(f, Form1)
                        If f1 Is Nothing Then Return False
                        If iStep = 0 Then
                            iStep = 1
                            f1.BeginInvoke(New Action(AddressOf f1.tspbtnCalibration.PerformClick))
                        ElseIf iStep = 1 AndAlso iInformation = 2 Then
                            iStep = 2
                            f1.BeginInvoke(New Action(AddressOf f1.tspBtnStart.PerformClick))
                        ElseIf iStep = 2 AndAlso DisplayDataIndex >= 16 Then
                            iStep = 3
                            values.AddRange(DisplayData.Take(DisplayDataIndex))
                            f1.BeginInvoke(New Action(AddressOf f1.tspBtnClose.PerformClick))
                        End If
                        Return True
                    End Function)
        Finally
            ' The height is cleared even when the form fails, so later tests do not read at a set
            ' height.
            Environment.SetEnvironmentVariable("FTD2XX_HEIGHT_CM", Nothing)
        End Try
        Assert.True(CalibrationSuccess)
        ' The first channel's index must lie within 5% of 1.
        Assert.InRange(iniCalibrationIndex(0), 0.95F, 1.05F)
        ' Calibrated, a channel at rest reads about 0, its pressure above the low position
        ' (uncalibrated, the stand-in's resting 10 + 2 x channel mmHg); each sample has channels at rest.
        For i = 0 To values.Count - 8 Step 8
            Assert.InRange(values.Skip(i).Take(8).Min(), -4.0F, 4.0F)
        Next
    End Sub

    ' 基线调整 with the first channel off: each shown channel's mean goes back into raw units by
    ' its own channel's calibration index (1 here, while the channel that is off has 2).
    <Fact>
    Public Sub BaselineAdjustmentUsesTheIndexOfEachShownChannel()
        NewStudy().Close()
        ' The ini has an AverageLow block of count 8 and eight zeros, then a CalibrationIndex
        ' block of count 8 with 2 for channel 0 and 1 for channels 1 to 7.
        File.WriteAllLines(Path.Combine(Application.StartupPath, "ini", "ESO8.ini"),
                           {"AverageLow", "8"}.Concat(Enumerable.Repeat("0", 8)).Concat({"CalibrationIndex", "8", "2"}).Concat(Enumerable.Repeat("1", 7)))
        Prepare()
        ' Set after Prepare, which turned all eight channels on.
        ChannelsStatus(0) = False : CurrentRunChannels = 7
        Dim iStep As Integer
        Dim f1 As Form1 = Nothing
        WhileDialogs(Sub() Call New Form1().ShowDialog(),
                     Function(f)
                         ' The Information dialog that follows 基线调整 advances the stage, so Form1
                         ' closes only after the adjustment has run.
                         If f.Text = "Information" AndAlso iStep = 2 Then iStep = 3
                         Dim frm = TryCast(f, Form1)
                         If frm Is Nothing Then Return False
                         f1 = frm
                         If iStep = 0 Then
                             iStep = 1
                             frm.BeginInvoke(New Action(AddressOf frm.tspBtnStart.PerformClick))
                         ElseIf iStep = 1 AndAlso DisplayDataIndex > 70 Then
                             iStep = 2
                             frm.BeginInvoke(New Action(AddressOf frm.tspBtnBaseline.PerformClick))
                         ElseIf iStep = 3 Then
                             iStep = 4
                             frm.BeginInvoke(New Action(AddressOf frm.tspBtnClose.PerformClick))
                         End If
                         Return True
                     End Function)
        Assert.Equal(4, iStep)
        ' Reads Form1's private Integer arrays by reflection from the instance kept after closing.
        ' A nonzero first element shows the baseline was taken, and the equal element is the
        ' adjusted value.
        Dim field = Function(strName As String) DirectCast(GetType(Form1).GetField(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f1), Integer())
        Assert.NotEqual(0, field("baseline")(0))
        Assert.Equal(field("baseline")(0), field("baselineAdd")(0))
    End Sub

    ' Each height is averaged over its whole frames, when the samples end in part of a frame.
    <Fact>
    Public Sub CalibrationAveragesTheWholeFramesOfEachHeight()
        NewStudy().Close()
        Prepare()
        Dim cal As New ClsCalibration
        Dim strResult As String = Nothing
        WhileDialogs(Sub()
                         ' 804 values are 100 whole frames plus 4 values of an unfinished frame.
                         ' Because every value is the same, the exact means 500 and 537 hold only
                         ' when the sum and the count cover the same whole frames.
                         cal.LowerLocationStop(Enumerable.Repeat(500, 804).ToArray())
                         ' Both heights are measured inside WhileDialogs so any dialog the
                         ' calibration shows is dismissed rather than blocking the test.
                         strResult = cal.HeightLocationStop(Enumerable.Repeat(537, 804).ToArray())
                     End Sub)
        Assert.Equal("系统校准成功 ！！！", strResult)
        Assert.Equal({500.0F, 537.0F}, {AverageLow(0), AverageHigh(0)})
        Assert.True(CalibrationSuccess)
    End Sub

    <Fact>
    Public Sub ShortcutKeysSetInFrmSetBtnKeyLabelTheirButtons()
        NewStudy().Close()
        Dim iStep As Integer
        Dim strBreath As String = "", strFood As String = ""
        InForm1(Function(f)
                    Dim f1 = TryCast(f, Form1)
                    If f1 IsNot Nothing Then
                        If iStep = 0 Then
                            iStep = 1
                            ' The labels as the click leaves them, once its dialog has returned.
                            f1.BeginInvoke(New Action(Sub()
                                                          f1.tspBtnQuick.PerformClick()
                                                          strBreath = f1.tspDeepBreath.Text
                                                          strFood = f1.tspSolidFood.Text
                                                          f1.tspBtnClose.PerformClick()
                                                      End Sub))
                        End If
                        Return True
                    End If
                    Dim frm = TryCast(f, frmSetBtnKey)
                    ' frmSetBtnKey is answered only once, at stage 1. Other forms and later passes
                    ' get False.
                    If frm Is Nothing OrElse iStep <> 1 Then Return False
                    iStep = 2
                    Dim boxes = {frm.txtWet, frm.txtDry, frm.txtFood, frm.txtBirth, frm.txtCustom, frm.txtCancel}
                    For i = 0 To 5
                        ' Gives the six boxes Alt+W, D, F, X, C and Q in turn, so txtFood gets F,
                        ' the key the 固体食物 label must show.
                        boxes(i).Text = "Alt+" & "WDFXCQ"(i)
                    Next
                    ' The key typed in the box shown beside the label 深 呼 吸.
                    Dim lbl = AllControls(frm).OfType(Of Label)().First(Function(l) l.Text = "深 呼 吸：")
                    ' The box is chosen by the smallest vertical distance to the label, not by its
                    ' name. That box's key becomes B, which the 深 呼 吸 label must show.
                    boxes.OrderBy(Function(t) Math.Abs(t.Top - lbl.Top)).First().Text = "Alt+B"
                    frm.BeginInvoke(New Action(AddressOf frm.btnOK.PerformClick))
                    Return True
                End Function)
        Assert.Equal("深 呼 吸(&B)", strBreath)
        Assert.Equal("固体食物(&F)", strFood)
    End Sub

End Class

Imports System.Data.OleDb
Imports System.Reflection
Imports ManometryApp

' Biofeedback training (操作 ▸ 生物反馈, frmBiofeedBackDirectX) against the device stand-in, its
' scoring, the replay of its record (double-click on the study, frmDisplayVirtualBio) and the
' report of its pictures (报告打印, frmBiofeedbackReport).
Public Class BioTests

    ' A patient, a doctor, an operator and a four-channel biofeedback probe (channels 1 to 4).
    Private Shared Sub NewInstall(ByVal ParamArray study() As Object)
        ' Only channels 1 to 4 have positions (0 to 3) and are switched on in the status string. A
        ' study row is added only when its four values are passed.
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P001", "张三", "男")
            Execute(cnn, "INSERT INTO Person (医生编号, 医生名字, 职务) VALUES (?, ?, ?)", "D01", "王医生", "医生")
            Execute(cnn, "INSERT INTO Person (医生编号, 医生名字, 职务) VALUES (?, ?, ?)", "N01", "李护士", "操作者")
            Execute(cnn, "INSERT INTO Catheter (导管编号, 导管名称, 导管类型, 通道8位置, 通道7位置, 通道6位置, 通道5位置, 通道4位置, 通道3位置, 通道2位置, 通道1位置, 通道状态) VALUES (?, ?, ?, 0, 0, 0, 0, 3, 2, 1, 0, ?)",
                    "B1", "BIO4", "生物反馈探头", "0+0+0+0+1+1+1+1")
            If study.Length > 0 Then Execute(cnn, "INSERT INTO Study (病人编号, 操作编号, 操作类型, 数据路径) VALUES (?, ?, ?, ?)", study)
        End Using
        Dim strBio As String = Path.Combine(Application.StartupPath, "biofiles")
        ' The folder is deleted recursively and recreated, so the first test's exact file list
        ' under biofiles\10000 is not polluted by earlier runs.
        If Directory.Exists(strBio) Then Directory.Delete(strBio, True)
        Directory.CreateDirectory(strBio)
    End Sub

    ' Pumps the window messages for iMs, or until done.
    Private Shared Sub Wait(ByVal iMs As Integer, Optional ByVal done As Func(Of Boolean) = Nothing)
        ' Returns at the deadline without an error when done never comes true, so callers assert
        ' afterwards (bClosed). done runs on the UI thread between message pumps, about every 20
        ' ms.
        Dim dtEnd As Date = Now.AddMilliseconds(iMs)
        Do Until Now > dtEnd OrElse (done IsNot Nothing AndAlso done())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' The samples the training form has kept for its record.
    Private Shared Function Samples(ByVal fb As frmBiofeedBackDirectX) As Integer
        ' Read by reflection from a private field; renaming it makes GetField return Nothing and
        ' the call throw.
        Return CInt(GetType(frmBiofeedBackDirectX).GetField("TrainSaveDataIndex", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fb))
    End Function

    ' Runs step once on the form f, if f is a T.
    Private Shared Function Once(Of T As Form)(ByVal f As Form, ByVal [step] As Action(Of T)) As Boolean
        ' Tag records that step was already posted for this form instance. Later callbacks for the
        ' same form still return True but do not repeat step. False for other form types lets
        ' calls be chained with OrElse.
        Dim frm = TryCast(f, T)
        If frm Is Nothing Then Return False
        If frm.Tag Is Nothing Then frm.BeginInvoke(Sub() [step](frm))
        frm.Tag = "done"
        Return True
    End Function

    ' In the main window: the patient, doctor, operator, the programme 生物反馈 and its probe.
    Private Shared Function InBiofeedback(ByVal job As Action(Of frmMain), ByVal answer As Func(Of Form, Boolean)) As Dictionary(Of String, String)
        ' The patient, doctor, operator and programme are chosen before job runs. The catheter
        ' dialog is confirmed once, and every other form goes to answer.
        Return InMainWindow(Sub(frm)
                                ClickRow(frm.dgPatient, "P001")
                                frm.cmbDoctor.SelectedItem = "王医生"
                                frm.cmbNurse.SelectedItem = "李护士"
                                frm.cmbPrograme.SelectedItem = "生物反馈"
                                Raise(frm.LinkLabel2, "OnClick", EventArgs.Empty)
                                job(frm)
                            End Sub,
                            Function(f) Once(Of frmMCatheter)(f, Sub(fm) fm.btnOK.PerformClick()) OrElse answer(f))
    End Function

    ' A scored effort comes only after about a minute of training (the figure walks to mid-screen,
    ' then the first obstacle passes it), so the session's two pictures are taken by calling
    ' ScreenSave as the draw thread calls it at each score.
    <Fact>
    Public Sub SessionAnimatesIsSavedAsBioRecordAndStudyRowAndItsPicturesArePaged()
        NewInstall()
        Dim bClosed As Boolean, strTitle As String = "", strPause As String = "", strMusic As String = "", iInk, iSamples As Integer
        Dim strReport As String = ""
        Dim seen = InBiofeedback(
            Sub(frm)
                frm.tspMenuBio.PerformClick()
                ' The job blocks here, pumping messages, until the training step sets bClosed.
                ' Only then are the new study row selected and the report opened.
                Wait(60000, Function() bClosed)
                ClickRow(frm.dgPatient, "P001")
                frm.dgPatientData.CurrentCell = frm.dgPatientData.Rows(0).Cells(0)
                Raise(frm.dgPatientData, "OnClick", EventArgs.Empty)
                frm.RMReport.PerformClick()
            End Sub,
            Function(f)
                Return Once(Of frmBioCatheterSetup)(f, Sub(fc)
                                                           fc.RB41.PerformClick()
                                                           fc.RB32.PerformClick()
                                                           fc.RB22.PerformClick()
                                                           fc.btn_Catheter_OK.PerformClick()
                                                       End Sub) OrElse
                    Once(Of frmBiofeedbackReport)(f, Sub(fr)
                                                         fr.btn3.PerformClick()
                                                         strReport = fr.LabDisplay.Text & "|" & fr.Lab1.Text & "|" & fr.Lab2.Text & "|" & fr.PicReView.Image.Width
                                                         fr.DialogResult = DialogResult.Cancel
                                                     End Sub) OrElse
                    Once(Of frmBioParametersSet)(f, Sub(fp)
                                                         fp.cmbType.SelectedItem = "大便失禁训练"
                                                         fp.btnDefault.PerformClick()
                                                         fp.Button1.PerformClick()
                                                         fp.btnOK.PerformClick()
                                                     End Sub) OrElse
                    Once(Of frmBioGeneral)(f, Sub(fg)
                                                  strMusic = String.Join(",", fg.ListBox1.Items.Cast(Of Object)())
                                                  fg.ListBox1.SelectedIndex = 0
                                                  fg.SelectedBtn.PerformClick()
                                                  fg.btnOK.PerformClick()
                                              End Sub) OrElse
                    Once(Of frmBiofeedBackDirectX)(f, Sub(fb)
                                                          fb.tspCatheterSetup.PerformClick()
                                                          fb.tspBtnPra.PerformClick()
                                                          strTitle = fb.Text
                                                          fb.MenuSGern.PerformClick()
                                                          fb.tspbtnSound.PerformClick()
                                                          fb.tspbtnStart.PerformClick()
                                                          fb.tspBtnWave.PerformClick()
                                                          ' Saving is requested only after the form has kept
                                                          ' at least 10 samples.
                                                          Wait(60000, Function() Samples(fb) >= 10)
                                                          fb.MenuOSave.PerformClick()
                                                          ' Pause is clicked twice; the text captured in
                                                          ' between (取消暂停) shows that it toggles, and training
                                                          ' goes on afterwards.
                                                          fb.tspbtnPause.PerformClick()
                                                          strPause = fb.tspbtnPause.Text
                                                          fb.tspbtnPause.PerformClick()
                                                          Dim mScreenSave = GetType(frmBiofeedBackDirectX).GetMethod("ScreenSave", BindingFlags.NonPublic Or BindingFlags.Instance)
                                                          ' Two scores are saved as the draw thread would save
                                                          ' them. The report below shows two trainings, the
                                                          ' second one current with 42 and 8 points, and the
                                                          ' folder gets 1.data and 2.data.
                                                          mScreenSave.Invoke(fb, {30, 10})
                                                          mScreenSave.Invoke(fb, {42, 8})
                                                          Dim iAt As Integer = Samples(fb)
                                                          Wait(60000, Function() Samples(fb) >= iAt + 10)
                                                          Dim bmp = DirectCast(fb.PicBackground.BackgroundImage, Bitmap)
                                                          ' Every other pixel in each direction is checked;
                                                          ' more than 100 non-white samples are taken as proof
                                                          ' that the training scene was drawn.
                                                          For x As Integer = 0 To bmp.Width - 1 Step 2
                                                              For y As Integer = 0 To bmp.Height - 1 Step 2
                                                                  If bmp.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then iInk += 1
                                                              Next
                                                          Next
                                                          fb.tspbtnStop.PerformClick()
                                                          iSamples = Samples(fb)
                                                          fb.tspBtnClose.PerformClick()
                                                          bClosed = True
                                                      End Sub)
            End Function)
        Assert.True(bClosed)
        Assert.DoesNotContain(seen.Keys, Function(k) k.ToUpper().Contains("ERROR"))
        Assert.Equal("大便失禁康复治疗  病人编号:P001   病人姓名:张三", strTitle)
        Assert.Equal("取消暂停", strPause)
        Assert.True(iInk > 100)
        Assert.Equal("suzhou.wav", strMusic)
        Assert.Equal({"3", "False", "False", "False"}, File.ReadAllLines(Path.Combine(Application.StartupPath, "ini", "BIOGENERAL")))
        ' As chosen in the setup dialog: one abdomen channel, three sphincter channels.
        Assert.Equal({"0", "0", "0", "0", "2", "1", "1", "1"}, File.ReadAllLines(Path.Combine(Application.StartupPath, "ini", "BIO4Set.ini")).Skip(1).Take(8))
        Dim lines = File.ReadAllLines(Path.Combine(Application.StartupPath, "biofiles", "10000张三.bio"))
        ' The record's fourth line is the sample count n. Samples follow as 2n lines, two per
        ' sample, so with n = 12 the trailer starts at index 28.
        Dim n As Integer = CInt(lines(3))
        Assert.Equal({"bio", "大便失禁训练"}, lines.Skip(1).Take(2))
        Assert.Equal(iSamples, n)
        ' With no efforts logged in the record, both trailer sections carry a count of 0.
        Assert.Equal({"写入训练坐标时间", "0", "写入训练压力值", "0"}, lines.Skip(4 + 2 * n))
        ' The backslash path works on any platform because the stub connection turns backslashes
        ' into the platform's separator.
        Using cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Data\GI.mdb")
            cnn.Open()
            Dim row = Rows(cnn, "SELECT 病人编号, 操作编号, 操作类型, 操作名称, 数据路径, 医生, 操作者, 结束时间 FROM Study").Single()
            ' StartsWith is used because the end time goes on past the date.
            Assert.StartsWith("P001|10000|生物反馈-大便失禁|BIO4|\biofiles\10000张三.bio|王医生|李护士|" & Now.ToString("yyyy-MM-dd"), row)
        End Using
        Assert.Equal({"1.data", "10000.ini", "2.data"}, Directory.GetFiles(Path.Combine(Application.StartupPath, "biofiles", "10000")).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s))
        Assert.Equal("总共有2次训练，当前是第2次训练|42 分|8 分|" & Screen.PrimaryScreen.Bounds.Width, strReport)
    End Sub

    ' The score of one effort is the mean pressure of its samples, each capped at the target: for
    ' the squeeze (1) from 0 up, for the anal relaxation of constipation training (2) raised by 10
    ' from -10 up.
    <Fact>
    Public Sub EffortIsScoredFromItsPressures()
        ' Only a fresh database is needed; the form is constructed but never shown.
        NewDatabase().Close()
        Using frm As New frmBiofeedBackDirectX
            ' The expected 25 is the mean of all six values after 60 and 99 are cut to 50 and -5
            ' is raised to 0: 150 / 6.
            Assert.Equal(25, frm.CalculateRectangle2016(1, {10, 60, 40, -5, 0, 99}, 5, 50, 50))
            Assert.Equal(14, frm.CalculateRectangle2016(2, {5, 15, -3, -20}, 4, 10, 10))
            ' With only negative pressures, every value becomes 0, so the score is 0.
            Assert.Equal(0, frm.CalculateRectangle2016(1, {-5, -1}, 2, 50, 50))
        End Using
    End Sub

    ' A three-minute record of incontinence training as the training form writes it, with one
    ' effort (samples 600 to 700, target 40), replayed by a double-click on its study.
    <Fact>
    Public Sub RecordReplaysWithZoomScrollAndColours()
        NewInstall("P001", "10001", "生物反馈-大便失禁", "\biofiles\10001张三.bio")
        ' The record follows the layout the training form writes: version, bio, training type,
        ' sample count 1800, then two lines per sample. The pressure is 45 for samples 600 to 699
        ' and 20 elsewhere.
        Dim lines As New List(Of String) From {GetType(frmMain).Assembly.GetName().Version.ToString(), "bio", "大便失禁训练", "1800"}
        For i As Integer = 0 To 1799
            lines.Add("5")
            lines.Add(If(i >= 600 AndAlso i < 700, "45", "20"))
        Next
        ' The trailer's counts give how many values follow: two for the effort's start and end
        ' (600, 700), one for its target 40.
        lines.AddRange({"写入训练坐标时间", "2", "600", "700", "写入训练压力值", "1", "40"})
        File.WriteAllLines(Path.Combine(Application.StartupPath, "biofiles", "10001张三.bio"), lines)
        Dim strTitle As String = "", iMax As Integer, iClr As Integer
        Dim seen = InMainWindow(
            Sub(frm)
                ClickRow(frm.dgPatient, "P001")
                frm.dgPatientData.CurrentCell = frm.dgPatientData.Rows(0).Cells(0)
                Raise(frm.dgPatientData, "OnDoubleClick", EventArgs.Empty)
            End Sub,
            Function(f) Once(Of frmDisplayVirtualBio)(f, Sub(fv)
                                                             strTitle = fv.Text
                                                             iMax = fv.HScrollBarMax.Maximum
                                                             fv.tspXbtn_f.PerformClick()
                                                             fv.tspYbtn_s.PerformClick()
                                                             fv.HScrollBarMax.Value = 100
                                                             fv.ClrDialog.Color = Color.Yellow
                                                             fv.btnClr2.PerformClick()
                                                             iClr = fv.btnClr2.BackColor.ToArgb()
                                                             fv.DialogResult = DialogResult.Cancel
                                                         End Sub))
        ' Any Error or Warning key is joined with its text, so a failure shows the message rather
        ' than just a count.
        Assert.Equal("", String.Join(";", seen.Where(Function(k) k.Key.Contains("Error") OrElse k.Key.Contains("Warning")).Select(Function(k) k.Key & "=" & k.Value)))
        Assert.Equal("生物反馈——大便失禁康复治疗数据浏览", strTitle)
        ' The scroll range is read before the zoom buttons can change it.
        Assert.Equal(359, iMax)
        Assert.Equal(Color.Yellow.ToArgb(), iClr)
        ' The chosen colour is stored as its ARGB integer on the third line of virtualBioClr.
        Assert.Equal(Color.Yellow.ToArgb().ToString(), File.ReadAllLines(Path.Combine(Application.StartupPath, "ini", "virtualBioClr"))(2))
    End Sub

End Class

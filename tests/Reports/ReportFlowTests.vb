Imports ManometryApp

' The study list of the main window with a study recorded through ClsSaveData: 分析数据 runs the
' stand-in analyser, 报告打印 imports its results into the report form, which saves them and
' prints through RP; 导出数据 and 删除数据.
Public Class ReportFlowTests

    ' Records 60 s at 10 samples a second on 4 channels as the measuring forms do (SaveDataF, the
    ' samples, Confirmed_SaveData); row(i) gives the pressures of sample i, mark(i) its event code;
    ' setFormState sets what the measuring form leaves besides.
    Private Shared Sub Record(ByVal iType As Integer, ByVal sLocation() As Single, ByVal row As Func(Of Integer, Single()), ByVal mark As Func(Of Integer, Integer), Optional ByVal setFormState As Action = Nothing)
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别, 标识) VALUES (?, ?, ?, ?)", "P001", "张三", "男", 1)
        End Using
        If setFormState IsNot Nothing Then setFormState()
        For i As Integer = 0 To 7
            CatheterLocationArray(i) = If(i < 4, sLocation(i), 0)
            CatheterSensorSetupArray(i) = If(i < 4, 1, 0)
        Next
        strPatientNumber = "P001" : strPatientID = "P001" : strPatientName = "张三"
        strCatheterName = "液态4通道" : strCatheterType = "液态"
        CurrentRunChannels = 4 : savingRate = 10 : OperationType = iType
        For Each strFolder In {"esofiles", "anofiles"}
            Directory.CreateDirectory(Path.Combine(Application.StartupPath, strFolder))
        Next
        Call New Class1().LinkAccess()
        WhileDialogs(Sub() Assert.True(New ClsSaveData().SaveDataF(iType)))
        For i As Integer = 0 To 599
            row(i).CopyTo(SaveData, i * 4)
            eventArray(i) = mark(i)
        Next
        SaveDataIndex = 2400
        fileLength = SaveDataIndex - 1
        Call New ClsSaveData().Confirmed_SaveData()
    End Sub

    ' By sensor position UES (resting 60), middle and lower body (resting 5) and LES (resting 25).
    ' A wet swallow (201) every 15 s relaxes the LES to 5 for 5 s and passes a wave of 60 mmHg
    ' over the middle and, 1 s and 8 cm later, of 80 mmHg over the lower body.
    Private Shared Sub RecordEso()
        Record(0, {18, 25, 33, 40},
               Function(i)
                   Dim k As Integer = i Mod 150 - 100
                   Return {60, 5 + If(Math.Abs(k - 20) <= 5, 60 - 12 * Math.Abs(k - 20), 0),
                           5 + If(Math.Abs(k - 30) <= 5, 80 - 16 * Math.Abs(k - 30), 0), If(k >= 0 AndAlso k < 50, 5, 25)}
               End Function,
               Function(i) If(i Mod 150 = 100, 201, 0))
    End Sub

    ' The main window as it starts, on the liquid catheter; the stand-ins lie beside the program.
    Private Shared Function StartMain() As frmMain
        For Each strExe In {"ESOM.exe", "ANOM.exe"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strExe), Path.Combine(Application.StartupPath, strExe), True)
        Next
        Dim frm As New frmMain
        WhileDialogs(Sub() frm.Show(),
            Function(f)
                Dim fh = TryCast(f, frmHardSelected)
                If fh Is Nothing Then Return False
                If fh.Tag Is Nothing Then
                    fh.Tag = "OK"
                    fh.rdoLiquid.Checked = True
                    fh.BeginInvoke(New Action(AddressOf fh.btnOK.PerformClick))
                End If
                Return True
            End Function)
        Return frm
    End Function

    ' 分析数据 on the selected study, waiting for the stand-in's result files; returns the values
    ' it wrote, then its summary line.
    Private Shared Function Analyse(ByVal frm As frmMain, ByVal strFolder As String, ByVal strName As String) As String()
        Dim strResult As String = Path.Combine(Application.StartupPath, strFolder, strName & "1.txt")
        File.Delete(strResult)
        frm.RMAnalysis.PerformClick()
        Dim dtGiveUp As Date = Now.AddMinutes(1)
        Do Until File.Exists(strResult) OrElse Now > dtGiveUp
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Loop
        Dim strText As String = File.ReadAllText(strResult)
        Return File.ReadAllLines(Path.Combine(Application.StartupPath, strFolder, strName & "2.txt")).Concat({strText.Substring(strText.IndexOf("# ") + 2)}).ToArray()
    End Function

    ' 报告打印: the report form is read, then edited, saved and printed by edit; the preview's
    ' parameters come back.
    Private Shared Function Report(ByVal frm As frmMain, ByVal edit As Func(Of Form, String)) As Dictionary(Of String, String)
        Dim strShown As String = Nothing
        Dim seen = WhileDialogs(Sub() frm.RMReport.PerformClick(),
            Function(f)
                If Not f.Name.StartsWith("frmReport_") Then Return False
                If strShown Is Nothing Then f.BeginInvoke(New Action(Sub() strShown = edit(f)))
                strShown = If(strShown, "")
                Return True
            End Function)
        seen("shown") = strShown
        Return seen
    End Function

    <Fact>
    Public Sub RecordedEsoStudyIsAnalysedShownSavedAndPrinted()
        RecordEso()
        Dim frm = StartMain()
        Try
            Assert.Equal("eso", rptFilename)
            Dim v() As String = Analyse(frm, "esofiles", "SolmenoESOResult")
            Dim p = Report(frm, Function(f)
                                    Dim frmESO = DirectCast(f, frmReport_ESO)
                                    Dim strShown = frmESO.txt_LESPressure.Text & "|" & frmESO.txt_SGsudu.Text & "|" & frmESO.txt_Result.Text
                                    frmESO.txt_success.Text = "90"
                                    frmESO.txt_Suggest.Text = "随访"
                                    frmESO.txt_Result.Text = "食管动力正常"
                                    frmESO.tspBtnOK.PerformClick()
                                    frmESO.tspBtnPrint.PerformClick()
                                    frmESO.DialogResult = DialogResult.Cancel
                                    Return strShown
                                End Function)
            ' The analyser's LES resting pressure, propagation speed and summary line are shown, then
            ' saved and printed with the edits.
            Assert.Equal(v(4) & "|" & v(v.Length - 2) & "|" & v(v.Length - 1), p("shown"))
            Assert.Contains("title:Information", p.Keys)
            Assert.Equal("胃肠动力中心|食管测压报告", p("主标题") & "|" & p("副标题"))
            Assert.Equal("张三", p("txtName"))
            Assert.Equal(v(4), p("LES压力"))
            Assert.Equal(v(10), p("远段压力"))
            Assert.Equal(v(v.Length - 2), p("推进速度"))
            Assert.Equal("90%", p("成功率"))
            Assert.Equal("食管动力正常", p("结论"))
            Assert.Equal("随访", p("其它"))
        Finally
            WhileDialogs(Sub() frm.Dispose())
        End Try
    End Sub

    ' Channel 1 is the rectum (resting 10), channels 2 to 4 the sphincter (resting 60, 20 and 15).
    ' A squeeze (221) at 10 s raises it to 180 for 5 s; a RAIR balloon of 20 ml (620) at 20 s lets
    ' it fall to 40; a strain (222) at 30 s raises the rectum to 55 and lets the sphincter fall to
    ' 30; then the first sensation, urge, distress and maximum at 30, 80, 120 and 180 ml.
    <Fact>
    Public Sub RecordedAnoStudyIsAnalysedShownSavedAndPrinted()
        Record(1, {0, 1, 2, 3},
               Function(i) {If(i >= 300 AndAlso i < 350, 55, 10),
                            If(i >= 100 AndAlso i < 150, 180, If(i >= 200 AndAlso i < 230, 40, If(i >= 300 AndAlso i < 350, 30, 60))), 20, 15},
               Function(i) If(i = 100, 221, If(i = 200, 620, If(i = 300, 222, If(i = 400, 1030, If(i = 450, 1380, If(i = 480, 1720, If(i = 500, 2080, 0))))))),
               Sub()
                   bAS = {False, True, True, True, False, False, False, False}
                   gSphincterLength = 3.5
               End Sub)
        Dim frm = StartMain()
        Try
            Assert.Equal("ano", rptFilename)
            Dim v() As String = Analyse(frm, "anofiles", "SolmenoANOMResult")
            Dim p = Report(frm, Function(f)
                                    Dim frmANO = DirectCast(f, frmReport_ANO)
                                    Dim strShown = frmANO.txt_gangjxy.Text & "|" & frmANO.txt_gangssy.Text & "|" & frmANO.txt_zhimoni.Text & "|" & frmANO.txt_feel4.Text
                                    frmANO.txt_gangjxy.Text = "62"
                                    frmANO.txt_Result.Text = "未见异常"
                                    frmANO.txt_suggest.Text = "复查"
                                    frmANO.btnOK.PerformClick()
                                    frmANO.btnPrint.PerformClick()
                                    frmANO.DialogResult = DialogResult.Cancel
                                    Return strShown
                                End Function)
            ' The analyser's resting pressure, squeeze increase, push pressure and maximum volume are
            ' shown; the edited resting pressure is saved and printed, the squeeze maximum printed as
            ' resting pressure plus increase.
            Assert.Equal(v(2) & "|" & v(3) & "|" & v(6) & "|" & v(14), p("shown"))
            Assert.Equal("62", p("肛管静息压"))
            Assert.Equal(CStr(62 + CSng(v(3))), p("肛管收缩Max"))
            Assert.Equal(v(4), p("肛管收缩Time"))
            Assert.Equal(v(5), p("抑制反射"))
            Assert.Equal(v(6), p("模拟排便直肠压"))
            Assert.Equal(v(9) & "%", p("模拟松驰"))
            Assert.Equal(v(13), p("窘迫感觉"))
            Assert.Equal(v(v.Length - 1), p("主要结果"))
            Assert.Equal("未见异常", p("结论"))
            Assert.Equal("复查", p("建议"))
        Finally
            WhileDialogs(Sub() frm.Dispose())
        End Try
    End Sub

    <Fact>
    Public Sub ExportWritesTheStudyFile()
        RecordEso()
        Dim strSource As String = Path.Combine(Application.StartupPath, "esofiles", "10000张三.eso")
        Dim strTarget As String = Path.Combine(Path.GetTempPath(), "export-" & Guid.NewGuid().ToString("N") & ".eso")
        Dim frm = StartMain()
        Try
            Dim seen = WhileDialogs(Sub() frm.RMExport.PerformClick(),
                Function(f)
                    If TypeOf f Is frmExperot Then
                        If f.Tag Is Nothing Then f.BeginInvoke(New Action(Sub() DirectCast(f, frmExperot).btnExport.PerformClick()))
                        f.Tag = "导出"
                        Return True
                    End If
                    Dim cmbName = AllControls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.Text = "10000张三.eso")
                    If cmbName Is Nothing Then Return f.Tag IsNot Nothing
                    f.Tag = "保存"
                    cmbName.Text = strTarget
                    f.BeginInvoke(New Action(AddressOf AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick))
                    Return True
                End Function)
            Assert.Contains("title:信息提示", seen.Keys)
            Assert.Equal(File.ReadAllBytes(strSource), File.ReadAllBytes(strTarget))
        Finally
            WhileDialogs(Sub() frm.Dispose())
            File.Delete(strTarget)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheStudyAndItsFile()
        RecordEso()
        Dim frm = StartMain()
        Try
            Dim seen = WhileDialogs(Sub() frm.RMDeleteData.PerformClick())
            Assert.Contains("title:Warning", seen.Keys)
            Assert.False(File.Exists(Path.Combine(Application.StartupPath, "esofiles", "10000张三.eso")))
            Assert.Equal(0, frm.dgPatientData.RowCount)
        Finally
            WhileDialogs(Sub() frm.Dispose())
        End Try
    End Sub

End Class

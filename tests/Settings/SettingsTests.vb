Imports System.Drawing
Imports ManometryApp

' The 编辑, 工具 and 帮助 menus: system options, backup and restore, event log, help documents,
' registration, and the SAS/SDS questionnaire of the 操作 menu.
Public Class SettingsTests

    ' 系统选项 as frmMain opens it: each page changed and applied, then read back by the loaders
    ' frmMain and the study forms call, after the values in memory are reset to the defaults.
    <Fact>
    Public Sub SystemOptionsAreReadBackByTheirLoaders()
        ' Only the side effect of NewDatabase is wanted, so the connection it returns is disposed
        ' at once.
        NewDatabase().Dispose()
        ' These four option files are deleted so that the loaders below can only read what this
        ' test's dialog writes.
        For Each strFile In {"SystemClrSetup.clr", "EsoProject001.e", "ano_daohang.a", "Bioproject001.b"}
            File.Delete(Path.Combine(Application.StartupPath, "ini", strFile))
        Next
        ' Puts the defaults in memory before the dialog opens, as the program has them when 系统选项
        ' is chosen.
        Dim cls As New Class1
        cls.ReCreateSystemColorSet()
        cls.InitializationEsoParameter()
        cls.InitializationAnoParameter()
        cls.InitializationBioParameter()
        ' Set the first time the dialog is seen, so ChangeEachPage is queued once even though the
        ' answer runs again for the same form.
        Dim bDone As Boolean
        Dim seen = WhileDialogs(Sub() Call New frmSystemSetup().ShowDialog(),
            Function(f)
                Dim frm = TryCast(f, frmSystemSetup)
                If frm Is Nothing Then Return False
                If bDone Then Return True
                bDone = True
                frm.BeginInvoke(New Action(Sub() ChangeEachPage(frm)))
                Return True
            End Function)
        ' Exactly one message box appeared, titled ManometryApp; the keys of seen are the titles
        ' of the boxes that were answered.
        Assert.Equal({"title:ManometryApp"}, seen.Keys)

        ' Resets memory to the defaults again, so the assertions can pass only through what each
        ' Load method reads from its file.
        cls.ReCreateSystemColorSet()
        cls.InitializationEsoParameter()
        cls.InitializationAnoParameter()
        cls.InitializationBioParameter()
        ' Set apart from the chosen values (3 and True), so the assertions below prove that
        ' LoadClrSetup restored them.
        pen_size = 2
        bAutoPatientNo = False
        Assert.True(cls.LoadClrSetup())
        Assert.Equal("Red", channelClr(0).Name)
        Assert.Equal(3, pen_size)
        Assert.True(bAutoPatientNo)
        Assert.Equal(15.0F, channelNumber.fFont.Size)
        Assert.True(cls.LoadEsoParameter())
        Assert.Equal(12, EsoProject_Flow.Mano_wetNum)
        ' Showing the oesophageal page keeps the stored multi-channel LES type.
        Assert.Equal(2, EsoProject_Flow.LES_type)
        Assert.True(cls.LoadAnoParameter())
        ' Entry 1 is the flow picked by ListBox1 index 1 in ChangeEachPage, with 7 strains and
        ' RAIR cleared. Entry 0 was not edited and keeps RAIR on.
        Assert.Equal(7, ANO_Daohang(1).Train_StrainCount)
        Assert.False(ANO_Daohang(1).TrainRAIR)
        Assert.True(ANO_Daohang(0).TrainRAIR)
        Assert.True(cls.LoadBioParameter())
        ' Entry 0 matches ListBox2 index 0, where cmbf_max was set to 35.
        Assert.Equal(35, Bio_Project(0).fu_Max)
    End Sub

    ' Runs from the form's message loop, not from the answering timer, so the message boxes the
    ' steps open are answered.
    Private Sub ChangeEachPage(ByVal frm As frmSystemSetup)
        ' Picks the first colour entry before choosing Red, so the colour applies to channel 1
        ' (channelClr(0)).
        frm.ListBox_Color.SelectedIndex = 0
        frm.ComboBox1.Text = "Red"
        frm.ComBo_pen.Text = "3"
        frm.ckbAutoNo.Checked = True
        ' Each page is applied before the tab changes; skipping an apply would leave that page's
        ' file unwritten.
        frm.btnGeneral_App.PerformClick()
        frm.TabControl1.SelectedIndex = 1
        frm.cmbWet_num.Text = "12"
        frm.btnEso_App.PerformClick()
        frm.TabControl1.SelectedIndex = 2
        ' Selecting the flow first decides which ANO_Daohang entry the strain count and RAIR box
        ' edit.
        frm.ListBox1.SelectedIndex = 1
        frm.cmbStrain.Text = "7"
        frm.chRAIR.Checked = False
        frm.btn_anoApp.PerformClick()
        frm.TabControl1.SelectedIndex = 3
        frm.ListBox2.SelectedIndex = 0
        frm.cmbf_max.Text = "35"
        ' The bio page is confirmed with its OK button rather than an apply button, as the last
        ' step.
        frm.btnOK_bio.PerformClick()
    End Sub

    ' 恢复默认值 of the anorectal page writes the default flows to their file, read back by its
    ' loader.
    <Fact>
    Public Sub AnoDefaultsAreRestoredToTheirFile()
        NewDatabase().Dispose()
        Dim cls As New Class1
        cls.InitializationAnoParameter()
        Dim strShown As String = Nothing
        Dim seen = WhileDialogs(Sub() Call New frmSystemSetup().ShowDialog(),
            Function(f)
                Dim frm = TryCast(f, frmSystemSetup)
                If frm Is Nothing Then Return False
                ' The tab index doubles as the done flag: once it is 2, later calls for this form
                ' only return True.
                If frm.TabControl1.SelectedIndex = 2 Then Return True
                frm.TabControl1.SelectedIndex = 2
                frm.ListBox1.SelectedIndex = 1
                ' Set away from the default, so reading "5" after 恢复默认值 proves the reset took
                ' place.
                frm.cmbStrain.Text = "7"
                ' Queued to run from the form's message loop, so the Warning box that appears in
                ' between can be answered.
                frm.BeginInvoke(New Action(Sub()
                                               frm.btnDefault_ano.PerformClick()
                                               strShown = frm.cmbStrain.Text
                                               frm.btn_anoOK.PerformClick()
                                           End Sub))
                Return True
            End Function)
        ' A single box, titled Warning, appears during the whole sequence.
        Assert.Equal({"title:Warning"}, seen.Keys)
        Assert.Equal("5", strShown)
        ' Clears memory again, so the fives asserted below come from the file the default button
        ' wrote.
        cls.InitializationAnoParameter()
        Assert.True(cls.LoadAnoParameter())
        Assert.Equal(5, ANO_Daohang(1).Train_StrainCount)
        ' The squeeze count of flow 0 is asserted as 5 as well.
        Assert.Equal(5, ANO_Daohang(0).Train_SquezzeCount)
    End Sub

    ' 波形颜色 from frmMain's menu: the colour picked for channel 1 goes to its pen, the other
    ' pens keep the colours in use.
    <Fact>
    Public Sub WaveColorChangesThePens()
        NewDatabase().Dispose()
        ' Deleted so the existence check at the end proves that the colour dialog writes this
        ' file.
        File.Delete(Path.Combine(Application.StartupPath, "ini", "iniWaveColor.ini"))
        Assert.True(New Class1().LinkAccess())
        ' Every WaveClr entry starts blue, so a pen that keeps its colour in use reads Blue.
        For i As Integer = 0 To 9
            WaveClr(i) = Color.Blue
        Next
        Using frm As New frmMain
            WhileDialogs(Sub() frm.tspMenuColor.PerformClick(),
                Function(f)
                    Dim frmColor = TryCast(f, frmWaveColor)
                    If frmColor Is Nothing Then Return False
                    ' BackColor acts as the done flag: Red is set and OK is clicked only once, and
                    ' later calls just return True.
                    If frmColor.BtnColor1.BackColor <> Color.Red Then
                        frmColor.BtnColor1.BackColor = Color.Red
                        frmColor.BeginInvoke(New Action(AddressOf frmColor.btnOK.PerformClick))
                    End If
                    Return True
                End Function)
        End Using
        ' Only pen 0 (channel 1) takes the picked red; pen 1 keeps the blue set above.
        Assert.Equal(Color.Red, WaveColor(0).Color)
        Assert.Equal(Color.Blue, WaveColor(1).Color)
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "ini", "iniWaveColor.ini")))
    End Sub

    ' 数据备份恢复 as tspMenuBack_Click makes it: a backup into the chosen folder, then the restore
    ' behind the password puts the backed-up database back. The dialog is shown without a modal
    ' loop of its own, since the restore's Application.Exit ends only the innermost loop under
    ' Mono; the restart it then starts only prints Mono's version (MONO_ENV_OPTIONS).
    ' A site that sets its own RestorePassword in ManometryApp.exe.config is not opened by the
    ' shipped word.
    <Fact>
    Public Sub RestoreAsksForTheSitesOwnPassword()
        NewDatabase().Close()
        ' My.MySettings is reached through reflection on the program's assembly, and its Default
        ' instance is changed in memory.
        Dim settings = DirectCast(GetType(frmMain).Assembly.GetType("ManometryApp.My.MySettings").GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
        settings("RestorePassword") = "门诊2026"
        Try
            Using frm As New frmDatabaseBack
                Dim seen = WhileDialogs(Sub()
                                            frm.Show()
                                            frm.btnReback.PerformClick()
                                        End Sub,
                    Function(f)
                        ' Types the shipped word "Admin". Returning False leaves every box,
                        ' including the password box, to WhileDialogs.
                        If f.Text = "系统恢复" Then AllControls(f).OfType(Of TextBox)().First().Text = "Admin"
                        Return False
                    End Function)
                ' The password box followed by a Warning means the restore did not go on with the
                ' shipped word.
                Assert.Equal({"title:系统恢复", "title:Warning"}, seen.Keys)
            End Using
        Finally
            ' Reload drops the in-memory password, so later tests see the configured value again.
            settings.Reload()
        End Try
    End Sub

    <Fact>
    Public Sub BackupCopiesTheDataFoldersAndRestoreReplacesTheDatabase()
        ' A fresh folder in the temp directory for this backup.
        Dim strBak As String = Path.Combine(Path.GetTempPath(), "ManometryBackup" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strBak)
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称) VALUES (?, ?)", "P001", "张三")
        End Using
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "esofiles"))
        ' A marker file whose copy in the backup set is checked below.
        File.WriteAllText(Path.Combine(Application.StartupPath, "esofiles", "P001.eso"), "eso")
        Dim frm As New frmDatabaseBack
        Dim seen = WhileDialogs(Sub()
                                    frm.Show()
                                    frm.txtPath.Text = strBak
                                    frm.btnBackup.PerformClick()
                                End Sub)
        Assert.Equal({"title:Information"}, seen.Keys)
        ' The backup set is a folder named Medbak followed by today's date in yyyy-MM-dd form,
        ' inside the chosen folder.
        Dim strSet As String = Path.Combine(strBak, "Medbak" & Date.Today.ToString("yyyy-MM-dd"))
        Assert.True(File.Exists(Path.Combine(strSet, "Data", "GI.mdb")))
        Assert.Equal("eso", File.ReadAllText(Path.Combine(strSet, "esofiles", "P001.eso")))

        Using cnn As New System.Data.OleDb.OleDbConnection("Data Source=" & Application.StartupPath & "\Data\GI.mdb")
            cnn.Open()
            ' Added after the backup, so after the restore the table must hold P001 alone.
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称) VALUES (?, ?)", "P002", "李四")
        End Using
        ' Opens the program's shared connection again before the restore is started.
        Assert.True(New Class1().LinkAccess())
        Dim strOptions As String = Environment.GetEnvironmentVariable("MONO_ENV_OPTIONS")
        Dim seenSelf As Dictionary(Of String, String) = Nothing
        ' The restart that the restore starts then only prints the runtime version; the previous
        ' value is put back in Finally.
        Environment.SetEnvironmentVariable("MONO_ENV_OPTIONS", "--version")
        Try
            seen = WhileDialogs(Sub() frm.btnReback.PerformClick(),
                Function(f)
                    If f.Text = "系统恢复" Then AllControls(f).OfType(Of TextBox)().First().Text = "Admin"
                    Dim frmRestore = TryCast(f, frmApmXY)
                    If frmRestore Is Nothing Then Return False
                    ' An empty path is the done flag: the backup's GI.mdb is filled in and OK is
                    ' queued only once.
                    If frmRestore.txtPath.Text = "" Then
                        frmRestore.txtPath.Text = Path.Combine(strSet, "Data", "GI.mdb")
                        frmRestore.BeginInvoke(New Action(AddressOf frmRestore.btnOK.PerformClick))
                    End If
                    Return True
                End Function)
            ' The database itself chosen as the backup stays as it is.
            seenSelf = WhileDialogs(Sub() Call New frmApmXY().ShowDialog(),
                Function(f)
                    Dim frmSelf = TryCast(f, frmApmXY)
                    If frmSelf Is Nothing Then Return False
                    If frmSelf.txtPath.Text = "" Then
                        frmSelf.txtPath.Text = Application.StartupPath & "\Data\GI.mdb"
                        frmSelf.BeginInvoke(New Action(AddressOf frmSelf.btnOK.PerformClick))
                    End If
                    Return True
                End Function)
        Finally
            Environment.SetEnvironmentVariable("MONO_ENV_OPTIONS", strOptions)
        End Try
        Assert.Equal({"title:系统恢复", "title:Information"}, seen.Keys)
        Assert.Equal({"title:Information"}, seenSelf.Keys)
        Using cnn As New System.Data.OleDb.OleDbConnection("Data Source=" & Application.StartupPath & "\Data\GI.mdb")
            cnn.Open()
            Using cmd As New System.Data.OleDb.OleDbCommand("SELECT 病人编号 FROM Patient", cnn)
                Using dr = cmd.ExecuteReader()
                    ' Exactly one row, P001, so the restore replaced the database that held P002.
                    Assert.True(dr.Read())
                    Assert.Equal("P001", dr.GetString(0))
                    Assert.False(dr.Read())
                End Using
            End Using
        End Using
        Directory.Delete(strBak, True)
    End Sub

    ' 事件日志查看: the entries between two dates, over the turn of a year.
    <Fact>
    Public Sub EventLogShowsTheEntriesBetweenTwoDates()
        Using cnn = NewDatabase()
            ' Five entries: one before the range, three inside it across the turn of a year, and
            ' one after it.
            For Each d In {New Date(2025, 11, 28), New Date(2025, 12, 30), New Date(2026, 1, 5), New Date(2026, 1, 20), New Date(2026, 2, 3)}
                ' The time is stored in the culture's short date form; the summary holds the date
                ' in ISO form, which the test reads back to identify each row.
                Execute(cnn, "insert into Eventlog (事件发生时间,功能模块,事件摘要) values (?,?,?)", Format(d, "Short Date"), "测试", d.ToString("yyyy-MM-dd"))
            Next
        End Using
        Assert.True(New Class1().LinkAccess())
        Dim lst As New List(Of String)
        WhileDialogs(Sub() Call New frmEvent_log().ShowDialog(),
            Function(f)
                Dim frm = TryCast(f, frmEvent_log)
                If frm Is Nothing Then Return False
                ' Tag marks a form that has already been answered, so the filter runs only once.
                If frm.Tag IsNot Nothing Then Return True
                frm.Tag = "OK"
                frm.Datetime1.Value = New Date(2025, 12, 1)
                frm.Datetime2.Value = New Date(2026, 1, 31)
                ' Runs on the form's loop: OK filters the grid, column 2 (the summary) is read
                ' while skipping the new-row placeholder, then the form is closed.
                frm.BeginInvoke(Sub()
                                    frm.btnOK.PerformClick()
                                    For Each row As DataGridViewRow In frm.dgView.Rows
                                        If Not row.IsNewRow Then lst.Add(row.Cells(2).Value.ToString())
                                    Next
                                    frm.btnClose.PerformClick()
                                End Sub)
                Return True
            End Function)
        Assert.Equal({"2025-12-30", "2026-01-05", "2026-01-20"}, lst)
    End Sub

    ' SAS/SDS检测 is refused without a selected patient, and opens the questionnaire of the
    ' selected one.
    <Fact>
    Public Sub SasSdsOpensTheQuestionnaireOfTheSelectedPatientOnly()
        NewDatabase().Dispose()
        Assert.True(New Class1().LinkAccess())
        Dim lstText As New List(Of String)
        Using frm As New frmMain
            ' With no patient selected, exactly one box appears, and its text carries the refusal.
            Dim seen = WhileDialogs(Sub() frm.tspMenu_SAS.PerformClick())
            Assert.Contains("请先选择要做检查的病人ID！", seen.Values.Single())
            ' Sets the globals the menu item reads, as if a patient had been selected in the main
            ' window.
            strPatientNumber = "P001" : strPatientName = "张三" : strGender = "男" : strAge = "50"
            WhileDialogs(Sub() frm.tspMenu_SAS.PerformClick(),
                Function(f)
                    If f.Text <> "焦虑抑郁自评(SAS/SDS)" Then Return False
                    ' Label texts are taken once, on the first call; the form is then cancelled.
                    If lstText.Count = 0 Then lstText.AddRange(AllControls(f).OfType(Of Label)().Select(Function(l) l.Text))
                    f.DialogResult = DialogResult.Cancel
                    Return True
                End Function)
        End Using
        Assert.Contains("病人编号：P001    姓名：张三    性别：男    年龄：50", lstText)
    End Sub

    ' 帮助 and 系统更新: the documents and the updater are not shipped, so each item gives the
    ' program's own message; 软件注册 is refused and the program goes on unregistered.
    <Fact>
    Public Sub HelpItemsGiveTheirMessagesAndRegistrationIsRefused()
        NewDatabase().Dispose()
        Assert.True(New Class1().LinkAccess())
        Using frm As New frmMain
            Dim seen = WhileDialogs(Sub()
                                        frm.tspMenuHelp.PerformClick()
                                        frm.tspMenu_update.PerformClick()
                                        frm.软件注册ToolStripMenuItem.PerformClick()
                                    End Sub)
            ' Three items but only two keys: the keys are distinct titles, so boxes that share a
            ' title count once.
            Assert.Equal({"title:ManometryApp", "title:Warning"}, seen.Keys)
        End Using
    End Sub

End Class

Imports ManometryApp

' The main window's patient, doctor, catheter, search and programme jobs, with the program started
' as it starts itself.
Public Class MainWindowTests

    ''' <summary>
    ''' Each toolbar button and guide link is pressed once, and the titles of the windows they open
    ''' are then looked for among the returned keys.
    ''' </summary>
    <Fact>
    Public Sub ToolbarAndGuideOpenTheirJobs()
        Using cnn = NewDatabase()
            ' A doctor is put in so that cmbDoctor has 王医生 to offer.
            Execute(cnn, "INSERT INTO Person (医生编号, 医生名字, 职务) VALUES (?, ?, ?)", "D01", "王医生", "医生")
        End Using
        Dim strDefault As String = ""
        Dim seen = InMainWindow(Sub(frm)
                                    frm.tspPatient.PerformClick()
                                    frm.tspDoctor.PerformClick()
                                    frm.tspResearch.PerformClick()
                                    Raise(frm.LinkLabel2, "OnClick", EventArgs.Empty)
                                    Raise(frm.LinkLabel3, "OnClick", EventArgs.Empty)
                                    frm.cmbDoctor.SelectedItem = "王医生"
                                    frm.ChboxDoctor.Checked = True
                                    ' The file is read inside the action, right after the tick and
                                    ' before exit, so it holds the doctor that ticking ChboxDoctor
                                    ' just stored.
                                    strDefault = File.ReadAllText(Path.Combine(Application.StartupPath, "ini", "inichBoxDoctor.ini")).Trim()
                                    frm.tsbExit.PerformClick()
                                End Sub)
        ' The empty title is one of the expected ones, so a box with a blank title has to appear
        ' as well.
        For Each strTitle In {"病人信息管理", "医生信息管理", "主界面", "", "Warning", "信息提示"}
            Assert.Contains("title:" & strTitle, seen.Keys)
        Next
        Assert.Equal("王医生", strDefault)
    End Sub

    <Fact>
    Public Sub SearchPanelFindsByField()
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P1", "张三", "男")
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P2", "李四", "女")
            ' P1 gets a study and an anorectal conclusion, while P2 gets only an oesophageal
            ' conclusion, so each conclusion search should find a different patient.
            Execute(cnn, "INSERT INTO Study (病人编号, 操作编号, 操作类型, 数据路径) VALUES (?, ?, ?, ?)", "P1", "10001", "食管测压", "\esofiles\P1.eso")
            Execute(cnn, "INSERT INTO ANOLoadingData (病人ID, StudyID, 结论) VALUES (?, ?, ?)", "P1", "10002", "动力异常")
            Execute(cnn, "INSERT INTO ESOLoadingData (病人ID, StudyID, 结论) VALUES (?, ?, ?)", "P2", "10003", "动力异常")
        End Using
        Dim lstFound As New List(Of String), iStudies As Integer
        InMainWindow(Sub(frm)
                         frm.tspMenuFind.PerformClick()
                         ' Each entry is table|field|text. For example, "病人基本信息|病人名称|李" splits
                         ' into three parts that fill cmbTable, cmbField and txtStrSql.
                         For Each strSearch In {"病人诊断信息|结论\食管动力分析|动力异常", "病人诊断信息|结论\肛门直肠动力分析|动力异常", "病人基本信息|病人名称|李", "病人基本信息|病人名称|张"}
                             Dim astr() As String = strSearch.Split("|"c)
                             frm.cmbTable.SelectedItem = astr(0)
                             frm.cmbField.SelectedItem = astr(1)
                             frm.txtStrSql.Text = astr(2)
                             frm.btnOK.PerformClick()
                             ' Each result records the grid's names joined by commas, then a "/",
                             ' then LabName. For example, the 食管 search finds only P2, which gives
                             ' "李四/李四".
                             lstFound.Add(String.Join(",", frm.dgPatient.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(1).Value.ToString())) & "/" & frm.LabName.Text)
                         Next
                         ' The data grid is cleared first, so the row count read below can only
                         ' come from the Label16 click.
                         frm.dgPatientData.DataSource = Nothing
                         Raise(frm.Label16, "OnClick", EventArgs.Empty)
                         iStudies = frm.dgPatientData.RowCount
                     End Sub)
        ' The conclusion search reads the oesophageal or the anorectal results, as chosen.
        Assert.Equal({"李四/李四", "张三/张三", "李四/李四", "张三/张三"}, lstFound)
        ' The last search leaves 张三 (P1) shown, and P1 has the single Study row 10001.
        Assert.Equal(1, iStudies)
    End Sub

    <Fact>
    Public Sub CatheterAddedIsOfferedForTheChosenProgramme()
        NewDatabase().Close()
        CopyImages()
        Dim lstOffered As New List(Of String), strInformation As String = "", bAdded As Boolean
        InMainWindow(Sub(frm)
                         frm.tspCatheter.PerformClick()
                         frm.cmbPrograme.SelectedItem = "肛直肠测压"
                         Raise(frm.LinkLabel2, "OnClick", EventArgs.Empty)
                         strInformation = frm.LabInformation.Text
                     End Sub,
                     Function(f)
                         ' bAdded makes sure the catheter is added only once. It is an anorectal
                         ' catheter named ANO8 with channel 1 unticked.
                         Dim fc = TryCast(f, frmCatheter)
                         If fc IsNot Nothing AndAlso Not bAdded Then
                             bAdded = True
                             fc.BeginInvoke(Sub()
                                                fc.tspAdd.PerformClick()
                                                fc.txtID.Text = "C1"
                                                fc.txtName.Text = "ANO8"
                                                fc.cmbType.Text = "肛直肠测压导管"
                                                fc.chkCh1.Checked = False
                                                fc.tspSave.PerformClick()
                                                fc.tspClose.PerformClick()
                                            End Sub)
                         End If
                         Dim fm = TryCast(f, frmMCatheter)
                         ' Setting strInformation to "-" marks the picker as read, so later calls
                         ' skip it. The action overwrites the value with LabInformation once the
                         ' link's handling returns.
                         If fm IsNot Nothing AndAlso strInformation = "" Then
                             strInformation = "-"
                             lstOffered.AddRange(fm.dgCatheter.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(1).Value.ToString()))
                             fm.BeginInvoke(Sub() fm.btnOK.PerformClick())
                         End If
                         ' Returning True for either form keeps both forms out of any other
                         ' answering.
                         Return fc IsNot Nothing OrElse fm IsNot Nothing
                     End Function)
        Assert.Equal({"ANO8"}, lstOffered)
        ' Channel 1 was unticked on the catheter, so the label lists channels 2 to 8 as in use and
        ' channel 1 as unused.
        Assert.Equal("ANO8:正在使用第2,3,4,5,6,7,8 通道；未使用第1通道。", strInformation)
        ' After the anorectal catheter is chosen, CloseWaterByte is left at 1.
        Assert.Equal(1, Module1.CloseWaterByte)
    End Sub

End Class

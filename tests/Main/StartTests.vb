Imports ManometryApp

' The program started as it starts itself: its entry point makes frmMain the main form, whose
' Load shows frmHardSelected first.
Public Class StartTests

    ''' <summary>
    ''' Two patients are put in before the program starts. The predicate handles frmMain alone: once
    ''' its grid has rows, it reads the patient names and then closes the window so that the run can
    ''' end.
    ''' </summary>
    <Fact>
    Public Sub StartListsThePatientsAfterTheDeviceChoice()
        ' NewDatabase rebuilds GI.mdb from the shipped schema, so these two rows are the only
        ' patients that the first grid fill can show.
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P001", "张三", "男")
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P002", "李四", "女")
        End Using
        Dim lstNames As New List(Of String)
        Dim seen = StartProgram(Function(f)
                                    ' Returning False leaves every other form, frmHardSelected
                                    ' among them, to be answered some other way than by this
                                    ' predicate.
                                    If f.Name <> "frmMain" Then Return False
                                    Dim dg = AllControls(f).OfType(Of DataGridView)().First(Function(d) d.Name = "dgPatient")
                                    ' The lstNames.Count = 0 check keeps the read to the first
                                    ' call that sees rows, so later calls made before the close
                                    ' runs do not add the names again.
                                    If dg.RowCount > 0 AndAlso lstNames.Count = 0 Then
                                        For Each row As DataGridViewRow In dg.Rows
                                            lstNames.Add(row.Cells(1).Value.ToString())
                                        Next
                                        ' The close is queued with BeginInvoke, so it runs from
                                        ' frmMain's own message queue rather than from inside the
                                        ' predicate.
                                        f.BeginInvoke(New Action(AddressOf f.Close))
                                    End If
                                    Return True
                                End Function)
        ' The names were put in as 张三 and then 李四, but the grid shows 李四 first, and that grid
        ' order is what this checks.
        Assert.Equal({"李四", "张三"}, lstNames)
        Assert.Equal("液态", Module1.m_CatheterStyle)
        ' The keys hold exactly one title, so 信息提示 is the only titled box that may open during the
        ' start.
        Assert.Equal({"title:信息提示"}, seen.Keys)
    End Sub

    ' A new install has no examination module: the start says so and 选择程序 is empty until the
    ' administrator ticks the modules in 检查项目配置 (a wrong password is refused).
    <Fact>
    Public Sub NewInstallOffersNoProgrammeUntilTheAdministratorEnablesThem()
        ' With False, ini\InspectProject is not written, which is how a new install looks. The
        ' connection only served the rebuild, so it is closed at once.
        NewDatabase(False).Close()
        ' iBefore starts at -1 so that, if the action never runs, the check for 0 below fails.
        Dim lstMessages As New List(Of String), iBefore As Integer = -1, lstProgrammes As New List(Of String), bRefused As Boolean
        InMainWindow(Sub(frm)
                         iBefore = frm.cmbPrograme.Items.Count
                         frm.tspMenuCProjectSetup.PerformClick()
                         lstProgrammes.AddRange(frm.cmbPrograme.Items.Cast(Of String)())
                     End Sub,
                     Function(f)
                         If f.Text = "OnExeInspectProject_Error" Then
                             ' Tag marks a box that has already been recorded, so one box that is
                             ' still open on a later call is not counted twice; DialogResult OK
                             ' then closes it.
                             If f.Tag Is Nothing Then lstMessages.Add(TextOf(f))
                             f.Tag = "OK"
                             f.DialogResult = DialogResult.OK
                             Return True
                         End If
                         Dim fp = TryCast(f, frmProjectSetup)
                         If fp Is Nothing Then Return False
                         ' Tag makes sure the clicks are queued only once, and they run from
                         ' frmProjectSetup's own queue.
                         If fp.Tag Is Nothing Then
                             fp.Tag = "OK"
                             fp.BeginInvoke(Sub()
                                                fp.txtStrSql.Text = "wrong"
                                                fp.btnOK.PerformClick()
                                                ' After the wrong password, GroupBox1 must still be
                                                ' disabled; that is the refusal this test checks.
                                                bRefused = Not fp.GroupBox1.Enabled
                                                fp.txtStrSql.Text = "ADMIN_PASSWORD_PLACEHOLDER"
                                                fp.btnOK.PerformClick()
                                                ' The second password opens the module boxes. All
                                                ' three are ticked, and Button1 then stores the
                                                ' choice.
                                                fp.Chbox1.Checked = True
                                                fp.CheckBox1.Checked = True
                                                fp.CheckBox2.Checked = True
                                                fp.Button1.PerformClick()
                                            End Sub)
                         End If
                         Return True
                     End Function)
        ' The configuration message must appear in exactly two boxes.
        Assert.Equal(2, lstMessages.Count)
        Assert.All(lstMessages, Sub(s) Assert.Contains("配置文件不存在，请联系管理员配置检查项目", s))
        Assert.Equal(0, iBefore)
        Assert.True(bRefused)
        Assert.Equal({"食管测压", "肛直肠测压", "生物反馈"}, lstProgrammes)
        ' Ticking the three modules writes the file with the same content that NewDatabase(True)
        ' writes.
        Assert.Equal("7", File.ReadAllText(Path.Combine(Application.StartupPath, "ini", "InspectProject")).Trim())
    End Sub

End Class

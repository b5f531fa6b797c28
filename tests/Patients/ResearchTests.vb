Imports ManometryApp

' frmResearch (病人信息查询) as the main window opens it, on the database it has opened.
Public Class ResearchTests

    ''' <summary>
    ''' A search for 李 is run on patient names, and only two columns are kept. The test then checks
    ''' the list, the saved column choice and the three manager windows opened from the links.
    ''' </summary>
    <Fact>
    Public Sub ResearchFindsByFieldInTheChosenColumns()
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P1", "张三", "男")
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P2", "李四", "女")
            LinkDatabase()
            ' bSet makes sure frmSetupField is filled in only once, however many times the timer
            ' sees it.
            Dim lstFound As New List(Of String), bSet As Boolean
            Using f As New frmResearch
                Dim seen = WhileDialogs(Sub()
                                            f.Show()
                                            f.tspResearch.PerformClick()
                                            f.cmbTable.SelectedItem = "病人基本信息"
                                            f.cmbField.SelectedItem = "病人名称"
                                            f.txtStrSql.Text = "李"
                                            f.btnOK.PerformClick()
                                            ' tspSetField opens frmSetupField, which the predicate
                                            ' below fills in, so the list is narrowed to the
                                            ' chosen columns.
                                            f.tspSetField.PerformClick()
                                            For Each it As ListViewItem In f.LVPatient.Items
                                                lstFound.Add(String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
                                            Next
                                            ' Each link label is clicked once. The titles asserted
                                            ' below show that they open the patient, doctor and
                                            ' catheter managers.
                                            For Each lnk In {f.LinkLabel1, f.LinkLabel2, f.LinkLabel3}
                                                Raise(lnk, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(lnk.Links(0)))
                                            Next
                                        End Sub,
                                        Function(fo)
                                            Dim fs = TryCast(fo, frmSetupField)
                                            ' Returning False leaves every other form to the
                                            ' default answering.
                                            If fs Is Nothing Then Return False
                                            If Not bSet Then
                                                bSet = True
                                                fs.BeginInvoke(Sub()
                                                                   fs.cmbTable.SelectedItem = "病人基本信息"
                                                                   For i = 0 To fs.CheckLBox.Items.Count - 1
                                                                       ' Only 病人编号 and 病人名称 stay ticked, and every other
                                                                       ' column is unticked.
                                                                       fs.CheckLBox.SetItemChecked(i, {"病人编号", "病人名称"}.Contains(fs.CheckLBox.Items(i).ToString()))
                                                                   Next
                                                                   fs.btnOK.PerformClick()
                                                               End Sub)
                                            End If
                                            Return True
                                        End Function)
                Assert.Equal(2, f.LVPatient.Columns.Count)
                For Each strTitle In {"病人信息管理", "医生信息管理", "测压导管管理"}
                    Assert.Contains("title:" & strTitle, seen.Keys)
                Next
            End Using
            ' Only 李四 matches 李, and with two columns kept the item reads "P2|李四".
            Assert.Equal({"P2|李四"}, lstFound)
            ' The chosen columns are saved one per line, in the order they were ticked.
            Assert.Equal({"病人编号", "病人名称"}, File.ReadAllLines(Path.Combine(Application.StartupPath, "ini", "iniPatient.ini")))
        End Using
    End Sub

End Class

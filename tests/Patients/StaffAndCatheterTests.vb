Imports ManometryApp

' frmDoctor and frmCatheterUpDown as the main window opens them, on the database it has opened.
Public Class StaffAndCatheterTests

    ''' <summary>
    ''' The same doctor is saved twice, and the second save must be refused. A second window then
    ''' adds another doctor after 修改.
    ''' </summary>
    <Fact>
    Public Sub DoctorSavedIsListedAndStoredOnce()
        Using cnn = NewDatabase()
            LinkDatabase()
            ' 添加, the doctor typed in, 保存.
            Dim add = Sub(f As frmDoctor, strID As String, strName As String, strAddress As String)
                          f.tspAdd.PerformClick()
                          f.txtID.Text = strID
                          f.txtName.Text = strName
                          f.cmbType.SelectedItem = "医生"
                          f.txtAddress.Text = strAddress
                          f.tspSave.PerformClick()
                      End Sub
            Using f As New frmDoctor
                Dim seen = WhileDialogs(Sub()
                                            f.Show()
                                            ' Both passes use ID D01. The second save opens a
                                            ' Warning box and does not add a row.
                                            For i = 1 To 2
                                                add(f, "D01", "王医生", "天津")
                                            Next
                                        End Sub)
                Assert.Contains("title:Warning", seen.Keys)
                Assert.Equal(1, f.dgPerson.RowCount)
            End Using
            Assert.Equal({"D01|王医生|医生|天津"}, Rows(cnn, "select 医生编号, 医生名字, 职务, 住址 from Person"))
            ' 添加 after 修改 adds a doctor and keeps the one chosen.
            Using f As New frmDoctor
                WhileDialogs(Sub()
                                 f.Show()
                                 ' The first row's ID is clicked so that a doctor is chosen before
                                 ' 修改.
                                 ClickRow(f.dgPerson, f.dgPerson.Rows(0).Cells(0).Value.ToString())
                                 f.tspModify.PerformClick()
                                 add(f, "D02", "李医生", "北京")
                             End Sub)
            End Using
            ' D01 stays unchanged while D02 is added. Results are ordered by ID, so the check does
            ' not depend on insert order.
            Assert.Equal({"D01|王医生", "D02|李医生"}, Rows(cnn, "select 医生编号, 医生名字 from Person order by 医生编号"))
        End Using
    End Sub

    ''' <summary>
    ''' The two pull distances are typed in and confirmed, then read back from the database and from
    ''' Module1.
    ''' </summary>
    <Fact>
    Public Sub PullDistancesAreSaved()
        Using cnn = NewDatabase()
            LinkDatabase()
            Using f As New frmCatheterUpDown
                WhileDialogs(Sub()
                                 f.Show()
                                 f.txtshang.Text = "3"
                                 f.txtxia.Text = "4.5"
                                 f.btnOK.PerformClick()
                             End Sub)
            End Using
            ' Both values are stored in pz row 编号=1 and read back as typed.
            Assert.Equal({"3|4.5"}, Rows(cnn, "select shang, xia from pz where 编号=1"))
            ' The 下 value, 4.5, is also kept in Module1 as a Single, which is why the expected
            ' value is written 4.5F.
            Assert.Equal(4.5F, Module1.anoDropCatheterValue)
        End Using
    End Sub

End Class

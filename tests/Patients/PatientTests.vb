Imports ManometryApp

' frmPatient as the main window opens it (病人管理, 病人录入), on the database the main window has opened.
Public Class PatientTests

    ''' <summary>
    ''' Two patients are saved in turn. The test then checks that the grid and the Patient table
    ''' each hold both of them, with their fields as typed.
    ''' </summary>
    <Fact>
    Public Sub PatientSavedIsListedAndStored()
        Using cnn = NewDatabase()
            LinkDatabase()
            Using f As New frmPatient
                ' An empty result means that no box opened during either save.
                Dim seen = WhileDialogs(Sub()
                                            f.Show()
                                            f.tspAdd.PerformClick()
                                            f.txtID.Text = "P9"
                                            f.txtName.Text = "赵六"
                                            f.txtAge.Text = "40"
                                            f.cmbGender.SelectedItem = "男"
                                            f.cmbZheng.SelectedItem = "便秘"
                                            f.tspSave.PerformClick()
                                            ' 修改, then a double-clicked row and 添加: the next save adds.
                                            ClickRow(f.dgPatient, "P9")
                                            f.tspModify.PerformClick()
                                            Raise(f.dgPatient, "OnDoubleClick", EventArgs.Empty)
                                            f.tspAdd.PerformClick()
                                            f.txtID.Text = "P10"
                                            f.txtName.Text = "钱七"
                                            f.txtAge.Text = "41"
                                            f.cmbGender.SelectedItem = "女"
                                            f.cmbZheng.SelectedItem = "便秘"
                                            f.tspSave.PerformClick()
                                        End Sub)
                Assert.Empty(seen)
                ' P9 keeping 赵六 shows that the second save added P10 instead of overwriting the
                ' row picked by the double-click.
                Assert.Equal("赵六", f.dgPatient.Item(1, RowOf(f.dgPatient, "P9")).Value)
            End Using
            ' Each row comes back as its columns joined by "|". The age typed as "40" reads back
            ' as 40.
            Assert.Equal({"赵六|40|男|便秘"}, Rows(cnn, "select 病人名称, 年龄, 性别, 主要症状 from Patient where 病人编号=?", "P9"))
            Assert.Equal({"钱七|41|女"}, Rows(cnn, "select 病人名称, 年龄, 性别 from Patient where 病人编号=?", "P10"))
        End Using
    End Sub

    ''' <summary>
    ''' Deleting is tried for one patient who has a study and for one who has none.
    ''' </summary>
    <Fact>
    Public Sub PatientWithStudiesIsNotDeleted()
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称) VALUES (?, ?)", "P1", "张三")
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称) VALUES (?, ?)", "P2", "李四")
            ' Only P1 has a Study row, so only P1's deletion should be refused.
            Execute(cnn, "INSERT INTO Study (病人编号, 操作编号) VALUES (?, ?)", "P1", "10001")
            LinkDatabase()
            Using f As New frmPatient
                Dim seen = WhileDialogs(Sub()
                                            f.Show()
                                            ClickRow(f.dgPatient, "P1")
                                            f.tspDelete.PerformClick()
                                            ClickRow(f.dgPatient, "P2")
                                            f.tspDelete.PerformClick()
                                        End Sub)
                ' Deleting P1 raises a Warning box. P2's deletion goes through, which leaves one
                ' row in the grid.
                Assert.Contains("title:Warning", seen.Keys)
                Assert.Equal(1, f.dgPatient.RowCount)
            End Using
            ' The table agrees with the grid: P1 is the only patient left.
            Assert.Equal({"P1"}, Rows(cnn, "select 病人编号 from Patient"))
        End Using
    End Sub

    ''' <summary>
    ''' The automatic number is today's date followed by a four-digit counter. The next number
    ''' follows the highest one stored for today.
    ''' </summary>
    <Fact>
    Public Sub AutomaticNumberFollowsTheDaysLast()
        Dim strToday As String = Date.Now.ToString("yyyyMMdd")
        Using cnn = NewDatabase()
            ' With today's counter already at 0041, the next number is 0042.
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称) VALUES (?, ?)", strToday & "0041", "张三")
            LinkDatabase()
            ' The flag is turned off again in Finally, whether or not the asserts below pass.
            Module1.bAutoPatientNo = True
            Try
                Using f As New frmPatient
                    WhileDialogs(Sub()
                                     f.Show()
                                     f.tspAdd.PerformClick()
                                 End Sub)
                    Assert.Equal(strToday & "0042", f.txtID.Text)
                    ' When numbering is automatic, the ID box cannot be edited.
                    Assert.False(f.txtID.Enabled)
                End Using
            Finally
                Module1.bAutoPatientNo = False
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SymptomRecordIsSavedAndShown()
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称) VALUES (?, ?)", "P1", "张三")
            LinkDatabase()
            Dim strColumn As String = ""
            Using f As New frmPatient
                WhileDialogs(Sub()
                                 f.Show()
                                 ClickRow(f.dgPatient, "P1")
                                 f.btnModifyZheng.PerformClick()
                                 f.cmbSelectZheng.SelectedItem = "上消化道病症记录"
                                 ' The column's name is read from the grid rather than written out
                                 ' here. It is used both in the query below and as the key in the
                                 ' symptoms form's result.
                                 strColumn = f.dgChild.Columns(2).Name
                                 f.dgChild.Item(2, 0).Value = "严重"
                                 f.btnOK.PerformClick()
                             End Sub)
            End Using
            ' Exactly one ESOMDisease row is expected, for P1, holding the value 严重 typed into the
            ' grid.
            Assert.Equal({"P1|严重"}, Rows(cnn, "select 病人编号, " & strColumn & " from ESOMDisease"))
            ' 查看症状 ▸ 上消化道 on the main window's patient grid
            Module1.strPatientNumber = "P1"
            Module1.OperationType = 0
            Dim seen As Dictionary(Of String, String)
            Using fs As New frmPatientSymptoms
                ' ShowDialog blocks until the timer answers the modal form. Before that, the timer
                ' stores each ListView item's text with its second column's text, which is where
                ' the symptom value ends up.
                seen = WhileDialogs(Sub() fs.ShowDialog())
            End Using
            ' The item named after the column must show 严重, the value that was saved above.
            Assert.Equal("严重", seen(strColumn))
        End Using
    End Sub

End Class

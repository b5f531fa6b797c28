Imports ManometryApp

' The program started as it starts itself: its entry point makes frmMain the main form, whose
' Load shows frmHardSelected first.
Public Class StartTests

    <Fact>
    Public Sub StartListsThePatientsAfterTheDeviceChoice()
        Using cnn = NewDatabase()
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P001", "张三", "男")
            Execute(cnn, "INSERT INTO Patient (病人编号, 病人名称, 性别) VALUES (?, ?, ?)", "P002", "李四", "女")
        End Using
        Dim bChosen As Boolean
        Dim lstNames As New List(Of String)
        Dim seen = WhileDialogs(Sub() GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}),
            Function(f)
                If f.Name = "frmHardSelected" Then
                    Controls(f).OfType(Of RadioButton)().First(Function(r) r.Text = "液态").Checked = True
                    Controls(f).OfType(Of Button)().First().PerformClick()
                    bChosen = True
                    Return True
                End If
                If f.Name = "frmMain" Then
                    Dim dg = Controls(f).OfType(Of DataGridView)().First(Function(d) d.Name = "dgPatient")
                    If bChosen AndAlso dg.RowCount > 0 AndAlso lstNames.Count = 0 Then
                        For Each row As DataGridViewRow In dg.Rows
                            lstNames.Add(row.Cells(1).Value.ToString())
                        Next
                        f.BeginInvoke(New Action(AddressOf f.Close))
                    End If
                    Return True
                End If
                Return False
            End Function)
        Assert.True(bChosen)
        Assert.Equal({"李四", "张三"}, lstNames)
        Assert.Equal("液态", Module1.m_CatheterStyle)
        Assert.Equal({"title:信息提示"}, seen.Keys)
    End Sub

End Class

''' <summary>
''' Maintains doctor records in the Person table: the grid shows the rows, clicking a row copies its
''' cells into the input fields, and Add, Modify, Save and Delete change the table, reloading the
''' grid after each change. Two fields carry state between handlers: DoctorNum holds the 编号 key of
''' the last clicked row and bModify decides whether Save updates or inserts. Modify and Delete
''' therefore need a grid click first, while Add clears the key and switches Save to insert mode.
''' Every database call goes through the clsClass1 instance created in Load, and exceptions are
''' written to the Eventlog table and shown. Grid column widths can be saved to, and restored from,
''' an ini file under the startup path.
''' </summary>
Public Class frmDoctor
    Private clsClass1 As Class1
    ''' <summary>
    ''' Holds the text of cell 0 (编号) of the clicked row; it is placed unquoted into the update and
    ''' delete where clauses, and empty means no row is selected.
    ''' </summary>
    Private DoctorNum As String = ""
    ''' <summary>
    ''' Set from txtID on each row click.
    ''' </summary>
    Private DoctorCode As String = ""
    ''' <summary>
    ''' True sends Save down the update path; Modify sets it, while Add and every update attempt
    ''' reset it to False.
    ''' </summary>
    Private bModify As Boolean = False

    Private Sub tspClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspClose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Clears and unlocks the inputs for a new record; clearing DoctorNum means Modify and Delete
    ''' refuse to run until a row is clicked again.
    ''' </summary>
    Private Sub tspAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspAdd.Click
        iniText()
        txtID.Enabled = True
        txtName.Enabled = True
        txtPhone.Enabled = True
        cmbType.Enabled = True
        txtAddress.Enabled = True
        txtRemark.Enabled = True
        tspSave.Enabled = True
        tspModify.Enabled = False
        bModify = False
        DoctorNum = ""
    End Sub
    ''' <summary>
    ''' Empties all six inputs; for cmbType only the displayed text is cleared.
    ''' </summary>
    Private Sub iniText()
        txtName.Text = ""
        txtID.Text = ""
        txtPhone.Text = ""
        cmbType.Text = ""
        txtAddress.Text = ""
        txtRemark.Text = ""
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function
    ''' <summary>
    ''' Checks name, ID, position and address in that order, warning about and focusing only the
    ''' first empty one; phone and remark may be blank.
    ''' </summary>
    Private Function vericaficationText() As Boolean
        If txtName.Text = "" Or txtName.Text = Nothing Then
            MessageBox.Show("医生姓名不能为空，请输入！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtName.Focus()
            Return False
        ElseIf txtID.Text = "" Or txtID.Text = Nothing Then
            MessageBox.Show("医生编号不能为空，请输入！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtID.Focus()
            Return False
        ElseIf cmbType.Text = "" Or cmbType.Text = Nothing Then
            MessageBox.Show("职务不能为空，请选择！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cmbType.Focus()
            Return False
        ElseIf txtAddress.Text = "" Or txtAddress.Text = Nothing Then
            MessageBox.Show("住址不能为空，请输入！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtAddress.Focus()
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub tspSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSave.Click
        Try
            Dim strQuery As String
            If bModify = True Then
                ' In update mode the fields are validated before any SQL is built.
                If vericaficationText() = False Then Exit Sub
                strQuery = "update Person set 医生编号='" & SqlText(txtID.Text) & "',医生名字='" & SqlText(txtName.Text) & "',职务='" & SqlText(cmbType.Text) & "',住址='" & SqlText(txtAddress.Text) & "',联系方式='" & SqlText(txtPhone.Text) & "',备注='" & SqlText(txtRemark.Text) & "' where 编号=" & DoctorNum.ToString
                ' One or more affected rows counts as success; the reload uses select *, so the
                ' name column shows the table's own header rather than the 医生姓名 alias.
                If clsClass1.DataExecuteNonQuery(oleDbConnection1, strQuery) >= 1 Then
                    strQuery = "select * from Person"
                    clsClass1.iniDataGridView(dgPerson, strQuery, "Person")
                    txtID.Enabled = False
                    txtName.Enabled = False
                    txtAddress.Enabled = False
                    cmbType.Enabled = False
                    txtPhone.Enabled = False
                    txtRemark.Enabled = False
                Else
                    MessageBox.Show("记录修改失败！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' Reset even when the update fails, so a second Save press without Modify would
                ' take the insert path.
                bModify = False
            Else
                ' In insert mode, uniqueness of 医生编号 is checked before validation, and the reader
                ' is closed in both branches before any further command runs.
                strQuery = "select * from Person where 医生编号='" & SqlText(txtID.Text) & "'"
                oleDbReader = clsClass1.DataReader(oleDbConnection1, strQuery)
                If oleDbReader.HasRows = True Then
                    MessageBox.Show("该医生编号已经存在，请重新输入！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    oleDbReader.Close()
                    Exit Sub
                Else
                    oleDbReader.Close()
                    If vericaficationText() = False Then
                        Exit Sub
                    Else
                        ' 编号 is not in the column list.
                        strQuery = "insert into Person (医生编号,医生名字,职务,住址,联系方式,备注)values('" & SqlText(txtID.Text) & "','" & SqlText(txtName.Text) & "','" & SqlText(cmbType.Text) & "','" & SqlText(txtAddress.Text) & "','" & SqlText(txtPhone.Text) & "','" & SqlText(txtRemark.Text) & "')"
                        If clsClass1.DataExecuteNonQuery(oleDbConnection1, strQuery) >= 1 Then
                            strQuery = "select * from Person"
                            clsClass1.iniDataGridView(dgPerson, strQuery, "Person")
                            txtID.Enabled = False
                            txtName.Enabled = False
                            cmbType.Enabled = False
                            txtAddress.Enabled = False
                            txtRemark.Enabled = False
                            txtPhone.Enabled = False
                        End If
                    End If
                End If
            End If
            ' Reached after every path that does not exit early, including a failed update or
            ' insert, so Save stays off until Add or Modify is pressed again.
            tspModify.Enabled = True
            tspSave.Enabled = False
        Catch ex As Exception
            ' Logs the date in short date format, the button text as the module, and the
            ' quote-doubled exception message.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspSave.Text & "','" & SqlText(ex.Message.ToString) & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "保存_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub frmDoctor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Created here, so every other handler relies on Load having run first.
        clsClass1 = New Class1
        Try
            ' Selects seven columns in the fixed order that dgPerson_Click reads by index 0 to 6,
            ' aliasing 医生名字 as 医生姓名.
            Dim strQuery As String = "select 编号,医生编号,医生名字 as 医生姓名,职务,住址,联系方式,备注 from Person"
            clsClass1.iniDataGridView(dgPerson, strQuery, "Person")
            txtID.Enabled = False
            ' The file's first line is a column count, followed by one width per line, as written
            ' by tspDingzhi; for example, 7 followed by seven widths. A count larger than the
            ' grid's column count makes Columns(i) throw, which lands in the Catch.
            If System.IO.File.Exists(Application.StartupPath & "\ini\iniDoctordgPerson.ini") = True Then
                Using reader As System.IO.StreamReader = System.IO.File.OpenText(Application.StartupPath & "\ini\iniDoctordgPerson.ini")
                Dim mc As Integer = CType(reader.ReadLine.ToString, Integer)
                For i As Integer = 0 To mc - 1
                    Me.dgPerson.Columns(i).Width = CType(reader.ReadLine.ToString, Integer)
                Next
                reader.Close()
                End Using
            End If

            ' All inputs and Save start locked until Add or Modify unlocks them.
            txtID.Enabled = False
            txtName.Enabled = False
            txtAddress.Enabled = False
            txtPhone.Enabled = False
            txtRemark.Enabled = False
            cmbType.Enabled = False
            tspSave.Enabled = False
            ' A successful start is logged with the form caption as the module.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & Me.Text & "','医生管理启动成功！')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & Me.Text & "','" & SqlText(ex.Message) & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "DoctorLoad_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the ini file with the current column count and each column's width, in the format
    ''' Load reads back; a missing ini folder makes CreateText throw into the Catch.
    ''' </summary>
    Private Sub tspDingzhi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDingzhi.Click
        Try
            If System.IO.File.Exists(Application.StartupPath & "\ini\iniDoctordgPerson.ini") = True Then
                System.IO.File.Delete(Application.StartupPath & "\ini\iniDoctordgPerson.ini")
            End If
            Dim sw As System.IO.StreamWriter
            sw = System.IO.File.CreateText(Application.StartupPath & "\ini\iniDoctordgPerson.ini")
            sw.WriteLine(Me.dgPerson.Columns.Count.ToString)
            For i As Integer = 0 To Me.dgPerson.Columns.Count - 1
                sw.WriteLine(Me.dgPerson.Columns(i).Width.ToString)
            Next
            sw.Close()
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspDingzhi.Text & "','" & SqlText(ex.Message.ToString) & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "定制_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDelete.Click
        Try
            ' DoctorNum is only set by a grid click, so this stops deletes with no row chosen.
            If DoctorNum = "" Then
                MessageBox.Show("请选择要删除的医生信息!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Dim strQuery As String = "Delete from Person where 编号=" & DoctorNum.ToString
            ' Nothing runs unless the user answers Yes, and the grid is reloaded only when at
            ' least one row was removed.
            If MessageBox.Show("确定要删除该医生信息吗？删除后无法恢复！", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                If clsClass1.DataExecuteNonQuery(oleDbConnection1, strQuery) >= 1 Then
                    MessageBox.Show("删除成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    strQuery = "select * from Person"
                    clsClass1.iniDataGridView(dgPerson, strQuery, "Person")
                End If
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspDelete.Text & "','" & SqlText(ex.Message) & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "医生信息删除_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspModify.Click
        ' Requires a clicked row; editing then unlocks the inputs and routes the next Save to the
        ' update path.
        If DoctorNum = "" Then
            MessageBox.Show("请选择要修改的医生信息!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        txtState(True)
        bModify = True
        tspModify.Enabled = False
        tspSave.Enabled = True
    End Sub

    Private Sub dgPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgPerson.Click
        ' Any click on the grid locks the inputs first, leaving edit mode even when no row is
        ' current.
        txtState(False)
        If dgPerson.CurrentRow Is Nothing Then Exit Sub
        Dim RowIndex As Integer
        RowIndex = dgPerson.CurrentRow.Index
        ' Cells are read by position, so the grid's column order must match the Load query; a
        ' DBNull cell yields an empty string through ToString.
        DoctorNum = dgPerson.Item(0, RowIndex).Value.ToString
        txtID.Text = dgPerson.Item(1, RowIndex).Value.ToString
        DoctorCode = txtID.Text
        txtName.Text = dgPerson.Item(2, RowIndex).Value.ToString
        cmbType.Text = dgPerson.Item(3, RowIndex).Value.ToString
        txtAddress.Text = dgPerson.Item(4, RowIndex).Value.ToString
        txtPhone.Text = dgPerson.Item(5, RowIndex).Value.ToString
        txtRemark.Text = dgPerson.Item(6, RowIndex).Value.ToString
        tspModify.Enabled = True
        tspSave.Enabled = False
    End Sub
    ''' <summary>
    ''' Locks or unlocks the six inputs together; the toolbar buttons are set by the callers.
    ''' </summary>
    Private Sub txtState(ByVal b As Boolean)
        txtID.Enabled = b
        txtName.Enabled = b
        txtAddress.Enabled = b
        txtPhone.Enabled = b
        txtRemark.Enabled = b
        cmbType.Enabled = b
    End Sub

    Private Sub dgPerson_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgPerson.DoubleClick

    End Sub
End Class

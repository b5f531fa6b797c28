' Windows Forms screen for keeping patient records in an OleDb database. A grid lists the Patient
' table, a set of input controls adds or edits one row, and a second grid edits one symptom record
' per patient in ESOMDisease or ANOMDisease. SQL is built as strings, with text values passed
' through SqlStr, and run through clsClass1 on the shared oleDbConnection1 and oleDbReader. A
' single click on a patient row sets PatientNum and PatientName, which delete and the symptom
' views rely on; a double click copies the row into the inputs, and tspModify then sets bModify so
' tspSave runs an UPDATE instead of an INSERT. Grid column widths persist in ini files under the
' startup folder, errors go to the Eventlog table, and ExportDataToExcel writes analysed studies
' for a chosen date range to a workbook.
Imports System.Data.OleDb
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions

Public Class frmPatient
    Dim clsClass1 As Class1
    ''' <summary>
    ''' Patient number of the last clicked or double-clicked grid row. Delete and the symptom-record
    ''' views refuse to run while it is still empty.
    ''' </summary>
    Dim PatientNum As String = ""
    Dim PatientName As String = ""
    ''' <summary>
    ''' True only between tspModify and a successful save. It sends tspSave down the UPDATE branch.
    ''' A double click or a successful update resets it to False.
    ''' </summary>
    Dim bModify As Boolean = False
    Dim iYear As Integer
  ''' <summary>
  ''' The column order here fixes the cell indexes that dgPatient_DoubleClick reads: 0 is the
  ''' number, 9 is the main symptom, 10 is the other symptom, 11 is the remark, and 14 and 15 are
  ''' the aliased department and doctor. Reordering this list requires the same change there.
  ''' </summary>
  Dim patientFields As String = "病人编号,病人名称,年龄,性别,住址,联系方式,体重,身高,出生年月,主要症状,其他症状,备注,住院号,床号,科室名称 as 申请科室,登记医生 as 申请医生"

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a quoted SQL literal. For example, a'b
    ''' becomes a''b. Numbers written without quotes, such as the age, do not pass through here.
    ''' </summary>
    Private Function SqlStr(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Private Sub tspClose_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles tspClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets up the form once when it opens. iniVariable then loads the grid and the doctor list,
    ''' and txtState(False) leaves the inputs read-only until Add or Modify is pressed.
    ''' </summary>
    Private Sub frmPatient_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsClass1 = New Class1
        iYear = DateTime.Now.Year
        Call iniVariable()
        Call txtState(False)
    End Sub

 '初始化窗体参数
    Private Sub iniVariable()
        ' Starts the form read-only. Modify and Save stay off until a row is double-clicked or Add
        ' is pressed, and txtID stays off unless Add enables it.
        Try
            clsClass1 = New Class1
            Me.WindowState = FormWindowState.Maximized

            txtID.Enabled = False
            tspModify.Enabled = False
            tspSave.Enabled = False
            Dim SQLString As String
            SQLString = "select " & patientFields & " from Patient"
            Call clsClass1.iniDataGridView(dgPatient, SQLString, "Patient")

            SQLString = "select 医生名字 from Person"
            Call clsClass1.iniCombobox(cmbDoctor, SQLString, "Person", "医生名字")

            ' The width file is a first line holding a column count N, then N lines with one width
            ' each, as written by tspDingzhi_Click. The count comes from the file, so a file
            ' listing more columns than the grid has throws an error here, which the Catch below
            ' logs.
            If (File.Exists(Application.StartupPath & "\ini\inifrmPatientdgPatient.ini")) Then
                Dim sr As StreamReader = File.OpenText(Application.StartupPath & "\ini\inifrmPatientdgPatient.ini")
                Dim i As Integer = 0
                ' The line is converted to Integer implicitly. A non-numeric line throws, and the
                ' Catch handles it.
                Dim iDataGridViewCode As Integer = sr.ReadLine().ToString()
                For i = 0 To iDataGridViewCode - 1 Step 1
                    dgPatient.Columns(i).Width = sr.ReadLine().ToString()
                Next
                sr.Close()
            End If
            ' Each Eventlog row stores the short date, the form's caption as the module, and a
            ' summary. The error path below passes the exception text through SqlStr because it
            ' can contain quotes.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                            & "','" & Me.Text & "','病人管理启动成功！')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                                      & "','" & Me.Text & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "iniVariable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a new record. ClearInputItem fills in or blanks the number, and then txtState(True)
    ''' disables txtID again when numbering is automatic, overriding the Enabled = True just above.
    ''' </summary>
    Private Sub tspAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspAdd.Click
        txtID.Enabled = True
        tspSave.Enabled = True
        txtID.Focus()
        Call ClearInputItem()
        Call txtState(True)
        ' The other-symptom box opens only when cmbZheng is set to 其他, through
        ' cmbZheng_SelectedIndexChanged.
        txtZheng.Enabled = False
    End Sub

    Private Sub txtState(ByVal b As Boolean)
        ' With automatic numbering the number comes from ClearInputItem, so the user never edits
        ' txtID. Otherwise txtID follows the same flag as the other inputs.
        If bAutoPatientNo Then
            txtID.Enabled = False
        Else
            txtID.Enabled = b
        End If

        txtName.Enabled = b
        txtAge.Enabled = b
        txtPhone.Enabled = b
        txtRemark.Enabled = b
        txtBar.Enabled = b
        txtHigh.Enabled = b
        cmbZheng.Enabled = b
        txtYear.Enabled = b
        txtAddress.Enabled = b
        txtKeShi.Enabled = b
        txtBedID.Enabled = b
        txtHospitalID.Enabled = b
        cmbDoctor.Enabled = b
        cmbGender.Enabled = b
        txtZheng.Enabled = b
    End Sub


    '这是方法可以检测一个字符串中的汉字或是中文标点符号。
    Function ContainsChineseOrSpecialChar(ByVal input As String) As Boolean
        ' 包含汉字
        Dim ChinesePattern As String = "[\u4e00-\u9fa5]"

        ' 中文标点符号范围
        Dim ChinesePunctuationPattern As String = "[\u3000-\u303F]"  ' 基本中文标点符号
        Dim FullWidthPattern As String = "[\uFF00-\uFFEF]"          ' 全角符号
        Dim DingbatsPattern As String = "[\u2100-\u27BF]"           ' 装饰符号
        Dim SupplementalPunctuationPattern As String = "[\u2500-\u27BF]" ' 补充的标点符号

        ' 合并所有模式
        Dim pattern As String = ChinesePattern & "|" & ChinesePunctuationPattern & "|" & FullWidthPattern & "|" & DingbatsPattern & "|" & SupplementalPunctuationPattern

        ' The pattern joins the character ranges as alternatives, so IsMatch is True as soon as
        ' any one character falls in any range. For example, "AB12" gives False, while a single
        ' CJK ideograph or ideographic comma gives True.
        Dim regex As New System.Text.RegularExpressions.Regex(pattern)
        Return regex.IsMatch(input)
    End Function

    ''' <summary>
    ''' 当审核按钮按完成将保存该病人信息
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tspSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSave.Click
        Try

            Dim SQLString As String

            ' txtID_TextChanged has already turned full-width ASCII into normal characters. Input
            ' rejected here is therefore mostly CJK text, CJK punctuation or the symbol ranges.
            If ContainsChineseOrSpecialChar(txtID.Text) Then
                MessageBox.Show("病人编号包含了中文或特殊字符，请重新输入！", "Information", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Adds the infant marker to the remark before either SQL statement is built, so both
            ' the INSERT and the UPDATE store it.
            Call FVerifyBaby()   '处理婴幼儿的时候
            If bModify = False Then
                SQLString = "select " & patientFields & " from Patient where 病人编号='" & SqlStr(txtID.Text) & "'"
                oleDbReader = clsClass1.DataReader(oleDbConnection1, SQLString)

                Dim bCheck As Boolean = False
                If oleDbReader.HasRows Then
                    ' On a duplicate the number is replaced, with a timestamp when numbering is
                    ' automatic or with an empty box otherwise. In both cases the routine ends
                    ' without saving, so the user has to press Save again.
                    If bAutoPatientNo Then
                        txtID.Text = DateTime.Now.ToString("yyyyMMddHHmmss")
                        MessageBox.Show("该病人的ID号已经存在，已自动切换！", "Information", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("该病人的ID号已经存在，请重新输入！", "Information", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtID.Text = ""
                        txtID.Focus()
                    End If
                    bCheck = True
                End If
                oleDbReader.Close()

                If bCheck = True Then
                    Exit Sub
                End If

                ' Required fields are checked only after the duplicate test. A number that clashes
                ' is therefore reported first, even when other fields are empty.
                If Not MustInputItem() Then
                    Exit Sub
                End If

                '插入一条新的病人记录
                    SQLString = "insert into Patient (病人编号,病人名称,年龄,性别,住址,联系方式,体重,身高,出生年月,主要症状,备注,住院号,科室名称,床号,登记医生,其他症状)" & _
                                       "values('" & SqlStr(txtID.Text) & "','" & SqlStr(txtName.Text) & _
                                "'," & txtAge.Text & ",'" & _
                                        SqlStr(cmbGender.Text) & "','" & SqlStr(txtAddress.Text) & "','" & SqlStr(txtPhone.Text) & _
                                        "','" & SqlStr(txtBar.Text) & "','" & SqlStr(txtHigh.Text) & "','" & SqlStr(txtYear.Text) & _
                                        "','" & SqlStr(cmbZheng.Text) & "','" & SqlStr(txtRemark.Text) & "','" & SqlStr(txtHospitalID.Text) & _
                                        "','" & SqlStr(txtKeShi.Text) & "','" & SqlStr(txtBedID.Text) & "','" & SqlStr(cmbDoctor.Text) & "','" & SqlStr(txtZheng.Text) & "')"
                    ' Fewer than one affected row leaves the form in edit mode with no message.
                    ' Success reloads the grid and locks the inputs again.
                    If clsClass1.DataExecuteNonQuery(oleDbConnection1, SQLString) < 1 Then
                        Exit Sub
                    Else
                        SQLString = "select " & patientFields & " from Patient"
                        Call clsClass1.iniDataGridView(dgPatient, SQLString, "Patient")
                        tspSave.Enabled = False
                        txtID.Enabled = False
                        Call txtState(False)
                    End If
            Else
                Try
                    ' Required fields are checked again for edits, because the user can blank any
                    ' field after pressing Modify.
                    If Not MustInputItem() Then
                        Exit Sub
                    End If

                    ' Age is written without quotes. It relies on MustInputItem rejecting an
                    ' empty or non-numeric value. The patient
                    ' number in the WHERE clause is the one loaded by the double-click, since
                    ' txtID is disabled while modifying.
                    SQLString = "update Patient set 病人名称='" & SqlStr(txtName.Text) & _
                                  "',年龄=" & txtAge.Text & ",性别='" & _
                                   SqlStr(cmbGender.Text) & "',住址='" & SqlStr(txtAddress.Text) & "',联系方式='" & SqlStr(txtPhone.Text) & _
                                   "',体重='" & SqlStr(txtBar.Text) & "',身高='" & SqlStr(txtHigh.Text) & "',出生年月='" & SqlStr(txtYear.Text) & _
                                   "',主要症状='" & SqlStr(cmbZheng.Text) & "',备注='" & SqlStr(txtRemark.Text) & "',住院号='" & SqlStr(txtHospitalID.Text) & _
                                   "',科室名称='" & SqlStr(txtKeShi.Text) & "',床号='" & SqlStr(txtBedID.Text) & "',登记医生='" & SqlStr(cmbDoctor.Text) & "' ,其他症状='" & SqlStr(txtZheng.Text) & "'where 病人编号='" & SqlStr(txtID.Text) & "'"

                    ' Success re-enables Modify and Add and clears bModify, which returns Save to
                    ' the INSERT branch for the next Add.
                    If clsClass1.DataExecuteNonQuery(oleDbConnection1, SQLString) < 1 Then
                        Exit Sub
                    Else
                        txtID.Enabled = False
                        SQLString = "select " & patientFields & " from Patient"
                        Call clsClass1.iniDataGridView(dgPatient, SQLString, "Patient")
                        tspModify.Enabled = True
                        bModify = False
                        tspAdd.Enabled = True
                        tspSave.Enabled = False
                        Call txtState(False)
                    End If

                Catch ex As Exception
                    ' Update errors are logged and shown with their own caption here. The outer
                    ' Catch handles failures from the checks and from the insert path.
                    strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                                & "','" & tspSave.Text & "','" & SqlStr(ex.Message) & "')"
                    Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
                    MessageBox.Show(ex.Message, "Modify_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                          & "','" & tspSave.Text & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "Save_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ClearInputItem()
        ' With automatic numbering the new number is today's yyyyMMdd followed by a four-digit
        ' counter. It scans today's numbers in descending order and takes the first that is
        ' exactly 12 characters long with a numeric tail. For example, if the highest match is the
        ' prefix plus 0041, the new number is the prefix plus 0042.
        If bAutoPatientNo Then
            Try
                Dim iNum As Object = ""
                Dim SQLString As String = ""
                Dim strdate As Object = DateTime.Now.ToString("yyyyMMdd")
                SQLString = "select 病人编号 from Patient where 病人编号 like '" + strdate + "%' ORDER BY 病人编号 desc"
                Dim newnum As String = ""
                oleDbReader = clsClass1.DataReader(oleDbConnection1, SQLString)
                If oleDbReader.HasRows Then
                    Dim num As String
                    ' Rows that are not 12 characters long, such as 14-digit timestamp numbers, or
                    ' whose last four characters are not numeric, are skipped, and the loop moves
                    ' on to the next lower number.
                    While oleDbReader.Read()
                        num = oleDbReader.Item("病人编号").ToString()
                        If (num.Length = 12) Then
                            If IsNumeric(num.Substring(8, 4)) Then
                                newnum = (Convert.ToInt32(num.Substring(8, 4)) + 1).ToString("0000")
                                Exit While
                            End If
                        End If
                    End While
                End If
                ' No usable number for today starts the counter at 0001.
                If newnum <> "" Then
                    iNum = strdate + newnum
                Else
                    iNum = strdate + "0001"
                End If
                oleDbReader.Close()
                txtID.Text = iNum
            Catch ex As Exception
                ' If the lookup fails, a 14-digit yyyyMMddHHmmss timestamp is used as the number
                ' instead. The save-time duplicate check can then still catch a clash.
                Dim iNum As Object = DateTime.Now.ToString("yyyyMMddHHmmss")
                txtID.Text = iNum
            End Try

        Else
            ' Without automatic numbering the user types the number, so the box is only emptied.
            txtID.Text = ""
        End If

        ' Gender is not cleared here, so a new record starts with the last selected gender.
        txtName.Text = ""
        txtAge.Text = ""
        txtPhone.Text = ""
        txtRemark.Text = ""
        txtBar.Text = ""
        txtHigh.Text = ""
        cmbZheng.Text = ""
        txtYear.Text = ""
        txtAddress.Text = ""
        txtHospitalID.Text = ""
        txtKeShi.Text = ""
        txtBedID.Text = ""
        cmbDoctor.Text = ""
        txtZheng.Text = ""
    End Sub

    Private Function MustInputItem() As Boolean
        ' Checks the fields tspSave needs in order: number, name, age, then main symptom. It stops
        ' at the first failure, focuses that control and returns False. Other fields may be empty.
        If txtID.Text = "" Then
            MessageBox.Show("病人编号不能为空！", "Information", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtID.Focus()
            Return False
        End If

        If txtName.Text = "" Then
            MessageBox.Show("病人名称不能为空！", "Information", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtName.Focus()
            Return False
        End If

        ' Age is limited to three characters (at most 999). It must also be a plain number,
        ' since it is written into the SQL without quotes.
        If txtAge.Text = "" Or txtAge.Text.Length >= 4 Or Not Regex.IsMatch(txtAge.Text, "^[0-9]+(\.[0-9]+)?$") Then
            MessageBox.Show("病人年龄不能为空或不能超过999！", "Information", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtAge.Focus()
            Return False
        End If

        ' The main symptom is required. The other-symptom text is optional even when 其他 is chosen.
        If cmbZheng.Text = "" Then
            MessageBox.Show("病人主要症状不能为空！", "Information", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbZheng.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub dgPatient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgPatient.Click
        ' A single click only selects the patient for delete and the symptom views. It does not
        ' copy the row into the inputs. Clearing cmbSelectZheng makes the next category choice
        ' raise its change event again for the new patient.
        Dim i As Integer = dgPatient.CurrentRow.Index
        PatientNum = dgPatient.Item(0, i).Value.ToString()
        PatientName = dgPatient.Item(1, i).Value.ToString
        cmbSelectZheng.Text = ""
        Call txtState(False)
        tspSave.Enabled = False
    End Sub

    Private Sub dgPatient_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgPatient.DoubleClick
        ' Copies the row into the inputs by column index, following the order of patientFields.
        ' The inputs stay read-only until Modify is pressed.
        Dim i As Integer = dgPatient.CurrentRow.Index
        PatientNum = dgPatient.Item(0, i).Value.ToString()
        txtID.Text = PatientNum
        txtID.Enabled = False
        txtName.Text = dgPatient.Item(1, i).Value.ToString
        txtAge.Text = dgPatient.Item(2, i).Value.ToString
        cmbGender.Text = dgPatient.Item(3, i).Value.ToString
        txtAddress.Text = dgPatient.Item(4, i).Value.ToString
        txtPhone.Text = dgPatient.Item(5, i).Value.ToString
        txtBar.Text = dgPatient.Item(6, i).Value.ToString
        txtHigh.Text = dgPatient.Item(7, i).Value.ToString
        txtYear.Text = dgPatient.Item(8, i).Value.ToString
        cmbZheng.Text = dgPatient.Item(9, i).Value.ToString
        txtZheng.Text = dgPatient.Item(10, i).Value.ToString
        txtRemark.Text = dgPatient.Item(11, i).Value.ToString
        ' The infant flag is not a column of its own. It is recovered from the remark prefix that
        ' FVerifyBaby writes.
        If Not txtRemark.Text.StartsWith("婴幼儿") Then
            CBoxChild.Checked = False
        Else
            CBoxChild.Checked = True
        End If
        txtHospitalID.Text = dgPatient.Item(12, i).Value.ToString
        txtBedID.Text = dgPatient.Item(13, i).Value.ToString
        txtKeShi.Text = dgPatient.Item(14, i).Value.ToString
        cmbDoctor.Text = dgPatient.Item(15, i).Value.ToString
        ' Loading a row drops any pending edit, so a later Save without Modify is not possible:
        ' tspSave is disabled below.
        bModify = False


        tspAdd.Enabled = True
        tspModify.Enabled = True
        tspSave.Enabled = False
        Call txtState(False)
    End Sub

    Private Sub tspModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspModify.Click
        ' Enters edit mode for the loaded row. Add stays disabled until the update succeeds, so
        ' the UPDATE branch cannot be left half-way through.
        tspSave.Enabled = True
        tspModify.Enabled = False
        tspAdd.Enabled = False
        bModify = True

        Call txtState(True)
        ' Keeps the other-symptom rule used by cmbZheng_SelectedIndexChanged: the text is kept
        ' only when the main symptom is 其他, and is otherwise erased before saving.
        If cmbZheng.Text <> "其他" Then
            txtZheng.Text = ""
            txtZheng.Enabled = False
        Else
            txtZheng.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' 删除病人信息
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tspDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDelete.Click
        Try

            Dim SQLString As String

            ' PatientNum is set by a click on the grid. Until then there is nothing to delete.
            If PatientNum = "" Then
                MessageBox.Show("请选择要删除的病人!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '检查该病人是否已经有测压测试
            SQLString = "select * from Study where 病人编号='" & SqlStr(PatientNum.ToString) & "'"
            ' A patient with any Study row is never deleted, so no study row is left pointing at a
            ' missing patient.
            oleDbReader = clsClass1.DataReader(oleDbConnection1, SQLString)
            If oleDbReader.HasRows Then
                oleDbReader.Close()
                MessageBox.Show("该病人已经做过测压操作，该病人信息不能删除！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            oleDbReader.Close()

            '删除病人基本信息
            If MessageBox.Show("确定要删除该病人信息？", "Information", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.OK Then
                SQLString = "delete from Patient where 病人编号='" & SqlStr(PatientNum.ToString) & "'"
                ' The grid is reloaded only when a row was actually removed. PatientNum keeps the
                ' deleted number until another row is clicked.
                If clsClass1.DataExecuteNonQuery(oleDbConnection1, SQLString) >= 1 Then
                    MessageBox.Show("删除成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SQLString = "select " & patientFields & " from Patient"
                    Call clsClass1.iniDataGridView(dgPatient, SQLString, "Patient")
                End If
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                            & "','" & tspDelete.Text & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "病人信息删除_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 病症的选择，加载该病症记录表
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbSelectZheng_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSelectZheng.SelectedValueChanged
        ' Shows the one symptom row of the selected patient for the chosen category. If the row
        ' does not exist yet, it is first created holding only the number and name, so the grid
        ' always has a row 0 for dgChild_CellClick and btnOK_Click.
        Try
            Dim SQLString As String = ""
            '检查该病人是否已经选择的病症类别
            If PatientNum = "" Then
                MessageBox.Show("请选择病人！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' 生物反馈 uses the same ANOMDisease table and the same _X width file as 下消化道病症记录. Both
            ' views therefore show and edit the same row.
            Select Case cmbSelectZheng.Text
                Case "上消化道病症记录"
                    SQLString = "select * from ESOMDisease where 病人编号='" & SqlStr(PatientNum) & "'"
                    oleDbReader = clsClass1.DataReader(oleDbConnection1, SQLString)
                    ' The reader is used only to test whether a row exists. It stays open while
                    ' the grid is filled and is closed after the branch.
                    If oleDbReader.HasRows Then
                        Call clsClass1.iniDataGridView(dgChild, SQLString, "ESOMDisease")
                    Else
                        SQLString = "insert into ESOMDisease (病人编号,病人名称)values('" & SqlStr(PatientNum.ToString) & "','" & SqlStr(PatientName.ToString) & "')"
                        If clsClass1.DataExecuteNonQuery(oleDbConnection1, SQLString) >= 1 Then
                            SQLString = "select * from ESOMDisease where 病人编号='" & SqlStr(PatientNum) & "'"
                            Call clsClass1.iniDataGridView(dgChild, SQLString, "ESOMDisease")
                        End If
                    End If
                    oleDbReader.Close()

                    ' Same width file format as in iniVariable, where the count line is followed
                    ' by one width per column. The _S file belongs to the upper-tract grid.
                    If (File.Exists(Application.StartupPath & "\ini\inifrmPatientdgChild_S.ini")) Then
                        Dim sr As StreamReader = File.OpenText(Application.StartupPath & "\ini\inifrmPatientdgChild_S.ini")
                        Dim iDataGridViewCode As Integer = sr.ReadLine().ToString()
                        For i As Integer = 0 To iDataGridViewCode - 1 Step 1
                            dgChild.Columns(i).Width = sr.ReadLine()
                        Next
                        sr.Close()
                    End If

                Case "下消化道病症记录"
                    SQLString = "select * from ANOMDisease where 病人编号='" & SqlStr(PatientNum) & "'"
                    oleDbReader = clsClass1.DataReader(oleDbConnection1, SQLString)
                    If oleDbReader.HasRows Then
                        Call clsClass1.iniDataGridView(dgChild, SQLString, "ANOMDisease")
                    Else
                        SQLString = "insert into ANOMDisease (病人编号,病人名称)values('" & SqlStr(PatientNum.ToString) & "','" & SqlStr(PatientName.ToString) & "')"
                        If clsClass1.DataExecuteNonQuery(oleDbConnection1, SQLString) >= 1 Then
                            SQLString = "select * from ANOMDisease where 病人编号='" & SqlStr(PatientNum) & "'"
                            Call clsClass1.iniDataGridView(dgChild, SQLString, "ANOMDisease")
                        End If
                    End If
                    oleDbReader.Close()

                    If (File.Exists(Application.StartupPath & "\ini\inifrmPatientdgChild_X.ini")) Then
                        Dim sr As StreamReader = File.OpenText(Application.StartupPath & "\ini\inifrmPatientdgChild_X.ini")
                        Dim iDataGridViewCode As Integer = sr.ReadLine().ToString()
                        For i As Integer = 0 To iDataGridViewCode - 1 Step 1
                            dgChild.Columns(i).Width = sr.ReadLine()
                        Next
                        sr.Close()
                    End If

                Case "生物反馈"
                    ' Same lookup-or-create logic as the 下消化道病症记录 case, against the same table.
                    SQLString = "select * from ANOMDisease where 病人编号='" & SqlStr(PatientNum) & "'"
                    oleDbReader = clsClass1.DataReader(oleDbConnection1, SQLString)
                    If oleDbReader.HasRows Then
                        Call clsClass1.iniDataGridView(dgChild, SQLString, "ANOMDisease")
                    Else
                        SQLString = "insert into ANOMDisease (病人编号,病人名称)values('" & SqlStr(PatientNum.ToString) & "','" & SqlStr(PatientName.ToString) & "')"
                        If clsClass1.DataExecuteNonQuery(oleDbConnection1, SQLString) >= 1 Then
                            SQLString = "select * from ANOMDisease where 病人编号='" & SqlStr(PatientNum) & "'"
                            Call clsClass1.iniDataGridView(dgChild, SQLString, "ANOMDisease")
                        End If
                    End If
                    oleDbReader.Close()

                    If (File.Exists(Application.StartupPath & "\ini\inifrmPatientdgChild_X.ini")) Then
                        Dim sr As StreamReader = File.OpenText(Application.StartupPath & "\ini\inifrmPatientdgChild_X.ini")
                        Dim iDataGridViewCode As Integer = sr.ReadLine().ToString()
                        For i As Integer = 0 To iDataGridViewCode - 1 Step 1
                            dgChild.Columns(i).Width = sr.ReadLine()
                        Next
                        sr.Close()
                    End If
            End Select

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                            & "','" & cmbSelectZheng.Text & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "SelectZheng_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dgChild_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgChild.CellClick
        ' The cell editors depend on the category, so clicks are ignored until a category is
        ' chosen.
        If cmbSelectZheng.Text = "" Or cmbSelectZheng.Text = Nothing Then
            MessageBox.Show("请选择病症记录类别！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Each click swaps the clicked cell for a new cell: a drop-down holding the category's
        ' choices or a plain text cell. Columns outside the listed ranges, such as 0 and 1 that
        ' hold the number and name, keep their original cell.
        Dim dgvComboCell As New DataGridViewComboBoxCell
        Dim dgvTextCell As New DataGridViewTextBoxCell
        ' Only row 0 is edited, because each patient has a single symptom row.
        If e.RowIndex = 0 Then
            Select Case cmbSelectZheng.Text
                Case "上消化道病症记录"
                    ' Upper tract: columns 2 to 13 take a four-level severity, columns 14 to 19
                    ' take a yes or no, and column 20 is free text.
                    If e.ColumnIndex >= 2 And e.ColumnIndex <= 13 Then
                        dgvComboCell.Items.Add("没有")
                        dgvComboCell.Items.Add("轻微")
                        dgvComboCell.Items.Add("一般")
                        dgvComboCell.Items.Add("严重")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex >= 14 And e.ColumnIndex <= 19 Then
                        dgvComboCell.Items.Add("没有")
                        dgvComboCell.Items.Add("有")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex = 20 Then
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvTextCell
                    End If
                Case "下消化道病症记录"
                    ' Lower tract: columns 2 to 6 take severity, columns 7 to 18 take a yes or no,
                    ' columns 20 and 21 take a frequency, column 22 is text, column 23 takes a
                    ' form, column 24 takes a yes or no, and column 25 is text. Column 19 is not
                    ' in any range, so it keeps its loaded cell.
                    If e.ColumnIndex >= 2 And e.ColumnIndex <= 6 Then
                        dgvComboCell.Items.Add("没有")
                        dgvComboCell.Items.Add("轻微")
                        dgvComboCell.Items.Add("一般")
                        dgvComboCell.Items.Add("严重")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex >= 7 And e.ColumnIndex <= 18 Then
                        dgvComboCell.Items.Add("没有")
                        dgvComboCell.Items.Add("有")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex > 19 And e.ColumnIndex <= 21 Then
                        dgvComboCell.Items.Add("没有")
                        dgvComboCell.Items.Add("<1次/周")
                        dgvComboCell.Items.Add("1---3次/周")
                        dgvComboCell.Items.Add("3---6次/周")
                        dgvComboCell.Items.Add("每天")
                        dgvComboCell.Items.Add("经常")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex = 22 Then
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvTextCell
                    ElseIf e.ColumnIndex = 23 Then
                        dgvComboCell.Items.Add("圆")
                        dgvComboCell.Items.Add("扁")
                        dgvComboCell.Items.Add("糊")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex = 24 Then
                        dgvComboCell.Items.Add("是")
                        dgvComboCell.Items.Add("否")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex = 25 Then
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvTextCell
                    End If

                    '添加生物反馈
             Case "生物反馈"
                    ' Same column layout as the lower-tract case, since this view shows the same
                    ' ANOMDisease row.
                    If e.ColumnIndex >= 2 And e.ColumnIndex <= 6 Then
                        dgvComboCell.Items.Add("没有")
                        dgvComboCell.Items.Add("轻微")
                        dgvComboCell.Items.Add("一般")
                        dgvComboCell.Items.Add("严重")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex >= 7 And e.ColumnIndex <= 18 Then
                        dgvComboCell.Items.Add("没有")
                        dgvComboCell.Items.Add("有")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex > 19 And e.ColumnIndex <= 21 Then
                        dgvComboCell.Items.Add("没有")
                        dgvComboCell.Items.Add("<1次/周")
                        dgvComboCell.Items.Add("1---3次/周")
                        dgvComboCell.Items.Add("3---6次/周")
                        dgvComboCell.Items.Add("每天")
                        dgvComboCell.Items.Add("经常")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex = 22 Then
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvTextCell
                    ElseIf e.ColumnIndex = 23 Then
                        dgvComboCell.Items.Add("圆")
                        dgvComboCell.Items.Add("扁")
                        dgvComboCell.Items.Add("糊")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex = 24 Then
                        dgvComboCell.Items.Add("是")
                        dgvComboCell.Items.Add("否")
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvComboCell
                    ElseIf e.ColumnIndex = 25 Then
                        dgChild.Rows(e.RowIndex).Cells(e.ColumnIndex) = dgvTextCell
                    End If

            End Select
        End If

    End Sub


    ''' <summary>
    ''' 将病人的病症选择的数据插入到相应的病症记录表
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Writes row 0 of dgChild back to the table for the current category. With no category
            ' there is no table to write to, so it returns silently.
            If cmbSelectZheng.Text = "" Or cmbSelectZheng.Text = Nothing Then
                Exit Sub
            End If

            Dim i As Integer = 0
            Dim aryTitle(i) As String
            Dim SQLString As String

            Select Case cmbSelectZheng.Text
                Case "上消化道病症记录"
                    ' Grid column names are used as the database column names. This works because
                    ' the grid was filled with select * from the same table.
                    i = dgChild.ColumnCount
                    ReDim aryTitle(i - 1)
                    Dim j As Integer
                    For j = 0 To i - 1
                        aryTitle(j) = dgChild.Columns(j).Name
                    Next
                    Dim sValue As String = ""
                    ' The SET list starts at column 2, so the number and name are never rewritten.
                    ' Every value is written as a quoted string, and a comma follows each pair
                    ' except the last. For example, with columns A, B, C and D this gives
                    ' C='x',D='y' and then the WHERE clause.
                    For j = 2 To i - 1
                        If j <> i - 1 Then
                            sValue = sValue & aryTitle(j) & "='" & SqlStr(dgChild.Item(j, 0).Value.ToString) & "',"
                        Else
                            sValue = sValue & aryTitle(j) & "='" & SqlStr(dgChild.Item(j, 0).Value.ToString) & "' "
                        End If
                    Next
                    ' The WHERE clause takes the patient number from cell (0, 0) of the grid, not
                    ' from PatientNum. The update follows the record shown in the grid.
                    SQLString = "update ESOMDisease set " & sValue & "where 病人编号='" & SqlStr(dgChild.Item(0, 0).Value.ToString) & "'"
                    If clsClass1.DataExecuteNonQuery(oleDbConnection1, SQLString) >= 1 Then
                        MessageBox.Show("病人详细病症信息已经保存成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Panel6.Visible = False
                    End If

                Case "下消化道病症记录"

                    i = dgChild.ColumnCount
                    ReDim aryTitle(i - 1)
                    Dim j As Integer
                    For j = 0 To i - 1
                        aryTitle(j) = dgChild.Columns(j).Name
                    Next
                    Dim sValue As String = ""
                    For j = 2 To i - 1
                        If j <> i - 1 Then
                            sValue = sValue & aryTitle(j) & "='" & SqlStr(dgChild.Item(j, 0).Value.ToString) & "',"
                        Else
                            sValue = sValue & aryTitle(j) & "='" & SqlStr(dgChild.Item(j, 0).Value.ToString) & "' "
                        End If
                    Next
                    SQLString = "update ANOMDisease set " & sValue & "where 病人编号='" & SqlStr(dgChild.Item(0, 0).Value.ToString) & "'"
                    If clsClass1.DataExecuteNonQuery(oleDbConnection1, SQLString) >= 1 Then
                        MessageBox.Show("病人详细病症信息已经保存成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Panel6.Visible = False
                    End If

                    '添加生物反馈
               Case "生物反馈"

                    ' Same SET-list building as the other cases, against ANOMDisease.
                    i = dgChild.ColumnCount
                    ReDim aryTitle(i - 1)
                    Dim j As Integer
                    For j = 0 To i - 1
                        aryTitle(j) = dgChild.Columns(j).Name
                    Next
                    Dim sValue As String = ""
                    For j = 2 To i - 1
                        If j <> i - 1 Then
                            sValue = sValue & aryTitle(j) & "='" & SqlStr(dgChild.Item(j, 0).Value.ToString) & "',"
                        Else
                            sValue = sValue & aryTitle(j) & "='" & SqlStr(dgChild.Item(j, 0).Value.ToString) & "' "
                        End If
                    Next
                    SQLString = "update ANOMDisease set " & sValue & "where 病人编号='" & SqlStr(dgChild.Item(0, 0).Value.ToString) & "'"
                    If clsClass1.DataExecuteNonQuery(oleDbConnection1, SQLString) >= 1 Then
                        MessageBox.Show("病人详细病症信息已经保存成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Panel6.Visible = False
                    End If
            End Select

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                            & "','" & btnOK.Text & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OK_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtAge_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAge.Leave
        Try
            ' An empty box counts as non-numeric, so leaving it empty also shows the warning and
            ' clears it. Range and format are checked again by MustInputItem at save time.
            If IsNumeric(txtAge.Text) Then
                If CBoxChild.Checked = False Then
                End If
            Else
                MessageBox.Show("年龄或月龄不能为空，请输入数字！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtAge.Text = ""
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                            & "','" & SqlStr(txtAge.Text) & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "年龄_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub txtHigh_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHigh.Leave
        Try
            Dim sTxt As String = txtHigh.Text.ToString
            Dim iTextLen As Integer = sTxt.Length
            ' Four or more characters are rejected before the numeric test. For example, "99.5" is
            ' refused by length alone.
            If iTextLen >= 4 Then
                MessageBox.Show("非法输入，输入数据不能超过999", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtHigh.Text = ""
            Else
                If Trim(txtHigh.Text) = "" Then
                    Exit Sub
                End If
                If IsNumeric(txtHigh.Text) Then
                    ' CInt rounds with banker's rounding before the \ 1, so a short decimal entry
                    ' becomes a whole number. For example, "2.5" becomes 2 and "3.5" becomes 4.
                    txtHigh.Text = CInt(txtHigh.Text) \ 1
                Else
                    MessageBox.Show("非法输入，请输入数字！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtHigh.Text = ""
                End If
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                            & "','" & SqlStr(txtHigh.Text) & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "身高_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub txtBar_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBar.Leave
        Try
            Dim sTxt As String = txtBar.Text.ToString
            Dim iTextLen As Integer = sTxt.Length
            ' Same length rule as the height box. A value that passes is kept as a decimal.
            If iTextLen >= 4 Then
                MessageBox.Show("非法输入，输入数据不能超过999", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtBar.Text = ""
            Else
                If Trim(txtBar.Text) = "" Then
                    Exit Sub
                End If
                If IsNumeric(txtBar.Text) Then
                    ' Converting through Single and back to text normalises the entry. For
                    ' example, "05" becomes "5" and "1.50" becomes "1.5".
                    txtBar.Text = CSng(txtBar.Text)
                Else
                    MessageBox.Show("非法输入，请输入数字！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtBar.Text = ""
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                            & "','" & SqlStr(txtBar.Text) & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "体重_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' 有效性控制
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtYear_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtYear.Leave
        Try
            If IsNumeric(txtYear.Text) Then
                ' The birth date must be eight digits in the form yyyyMMdd. Mid is 1-based, so the
                ' month is at characters 5 and 6 and the day at characters 7 and 8.
                If Len(txtYear.Text) = 8 Then   '限制出生年月输入8个数
                    Dim strYear As String = Mid(txtYear.Text, 1, 4)
                    Dim strMonth As String = Mid(txtYear.Text, 5, 2)
                    ' Only the ranges 1 to 12 and 1 to 31 are checked. The day is not checked
                    ' against the month, and a failed check only warns; the text stays as typed.
                    If CInt(strMonth) > 12 Or CInt(strMonth) <= 0 Then
                        MessageBox.Show("年月日中月份非法输入，月份请输入01---12之间数据！", "月份_Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    Dim strDay As String = Mid(txtYear.Text, 7, 2)
                    If CInt(strDay) > 31 Or CInt(strDay) <= 0 Then
                        MessageBox.Show("年月日中日非法输入，日请输入01---31之间数据！", "日_Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("输入年月日长度不够，请重新输入。如：2009年9月8日，则输入格式为20090908", "年月输入错误", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("非法输入，请输入数字。如：2009年9月8日，则输入格式为20090908", "年月输入错误", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                            & "','" & SqlStr(txtYear.Text) & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "年月转化_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmbGender_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGender.Leave
        ' An empty gender is allowed, but any text other than 男 or 女 returns focus to the box.
        If cmbGender.Text <> "" And cmbGender.Text <> "男" And cmbGender.Text <> "女" Then
            MessageBox.Show("请选择性别！", "性别_Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cmbGender.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Panel6 holds the symptom-record grid and its buttons. These two handlers only show and hide
    ''' it, and a successful btnOK_Click also hides it.
    ''' </summary>
    Private Sub btnModifyZheng_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModifyZheng.Click
        Panel6.Visible = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Panel6.Visible = False
    End Sub

    ''' <summary>
    ''' 定制病人信息栏目
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tspDingzhi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspDingzhi.Click
        ' Saves the current column widths in the format that iniVariable and cmbSelectZheng read
        ' back: a count line, then one width per line.
        Try

            If (File.Exists(Application.StartupPath & "\ini\inifrmPatientdgPatient.ini")) Then
                File.Delete(Application.StartupPath & "\ini\inifrmPatientdgPatient.ini")
            End If

            Dim sw As StreamWriter = File.CreateText(Application.StartupPath & "\ini\inifrmPatientdgPatient.ini")
            sw.WriteLine(dgPatient.ColumnCount.ToString())
            For i As Integer = 0 To dgPatient.ColumnCount - 1 Step 1
                sw.WriteLine(dgPatient.Columns(i).Width.ToString())
            Next
            sw.Close()

            ' Child-grid widths are saved only while Panel6 is open. They go to the _S or _X file
            ' according to the category.
            If Panel6.Visible = True Then

                Select Case cmbSelectZheng.Text
                    Case "上消化道病症记录"
                        If (File.Exists(Application.StartupPath & "\ini\inifrmPatientdgChild_S.ini")) Then
                            File.Delete(Application.StartupPath & "\ini\inifrmPatientdgChild_S.ini")
                        End If

                        sw = File.CreateText(Application.StartupPath & "\ini\inifrmPatientdgChild_S.ini")
                        sw.WriteLine(dgChild.ColumnCount.ToString())
                        Dim i As Integer
                        For i = 0 To dgChild.ColumnCount - 1 Step 1
                            sw.WriteLine(dgChild.Columns(i).Width.ToString())
                        Next
                        sw.Close()

                    Case "下消化道病症记录"
                        If (File.Exists(Application.StartupPath & "\ini\inifrmPatientdgChild_X.ini")) Then
                            File.Delete(Application.StartupPath & "\ini\inifrmPatientdgChild_X.ini")
                        End If

                        sw = File.CreateText(Application.StartupPath & "\ini\inifrmPatientdgChild_X.ini")
                        sw.WriteLine(dgChild.ColumnCount.ToString())
                        For i As Integer = 0 To dgChild.ColumnCount - 1 Step 1
                            sw.WriteLine(dgChild.Columns(i).Width.ToString())
                        Next
                        sw.Close()

                    ' Only the two named categories write a child-grid width file. Any other
                    ' selection ends here after the patient-grid file has been written.
                    Case Else
                        Exit Sub
                End Select
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") _
                            & "','" & tspDingzhi.Text & "','" & SqlStr(ex.Message) & "')"
            Call clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "定制_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtAge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAge.Enter
        ' Fills in the age from an eight-digit birth date when the box gets focus, unless the
        ' patient is an infant, whose age box holds months.
        If Len(txtYear.Text) = 8 AndAlso IsNumeric(txtYear.Text) Then
            If CBoxChild.Checked = False Then
                Dim strYear As String = Mid(txtYear.Text, 1, 4)
                Dim strMonth As String = Mid(txtYear.Text, 5, 2)
                Dim strDay As String = Mid(txtYear.Text, 7, 2)
                Dim sDate As DateTime = Now
                Dim iYear As Integer = Year(sDate)
                Dim iMonth As Integer = Month(sDate)
                Dim iDay As Integer = sDate.Day
                ' Starts from the year difference minus one and adds one once this year's birth
                ' month and day have been reached. The string parts are converted to numbers for
                ' the comparison. For example, with a year difference of 10, the age is 9 the day
                ' before the birthday and 10 on it.
                Dim iRealAge As Integer = iYear - CInt(strYear) - 1
                If iMonth > strMonth Or (iMonth = strMonth And iDay >= strDay) Then
                    iRealAge = iRealAge + 1
                End If

                txtAge.Text = iRealAge.ToString
            End If
        End If

    End Sub

    Private Sub txtHospitalID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHospitalID.TextChanged
        ' Setting Text inside TextChanged raises the event again, but the converted text no longer
        ' changes, so the repeat stops after one pass.
        txtHospitalID.Text = ToDBC(txtHospitalID.Text)
        ' Replacing Text moves the caret to the start. Setting it to the end lets typing continue
        ' where it was.
        txtHospitalID.SelectionStart = txtHospitalID.Text.Length
        txtHospitalID.ScrollToCaret()
        txtHospitalID.Focus()
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' Full-width characters are turned into normal ones and surrounding spaces are trimmed on
        ' every keystroke. A name therefore cannot begin or end with a space.
        txtName.Text = ToDBC(txtName.Text)
        '去掉输入空格
        txtName.Text = Trim(txtName.Text)
        txtName.SelectionStart = txtName.Text.Length
        txtName.ScrollToCaret()
        txtName.Focus()
    End Sub

    Private Sub txtAddress_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged
        txtAddress.Text = ToDBC(txtAddress.Text)
        txtAddress.SelectionStart = txtAddress.Text.Length
        txtAddress.ScrollToCaret()
        txtAddress.Focus()
    End Sub

    Private Sub txtRemark_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemark.TextChanged
        txtRemark.Text = ToDBC(txtRemark.Text)
        txtRemark.SelectionStart = txtRemark.Text.Length
        txtRemark.ScrollToCaret()
        txtRemark.Focus()
    End Sub

    Private Sub txtYear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtYear.KeyPress
        ' Only digits and Backspace reach the birth-date box. Pasted text bypasses this, which is
        ' why txtYear_Leave checks IsNumeric again.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtPhone_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhone.TextChanged
        txtPhone.Text = ToDBC(txtPhone.Text)
        txtPhone.SelectionStart = txtPhone.Text.Length
        txtPhone.ScrollToCaret()
        txtPhone.Focus()
    End Sub

    Private Sub txtAge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAge.KeyPress

    End Sub

    ''' <summary>
    ''' 半角转全角
    ''' </summary>
    ''' <param name="input"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToSBC(ByVal input As String) As String
        '半角转全角：
        Dim c As Char() = input.ToCharArray()
        ' Turns normal ASCII into full-width forms. A space becomes the ideographic space, and
        ' every other character below 127 is moved up by 65248, the fixed distance between the two
        ' Unicode blocks. For example, 'A' at 65 becomes 65313.
        For i As Integer = 0 To c.Length - 1
            If c(i) = " "C Then
                c(i) = CChar("　")
            Else
                If AscW(c(i)) < 127 Then
                    c(i) = ChrW(AscW(c(i)) + 65248)
                End If
            End If
        Next
        Return New String(c)
    End Function

    ''' <summary>
    ''' 全角转半角
    ''' </summary>
    ''' <param name="input"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToDBC(ByVal input As String) As String

        '全角转半角：
        Dim c As Char() = input.ToCharArray()
        ' The reverse of ToSBC. The ideographic space becomes a normal space, and characters from
        ' 65281 to 65374 move down by 65248 to 33 to 126. For example, 65313 becomes 'A'. All
        ' other characters, including CJK, are left unchanged.
        For i As Integer = 0 To c.Length - 1
            If c(i) = CChar("　") Then
                c(i) = " "C
            Else
                If AscW(c(i)) > 65280 AndAlso AscW(c(i)) < 65375 Then
                    c(i) = ChrW(AscW(c(i)) - 65248)
                End If
            End If
        Next
        Return New String(c)
    End Function
    Private Sub txtID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtID.TextChanged
        ' The number is normalised the same way as the name, so the check in tspSave sees normal
        ' characters, and no spaces remain at either end.
        txtID.Text = ToDBC(txtID.Text)
        '去掉输入空格
        txtID.Text = Trim(txtID.Text)
        txtID.SelectionStart = txtID.Text.Length
        txtID.ScrollToCaret()
        txtID.Focus()
    End Sub

    Private Sub CBoxChild_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBoxChild.CheckedChanged
        If CBoxChild.Checked Then
            ' The label switches between months and years. While the box is checked, txtAge_Enter
            ' no longer fills in a year-based age.
            Label3.Text = "月    龄："
            Call FVerifyBaby()
        Else
            Label3.Text = "年　　龄："
        End If
    End Sub

    Private Sub FVerifyBaby()
        ' Marks an infant by putting 婴幼儿 at the start of the remark. The StartsWith test stops the
        ' marker from being added twice when this runs on both the checkbox change and the save.
        If CBoxChild.Checked Then
            '处理婴幼儿的时候,为区分婴幼儿病人将备注的头上添加“婴幼儿 ”
            If txtRemark.Text <> "" Then
                If Not txtRemark.Text.StartsWith("婴幼儿") Then
                    txtRemark.Text = "婴幼儿 " & txtRemark.Text
                End If
            Else
                txtRemark.Text = "婴幼儿"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Export is started only from this button and shares no state with the edit controls.
    ''' </summary>
    Private Sub btnAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnalysis.Click
        ExportDataToExcel()
    End Sub

    Private Sub ExportDataToExcel()
        ' Exports analysed studies in a date range. The range comes from a modal dialog, the rows
        ' are queried, and then they are written cell by cell to a new Excel workbook that is
        ' saved under the name the user picks.
        Try

            '1 选择时间段
            Dim sfd As New frmSelExportDate
            sfd.ShowDialog()
            Dim date1value As Date = sfd.date1value
            Dim date2value As Date = sfd.date2value
            ' Dates are compared as yyyy-MM-dd text, which sorts in the same order as the dates
            ' themselves, so BETWEEN includes both end days. Only studies whose 分析 column is 是 are
            ' included.
            Dim strsql = "SELECT STUDY.病人编号 AS 病人编号,病人名称,性别,年龄,住院号,床号,联系方式,主要症状,其他症状,科室名称 AS 申请科室,登记医生 AS 申请医生,医生 AS 检查医生,操作者,日期 AS 检查日期,操作编号  FROM STUDY INNER JOIN PATIENT ON PATIENT.病人编号 = STUDY.病人编号 WHERE 分析='是' AND Format(日期,'yyyy-MM-dd') BETWEEN '" & date1value.ToString("yyyy-MM-dd") & "' and '" & date2value.ToString("yyyy-MM-dd") & "'"
            Dim ds As DataSet = clsClass1.getDataSet(strsql, "Study")
            Dim table As Object = ds.Tables(0)

            ' A cancelled dialog is tested only after the query has run. An empty result stops
            ' with a message, and no file dialog is shown.
            If sfd.bOK = False Then
                Return
            ElseIf table.Rows.Count = 0 Then
                MessageBox.Show("该时间段没有可以导出数据，请选择其他日期", "提示")
                Return
            End If

            If sfd.bOK Then
                Dim d As New System.Windows.Forms.SaveFileDialog
                d.FileName = "导出数据" & DateTime.Now.ToString("yyyyMMdd")
                d.DefaultExt = ".xls"
                d.Title = "导出Excel"
                ' The suggested name has no extension. The extension chosen in the dialog later
                ' decides the workbook format.
                d.Filter = "Excel Workbook (*.xlsx)|*.xlsx" & "|Excel 97-2003 Workbook (*.xls)|*.xls"
                If d.ShowDialog = DialogResult.OK Then
                    ' Starts a hidden Excel instance. The Finally below turns off its alerts and
                    ' quits it whether the writing succeeds or fails.
                    Dim xlModule As Excel.Application = New Excel.ApplicationClass
                    Try
                    xlModule.Visible = False
                    Dim xlbook As Excel.Workbook
                    xlbook = xlModule.Workbooks.Add
                    Dim xlsheet As Excel.Worksheet
                    xlsheet = xlbook.Worksheets(1)
                    ' Data row i goes to sheet row i + 2. The header names are written to row 1
                    ' during the pass over the first data row, so headers appear only when there
                    ' is data.
                    For i As Integer = 0 To table.Rows.Count - 1
                        Dim il As Integer = 0
                        For Each j As System.Data.DataColumn In table.Columns
                            If i = 0 Then
                                xlsheet.Cells(i + 1, il + 1).Value = j.ColumnName '设置字头
                            End If
                            xlsheet.Cells(i + 2, il + 1).Value = table.Rows(i)(il).ToString
                            il += 1

                        Next
                    Next
                    ' .xls is saved in the 97–2003 format, .xlsx in the Open XML format, and any
                    ' other extension in Excel's default format.
                    If Path.GetExtension(d.FileName).ToLower() = ".xls" Then
                        xlbook.SaveAs(d.FileName, Excel.XlFileFormat.xlExcel8)
                    ElseIf Path.GetExtension(d.FileName).ToLower() = ".xlsx" Then
                        xlbook.SaveAs(d.FileName, Excel.XlFileFormat.xlOpenXMLWorkbook)
                    Else
                        xlbook.SaveAs(d.FileName)
                    End If
                    xlbook.Close()
                    xlsheet = Nothing
                    xlbook = Nothing
                    Finally
                        xlModule.DisplayAlerts = False
                        xlModule.Quit()
                    End Try
                    xlModule = Nothing
                    MessageBox.Show("导出成功", "提示")
                    Return
                End If

            End If
        Catch ex As Exception
            ' Export failures show only a generic message and, unlike the other handlers, write
            ' nothing to Eventlog.
            MessageBox.Show("导出异常", "提示")
            Return
        End Try
    End Sub
    Private Sub cmbZheng_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbZheng.SelectedIndexChanged
        ' While the inputs are read-only this does nothing. Loading a record into the disabled
        ' combo therefore keeps the loaded other-symptom text.
        If Not cmbZheng.Enabled Then
            Exit Sub
        End If
        ' Only 其他 allows an other-symptom entry. Any other choice clears and disables it, matching
        ' the rule in tspModify_Click.
        If Me.cmbZheng.Text <> "其他" Then
            txtZheng.Text = ""
            txtZheng.Enabled = False
        Else
            txtZheng.Enabled = True
        End If
    End Sub
End Class

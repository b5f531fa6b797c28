''' <summary>
''' Keeps the ESOLoadingData row of the selected study and patient in step with an editable report
''' form and with the ESOMResult row that RP prints from. On load, any of the four columns 推进速度,
''' 湿咽成功率, 其它 and 结论 that the table lacks is added, then text boxes are filled from the matching
''' row. OK writes those four boxes back to the row, and Print copies the saved row into ESOMResult
''' before opening the RP report. Every step relies on strStudyID and strPatientID and shares
''' oleDbConnection1 and oleDbReader, each reader being closed before the next is opened. The column
''' check runs first because every later query names those columns.
''' </summary>
Public Class frmReport_ESO
    ''' <summary>
    ''' Created in Load before any other method runs; the query and ALTER helpers are called through
    ''' it.
    ''' </summary>
    Dim clsClass As Class1

    Private Sub frmReport_ESO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsClass = New Class1
        VerifyTable_Field()
        LoadDataToReport()
    End Sub
    ''' <summary>
    ''' Reads only the column names of a select *, one loop per expected column, and adds each
    ''' absent column with its own ALTER; an exception shows a message and skips any ALTERs not yet
    ''' run.
    ''' </summary>
    Private Sub VerifyTable_Field()
        Try
            Dim sql As String
            Dim intFieldCount As Integer
            Dim i As Integer
            sql = "select * from ESOLoadingData"
            oleDbReader = clsClass.DataReader(oleDbConnection1, sql)
            intFieldCount = oleDbReader.FieldCount
            Dim bln1 As Boolean = False '推进速度
            Dim bln2 As Boolean = False '湿咽成功率
            Dim bln3 As Boolean = False '其它
            Dim bln4 As Boolean = False '结论
            For i = 0 To intFieldCount - 1
                If oleDbReader.GetName(i) = "推进速度" Then
                    bln1 = True
                    Exit For
                End If
            Next
            For i = 0 To intFieldCount - 1
                If oleDbReader.GetName(i) = "湿咽成功率" Then
                    bln2 = True
                    Exit For
                End If
            Next
            For i = 0 To intFieldCount - 1
                If oleDbReader.GetName(i) = "其它" Then
                    bln3 = True
                    Exit For
                End If
            Next
            For i = 0 To intFieldCount - 1
                If oleDbReader.GetName(i) = "结论" Then
                    bln4 = True
                    Exit For
                End If
            Next

            ' Closed after all four scans and before any ALTER runs on the same connection.
            oleDbReader.Close()
            ' If only 结论 is absent, bln4 alone stays False and a single ALTER adds it as
            ' varchar(150).
            If bln1 = False Then
                sql = "alter table ESOLoadingData add column 推进速度 varchar(50)"
                clsClass.DataExecuteNonQuery(oleDbConnection1, sql)
            End If
            If bln2 = False Then
                sql = "alter table ESOLoadingData add column 湿咽成功率 varchar(50)"
                clsClass.DataExecuteNonQuery(oleDbConnection1, sql)
            End If
            If bln3 = False Then
                sql = "alter table ESOLoadingData add column 其它 varchar(150)"
                clsClass.DataExecuteNonQuery(oleDbConnection1, sql)
            End If
            If bln4 = False Then
                sql = "alter table ESOLoadingData add column 结论 varchar(150)"
                clsClass.DataExecuteNonQuery(oleDbConnection1, sql)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "检验字段_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub LoadDataToReport()
        Try
            Dim sql As String = ""
            ' In Visual Basic a Nothing string equals "", so an unset ID also gives the warning.
            If strStudyID = "" Or strPatientID = "" Then
                MessageBox.Show("请选择病人测压信息！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Single quotes in the IDs are doubled so they stay inside the SQL literal.
            sql = "select * from ESOLoadingData where StudyID='" & strStudyID.ToString.Replace("'", "''") & "' and 病人ID='" & strPatientID.ToString.Replace("'", "''") & "'"
            oleDbReader = clsClass.DataReader(oleDbConnection1, sql)
            If oleDbReader.HasRows Then
                oleDbReader.Close()
            Else
                oleDbReader.Close()
                MessageBox.Show("该测压文件可能没有分析，不存在分析结果，请先分析测压文件！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' No row means no analysis result, so the form closes from within its own Load.
                Me.Close()
                Exit Sub
            End If

            sql = "select 推进速度,湿咽成功率,其它,结论 from ESOLoadingData where StudyID='" & strStudyID.ToString.Replace("'", "''") & "' and 病人ID='" & strPatientID.ToString.Replace("'", "''") & "'"
            oleDbReader = clsClass.DataReader(oleDbConnection1, sql)
            If oleDbReader.HasRows Then
                Do While oleDbReader.Read
                Loop
            End If
            oleDbReader.Close()

            ' OleDb binds "?" by position, so StudyID must be added before 病人ID; the ordinals 0 to
            ' 9 below follow this select list, so both must change together.
            Dim cmd As New OleDbCommand("select 上端位置,平均长度,平均静息压,平均值L,平均值M,推进速度,湿咽成功率,其它,结论,诊断结果 from ESOLoadingData where StudyID=? and 病人ID=?", oleDbConnection1)
            cmd.Parameters.AddWithValue("?", strStudyID)
            cmd.Parameters.AddWithValue("?", strPatientID)
            oleDbReader = cmd.ExecuteReader()
            ' Only the first matching row is shown.
            If oleDbReader.Read Then
                txt_jl.Text = oleDbReader.GetValue(0).ToString
                txt_LESlength.Text = oleDbReader.GetValue(1).ToString
                txt_LESPressure.Text = oleDbReader.GetValue(2).ToString
                txt_yuan.Text = oleDbReader.GetValue(3).ToString
                txt_jin.Text = oleDbReader.GetValue(4).ToString
                txt_SGsudu.Text = oleDbReader.GetValue(5).ToString
                txt_success.Text = oleDbReader.GetValue(6).ToString
                txt_Suggest.Text = oleDbReader.GetValue(7).ToString
                txt_Result.Text = oleDbReader.GetValue(8).ToString
                ' Until a conclusion is saved, the analyser's diagnosis stands in for it.
                If txt_Result.Text = "" Then txt_Result.Text = oleDbReader.GetValue(9).ToString
            End If
            oleDbReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "数据导入_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tspBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the four edited boxes back to the selected row; int1 is the count of rows changed, so
    ''' when no row matches no message appears.
    ''' </summary>
    Private Sub tspBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnOK.Click
        Try
            Dim sql As String = ""
            If strStudyID = "" Or strPatientID = "" Then
                MessageBox.Show("请选择病人测压信息！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            sql = "update ESOLoadingData set 推进速度='" & txt_SGsudu.Text.Replace("'", "''") & "',湿咽成功率='" & txt_success.Text.Replace("'", "''") & "',其它='" & txt_Suggest.Text.Replace("'", "''") & "',结论='" & txt_Result.Text.Replace("'", "''") & "' where StudyID='" & strStudyID.ToString.Replace("'", "''") & "' and 病人ID='" & strPatientID.ToString.Replace("'", "''") & "'"
            Dim int1 As Integer = 0
            int1 = clsClass.DataExecuteNonQuery(oleDbConnection1, sql)
            If int1 > 0 Then
                MessageBox.Show("报告保存成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btn_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' SaveReportResult reads the saved ESOLoadingData row, not the text boxes, so edits not yet
    ''' saved with OK are not printed. Any error it raises lands in this Catch and the report is not
    ''' opened.
    ''' </summary>
    Private Sub tspBtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnPrint.Click
        Try
            If strStudyID = "" Or strPatientID = "" Then
                MessageBox.Show("请选择病人测压信息！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            SaveReportResult()
            Dim rpt As New RP.ReportDatabase
            rpt.iniVariable(strStudyID, rptFilename, strPatientID, True, True, True)
            rpt.iniSetReportTitle(STR_ReportTitle)
            Dim frmReport As New RP.frmMedReport
            frmReport.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "打印_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' RP prints the study from ESOMResult, whose comma lists hold the saved ESOLoadingData columns
    ''' in the order of the result file (frmMain.readDataFile): LES (with two places the file has no
    ''' value for), body contraction with the speed last, conduction with the success rate, UES.
    ''' The conclusion (or, unsaved, the analyser's diagnosis) and 其它 go with them. The study's
    ''' row is updated, or added with the study's date.
    ''' </summary>
    Private Sub SaveReportResult()
        ' Each entry lists ESOLoadingData columns; a non-empty name is replaced by the row's value
        ' and an empty one stays empty, keeping places. For "a,b,," Split gives four parts and
        ' Join returns "va,vb,,".
        Dim strLists() As String = {"上端位置,平均长度,最大静息压,最小静息压,平均静息压,呼气末端平均压,最大湿咽松弛压,最小湿咽松弛压,平均松弛压,完全松弛压,,", _
            "平均值L,最大值L,最小值L,平均宽度L,超低压临界值定义,收缩波超低压L,超高压临界值定义,收缩波超高压L,平均值M,最大值M,最小值M,平均宽度M,超低压临界值定义M,收缩波超低压M,超高压临界值定义M,收缩波超高压M,推进速度", _
            "正向传导L,同步收缩L,逆向传导L,多峰波L,正向传导M,同步收缩M,逆向传导M,多峰波M,湿咽成功率,正向传导U,同步收缩U,逆向传导U,多峰波U", _
            "位置,长度,上最大值,上最小值,上平均值,上干咽松弛压力,松弛运动协调,是否测定"}
        ' Slots 0 to 3 take the four joined lists, 4 the conclusion, 5 其它, 6 and 7 the keys, in
        ' the order of the "?" marks in both UPDATE and INSERT.
        Dim strValues() As String = {"", "", "", "", "", "", strStudyID, strPatientID}
        Dim cmd As New OleDbCommand("select * from ESOLoadingData where StudyID=? and 病人ID=?", oleDbConnection1)
        cmd.Parameters.AddWithValue("?", strStudyID)
        cmd.Parameters.AddWithValue("?", strPatientID)
        oleDbReader = cmd.ExecuteReader()
        If oleDbReader.Read Then
            For i As Integer = 0 To strLists.Length - 1
                Dim strFields() As String = strLists(i).Split(","c)
                For j As Integer = 0 To strFields.Length - 1
                    ' A name the row lacks throws here, and this method has no Try of its own.
                    If strFields(j) <> "" Then strFields(j) = oleDbReader(strFields(j)).ToString
                Next
                strValues(i) = String.Join(",", strFields)
            Next
            strValues(4) = oleDbReader("结论").ToString
            If strValues(4) = "" Then strValues(4) = oleDbReader("诊断结果").ToString
            strValues(5) = oleDbReader("其它").ToString
        End If
        oleDbReader.Close()
        ' Even all-empty values join into a run of commas, so slot 0 is "" only when no row was
        ' read, and nothing is written.
        If strValues(0) = "" Then Exit Sub

        cmd = New OleDbCommand("update ESOMResult set LES特性=?,食管收缩=?,食管传导=?,UES特性=?,诊断结果=?,建议=? where StudyID=? and 病人ID=?", oleDbConnection1)
        For Each strValue As String In strValues
            cmd.Parameters.AddWithValue("?", strValue)
        Next
        ' An update that changes no row falls through to the insert.
        If cmd.ExecuteNonQuery() > 0 Then Exit Sub
        ' The ninth parameter selects the Study row whose 操作编号 equals strStudyID and supplies its
        ' 日期; when no Study row matches, the SELECT yields nothing and no row is added.
        cmd = New OleDbCommand("insert into ESOMResult (LES特性,食管收缩,食管传导,UES特性,诊断结果,建议,StudyID,病人ID,日期) select ?,?,?,?,?,?,?,?,日期 from Study where 操作编号=?", oleDbConnection1)
        For Each strValue As String In strValues
            cmd.Parameters.AddWithValue("?", strValue)
        Next
        cmd.Parameters.AddWithValue("?", strStudyID)
        cmd.ExecuteNonQuery()
    End Sub
End Class

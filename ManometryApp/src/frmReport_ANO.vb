''' <summary>
''' Lets the user review, edit, save and print the anorectal manometry report for the study and
''' patient in strStudyID and strPatientID. On load it first makes sure ANOLoadingData has the four
''' report columns, then fills the boxes from that study's row, and closes the form if no such row
''' exists. OK writes every box back to the row. Print copies the saved row into ANOMResult as comma
''' lists before opening RP's report form. All paths share one connection and one reader field, so
''' each reader is closed before the next command on the connection runs.
''' </summary>
Public Class frmReport_ANO
    ''' <summary>
    ''' Created in Load before any query; the verify, load and OK paths reach the database only
    ''' through it.
    ''' </summary>
    Private clsClass As Class1

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmReport_ANO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Order matters: the columns must exist before LoadDataToReport selects them by name,
            ' or that select fails.
            clsClass = New Class1()
            '==检查表的扩展字段
            VerifyTable_Field()
            LoadDataToReport()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "报告加载_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the column names of ANOLoadingData and adds whichever of the four report columns
    ''' is missing, so later selects and updates naming them succeed.
    ''' </summary>
    Private Sub VerifyTable_Field()
        Try
            Dim strSQL As String = "select * from ANOLoadingData"
            oleDbReader = clsClass.DataReader(oleDbConnection1, strSQL)
            Dim FieldCounts, i As Integer
            Dim blnCheckResult_A As Boolean = False
            Dim blnCheckResult_B As Boolean = False
            Dim blnCheckResult_C As Boolean = False
            Dim blnCheckResult_D As Boolean = False

            ' Four separate scans each stop at the first exact match; with no columns at all,
            ' every flag stays False and all four columns are added.
            FieldCounts = oleDbReader.FieldCount
            i = 0
            For i = 0 To FieldCounts - 1
                If oleDbReader.GetName(i) = "排便模拟松驰" Then
                    blnCheckResult_A = True
                    Exit For
                End If
            Next

            For i = 0 To FieldCounts - 1
                If oleDbReader.GetName(i) = "排便模拟直肠压" Then
                    blnCheckResult_B = True
                    Exit For
                End If
            Next

            For i = 0 To FieldCounts - 1
                If oleDbReader.GetName(i) = "结论" Then
                    blnCheckResult_C = True
                    Exit For
                End If
            Next

            For i = 0 To FieldCounts - 1
                If oleDbReader.GetName(i) = "建议" Then
                    blnCheckResult_D = True
                    Exit For
                End If
            Next
            ' The reader must be closed before any ALTER runs on the same connection, since an
            ' open reader blocks other commands on it.
            oleDbReader.Close()

            If blnCheckResult_A = False Then
                strSQL = "alter table ANOLoadingData add column 排便模拟松驰 varchar(50)"
                clsClass.DataExecuteNonQuery(oleDbConnection1, strSQL)
            End If

            If blnCheckResult_B = False Then
                strSQL = "alter table ANOLoadingData add column 排便模拟直肠压 varchar(50)"
                clsClass.DataExecuteNonQuery(oleDbConnection1, strSQL)
            End If

            If blnCheckResult_C = False Then
                strSQL = "alter table ANOLoadingData add column 结论 varchar(50)"
                clsClass.DataExecuteNonQuery(oleDbConnection1, strSQL)
            End If

            If blnCheckResult_D = False Then
                strSQL = "alter table ANOLoadingData add column 建议 varchar(150)"
                clsClass.DataExecuteNonQuery(oleDbConnection1, strSQL)
            End If

        Catch ex As Exception
            ' A failing ALTER skips the remaining ones, but the exception ends here, so Load still
            ' goes on to LoadDataToReport.
            MessageBox.Show(ex.Message, "检验字段_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs two queries on the same study and patient: an existence check, then a select of
    ''' thirteen named columns read back by position.
    ''' </summary>
    Private Sub LoadDataToReport()
        Try

            Dim strSQL As String = ""

            ' VB's = treats Nothing as an empty string, so an unset ID also stops here, before
            ' ToString could be called on it.
            If (strStudyID = "" Or strPatientID = "") Then
                MessageBox.Show("请选择病人测压信息！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            strSQL = "select * from ANOLoadingData where " & _
                      "StudyID=" & "'" & SqlText(strStudyID.ToString()) & "'" & _
                      " and " & _
                      "病人ID=" & "'" & SqlText(strPatientID.ToString()) & "'"
            ' Only HasRows is used here; the reader is closed on both branches before the second
            ' query.
            oleDbReader = clsClass.DataReader(oleDbConnection1, strSQL)
            If oleDbReader.HasRows = True Then
                oleDbReader.Close()
            Else
                oleDbReader.Close()
                MessageBox.Show("该测压文件可能没有分析，不存在分析结果，请先分析测压文件！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Closes the form when the study has no analysed row, and Return skips the second
                ' query.
                Me.Close()
                Return

            End If

            strSQL = "select " & _
                        "RAIR存在之最小容积," & _
                        "静息压," & _
                        "缩肛压力增加," & _
                        "缩肛持续时间," & _
                        "冲击性最低有感扩张," & _
                        "连续性扩张测试第一次感觉," & _
                        "便意感," & _
                        "最大忍耐," & _
                        "直肠压力增加," & _
                        "排便模拟松驰," & _
                        "排便模拟直肠压," & _
                        "结论," & _
                        "建议" & _
                        " from ANOLoadingData where " & _
                        "StudyID=" & "'" & SqlText(strStudyID.ToString()) & "'" & _
                        " and " & _
                        "病人ID=" & "'" & SqlText(strPatientID.ToString()) & "'"

            oleDbReader = clsClass.DataReader(oleDbConnection1, strSQL)
            If oleDbReader.HasRows = True Then
                ' If several rows match, the boxes end up showing the last one read.
                Do While oleDbReader.Read()

                    ' Ordinals follow the SELECT list, 0 for RAIR存在之最小容积 through 12 for 建议; a
                    ' DBNull value becomes an empty string through ToString.
                    txt_fy.Text = oleDbReader.GetValue(0).ToString()
                    txt_gangjxy.Text = oleDbReader.GetValue(1).ToString()
                    txt_gangssy.Text = oleDbReader.GetValue(2).ToString()
                    txt_gangtime.Text = oleDbReader.GetValue(3).ToString()
                    txt_feel1.Text = oleDbReader.GetValue(4).ToString()
                    txt_feel2.Text = oleDbReader.GetValue(5).ToString()
                    txt_feel3.Text = oleDbReader.GetValue(6).ToString()
                    txt_feel4.Text = oleDbReader.GetValue(7).ToString()
                    txt_zhimoni.Text = oleDbReader.GetValue(8).ToString()
                    cmb_Select.Text = oleDbReader.GetValue(9).ToString()
                    ' The saved 排便模拟直肠压 replaces the imported 直肠压力增加 only once there is one.
                    If oleDbReader.GetValue(10).ToString() <> "" Then txt_zhimoni.Text = oleDbReader.GetValue(10).ToString()
                    txt_Result.Text = oleDbReader.GetValue(11).ToString()
                    txt_suggest.Text = oleDbReader.GetValue(12).ToString()

                Loop
            End If
            oleDbReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "数据导入_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every box back to the study's row. 排便模拟直肠压 and 直肠压力增加 both take txt_zhimoni, so after
    ''' a save they hold the same text.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            Dim strSQL As String = ""
            Dim NumRecordInserted As Int32

            If (strStudyID = "" Or strPatientID = "") Then
                MessageBox.Show("请选择病人测压信息！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            strSQL = "update ANOLoadingData set " & _
                          "排便模拟松驰=" & "'" & SqlText(cmb_Select.Text) & "'," & _
                          "排便模拟直肠压=" & "'" & SqlText(txt_zhimoni.Text) & "'," & _
                          "结论=" & "'" & SqlText(txt_Result.Text) & "'," & _
                          "建议=" & "'" & SqlText(txt_suggest.Text) & "'" & _
                          " ," & _
                          "RAIR存在之最小容积=" & "'" & SqlText(txt_fy.Text) & "'," & _
                          "静息压=" & "'" & SqlText(txt_gangjxy.Text) & "'," & _
                          "缩肛压力增加=" & "'" & SqlText(txt_gangssy.Text) & "'," & _
                          "缩肛持续时间=" & "'" & SqlText(txt_gangtime.Text) & "'," & _
                          "冲击性最低有感扩张=" & "'" & SqlText(txt_feel1.Text) & "'" & _
                          " ," & _
                          "连续性扩张测试第一次感觉=" & "'" & SqlText(txt_feel2.Text) & "'," & _
                          "便意感=" & "'" & SqlText(txt_feel3.Text) & "'," & _
                          "最大忍耐=" & "'" & SqlText(txt_feel4.Text) & "'," & _
                          "直肠压力增加=" & "'" & SqlText(txt_zhimoni.Text) & "'" & _
                          " where StudyID=" & "'" & SqlText(strStudyID.ToString()) & "'" & _
                          " and " & _
                          "病人ID=" & "'" & SqlText(strPatientID.ToString()) & "'"
            ' Returns the number of updated rows; with no matching row it is 0, so no message is
            ' shown and no error is raised.
            NumRecordInserted = clsClass.DataExecuteNonQuery(oleDbConnection1, strSQL)
            If NumRecordInserted > 0 Then
                MessageBox.Show("报告保存成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "btn_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            If (strStudyID = "" Or strPatientID = "") Then
                MessageBox.Show("请选择病人测压信息！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            ' SaveReportResult reads ANOLoadingData, not the boxes, so edits not yet saved with OK
            ' do not reach the printed report.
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
    ''' RP prints the study from ANOMResult, whose comma lists hold the saved ANOLoadingData columns
    ''' in the order of the result file (frmMain.readDataFile): sphincter, anorectal (RAIR and
    ''' strain), rectal sensations. The diagnosis is the analyser's text, then "结论：" and the saved
    ''' conclusion, where RP splits it. The study's row is updated, or added with the study's date.
    ''' </summary>
    Private Sub SaveReportResult()
        Dim strLists() As String = {"肛门皮肤反射,长度,静息压,缩肛压力增加,缩肛持续时间", _
            "RAIR存在之最小容积,直肠压力增加,肛门括约肌压,同样,减少,矛盾性收缩", _
            "连续性扩张测试第一次感觉,便意感,窘迫感,最大忍耐,冲击性最低有感扩张"}
        ' Slots 0 to 4 feed the five ANOMResult columns and slots 5 and 6 the WHERE values, so
        ' both commands below can take the array in order.
        Dim strValues() As String = {"", "", "", "", "", strStudyID, strPatientID}
        ' OleDb binds ? placeholders by position, not by name, so the order of the AddWithValue
        ' calls must match the order of the placeholders.
        Dim cmd As New OleDbCommand("select * from ANOLoadingData where StudyID=? and 病人ID=?", oleDbConnection1)
        cmd.Parameters.AddWithValue("?", strStudyID)
        cmd.Parameters.AddWithValue("?", strPatientID)
        oleDbReader = cmd.ExecuteReader()
        ' Only the first matching row is used; with no row, every slot from 0 to 4 stays empty.
        If oleDbReader.Read() Then
            For i As Integer = 0 To strLists.Length - 1
                Dim strFields() As String = strLists(i).Split(","c)
                For j As Integer = 0 To strFields.Length - 1
                    ' The indexer throws if a listed name is not a column of ANOLoadingData, and
                    ' the exception goes on to btnPrint's Catch.
                    strFields(j) = oleDbReader(strFields(j)).ToString()
                Next
                strValues(i) = String.Join(",", strFields)
            Next
            ' For example, analyser text "A" with conclusion "B" gives "A结论：B", while an empty
            ' conclusion leaves just "A".
            strValues(3) = oleDbReader("诊断结果").ToString()
            If oleDbReader("结论").ToString() <> "" Then strValues(3) = strValues(3) & "结论：" & oleDbReader("结论").ToString()
            strValues(4) = oleDbReader("建议").ToString()
        End If
        oleDbReader.Close()
        ' A row that was read always gives slot 0 at least four commas (",,,," when all five
        ' fields are empty), so slot 0 is empty only when no row was found.
        If strValues(0) = "" Then Return

        cmd = New OleDbCommand("update ANOMResult set 括约肌特性=?,肛直肠特性=?,直肠特性=?,诊断结果=?,建议=? where StudyID=? and 病人ID=?", oleDbConnection1)
        For Each strValue As String In strValues
            cmd.Parameters.AddWithValue("?", strValue)
        Next
        ' A count of zero means ANOMResult has no row for this study yet, so one is inserted
        ' instead.
        If cmd.ExecuteNonQuery() > 0 Then Return
        ' The eighth parameter matches Study.操作编号 to strStudyID and supplies the date; if Study
        ' has no such row, nothing is inserted and no error is raised.
        cmd = New OleDbCommand("insert into ANOMResult (括约肌特性,肛直肠特性,直肠特性,诊断结果,建议,StudyID,病人ID,日期) select ?,?,?,?,?,?,?,日期 from Study where 操作编号=?", oleDbConnection1)
        For Each strValue As String In strValues
            cmd.Parameters.AddWithValue("?", strValue)
        Next
        cmd.Parameters.AddWithValue("?", strStudyID)
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example a'b
    ''' becomes a''b; Nothing is returned as it is.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace("'", "''")
    End Function
End Class

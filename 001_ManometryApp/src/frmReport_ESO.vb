Public Class frmReport_ESO
    Dim clsClass As Class1

    Private Sub frmReport_ESO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsClass = New Class1
        ' Must run before any save so the columns the update names exist.
        VerifyTable_Field()
    End Sub
    ''' <summary>
    ''' Adds any of the four report columns the save writes that ESOLoadingData lacks, so the update
    ''' in tspBtnOK_Click does not fail on a missing column. Errors only show a message, and the
    ''' form stays open.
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

            ' The reader must be closed before the ALTER statements run on the same connection,
            ' because an OleDb connection with an open reader cannot run another command.
            oleDbReader.Close()
            ' Each column is added only when missing, so reopening the form does not try to add it
            ' twice.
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
            If strStudyID = "" Or strPatientID = "" Then
                MessageBox.Show("请选择病人测压信息！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Single quotes are doubled so the IDs stay inside the SQL string literals.
            sql = "select * from ESOLoadingData where StudyID='" & strStudyID.ToString.Replace("'", "''") & "' and 病人ID='" & strPatientID.ToString.Replace("'", "''") & "'"
            oleDbReader = clsClass.DataReader(oleDbConnection1, sql)
            ' A matching row is required. Without one the form closes, since the save only updates
            ' existing rows and never inserts.
            If oleDbReader.HasRows Then
                oleDbReader.Close()
            Else
                oleDbReader.Close()
                MessageBox.Show("该测压文件可能没有分析，不存在分析结果，请先分析测压文件！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Close()
                Exit Sub
            End If

            sql = "select RAIR存在之最小容积,静息压,缩肛压力增加,缩肛持续时间,冲击性最低有感扩张,连续性扩张测试第一次感觉,便意感,最大忍耐,直肠压力增加,排便模拟松驰,排便模拟直肠压,结论,建议 from ESOLoadingData where StudyID='" & strStudyID.ToString.Replace("'", "''") & "' and 病人ID='" & strPatientID.ToString.Replace("'", "''") & "'"
            oleDbReader = clsClass.DataReader(oleDbConnection1, sql)
            If oleDbReader.HasRows Then
                Do While oleDbReader.Read
                Loop
            End If
            oleDbReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "数据导入_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tspBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnClose.Click
        Me.Close()
    End Sub

    Private Sub tspBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnOK.Click
        Try
            Dim sql As String = ""
            If strStudyID = "" Or strPatientID = "" Then
                MessageBox.Show("请选择病人测压信息！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' txt_Suggest is saved to 其它 and txt_Result to 结论. Both columns were created as
            ' varchar(150).
            sql = "update ESOLoadingData set 推进速度='" & txt_SGsudu.Text.Replace("'", "''") & "',湿咽成功率='" & txt_success.Text.Replace("'", "''") & "',其它='" & txt_Suggest.Text.Replace("'", "''") & "',结论='" & txt_Result.Text.Replace("'", "''") & "' where StudyID='" & strStudyID.ToString.Replace("'", "''") & "' and 病人ID='" & strPatientID.ToString.Replace("'", "''") & "'"
            Dim int1 As Integer = 0
            int1 = clsClass.DataExecuteNonQuery(oleDbConnection1, sql)
            ' The success message appears only when the returned count is above zero. Otherwise
            ' nothing is shown.
            If int1 > 0 Then
                MessageBox.Show("报告保存成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btn_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class

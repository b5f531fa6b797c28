''' <summary>
''' Shows one patient's symptom record in a four-column list, drawing on the shared
''' strPatientNumber, OperationType and oleDbConnection1. The form's load runs iniListView, which
''' picks the table and window title from OperationType, reads the patient's rows and lays the
''' fields out in name/value pairs, two pairs per list row. If the patient has no record, a warning
''' is shown and the form closes itself. Any error is shown in a message box rather than raised.
''' </summary>
Public Class frmPatientSymptoms
    Dim clsClass1 As Class1
    Private Sub frmPatientSymptoms_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '初始化浏览病人记录的情况(症状记录)
        Call iniListView()
    End Sub
    '显示病人症状记录窗体，窗体的标题根据OperationType的变量值设置
    Private Sub iniListView()
        Dim strSql As String = "", arrFiledName() As String, arrValue() As String
        Dim n As Integer, j As Integer
        Try
            clsClass1 = New Class1
            ListViewSysptom.Items.Clear()
            ListViewSysptom.Columns.Clear()
            ' With no current patient the list stays empty, without even column headers.
            If strPatientNumber = "" Then Exit Sub
            ListViewSysptom.FullRowSelect = True
            ListViewSysptom.GridLines = True

            ListViewSysptom.Columns.Add("项目名称", 130, HorizontalAlignment.Left)
            ListViewSysptom.Columns.Add("项目值", 100, HorizontalAlignment.Left)
            ListViewSysptom.Columns.Add("项目名称", 130, HorizontalAlignment.Left)
            ListViewSysptom.Columns.Add("项目值", 100, HorizontalAlignment.Left)

            ' Only 0 and 1 build a query; 2 or any other value leaves strSql empty, so the method
            ' exits at the next check with headers but no rows.
            Select Case OperationType
                Case 0 '上消化道
                    Text = "病人上消化道症状记录浏览"
                    ' Doubling single quotes keeps a patient number containing an apostrophe
                    ' inside the SQL string literal.
                    strSql = "select * from ESOMDisease where 病人编号='" & Replace(strPatientNumber, "'", "''") & "'"
                Case 1  '下消化道
                    Text = "病人下消化道症状记录浏览"
                    strSql = "select * from ANOMDisease where 病人编号='" & Replace(strPatientNumber, "'", "''") & "'"
                Case 2  '肌电
            End Select

            If strSql = "" Then Exit Sub
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            n = 0
            j = 0
            If oleDbReader.HasRows = True Then
                ReDim arrFiledName(oleDbReader.FieldCount - 1)
                ReDim arrValue(oleDbReader.FieldCount - 1)
                For j = 0 To oleDbReader.FieldCount - 1
                    arrFiledName(j) = oleDbReader.GetName(j).ToString
                Next
                ' Each pass overwrites arrValue, so if several rows match, only the last one read
                ' is displayed.
                Do While oleDbReader.Read
                    For j = 0 To oleDbReader.FieldCount - 1
                        arrValue(j) = oleDbReader.GetValue(j).ToString
                    Next
                Loop
                ' Fields 0 and 1 are skipped. Two fields go on each list row: with 7 fields, j
                ' takes 2, 4 and 6, giving three rows, the last holding only field 6.
                For j = 2 To oleDbReader.FieldCount - 1 Step 2
                    ListViewSysptom.Items.Add(arrFiledName(j).ToString)
                    ListViewSysptom.Items(n).SubItems.Add(arrValue.GetValue(j).ToString)
                    ' This guard stops an odd field count from indexing past the end of the
                    ' arrays.
                    If j + 1 <= oleDbReader.FieldCount - 1 Then
                        ListViewSysptom.Items(n).SubItems.Add(arrFiledName(j + 1).ToString)
                        ListViewSysptom.Items(n).SubItems.Add(arrValue(j + 1).ToString)
                    End If
                    n = n + 1
                Next
                Call clsClass1.iniListview(ListViewSysptom)
            Else
                MessageBox.Show("没有该病人记录，可能还没有对该病人进行症状记录！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Execution continues after Close, so the reader is still closed below.
                Me.Close()
            End If
            oleDbReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "症状初始化_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class

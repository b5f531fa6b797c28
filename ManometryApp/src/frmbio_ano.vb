''' <summary>
''' Lists the current patient's studies whose operation type is one of two fixed values, and lets
''' the user pick one. The picked study's second-column ID is left in the shared Bio_StudyID when
''' the form closes. Load clears that value first, so a caller sees it empty if nothing was chosen.
''' Button1 and a grid double-click both run the same selection routine.
''' </summary>
Public Class frmbio_ano
    Dim clsClass As New Class1
    Dim iRow As Integer

    Private Sub frmbio_ano_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Module1.Bio_StudyID = ""
            ' Doubling single quotes keeps a patient number such as O'Neil inside the SQL literal
            ' as O''Neil.
            Dim StrSQL As String = "select 病人编号,操作编号,操作类型,日期 from Study where 病人编号='" & Replace(strPatientNumber, "'", "''") & "' and (操作类型='肛直肠测压导管' or 操作类型='生物反馈8')"
            clsClass.iniDataGridView(Me.DataGridView1, StrSQL, "Study")
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "LoadError", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Call GetDataGridViewInformation()
    End Sub

    Private Sub GetDataGridViewInformation()
        ' Exits quietly when the grid has no current row, for example when no studies matched.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        iRow = DataGridView1.CurrentRow.Index
        If iRow < 0 Then Exit Sub
        Bio_StudyID = Trim(DataGridView1.Item(1, iRow).Value.ToString)
        ' A String compared with Nothing is compared as empty, so any non-empty ID closes the
        ' form; an empty cell shows an error and keeps it open.
        If Bio_StudyID <> Nothing Or Bio_StudyID.Length > 1 Then
            Me.Close()
        Else
            MessageBox.Show("非法操作ID号", "信息提示...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call GetDataGridViewInformation()
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        iRow = DataGridView1.CurrentRow.Index
    End Sub
End Class

''' <summary>
''' Saves a copy of the selected study's data file. strDataExperotPath is the study's 数据路径,
''' relative to the program folder (for example "\esofiles\name.eso").
''' </summary>
Public Class frmExperot
    ''' <summary>
    ''' Stays "" when no study path is set; File.Exists("") is False, so export is then disabled.
    ''' </summary>
    Private strSourceFile As String = ""

    Private Sub frmExperot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The stored path begins with a backslash and is appended to the program folder; the
        ' Replace swaps backslashes for the platform separator, which on Windows leaves the path
        ' unchanged.
        If strDataExperotPath <> "" Then strSourceFile = (Application.StartupPath & strDataExperotPath).Replace("\"c, Path.DirectorySeparatorChar)
        txtSource.Text = strSourceFile
        btnExport.Enabled = File.Exists(strSourceFile)
        If Not btnExport.Enabled Then lblInfo.Text = "测压数据文件不存在，无法导出！"
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Try
            Dim dlg As New SaveFileDialog
            dlg.Title = "导出数据"
            dlg.FileName = Path.GetFileName(strSourceFile)
            ' The filter repeats the source extension, so ".eso" gives "*.eso" as the first
            ' choice.
            dlg.Filter = "测压数据文件(*" & Path.GetExtension(strSourceFile) & ")|*" & Path.GetExtension(strSourceFile) & "|所有文件(*.*)|*.*"
            If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            ' Overwrite is True, so choosing an existing file replaces it.
            File.Copy(strSourceFile, dlg.FileName, True)
            MessageBox.Show("数据导出成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Export_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class

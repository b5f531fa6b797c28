Imports System.IO

'Purpose      :  Data Restore Form
''' <summary>
''' Replaces Data\GI.mdb with a chosen backup file and restarts the program.
''' </summary>
Public Class frmApmXY

    Private Sub frmApmXY_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtPath.Text = "" Then
            MessageBox.Show("请选择恢复数据文件！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        If File.Exists(txtPath.Text) Then
            ' The connection is closed first so the database file is not held open during the
            ' delete.
            If oleDbConnection1.State = ConnectionState.Open Then
                oleDbConnection1.Close()
            End If
            ' The backup is read whole before the database is overwritten, so the current database
            ' stays in place when the read fails, and choosing the database itself keeps it.
            Try
                File.WriteAllBytes(Application.StartupPath + "\Data\GI.mdb", File.ReadAllBytes(txtPath.Text))
            Catch ex As Exception
                MessageBox.Show("数据恢复失败！" + ex.Message, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                oleDbConnection1.Open()
                Return
            End Try
            MessageBox.Show("数据恢复成功,需要重新启动本系统！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Application.Exit does not end the process at once, so the lines after it still run
            ' and start a new instance.
            Application.Exit()
            System.Threading.Thread.Sleep(50)
            System.Diagnostics.Process.Start(Application.StartupPath + "\ManometryApp.exe")
        End If
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        OpenDialog.Filter = "数据文件(*.back)|*.back|All files(*.*)|*.*"
        If OpenDialog.ShowDialog = DialogResult.OK Then
            txtPath.Text = OpenDialog.FileName.ToString
        End If
    End Sub


    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class

''' <summary>
''' Chooses the database file. The choice goes to ini\databasepath.ini through Class1.DatabasePath
''' (first line the datacheck flag, second the full path), and the shared connection is opened
''' again on it. Unchecked means the program's own Data\GI.mdb.
''' </summary>
Public Class frmDatabaseManage
    Private clsClass1 As Class1
    Private ReadOnly strDefaultPath As String = Application.StartupPath & "\Data\GI.mdb"

    Private Sub frmDatabaseManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsClass1 = New Class1
        chkDataCheck.Checked = datacheck
        If datacheck And databasefullpath <> "" Then
            txtDatabasePath.Text = databasefullpath
        Else
            txtDatabasePath.Text = strDefaultPath
        End If
        txtDatabasePath.Enabled = chkDataCheck.Checked
        btnBrowse.Enabled = chkDataCheck.Checked
    End Sub

    Private Sub chkDataCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDataCheck.CheckedChanged
        txtDatabasePath.Enabled = chkDataCheck.Checked
        btnBrowse.Enabled = chkDataCheck.Checked
        If Not chkDataCheck.Checked Then txtDatabasePath.Text = strDefaultPath
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlg As New OpenFileDialog
        dlg.Title = "选择数据库文件"
        dlg.Filter = "数据库文件(*.mdb)|*.mdb|所有文件(*.*)|*.*"
        dlg.CheckFileExists = True
        If File.Exists(txtDatabasePath.Text) Then dlg.InitialDirectory = Path.GetDirectoryName(txtDatabasePath.Text)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then txtDatabasePath.Text = dlg.FileName
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim strPath As String = Trim(txtDatabasePath.Text)
            If chkDataCheck.Checked And Not File.Exists(strPath) Then
                MessageBox.Show("数据库文件不存在，请重新选择！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Dim bOldCheck As Boolean = datacheck
            Dim strOldPath As String = databasefullpath
            If Not LinkDatabase(chkDataCheck.Checked, strPath) Then
                ' The old database stays in use when the new one can't be opened.
                LinkDatabase(bOldCheck, strOldPath)
                Exit Sub
            End If
            MessageBox.Show("数据库设置已保存！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DatabaseManage_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes databasepath.ini, sets datacheck and databasefullpath as the start does, and reopens
    ''' oleDbConnection1. Unchecked resets strConnAccess, which LinkAccess uses then.
    ''' </summary>
    Private Function LinkDatabase(ByVal bCheck As Boolean, ByVal strPath As String) As Boolean
        If Not clsClass1.DatabasePath(False, strPath, bCheck) Then Return False
        datacheck = bCheck
        databasefullpath = strPath
        If Not bCheck Then strConnAccess = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDefaultPath
        If oleDbConnection1 IsNot Nothing Then oleDbConnection1.Close()
        Return clsClass1.LinkAccess()
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class

' Lets the user pick a backup folder and which data sets to include, copies the chosen application
' folders into a dated subfolder there, and opens the restore form only after a password prompt.
' Two small text files in the ini folder under the startup path carry state between sessions:
' "Back" holds the saved backup path and "bs" holds the number of the selected radio option. Load
' reads both files, OK rewrites "Back", and FormClosing rewrites "bs", so a path that is typed but
' never confirmed with OK is not remembered. The backup reads the path straight from the text box,
' not from the file.
Imports System.IO
Public Class frmDatabaseBack

    ''' <summary>
    ''' Holds the restore form shown after a correct password; a new instance is created on each
    ''' successful attempt.
    ''' </summary>
    Private instfrmApmXY As frmApmXY

#Region " Windows 窗体设计器生成的代码 "

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化

    End Sub

#End Region

    ''' <summary>
    ''' Helper whose CopyDirectory is called once for each selected data set, always with the same
    ''' destination folder.
    ''' </summary>
    Private cBakFile As New CFBak.CFBak


    Private Sub frmDatabaseBack_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' Escape closes the form; Enter is caught here but does nothing.
        Select Case e.KeyCode
            Case Keys.Enter

            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmDatabaseBack_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A missing settings file leaves the designer's default in place, and any read error is
        ' reported in one message instead of stopping the form from opening.
        Try

            Label1.Text = "注意：路径指的是数据库所在机器上的目录"
            Dim instRead As StreamReader
            If File.Exists(Application.StartupPath & "\ini\" & "Back") = True Then
                instRead = File.OpenText(Application.StartupPath & "\ini\" & "Back")
                Try
                    ' Only the first line of the file is used as the path.
                    txtPath.Text = instRead.ReadLine.ToString
                Finally
                    instRead.Close()
                End Try
            End If

            Dim s As String
            If File.Exists(Application.StartupPath & "\ini\" & "bs") = True Then
                instRead = File.OpenText(Application.StartupPath & "\ini\" & "bs")
                Try
                s = instRead.ReadLine.ToString
                ' Values other than "1" to "4" select nothing, so the radio buttons keep their
                ' designed state.
                Select Case s
                    Case "1"
                        Me.rb1.Checked = True
                    Case "2"
                        Me.rb2.Checked = True
                    Case "3"
                        Me.rb3.Checked = True
                    Case "4"
                        Me.rb4.Checked = True
                End Select
                Finally
                    instRead.Close()
                End Try
            End If

            ' All four data sets are checked on every open; these choices are never saved.
            Me.Chbox_Database.Checked = True
            Me.Chbox_ESO.Checked = True
            Me.Chbox_ANO.Checked = True
            Me.Chbox_BIO.Checked = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "系统载入错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Try
            If Me.FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtPath.Text = FolderDialog.SelectedPath.ToString
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "打开_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' An empty path is rejected before the settings file is touched.
            If txtPath.Text = "" Then
                MessageBox.Show("备份路径不能为空！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            '把备份的路径写入文件：
            If File.Exists(Application.StartupPath & "\ini\" & "Back") = True Then
                File.Delete(Application.StartupPath & "\ini\" & "Back")
            End If
            Dim SW As StreamWriter
            SW = File.CreateText(Application.StartupPath & "\ini\" & "Back")
            SW.WriteLine(txtPath.Text)
            SW.Close()
            MessageBox.Show("备份路径设置成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        Try
            Dim s1 As String = "Medbak"
            Dim s2 As String
            ' The folder name is "Medbak" followed by today's date as yyyy-MM-dd, so each backup
            ' path gets at most one backup folder per day.
            s2 = s1 & Date.Today.ToString("yyyy-MM-dd")
            Dim fname As Date = Now.Date
            Dim name() As String
            name = Split(fname.ToString, " ")
            Dim s As String
            ' A separator is added only when missing, so both "D:\bak" and "D:\bak\" lead to
            ' "D:\bak\Medbak" followed by the date.
            If Mid(Me.txtPath.Text, Me.txtPath.Text.Length, 1) = "\" Then
                s = Trim(Me.txtPath.Text & s2)
            Else
                s = Trim(Me.txtPath.Text & "\" & s2)
            End If

            ' If today's folder already exists, the user must confirm deleting it with all its
            ' contents; otherwise the backup stops before anything is copied.
            If Directory.Exists(s) = True Then
                If MessageBox.Show("当前目录已经存在该备份文件相同文件名，要替换吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    Directory.Delete(s, True)
                Else
                    Exit Sub
                End If
            End If
            Me.Cursor = Cursors.WaitCursor
            ' Each source folder is copied only when its box is checked and the folder exists;
            ' missing folders are skipped without a message. All four go into the same
            ' destination.
            If Chbox_Database.Checked = True Then
                If Directory.Exists(Application.StartupPath & "\Data") = True Then
                    cBakFile.CopyDirectory(Application.StartupPath & "\Data", s)
                End If
            End If
            If Chbox_ESO.Checked = True Then
                If Directory.Exists(Application.StartupPath & "\esofiles") = True Then
                    cBakFile.CopyDirectory(Application.StartupPath & "\esofiles", s)
                End If
            End If
            If Chbox_ANO.Checked = True Then
                If Directory.Exists(Application.StartupPath & "\anofiles") = True Then
                    cBakFile.CopyDirectory(Application.StartupPath & "\anofiles", s)
                End If
            End If
            If Me.Chbox_BIO.Checked = True Then
                If Directory.Exists(Application.StartupPath & "\biofiles") = True Then
                    cBakFile.CopyDirectory(Application.StartupPath & "\biofiles", s)
                End If
            End If
            Me.Cursor = Cursors.Arrow
            MessageBox.Show("数据备份完成！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "备份_错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmDatabaseBack_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '备份的类型写入文件： 
        Try
            Dim s As String = ""

            ' Later checks overwrite earlier ones; if no option is checked an empty line is
            ' written, which Load then ignores.
            If Me.rb1.Checked = True Then s = "1"
            If Me.rb2.Checked = True Then s = "2"
            If Me.rb3.Checked = True Then s = "3"
            If Me.rb4.Checked = True Then s = "4"
            ' This runs on every close, including Escape and Cancel, so the radio choice is always
            ' saved.
            If File.Exists(Application.StartupPath & "\ini\" & "bs") = True Then
                File.Delete(Application.StartupPath & "\ini\" & "bs")
            End If
            Dim SW As StreamWriter
            SW = File.CreateText(Application.StartupPath & "\ini\" & "bs")
            SW.WriteLine(s.ToString)
            SW.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnReback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReback.Click
        '输入密码：
        Dim s As String = InputBox("请输入系统数据库恢复密码：", "系统恢复")
        ' The restore form opens modally only when the input equals the RestorePassword setting.
        ' Cancelling the prompt returns an empty string, which is compared the same way.
        If s = My.Settings.RestorePassword Then
            instfrmApmXY = New frmApmXY()
            instfrmApmXY.ShowDialog()
        Else
            MessageBox.Show("密码错误，不能恢复系统！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

    End Sub
End Class

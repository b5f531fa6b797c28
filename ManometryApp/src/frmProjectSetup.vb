''' <summary>
''' Lets a user enable the three examination types (esophageal, anorectal, electrical), packed into
''' one byte as 4, 2 and 1, after entering a fixed password. On load the saved byte is fetched
''' through Class1 and unpacked into the three check boxes. The saved setting can be changed only
''' once the password has unlocked the group box. The form returns OK only after a successful save.
''' </summary>
Public Class frmProjectSetup
    Private Sub frmProjectSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim bytSelectValue As Byte = 0, bytProjectValue As Byte
        Dim bytEsomValue As Boolean = False, bytAnomValue As Boolean = False, bytElecValue As Boolean = False
        '初始选择的检查项目
        Dim clsclass1 As New Class1
        ' The check boxes stay locked until btnOK accepts the password.
        Me.GroupBox1.Enabled = False
        If clsclass1.OnExeInspectProject(bytProjectValue, bytSelectValue, True) = True Then
            ' The stored byte is split into three flags, in the same order as the weights used
            ' when saving.
            Call clsclass1.ConvertToInt(bytSelectValue, bytEsomValue, bytAnomValue, bytElecValue)
            Me.Chbox1.Checked = bytEsomValue
            Me.CheckBox1.Checked = bytAnomValue
            Me.CheckBox2.Checked = bytElecValue
        End If

    End Sub


    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim bolIsOK As Boolean = False
        ' On a match the password box and button are disabled, so the group box stays unlocked for
        ' the rest of this form's life.
        If Trim(Me.txtStrSql.Text) = "ADMIN_PASSWORD_PLACEHOLDER" Then
            bolIsOK = True
            Me.txtStrSql.Enabled = False
            Me.btnOK.Enabled = False
        Else
            MsgBox("密码不正确，请重新输入...")
        End If
        Me.GroupBox1.Enabled = bolIsOK
    End Sub


    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        '设置检查项目
        Dim bytSelectValue As Byte = 0, bytProjectValue As Byte
        ' The weights add up as bits: ticking Chbox1 and CheckBox2 gives 4 + 1 = 5.
        If Me.Chbox1.Checked = True Then bytSelectValue += 4
        If Me.CheckBox1.Checked = True Then bytSelectValue += 2
        If Me.CheckBox2.Checked = True Then bytSelectValue += 1
        ' A value of zero means no type is selected, and nothing is saved.
        If bytSelectValue = 0 Then
            MsgBox("请配置检查项目")
        Else
            Dim clsclass1 As New Class1
            ' If the save call returns False, the form stays open without any message.
            If clsclass1.OnExeInspectProject(bytSelectValue, bytProjectValue, False) = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                MsgBox("检查项目配置成功")
                Me.Close()
            End If
        End If

    End Sub
End Class

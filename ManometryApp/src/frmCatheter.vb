''' <summary>
''' Catheter table editor. The grid keeps the column order frmMCatheter reads: number, name, type,
''' the positions of channels 8 to 1, then the eight 0/1 channel flags joined with "+", channel 8
''' first. Save runs an insert or an update depending on bModify.
''' </summary>
Public Class frmCatheter
    ''' <summary>
    ''' Created in frmCatheter_Load; it fills the grid from strCatheterQuery and writes failures to
    ''' the event log in the handlers below.
    ''' </summary>
    Private clsClass1 As Class1
    ''' <summary>
    ''' 导管编号 of the row last clicked; the update and delete statements find the row by it.
    ''' </summary>
    Private CatheterNum As String = ""
    ''' <summary>
    ''' Set to True only by tspModify_Click and back to False by Add, a grid click or a successful
    ''' save; it makes tspSave_Click run the update instead of the insert and lets CatheterExists
    ''' ignore the row being edited.
    ''' </summary>
    Private bModify As Boolean = False
    ''' <summary>
    ''' Channel 8 first, in the order of the position columns and of the flags.
    ''' </summary>
    Private chkCh() As CheckBox
    ''' <summary>
    ''' Index 0 is channel 8, so txtPos(i) lines up with chkCh(i) and with grid column 3 + i.
    ''' </summary>
    Private txtPos() As TextBox
    ''' <summary>
    ''' dgCatheter_Click reads the grid cells by position (0 number, 1 name, 2 type, 3 to 10
    ''' positions, 11 flags), so the column order of this select must not change.
    ''' </summary>
    Private Const strCatheterQuery As String = "select 导管编号,导管名称,导管类型,通道8位置,通道7位置,通道6位置,通道5位置,通道4位置,通道3位置,通道2位置,通道1位置,通道状态 from Catheter order by 导管编号"

    Private Sub frmCatheter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsClass1 = New Class1
        ' Both arrays must exist before txtState runs below, because it loops over them.
        chkCh = New CheckBox() {chkCh8, chkCh7, chkCh6, chkCh5, chkCh4, chkCh3, chkCh2, chkCh1}
        txtPos = New TextBox() {txtPos8, txtPos7, txtPos6, txtPos5, txtPos4, txtPos3, txtPos2, txtPos1}
        Try
            clsClass1.iniDataGridView(dgCatheter, strCatheterQuery, "Catheter")
            ' The form opens read-only, with Save and Modify off until a row is clicked or Add is
            ' pressed.
            txtState(False)
            tspSave.Enabled = False
            tspModify.Enabled = False
        Catch ex As Exception
            clsClass1.WriteEventlog(Me.Text, ex.Message)
            MessageBox.Show(ex.Message, "CatheterLoad_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtState(ByVal b As Boolean)
        txtID.Enabled = b
        txtName.Enabled = b
        cmbType.Enabled = b
        For i As Integer = 0 To 7
            chkCh(i).Enabled = b
            txtPos(i).Enabled = b
        Next
    End Sub

    Private Sub tspAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspAdd.Click
        txtID.Text = ""
        txtName.Text = ""
        cmbType.Text = ""
        For i As Integer = 0 To 7
            ' A new catheter starts with every channel on and every position 0, so an untouched
            ' save stores the flags "1+1+1+1+1+1+1+1".
            chkCh(i).Checked = True
            txtPos(i).Text = "0"
        Next
        txtState(True)
        ' False makes the next save an insert, and CatheterExists then counts any row with the
        ' entered number.
        bModify = False
        tspSave.Enabled = True
        tspModify.Enabled = False
        txtID.Focus()
    End Sub

    Private Sub tspModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspModify.Click
        ' Nothing has been clicked or saved yet, so there is no row to edit.
        If CatheterNum = "" Then Exit Sub
        txtState(True)
        bModify = True
        tspModify.Enabled = False
        tspSave.Enabled = True
    End Sub

    Private Function vericaficationText() As Boolean
        ' Trim makes a field of blanks count as empty; the checks stop at the first failure and
        ' put focus on that field.
        If Trim(txtID.Text) = "" Then
            MessageBox.Show("导管编号不能为空，请输入！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtID.Focus()
            Return False
        ElseIf Trim(txtName.Text) = "" Then
            MessageBox.Show("导管名称不能为空，请输入！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtName.Focus()
            Return False
        ElseIf Trim(cmbType.Text) = "" Then
            MessageBox.Show("导管类型不能为空，请选择！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cmbType.Focus()
            Return False
        End If
        For i As Integer = 0 To 7
            If Not IsNumeric(txtPos(i).Text) Then
                ' Index i maps to channel 8 - i, so i = 0 reports channel 8 and i = 7 reports
                ' channel 1.
                MessageBox.Show("通道" & CStr(8 - i) & "位置必须是数字，请重新输入！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPos(i).Focus()
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when another row already has this number; in an update the row itself does not count.
    ''' </summary>
    Private Function CatheterExists(ByVal strNum As String) As Boolean
        ' Runs on the shared oleDbConnection1, which must already be open; OleDb binds each "?" by
        ' position.
        Dim cmd As New OleDbCommand("select count(*) from Catheter where 导管编号=?", oleDbConnection1)
        cmd.Parameters.AddWithValue("?", strNum)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        Dim n As Integer = 0
        If dr.Read() Then n = CInt(dr.GetValue(0))
        dr.Close()
        ' With bModify True and the number unchanged, the edited row itself gives n = 1, which is
        ' not a conflict; a changed number that matches another row gives n of at least 1 and is
        ' refused.
        If bModify And strNum = CatheterNum Then Return n > 1
        Return n > 0
    End Function

    Private Sub tspSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSave.Click
        Try
            If vericaficationText() = False Then Exit Sub
            If CatheterExists(Trim(txtID.Text)) Then
                MessageBox.Show("该导管编号已经存在，请重新输入！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtID.Focus()
                Exit Sub
            End If
            Dim strFlags(7) As String
            For i As Integer = 0 To 7
                ' Flags follow chkCh order, so with only channel 1 unchecked the joined value is
                ' "1+1+1+1+1+1+1+0".
                strFlags(i) = If(chkCh(i).Checked, "1", "0")
            Next
            Dim cmd As New OleDbCommand()
            cmd.Connection = oleDbConnection1
            If bModify Then
                cmd.CommandText = "update Catheter set 导管编号=?,导管名称=?,导管类型=?,通道8位置=?,通道7位置=?,通道6位置=?,通道5位置=?,通道4位置=?,通道3位置=?,通道2位置=?,通道1位置=?,通道状态=? where 导管编号=?"
            Else
                cmd.CommandText = "insert into Catheter (导管编号,导管名称,导管类型,通道8位置,通道7位置,通道6位置,通道5位置,通道4位置,通道3位置,通道2位置,通道1位置,通道状态) values (?,?,?,?,?,?,?,?,?,?,?,?)"
            End If
            ' These parameters must be added in the column order of the statement: number, name,
            ' type, positions 8 to 1, flags, and for an update the old number last.
            cmd.Parameters.AddWithValue("?", Trim(txtID.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtName.Text))
            cmd.Parameters.AddWithValue("?", Trim(cmbType.Text))
            For i As Integer = 0 To 7
                ' CSng runs only after vericaficationText has accepted each position as numeric,
                ' so "1.5" is stored as 1.5.
                cmd.Parameters.AddWithValue("?", CSng(txtPos(i).Text))
            Next
            cmd.Parameters.AddWithValue("?", Join(strFlags, "+"))
            ' The where clause uses the old number, which lets an update change the number itself.
            If bModify Then cmd.Parameters.AddWithValue("?", CatheterNum)
            If cmd.ExecuteNonQuery() >= 1 Then
                ' The saved number becomes the selection, so a following Modify or Delete acts on
                ' the row just saved.
                CatheterNum = Trim(txtID.Text)
                clsClass1.iniDataGridView(dgCatheter, strCatheterQuery, "Catheter")
                txtState(False)
                bModify = False
                tspSave.Enabled = False
                tspModify.Enabled = True
            Else
                MessageBox.Show("记录保存失败！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog(tspSave.Text, ex.Message)
            MessageBox.Show(ex.Message, "保存_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspDelete.Click
        Try
            ' An empty CatheterNum means no row is selected, which is also the state after a
            ' successful delete.
            If CatheterNum = "" Then
                MessageBox.Show("请选择要删除的导管信息!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If MessageBox.Show("确定要删除该导管信息吗？删除后无法恢复！", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                Dim cmd As New OleDbCommand("delete from Catheter where 导管编号=?", oleDbConnection1)
                cmd.Parameters.AddWithValue("?", CatheterNum)
                ' When no row is deleted, no message is shown and the form stays as it was.
                If cmd.ExecuteNonQuery() >= 1 Then
                    MessageBox.Show("删除成功！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    CatheterNum = ""
                    clsClass1.iniDataGridView(dgCatheter, strCatheterQuery, "Catheter")
                    txtState(False)
                    tspModify.Enabled = False
                    tspSave.Enabled = False
                End If
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog(tspDelete.Text, ex.Message)
            MessageBox.Show(ex.Message, "导管信息删除_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspClose.Click
        Me.Close()
    End Sub

    Private Sub dgCatheter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgCatheter.Click
        Try
            If dgCatheter.CurrentRow Is Nothing Then Exit Sub
            ' A click always reloads the fields read-only and leaves edit mode, discarding unsaved
            ' edits.
            txtState(False)
            bModify = False
            Dim row As Integer = dgCatheter.CurrentRow.Index
            CatheterNum = dgCatheter.Item(0, row).Value.ToString
            txtID.Text = CatheterNum
            txtName.Text = dgCatheter.Item(1, row).Value.ToString
            cmbType.Text = dgCatheter.Item(2, row).Value.ToString
            ' A flag string with fewer than eight parts leaves the missing channels checked; for
            ' example "1+0+1" has UBound 2, so channels with i above 2 are checked and only
            ' channel 7 (i = 1) is unchecked.
            Dim chDir() As String = Split(dgCatheter.Item(11, row).Value.ToString, "+")
            For i As Integer = 0 To 7
                ' Column 3 + i puts 通道8位置 (column 3) into txtPos(0) and 通道1位置 (column 10) into
                ' txtPos(7).
                txtPos(i).Text = dgCatheter.Item(3 + i, row).Value.ToString
                chkCh(i).Checked = (i > UBound(chDir) OrElse chDir(i) <> "0")
            Next
            tspModify.Enabled = True
            tspSave.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "dgCatheter_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class

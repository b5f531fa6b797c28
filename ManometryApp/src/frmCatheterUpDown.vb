''' <summary>
''' Edits the two numbers kept in columns shang and xia of the pz row where 编号=1. Load copies the
''' stored values into txtshang and txtxia. OK writes them back, and only when the update reports at
''' least one affected row does it copy them into DropCatheterValue and anoDropCatheterValue and
''' close. Both handlers use oleDbConnection1, and Load also uses oleDbReader, neither of which is
''' declared in this class.
''' </summary>
Public Class frmCatheterUpDown
    ''' <summary>
    ''' Created in the Load handler, so Load must run before btnOK_Click uses it.
    ''' </summary>
    Dim clsClass1 As Class1

    Private Sub frmCatheterUpDown_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsClass1 = New Class1

        Dim Selsql As String
        Selsql = "select shang,xia from pz where 编号=1"
        Try
            oleDbReader = clsClass1.DataReader(oleDbConnection1, Selsql)
            If oleDbReader.HasRows Then
                ' If several rows match, each pass overwrites both boxes, so the last row read
                ' wins.
                While (oleDbReader.Read())
                    txtshang.Text = oleDbReader.GetValue(0).ToString
                    txtxia.Text = oleDbReader.GetValue(1).ToString
                End While
            End If
            ' The close sits inside the Try, so if an exception is thrown earlier it is skipped.
            oleDbReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Load_Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub txtshang_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtshang.Leave
        ' Focus goes back to the box so the user stays there until it holds a number. Empty text
        ' also fails IsNumeric.
        If Not IsNumeric(txtshang.Text) Then
            MessageBox.Show("请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtshang.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub txtxia_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtxia.Leave
        If Not IsNumeric(txtxia.Text) Then
            MessageBox.Show("请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtxia.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sqlUpdate As String
        Try
            ' And does not short-circuit, so both tests always run, and both boxes must be
            ' non-empty.
            If txtshang.Text <> "" And txtxia.Text <> "" Then
                ' CSng parses with the current culture, while the invariant ToString writes a dot
                ' decimal. For example, 1,5 under a comma locale is written into the SQL as 1.5.
                sqlUpdate = "update pz set shang=" & CSng(txtshang.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",xia=" & CSng(txtxia.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " where 编号=1"
                ' If no row is affected, the shared values stay unchanged and the form stays open
                ' without a message.
                If clsClass1.DataExecuteNonQuery(oleDbConnection1, sqlUpdate) >= 1 Then
                    DropCatheterValue = CSng(txtshang.Text)
                    anoDropCatheterValue = CSng(txtxia.Text)
                    MessageBox.Show("设置成功！")
                    Me.Close()
                End If
            Else
                MessageBox.Show("两个拉动距离不能为空！")
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOK_Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class

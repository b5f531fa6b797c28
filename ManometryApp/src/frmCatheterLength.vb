''' <summary>
''' Reads a catheter length typed into the text box and stores it, plus the offset CatheterJJU(0),
''' in the shared catheterLength value, then closes the form. The OK button and the Enter key both
''' do this. Escape and Cancel close the form without touching catheterLength.
''' </summary>
Public Class frmCatheterLength

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' IsNumeric returns False for empty text as well, so once this check passes the empty-text
        ' test below is always true.
        If Not IsNumeric(txtCatheterLength.Text) Then
            MessageBox.Show("将输入法切换到英文输入，请输入数字", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtCatheterLength.Text = ""
            txtCatheterLength.Focus()
            Exit Sub
        End If
        If txtCatheterLength.Text <> "" Then
            ' Example: entering 30 with CatheterJJU(0) = 2 stores 32.
            catheterLength = CSng(txtCatheterLength.Text) + CatheterJJU(0)
            Me.Close()
        End If
    End Sub

    Private Sub frmCatheterLength_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.Enter '回车
                    ' This path has no IsNumeric check, so non-numeric text makes CSng throw, and
                    ' the Catch below shows the exception message.
                    If txtCatheterLength.Text <> "" Then
                        catheterLength = CSng(txtCatheterLength.Text) + CatheterJJU(0)
                        Me.Close()
                    End If
                Case Keys.Escape
                    Me.Close()
                Case Else

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "frmCatheterLength_KeyUp_Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub txtCatheterLength_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCatheterLength.Leave

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class

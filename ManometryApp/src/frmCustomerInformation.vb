''' <summary>
''' Text of a custom event mark. strCustomerInfo holds the text after the dialog closes; "" means
''' that nothing is marked.
''' </summary>
Public Class frmCustomerInformation
    Private isOK As Boolean = False

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Trim(txtCustomerInfo.Text) = "" Then
            MessageBox.Show("请输入事件内容！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtCustomerInfo.Focus()
            Exit Sub
        End If
        isOK = True
        strCustomerInfo = Trim(txtCustomerInfo.Text)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmCustomerInformation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not isOK Then strCustomerInfo = ""
    End Sub
End Class

''' <summary>
''' Asks for the first-sensation volume as a whole number from 0 to 299 and stores it in the shared
''' firstSensationVolume. Cancelling or closing without a valid entry leaves -1 there. The OK button
''' and the Enter key both go through btnOKInput, and FormClosing writes -1 unless isOK was raised
''' first.
''' </summary>
Public Class frmfirstSensationVolume
    Private isOK As Boolean = False
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Call btnOKInput()

    End Sub
    Private Sub btnOKInput()
        Try
            ' The first-sensation band is 1000 to 1299, so 300 would be read back as urge 0.
            If IsNumeric(txtMaxmunlerance.Text) AndAlso CInt(txtMaxmunlerance.Text) >= 0 AndAlso CInt(txtMaxmunlerance.Text) <= 299 Then
                ' This must be set before Close, because Close raises FormClosing, which would
                ' otherwise overwrite the value with -1.
                isOK = True
                firstSensationVolume = CInt(txtMaxmunlerance.Text)
                Me.Close()
            Else
                txtMaxmunlerance.Text = ""
                MessageBox.Show("请输入0---299之间的整数！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOKInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        firstSensationVolume = -1
        Me.Close()
    End Sub
    Private Sub frmfirstSensationVolume_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                Call btnOKInput()
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub
    Private Sub frmfirstSensationVolume_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not isOK Then
            firstSensationVolume = -1
        End If
    End Sub
End Class

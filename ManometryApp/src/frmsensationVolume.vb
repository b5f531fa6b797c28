''' <summary>
''' Reads an integer from 0 to 300 into sensationVolume, with -1 meaning no value was accepted. The
''' OK button and the Enter key both go through btnOKInput. Any other way of closing leaves isOK
''' False, so FormClosing writes -1.
''' </summary>
Public Class frmsensationVolume
    ''' <summary>
    ''' Set only after valid input, so FormClosing keeps the accepted value instead of replacing it
    ''' with -1.
    ''' </summary>
    Dim isOK As Boolean = False
    Private Sub frmsensationVolume_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        sensationVolume = -1
        Me.Close()
    End Sub

    Private Sub frmsensationVolume_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If (isOK = False) Then sensationVolume = -1
    End Sub

    Private Sub txtMaxmunlerance_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaxmunlerance.Leave

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        btnOKInput()
    End Sub

    Private Sub btnOKInput()
        Try
            ' AndAlso stops CInt from running on non-numeric text; for example "120" is stored,
            ' while "350" or "abc" clears the box and shows a warning.
            If (IsNumeric(txtMaxmunlerance.Text) AndAlso CInt(txtMaxmunlerance.Text) >= 0 AndAlso CInt(txtMaxmunlerance.Text) <= 300) Then
                isOK = True
                sensationVolume = CInt(txtMaxmunlerance.Text)
                Me.Close()
            Else
                txtMaxmunlerance.Text = ""
                MessageBox.Show("请数据0---300之间的整数！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOKInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmsensationVolume_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                btnOKInput()
            ' Closes without setting isOK, so FormClosing stores -1, the same as Cancel.
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub
End Class

''' <summary>
''' Asks for a whole number from 0 to 300, stores it in the shared urgeDefecationVolume and closes,
''' or stores -1 when the form closes without an accepted value. The OK button and the Enter key
''' both go through btnOKInput, and isOK lets FormClosing tell an accepted close from any other.
''' </summary>
Public Class frmurgeDefecationVolume
    Private isOK As Boolean = False
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Call btnOKInput()

    End Sub
    Private Sub btnOKInput()
        Try
            ' An entry below CurrentSession_Volume returns silently and leaves the form open, so
            ' volume 150 with entry 100 does nothing.
            If IsNumeric(txtMaxmunlerance.Text) AndAlso CurrentSession_Volume > CInt(txtMaxmunlerance.Text) Then
                Exit Sub
            End If
            If IsNumeric(txtMaxmunlerance.Text) AndAlso CInt(txtMaxmunlerance.Text) >= 0 AndAlso CInt(txtMaxmunlerance.Text) <= 300 Then
                isOK = True
                urgeDefecationVolume = CInt(txtMaxmunlerance.Text)
                Me.Close()
            Else
                ' Out-of-range or non-numeric text is cleared and warned about, and the form stays
                ' open.
                txtMaxmunlerance.Text = ""
                MessageBox.Show("请数据0---300之间的整数！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ' Numeric text too large for an Integer, such as 99999999999, makes CInt throw, and
            ' the error is shown here.
            MessageBox.Show(ex.Message, "btnOKInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        urgeDefecationVolume = -1
        Me.Close()
    End Sub
    Private Sub frmurgeDefecationVolume_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                Call btnOKInput()
            Case Keys.Escape
                ' Escape closes without setting isOK, so FormClosing stores -1.
                Me.Close()
        End Select
    End Sub
    Private Sub frmurgeDefecationVolume_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not isOK Then
            urgeDefecationVolume = -1
        End If
    End Sub
End Class

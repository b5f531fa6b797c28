''' <summary>
''' Asks for a whole-number volume and returns it through the shared DistressVolume and
''' CurrentSession_Volume values, with -1 in DistressVolume meaning no value was accepted. The OK
''' button and the Return key both run btnOKInput. The isOK flag lets FormClosing reset
''' DistressVolume to -1 for any close without an accepted entry.
''' </summary>
Public Class frmDistressVolume
    ''' <summary>
    ''' Set only after a valid entry is accepted.
    ''' </summary>
    Dim isOK As Boolean = False
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DistressVolume = -1
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        btnOKInput()
    End Sub
    Private Sub btnOKInput()
        Try
            ' An entry below the current session volume is ignored without a message, so the form
            ' stays open; with CurrentSession_Volume 150, typing 100 simply returns.
            If IsNumeric(txtMaxmunlerance.Text) AndAlso CurrentSession_Volume > CInt(txtMaxmunlerance.Text) Then
                Return
            End If
            ' Accepts 0 through 300 inclusive. CInt rounds decimal text, so "12.5" becomes 12,
            ' while a number too large for Integer throws and is reported by the Catch.
            If IsNumeric(txtMaxmunlerance.Text) AndAlso CInt(txtMaxmunlerance.Text) >= 0 AndAlso CInt(txtMaxmunlerance.Text) <= 300 Then
                isOK = True
                DistressVolume = CInt(txtMaxmunlerance.Text)
                CurrentSession_Volume = DistressVolume
                Me.Close()
            Else
                txtMaxmunlerance.Text = ""
                MessageBox.Show("请数据0---300之间的整数！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOKInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmDistressVolume_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Select Case e.KeyCode
            Case Keys.Return
                btnOKInput()
            Case Keys.Escape
                ' Escape closes without setting isOK, so FormClosing writes -1.
                Me.Close()
        End Select

    End Sub
    Private Sub frmDistressVolume_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not isOK Then DistressVolume = -1
    End Sub

    Private Sub frmDistressVolume_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class

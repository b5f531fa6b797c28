''' <summary>
''' RAIR trial result. SetRAIR_value is the volume offered; GetRAIR_value returns the event code:
''' 300 + volume when the patient felt nothing (无感觉), 600 + volume when he did (有感觉). Any
''' other close leaves the caller's GetRAIR_value unchanged.
''' </summary>
Public Class frmRAIR

    Private Sub frmRAIR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtVolume.Text = CInt(SetRAIR_value).ToString
        txtVolume.SelectAll()
    End Sub

    Private Sub btnFeelYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFeelYes.Click
        Call RAIRInput(600)
    End Sub

    Private Sub btnFeelNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFeelNo.Click
        Call RAIRInput(300)
    End Sub

    Private Sub RAIRInput(ByVal iBase As Integer)
        Try
            ' The volume must stay in its 300-wide event band.
            If IsNumeric(txtVolume.Text) AndAlso CInt(txtVolume.Text) >= 0 And CInt(txtVolume.Text) <= 299 Then
                GetRAIR_value = iBase + CInt(txtVolume.Text)
                Me.Close()
            Else
                txtVolume.Text = ""
                MessageBox.Show("请输入0---299之间的整数！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "RAIRInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class

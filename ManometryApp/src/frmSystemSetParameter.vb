''' <summary>
''' Calibration chamber numbers, kept in ini\CALJIAO.ini through Class1.CALJIAO. The second number
''' is sent as one byte in the calibration frames, so both lie in 0 to 255.
''' </summary>
Public Class frmSystemSetParameter
    Private clsClass1 As Class1

    Private Sub frmSystemSetParameter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsClass1 = New Class1
        If clsClass1.CALJIAO(True) Then
            If IsNumeric(CaljiaoNumber1) Then nudCaljiao1.Value = Math.Max(0, Math.Min(255, CInt(CaljiaoNumber1)))
            If IsNumeric(CaljiaoNumber2) Then nudCaljiao2.Value = Math.Max(0, Math.Min(255, CInt(CaljiaoNumber2)))
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CaljiaoNumber1 = CInt(nudCaljiao1.Value).ToString
        CaljiaoNumber2 = CInt(nudCaljiao2.Value).ToString
        If clsClass1.CALJIAO(False) Then
            MessageBox.Show("校准腔配置已保存！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class

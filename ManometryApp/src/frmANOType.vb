''' <summary>
''' Main complaint for the anorectal navigation: strMainSymptom becomes "便秘", "大便失禁" or
''' "其他". Any close without OK leaves it "", so the caller asks again on the next step.
''' </summary>
Public Class frmANOType
    Private isOK As Boolean = False

    Private Sub frmANOType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The complaint taken from the patient record is offered first.
        Select Case strMainSymptom
            Case "便秘"
                rdoConstipation.Checked = True
            Case "大便失禁"
                rdoIncontinence.Checked = True
            Case Else
                rdoOther.Checked = True
        End Select
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If rdoConstipation.Checked Then
            strMainSymptom = "便秘"
        ElseIf rdoIncontinence.Checked Then
            strMainSymptom = "大便失禁"
        Else
            strMainSymptom = "其他"
        End If
        isOK = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmANOType_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not isOK Then strMainSymptom = ""
    End Sub
End Class

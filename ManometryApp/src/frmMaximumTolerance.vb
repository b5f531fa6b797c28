''' <summary>
''' Dialog that asks for a maximum tolerance volume and returns it through the shared
''' maximumToleranceVolume, where -1 means no value. Only an accepted entry sets isOK, and
''' FormClosing writes -1 whenever isOK is false. Cancel, Escape and closing the window therefore
''' all yield -1.
''' </summary>
Public Class frmMaximumTolerance

    ''' <summary>
    ''' Set only when an entry passes validation; FormClosing reads it to decide whether to
    ''' overwrite the result with -1.
    ''' </summary>
    Dim isOK As Boolean = False

    '==========================================================================================
    '备注:创建 frmMaximumTolerance
    '==========================================================================================
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        maximumToleranceVolume = -1
        Me.Close()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Call btnOKInput()

    End Sub

    Private Sub btnOKInput()
        Try
            If (txtMaxmunlerance.Text = "") Then Exit Sub

            ' Non-numeric text skips this check and gets the range warning below. A
            ' value below the current session volume is ignored without a message and the dialog
            ' stays open.
            If IsNumeric(txtMaxmunlerance.Text) AndAlso CurrentSession_Volume > CInt(txtMaxmunlerance.Text) Then
                Exit Sub
            End If

            ' With a session volume of 120, entering 150 is stored and closes the form, while 350
            ' clears the box and shows the range message. CInt rounds decimals, so 12.6 is stored
            ' as 13.
            If IsNumeric(txtMaxmunlerance.Text) AndAlso CInt(txtMaxmunlerance.Text) >= 0 AndAlso CInt(txtMaxmunlerance.Text) <= 299 Then
                isOK = True
                maximumToleranceVolume = CInt(txtMaxmunlerance.Text)

                Me.Close()
            Else
                txtMaxmunlerance.Text = ""
                MessageBox.Show("请数据0---299之间的整数！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception

            ' Text too large for an Integer makes CInt throw; the message appears here and the
            ' dialog stays open.
            MessageBox.Show(ex.Message, "btnOKInput_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Enter goes through the same validation as the OK button. Escape closes without setting isOK,
    ''' so the result becomes -1.
    ''' </summary>
    Private Sub frmMaximumTolerance_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                Call btnOKInput()
            Case Keys.Escape
                Me.Close()
        End Select

    End Sub

    '==========================================================================================
    '事件: frmMaximumTolerance_FormClosing
    '==========================================================================================
    Private Sub frmMaximumTolerance_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If isOK = False Then
            maximumToleranceVolume = -1
        End If

    End Sub

End Class

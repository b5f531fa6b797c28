' Stand-in for LoginDLL.dll, the sign-in dialog that some hospitals' builds show at start.
' It checks no user: 登录 lets the program go on with no delay, 取消 ends it.
Namespace Global.LoginDLL

    Public Class frmLogin
        Inherits Form

        Public Property sDatabasePath As String
        Public Property sIniParamsPath As String
        Public Property sTitle As String
        Public Property bLoginSuccess As Boolean
        Public Property iLoginDelay As Integer

        Private ReadOnly labTitle As New Label
        Private WithEvents btnOK As New Button
        Private WithEvents btnCancel As New Button

        Public Sub New()
            Me.Text = "登录"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ClientSize = New Size(360, 130)
            labTitle.SetBounds(12, 20, 336, 40)
            labTitle.TextAlign = ContentAlignment.MiddleCenter
            labTitle.Font = New Font(Me.Font.FontFamily, 12, FontStyle.Bold)
            btnOK.Text = "登录"
            btnOK.SetBounds(90, 80, 80, 28)
            btnCancel.Text = "取消"
            btnCancel.SetBounds(190, 80, 80, 28)
            Me.Controls.AddRange(New Control() {labTitle, btnOK, btnCancel})
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel
        End Sub

        Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            labTitle.Text = sTitle
        End Sub

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            bLoginSuccess = True
            iLoginDelay = 0
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
            bLoginSuccess = False
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace

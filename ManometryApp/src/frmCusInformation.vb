Public Class frmCusInformation
    ''' <summary>
    ''' Only indexes 0 and 1 of this array are filled, saved and loaded; the two other arrays use
    ''' all five slots, 0 to 4.
    ''' </summary>
    Dim str_hospital(2) As String
    Dim str_UserInformation(4) As String
    Dim str_TelInformation(4) As String
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        str_hospital(0) = Me.txtHosName.Text
        str_hospital(1) = Me.txtHosAddress.Text


        str_UserInformation(0) = Me.txtUserName.Text
        str_UserInformation(1) = Me.txtJob.Text
        str_UserInformation(2) = Me.txtPhone.Text
        str_UserInformation(3) = Me.txtFax.Text
        str_UserInformation(4) = Me.txtEmail.Text

        str_TelInformation(0) = Me.txtJName.Text
        str_TelInformation(1) = Me.txtJob2.Text
        str_TelInformation(2) = Me.txtPhone2.Text
        str_TelInformation(3) = Me.txtFax2.Text
        str_TelInformation(4) = Me.txtEmail2.Text

        Dim i As Integer
        ' Deleting first and then recreating the file means each save fully replaces the earlier
        ' contents.
        If IO.File.Exists(Application.StartupPath & "\ini\Cusini") = True Then
            IO.File.Delete(Application.StartupPath & "\ini\Cusini")
        End If


        ' The file always has 15 lines: a header line, 2 hospital lines, a header line, 5 user
        ' lines, a header line and 5 support lines. The Load handler reads them back by position
        ' in this same order. CreateText throws if the ini folder does not exist.
        Dim PenStream As IO.StreamWriter = IO.File.CreateText(Application.StartupPath & "\ini\Cusini")
        PenStream.WriteLine("医院信息")
        For i = 0 To 1
            PenStream.WriteLine(str_hospital(i))
        Next
        PenStream.WriteLine("用户信息")
        For i = 0 To 4
            PenStream.WriteLine(str_UserInformation(i))
        Next
        PenStream.WriteLine("技术支持")
        For i = 0 To 4
            PenStream.WriteLine(str_TelInformation(i))
        Next
        PenStream.Close()
        ' The form closes only after the writer has been closed.
        Me.Close()
    End Sub

    Private Sub frmCusInformation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' Clearing the arrays first means every textbox shows empty when no file exists.
        For i = 0 To 1
            str_hospital(i) = ""
        Next
        For i = 0 To 4
            str_TelInformation(i) = ""
            str_UserInformation(i) = ""
        Next

        If IO.File.Exists(Application.StartupPath & "\ini\Cusini") = True Then

            Dim PenStream1 As IO.StreamReader = IO.File.OpenText(Application.StartupPath & "\ini\Cusini")
            Try
            ' Header lines are read and discarded, so each value is found only by its position.
            PenStream1.ReadLine()
            ' ReadLine returns Nothing past the end of the file, so a file shorter than 15 lines
            ' makes ToString throw. Finally still closes the reader, but the exception leaves Load
            ' before any textbox is filled.
            str_hospital(0) = PenStream1.ReadLine().ToString()
            str_hospital(1) = PenStream1.ReadLine().ToString()
            PenStream1.ReadLine()
            For i = 0 To 4
                str_UserInformation(i) = PenStream1.ReadLine().ToString()
            Next
            PenStream1.ReadLine()
            For i = 0 To 4
                str_TelInformation(i) = PenStream1.ReadLine().ToString()
            Next
            Finally
                PenStream1.Close()
            End Try
        End If
        ' Fills the textboxes in the same index order that btnOK_Click reads them back.
        Me.txtHosName.Text = str_hospital(0)
        Me.txtHosAddress.Text = str_hospital(1)

        Me.txtUserName.Text = str_UserInformation(0)
        Me.txtJob.Text = str_UserInformation(1)
        Me.txtPhone.Text = str_UserInformation(2)
        Me.txtFax.Text = str_UserInformation(3)
        Me.txtEmail.Text = str_UserInformation(4)

        Me.txtJName.Text = str_TelInformation(0)
        Me.txtJob2.Text = str_TelInformation(1)
        Me.txtPhone2.Text = str_TelInformation(2)
        Me.txtFax2.Text = str_TelInformation(3)
        Me.txtEmail2.Text = str_TelInformation(4)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the form without writing, so the saved file stays unchanged.
        Me.Close()
    End Sub
End Class

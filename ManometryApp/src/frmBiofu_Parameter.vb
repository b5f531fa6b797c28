' Loads training parameters from BioParametersfu.ini in the application's ini folder into eight
' text boxes, and writes that file with fixed defaults when it is missing. The file is nine lines:
' a header line "5", then one value per box, in the same order used by both the reader and the OK
' handler. OK runs YangZheng and, only if it passes, rewrites the whole file from the boxes and
' closes the form. Leave handlers on three boxes check that input is numeric and round or
' range-check it. Cancel closes the form without writing anything.
Imports System.IO
Public Class frmBiofu_Parameter
    '关闭
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmBiofu_Parameter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strFileName As String = ""
            strFileName = Application.StartupPath & "\ini\BioParametersfu.ini"
            If strFileName <> "" Then
                If File.Exists(strFileName) Then
                    Using strReader As StreamReader = File.OpenText(strFileName)
                    ' If the file has fewer lines than expected, ReadLine returns Nothing and
                    ' ToString raises, so control jumps to the Catch below and the message box
                    ' shows instead.
                    Dim strTitle As String = strReader.ReadLine().ToString
                    ' Values are read only when the header is exactly "5". Any other header leaves
                    ' the boxes at their designer values, and the file is not rewritten here.
                    If strTitle = "5" Then
                        txtTrainTime.Text = strReader.ReadLine().ToString
                        txtRelaxTime.Text = strReader.ReadLine().ToString
                        txtMaxF.Text = strReader.ReadLine().ToString
                        txtMinF.Text = strReader.ReadLine().ToString
                        txtMaxK.Text = strReader.ReadLine().ToString
                        txtMinK.Text = strReader.ReadLine().ToString
                        txtTrainCount.Text = strReader.ReadLine().ToString
                        txt_Relaxtime.Text = strReader.ReadLine().ToString
                    End If
                    strReader.Close()
                    End Using
                Else
                    ' Writes the header and then the default values in box order: train time 20,
                    ' relax 45, max F 50, min F 20, max K 50, min K -10, count 20, and 2 for
                    ' txt_Relaxtime. These match the assignments just below.
                    Dim strWriter As StreamWriter = File.CreateText(strFileName)
                    strWriter.WriteLine("5")
                    strWriter.WriteLine("20")
                    strWriter.WriteLine("45")
                    strWriter.WriteLine("50")
                    strWriter.WriteLine("20")
                    strWriter.WriteLine("50")
                    strWriter.WriteLine("-10")
                    strWriter.WriteLine("20")
                    strWriter.WriteLine("2")
                    strWriter.Close()
                    Me.txtTrainTime.Text = "20"
                    Me.txtRelaxTime.Text = "45"
                    Me.txtMaxF.Text = "50"
                    Me.txtMinF.Text = "20"
                    Me.txtMaxK.Text = "50"
                    Me.txtMinK.Text = "-10"
                    Me.txtTrainCount.Text = "20"
                    Me.txt_Relaxtime.Text = "2"
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "BioParametersSet_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '保存当前训练参数
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim BRet As Boolean
            BRet = YangZheng()
            If BRet = False Then Exit Sub
            If File.Exists(Application.StartupPath & "\ini\BioParametersfu.ini") Then
                File.Delete(Application.StartupPath & "\ini\BioParametersfu.ini")
            End If
            ' The write order must match the read order in the Load handler. Otherwise values come
            ' back in the wrong boxes the next time the form opens.
            Dim strWriter As StreamWriter = File.CreateText(Application.StartupPath & "\ini\BioParametersfu.ini")
            strWriter.WriteLine("5")
            strWriter.WriteLine(Me.txtTrainTime.Text)
            strWriter.WriteLine(Me.txtRelaxTime.Text)
            strWriter.WriteLine(Me.txtMaxF.Text)
            strWriter.WriteLine(Me.txtMinF.Text)
            strWriter.WriteLine(Me.txtMaxK.Text)
            strWriter.WriteLine(Me.txtMinK.Text)
            strWriter.WriteLine(Me.txtTrainCount.Text)
            ' The last line ends with a newline, so even an empty value reads back as a line.
            strWriter.WriteLine(Me.txt_Relaxtime.Text)
            strWriter.Close()
            MessageBox.Show("训练参数设置成功！")
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks only that seven boxes are non-empty, and txt_Relaxtime is not among them. Numeric
    ''' checks live in the Leave handlers. If the Catch runs, the function falls through and returns
    ''' the default False, so OK does not save.
    ''' </summary>
    Private Function YangZheng() As Boolean
        Try
            If Me.txtTrainTime.Text = "" Then
                MessageBox.Show("训练时间不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If Me.txtRelaxTime.Text = "" Then
                MessageBox.Show("训练放松时间不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If Me.txtMaxF.Text = "" Then
                MessageBox.Show("腹部训练最大值不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If Me.txtMinF.Text = "" Then
                MessageBox.Show("腹部训练最小值不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If Me.txtMaxK.Text = "" Then
                MessageBox.Show("括约肌训练最大值不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If Me.txtMinK.Text = "" Then
                MessageBox.Show("括约肌训练最小值不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If Me.txtTrainCount.Text = "" Then
                MessageBox.Show("训练次数不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "YangZheng_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' CInt rounds half to even, so "2.5" becomes "2" and "3.5" becomes "4". A numeric value
    ''' outside the Integer range raises an OverflowException, and this method does not catch it.
    ''' </summary>
    Private Function txtYangzheng(ByVal text As TextBox) As Boolean
        If Not IsNumeric(text.Text) Then
            MessageBox.Show("请输入数据类型数字")
            Return False
        Else
            text.Text = CInt(text.Text).ToString
            Return True
        End If
    End Function

    Private Sub txtTrainTime_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTrainTime.Leave
        If Not Me.txtYangzheng(txtTrainTime) Then
            ' Focus sends the user back to the box, which still holds the rejected text.
            txtTrainTime.Focus()
        End If
    End Sub

    Private Sub txt_Relaxtime_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Relaxtime.Leave
        If Not IsNumeric(txt_Relaxtime.Text) Then
            MessageBox.Show("请输入整数数字！", "非法输入", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txt_Relaxtime.Focus()
        Else
            ' Keeps only the integer part. Multiplying by 10 and rounding with CLng, then dividing
            ' with \ toward zero, turns "2.7" into 27, then 2. It turns "2.96" into 30, then 3,
            ' and "-1.5" into -15, then -1.
            txt_Relaxtime.Text = (CLng(CSng(txt_Relaxtime.Text) * 10) \ 10).ToString
        End If
    End Sub

    Private Sub txtTrainCount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTrainCount.Leave
        If Not IsNumeric(txtTrainCount.Text) Then
            MessageBox.Show("请输入整数数字！", "非法输入", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtTrainCount.Focus()
        Else
            ' Parity and a lower bound are checked.
            If CInt(txtTrainCount.Text) Mod 2 <> 0 OrElse CInt(txtTrainCount.Text) < 2 Then
                ' The check runs on the CInt-rounded value but does not rewrite the box. So "3.6"
                ' rounds to 4 and passes, while the box still shows "3.6", and that text is what
                ' OK saves.
                MessageBox.Show("请输入大于2偶字！", "非法输入", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtTrainCount.Focus()
            End If
        End If
    End Sub

End Class

''' <summary>
''' Edits the biofeedback training settings, which are kept as a nine-line text file in the
''' application's ini folder. The load handler fills the text boxes from that file, or writes a
''' default set and shows it when the file is missing. The OK handler writes the boxes back in the
''' same order. The first line is a header "5" that loading checks before it reads the eight values,
''' so reading and writing must keep one field order. OK saves only after the empty-field check
''' passes, and Leave handlers on some boxes check or reshape numbers when focus moves away.
''' </summary>
Public Class frmBiogang_Parameter

    '窗体加载时将配置文件里生物反馈参数读取到窗体里
    Private Sub frmBiogang_Parameter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim fPath As String = ""
            Dim fReader As System.IO.StreamReader
            Dim fWriter As System.IO.StreamWriter
            ' The path is built from the startup folder, so it is never empty. If the ini folder
            ' is absent, the file calls throw and the exception is shown by the handler at the end
            ' of this method.
            fPath = System.Windows.Forms.Application.StartupPath & "\ini\" & "BioParametersgang" & ".ini"
            If (fPath = "") Then
                Exit Sub
            End If
            If (System.IO.File.Exists(fPath) = True) Then
                '表示文件存在
                fReader = System.IO.File.OpenText(fPath)
                Try
                ' If the first line is not "5", the boxes are left as they are. A file with fewer
                ' than nine lines makes ReadLine return Nothing, and calling ToString on it
                ' throws. The Finally block closes the reader, and the outer handler then shows
                ' the message.
                If (fReader.ReadLine().ToString = "5") Then
                    Me.txtTrainTime.Text = fReader.ReadLine().ToString
                    Me.txtRelaxTime.Text = fReader.ReadLine().ToString
                    Me.txtMaxF.Text = fReader.ReadLine().ToString
                    Me.txtMinF.Text = fReader.ReadLine().ToString
                    Me.txtMaxK.Text = fReader.ReadLine().ToString
                    Me.txtMinK.Text = fReader.ReadLine().ToString
                    Me.txtTrainCount.Text = fReader.ReadLine().ToString
                    Me.txt_Relaxtime.Text = fReader.ReadLine().ToString
                End If
                Finally
                    fReader.Close()
                End Try
            Else
                '如果配置文件不存在执行else里面代码
                fWriter = System.IO.File.CreateText(fPath)
                ' The defaults follow the order the reader expects after the header: train time
                ' 20, relax time 45, MaxF 50, MinF 20, MaxK 50, MinK -10, train count 20,
                ' txt_Relaxtime 2.
                fWriter.WriteLine("5")
                '默认写入20
                fWriter.WriteLine("20")
                fWriter.WriteLine("45")
                fWriter.WriteLine("50")
                fWriter.WriteLine("20")
                fWriter.WriteLine("50")
                fWriter.WriteLine("-10")
                fWriter.WriteLine("20")
                fWriter.WriteLine("2")
                fWriter.Close()
                ' The boxes get the same values just written, so the form matches the new file.
                Me.txtTrainTime.Text = "20"
                Me.txtRelaxTime.Text = "45"
                Me.txtMaxF.Text = "50"
                Me.txtMinF.Text = "20"
                Me.txtMaxK.Text = "50"
                Me.txtMinK.Text = "-10"
                Me.txtTrainCount.Text = "20"
                Me.txt_Relaxtime.Text = "2"
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message, "BioParametersSet_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '确定保存存储生物反馈训练基本设置数据
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim fPath As String = ""
            Dim fWriter As System.IO.StreamWriter
            ' A failed check has already shown its own warning, so the file is left untouched.
            If (Not YangZheng()) Then
                Exit Sub
            End If
            fPath = System.Windows.Forms.Application.StartupPath & "\ini\" & "BioParametersgang" & ".ini"
            If (System.IO.File.Exists(fPath) = True) Then
                '当fpath的文件已经存在时，先删除
                System.IO.File.Delete(fPath)
            End If
            fWriter = System.IO.File.CreateText(fPath)
            ' The header and field order must match what the load handler reads, or the next load
            ' will skip or shift the values.
            fWriter.WriteLine("5")
            fWriter.WriteLine(Me.txtTrainTime.Text)
            fWriter.WriteLine(Me.txtRelaxTime.Text)
            fWriter.WriteLine(Me.txtMaxF.Text)
            fWriter.WriteLine(Me.txtMinF.Text)
            fWriter.WriteLine(Me.txtMaxK.Text)
            fWriter.WriteLine(Me.txtMinK.Text)
            fWriter.WriteLine(Me.txtTrainCount.Text)
            ' The last value is written without a line break, and ReadLine still returns it at the
            ' end of the file.
            fWriter.Write(Me.txt_Relaxtime.Text)
            fWriter.Close()
            MessageBox.Show("训练参数设置成功！")
            ' The form closes only after a full write. An exception leaves it open and shows the
            ' message instead.
            Me.Close()
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
    End Sub

    '保存之前进行非空验证
    Private Function YangZheng() As Boolean
        Try
            ' Only an exactly empty box is rejected, so spaces or non-numbers pass. The first
            ' empty field in this order is the one reported.
            If (Me.txtTrainTime.Text = "") Then
                MessageBox.Show("训练时间不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            ElseIf (Me.txtRelaxTime.Text = "") Then
                MessageBox.Show("训练放松时间不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            ElseIf (Me.txtMaxF.Text = "") Then
                MessageBox.Show("腹部训练最大值不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            ElseIf (Me.txtMinF.Text = "") Then
                MessageBox.Show("腹部训练最小值不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            ElseIf (Me.txtMaxK.Text = "") Then
                MessageBox.Show("括约肌训练最大值不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            ElseIf (Me.txtMinK.Text = "") Then
                MessageBox.Show("括约肌训练最小值不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            ElseIf (Me.txtTrainCount.Text = "") Then
                MessageBox.Show("训练次数不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            ElseIf (Me.txt_Relaxtime.Text = "") Then
                MessageBox.Show("间隔休息时间不能为空，请输入数据！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Return True
        Catch exc As Exception
            ' After an exception the function ends without a Return and yields the default False,
            ' so the save is abandoned.
            MessageBox.Show(exc.Message, "YangZheng_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    '非法输入检测
    Private Function txtYangzheng(ByVal text As Windows.Forms.TextBox) As Boolean
        If (Not IsNumeric(text.Text)) Then
            MessageBox.Show("请输入数据类型数字")
            Return False
        Else
            ' CInt rounds to the nearest whole number, with ties going to the even one. "12.6"
            ' becomes "13" and "2.5" becomes "2".
            text.Text = CInt(text.Text).ToString
            Return True
        End If
    End Function

    Private Sub txtTrainTime_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTrainTime.Leave
        If (Not txtYangzheng(txtTrainTime)) Then
            ' Focus goes back to the box, so the user stays there until the value is numeric.
            txtTrainTime.Focus()
        End If
    End Sub

    Private Sub txt_Relaxtime_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Relaxtime.Leave
        If (Not IsNumeric(txt_Relaxtime.Text)) Then
            MessageBox.Show("请输入整数数字！", "非法输入", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txt_Relaxtime.Focus()
        Else
            ' The value is multiplied by ten, and the integer division rounds it to a whole number
            ' before dividing. "2.96" gives 29.6, which rounds to 30, and 30 \ 10 gives "3".
            ' "2.94" gives 29, which yields "2".
            Me.txt_Relaxtime.Text = (CSng(txt_Relaxtime.Text) * 10 \ 10).ToString
        End If
    End Sub
    '关闭窗体
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing, so the settings file keeps its last saved contents.
        Me.Close()
    End Sub

    Private Sub txtTrainCount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTrainCount.Leave
        If (Not IsNumeric(Me.txtTrainCount.Text)) Then
            MessageBox.Show("请输入整数数字！", "非法输入", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtTrainCount.Focus()
        Else
            ' Parity and a lower bound are tested here, and "3.5" rounds to 4
            ' and passes.
            If CInt(Me.txtTrainCount.Text) Mod 2 <> 0 OrElse CInt(Me.txtTrainCount.Text) < 2 Then
                MessageBox.Show("请输入大于2偶字！", "非法输入", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.txtTrainCount.Focus()
            End If
        End If
    End Sub
End Class

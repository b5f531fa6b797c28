''' <summary>
''' Edits biofeedback training parameters for one training type at a time, moving values between
''' text boxes and parameter files in the ini folder under the startup path. The shared BParameter
''' structure sits in the middle: Class1's BioParameterFct handles the initial values (TextBox1–3,
''' kept in a "First" file) and BioParameterFct2 handles the range and timing values (the main
''' file), and the form copies between that structure and its controls. Choosing a type in cmbType
''' sets which boxes are enabled, picks the file pair and reloads it, so a type must be chosen
''' before either save button can find its file. Leave handlers range-check each box through
''' VerfyTextBox, which signals failure only by painting the box Aqua; btnOK reads that colour for
''' TextBox12 before saving.
''' </summary>
Public Class frmBioParametersSet
    ''' <summary>
    ''' One Class1 instance serves every load and save on this form; it is called with True where
    ''' values are loaded and False where they are saved.
    ''' </summary>
    Dim clsClass As New Class1

    ''' <summary>
    ''' On opening, the adaptive constipation file pair is loaded whatever cmbType shows, so the
    ''' boxes start with that type's values until another type is picked.
    ''' </summary>
    Private Sub frmBioParametersSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim szTrainNameFirst As String
        Dim szTrainName As String
        Dim srTrain As System.IO.StreamReader
        Dim swTrain As System.IO.StreamWriter
        Try
            szTrainNameFirst = Application.StartupPath + "\ini\BioConstipationFirst.txt"
            szTrainName = Application.StartupPath + "\ini\BioConstipation.txt"
            '从训练文件中读取
            Dim szBioKegel As String = Application.StartupPath + "\ini\BioKegel.txt"
            Dim szBioAbdominal As String = Application.StartupPath + "\ini\BioAbdominal.txt"
            ' Any exception from the load, such as a read or conversion error, is caught here and
            ' shown, and the form still opens.
            fReadBioParameterFile(szTrainNameFirst, szTrainName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "load_BioParametersSet_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the "First" file into the initial-value boxes, then the main file into the range,
    ''' timing and mode controls. The two reads are independent: if one fails, its boxes keep their
    ''' previous text and the other still runs.
    ''' </summary>
    Private Sub fReadBioParameterFile(ByVal szTrainName1 As String, ByVal szTrainName2 As String)
        '从训练文件中读取
        If clsClass.BioParameterFct(True, szTrainName1) = True Then
            TextBox1.Text = BParameter.iniRp.ToString
            TextBox2.Text = BParameter.iniSp.ToString
            TextBox3.Text = BParameter.iniTrainTime.ToString
        End If

        If clsClass.BioParameterFct2(True, szTrainName2) = True Then '如果读取到的结构体数据完好则写控件

            TextBox4.Text = BParameter.Rp.fmin.ToString
            TextBox5.Text = BParameter.Rp.fmax.ToString
            TextBox7.Text = BParameter.Sp.fmin.ToString
            TextBox6.Text = BParameter.Sp.fmax.ToString
            TextBox9.Text = BParameter.iTrainTime.fmin.ToString
            TextBox8.Text = BParameter.iTrainTime.fmax.ToString
            TextBox10.Text = BParameter.iTrainCount.ToString
            TextBox12.Text = BParameter.iRelaxTime.ToString
            TextBox11.Text = BParameter.fmidRelaxTime.ToString
            ' bPType chooses the radio button and also sets the global bTrainMode, which the save
            ' path in btnOK sets again from the radio buttons.
            If BParameter.bPType = True Then
                RadioButton1.Checked = True
                bTrainMode = True
            Else
                RadioButton2.Checked = True
                bTrainMode = False
            End If
            cmbCartoon.Text = BParameter.CartoonIDString
            ' Only cartoon IDs "1" and "2" have preview images (ImageList entries 0 and 1); any
            ' other ID leaves the picture unchanged. cmbCartoon_SelectedIndexChanged uses the same
            ' mapping.
            Select Case cmbCartoon.Text
                Case "1"
                    PictureBox1.Image = ImageList1.Images(0)
                Case "2"
                    PictureBox1.Image = ImageList1.Images(1)
            End Select
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the range parameters for the chosen type in order: check the relax time, pick the
    ''' operation type and file, copy every box into BParameter, then write the main file and close
    ''' only if the write succeeds.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strTrainName As String
        Dim iTrainType As Integer
        Try
            If cmbType.Text = "" Then
                MessageBox.Show("请选择训练类型")
                Exit Sub
            End If
            Select Case cmbType.Text
                Case "自适应式便秘训练"
                    VerfyTextBox(TextBox12, 40, 60)
                    ' VerfyTextBox returns nothing, so its Aqua back colour is the only failure
                    ' signal. For example, with the Kegel type and TextBox12 set to "25", the 5–20
                    ' check paints it Aqua and the save stops here. The fixed-value and virtual
                    ' types have no case here and skip this check.
                    If TextBox12.BackColor = Color.Aqua Then Exit Sub
                Case "大便失禁训练"
                    VerfyTextBox(TextBox12, 5, 60)
                    If TextBox12.BackColor = Color.Aqua Then Exit Sub
                Case "凯格尔训练"
                    VerfyTextBox(TextBox12, 5, 20)
                    If TextBox12.BackColor = Color.Aqua Then Exit Sub
                Case "腹压训练"
                    VerfyTextBox(TextBox12, 5, 20)
                    If TextBox12.BackColor = Color.Aqua Then Exit Sub
            End Select
            '选择对应的文件
            Select Case cmbType.Text
                ' Sets the global iOperationType: 1 for the constipation, fixed-value and virtual
                ' types, 2 for incontinence, 3 for abdominal and 5 for Kegel. Only four types get
                ' a file; for fixed-value and virtual, strTrainName stays Nothing and the check
                ' further down refuses the save.
                Case "自适应式便秘训练"
                    iOperationType = 1
                    strTrainName = Application.StartupPath + "\ini\BioConstipation.txt"
                Case "固定值便秘训练"
                    iOperationType = 1
                Case "大便失禁训练"
                    iOperationType = 2
                    strTrainName = Application.StartupPath + "\ini\BioFecalIncontinence.txt"
                Case "虚拟生物反馈训练"
                    iOperationType = 1
                Case "凯格尔训练"
                    iOperationType = 5
                    strTrainName = Application.StartupPath + "\ini\BioKegel.txt"
                Case "腹压训练"
                    iOperationType = 3
                    strTrainName = Application.StartupPath + "\ini\BioAbdominal.txt"
            End Select
            ' iTrainType starts as the operation type and is then overridden for two types:
            ' fixed-value gives 3 with iAddOperationType 5, and virtual gives 4 with 6. Every
            ' other type leaves iAddOperationType at 0. For example, Kegel gives iTrainType 5 and
            ' iAddOperationType 0.
            iTrainType = iOperationType '生物反馈的训练类型
            iAddOperationType = 0
            If cmbType.Text = "固定值便秘训练" Then
                iTrainType = 3
                iAddOperationType = 5
            ElseIf cmbType.Text = "虚拟生物反馈训练" Then
                iTrainType = 4
                iAddOperationType = 6
            End If

            '保存
            BParameter.Rp.fmin = CInt(TextBox4.Text)
            BParameter.Rp.fmax = CInt(TextBox5.Text)

            BParameter.Sp.fmin = CInt(TextBox7.Text)
            BParameter.Sp.fmax = CInt(TextBox6.Text)

            BParameter.iTrainTime.fmin = CInt(TextBox9.Text)
            BParameter.iTrainTime.fmax = CInt(TextBox8.Text)

            BParameter.iTrainCount = CInt(TextBox10.Text)
            BParameter.iRelaxTime = CInt(TextBox12.Text)
            BParameter.fmidRelaxTime = CSng(TextBox11.Text)
            BParameter.iOperationType = iOperationType
            ' The two radio buttons are exclusive. If neither is checked, bPType and bTrainMode
            ' keep their earlier values.
            If RadioButton1.Checked = True Then
                BParameter.bPType = True
                bTrainMode = True
            End If
            If RadioButton2.Checked = True Then
                BParameter.bPType = False
                bTrainMode = False
            End If
            BParameter.CartoonIDString = cmbCartoon.Text
            ' In VB string comparison Nothing equals "", so this test covers both a type with no
            ' file and an empty path.
            If strTrainName = "" Or strTrainName Is Nothing Then
                MsgBox("未保存训练设置参数", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' With False, BioParameterFct2 writes the BParameter values just filled in to the
            ' chosen file.
            If clsClass.BioParameterFct2(False, strTrainName) = False Then
                MsgBox("初始化参数写入失败!")
            Else
                MessageBox.Show("训练参数设置成功！")
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOK_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False with a message for non-numeric text. Otherwise it rewrites the box as a
    ''' rounded integer, so "7.6" becomes "8".
    ''' </summary>
    Private Function txtYangzheng(ByVal text As TextBox) As Boolean
        If Not IsNumeric(text.Text) Then
            MessageBox.Show("请输入数据类型数字")
            Return False
        End If
        text.Text = CInt(text.Text).ToString
        Return True

    End Function

    ''' <summary>
    ''' On a new type, it first sets which boxes are enabled, then chooses the file pair and the
    ''' global flags bBioNoChange and bBioVirtual, and then reloads the controls. The fixed-value
    ''' and virtual types read .ini files and leave strTrainNameFirst as Nothing, so they have no
    ''' initial-value file.
    ''' </summary>
    Private Sub cmbType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbType.SelectedValueChanged
        Dim strTrainName As String
        Dim strTrainNameFirst As String
        Dim srTrain As System.IO.StreamReader
        Dim iTypeFlag As Integer
        Try
            formControlStatus(cmbType.Text)
            Select Case cmbType.Text
                Case "自适应式便秘训练"
                    strTrainName = Application.StartupPath + "\ini\BioConstipation.txt"
                    strTrainNameFirst = Application.StartupPath + "\ini\BioConstipationFirst.txt"
                    iTypeFlag = 1
                    bBioNoChange = False
                    bBioVirtual = False
                Case "固定值便秘训练"
                    strTrainName = Application.StartupPath + "\ini\BioParameters3.ini"
                    iTypeFlag = 1
                    bBioNoChange = True
                    bBioVirtual = False
                Case "虚拟生物反馈训练"
                    strTrainName = Application.StartupPath + "\ini\BioParameters4.ini"
                    iTypeFlag = 1
                    bBioVirtual = True
                    bBioNoChange = False
                Case "大便失禁训练"
                    strTrainName = Application.StartupPath + "\ini\BioFecalIncontinence.txt"
                    strTrainNameFirst = Application.StartupPath + "\ini\BioFecalIncontinenceFirst.txt"
                    iTypeFlag = 2
                    bBioNoChange = False
                    bBioVirtual = False
                Case "凯格尔训练"
                    strTrainName = Application.StartupPath + "\ini\BioKegel.txt"
                    strTrainNameFirst = Application.StartupPath + "\ini\BioKegelFirst.txt"
                    iTypeFlag = 3
                    bBioNoChange = False
                    bBioVirtual = False
                Case "腹压训练"
                    strTrainName = Application.StartupPath + "\ini\BioAbdominal.txt"
                    strTrainNameFirst = Application.StartupPath + "\ini\BioAbdominalFirst.txt"
                    iTypeFlag = 4
                    bBioNoChange = False
                    bBioVirtual = False
                ' Text that matches no type exits before any file is read, so the controls keep
                ' whatever they show.
                Case Else
                    Exit Sub
            End Select
            If strTrainName = "" Or strTrainName = Nothing Then
                Exit Sub
            End If
            fReadBioParameterFile(strTrainNameFirst, strTrainName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "训练类型_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' TextBox1, 4 and 5 form one group (initial, min and max Rp) and TextBox2, 6 and 7 the other
    ''' (Sp). Adaptive constipation enables both groups. Incontinence and Kegel disable the Rp
    ''' group, and abdominal disables the Sp group. The fixed-value and virtual types change
    ''' nothing, so they keep the previous type's states.
    ''' </summary>
    Private Sub formControlStatus(ByVal szProgramName As String)
        Select Case szProgramName
            Case "自适应式便秘训练"
                TextBox1.Enabled = True
                TextBox4.Enabled = True
                TextBox5.Enabled = True

                TextBox2.Enabled = True
                TextBox6.Enabled = True
                TextBox7.Enabled = True
            Case "大便失禁训练"
                TextBox1.Enabled = False
                TextBox4.Enabled = False
                TextBox5.Enabled = False

                TextBox2.Enabled = True
                TextBox6.Enabled = True
                TextBox7.Enabled = True
            Case "凯格尔训练"
                TextBox1.Enabled = False
                TextBox4.Enabled = False
                TextBox5.Enabled = False

                TextBox2.Enabled = True
                TextBox6.Enabled = True
                TextBox7.Enabled = True
            Case "腹压训练"
                TextBox1.Enabled = True
                TextBox4.Enabled = True
                TextBox5.Enabled = True

                TextBox2.Enabled = False
                TextBox6.Enabled = False
                TextBox7.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' The range check is inclusive at both ends. For example, with limits 15 to 35, "35" passes
    ''' and turns the box White, while "40" shows the range message, refocuses the box and paints it
    ''' Aqua. Empty text fails IsNumeric and gets the same Aqua mark. Callers read BackColor to
    ''' learn the result.
    ''' </summary>
    Private Sub VerfyTextBox(ByVal txtName As TextBox, ByVal fmin As Single, ByVal fmax As Single)
        Try
            Dim strTemp As String = txtName.Text
            If Not IsNumeric(strTemp) Then
                MsgBox("非法字符或不能为空，请输入数字")
                txtName.Focus()
                txtName.BackColor = Color.Aqua
                Exit Sub
            End If
            txtName.BackColor = Color.White
            Dim fValue As Single = CSng(txtName.Text)
            If fValue > fmax Or fValue < fmin Then
                MsgBox("输入数字超出范围" & fmin.ToString & "~" & fmax.ToString & "，请重新输入")
                txtName.Focus()
                txtName.BackColor = Color.Aqua
                Exit Sub
            End If
            txtName.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "VerfyTextBox_ERROR")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the preview for the newly selected cartoon ID. IDs other than "1" or "2" leave the
    ''' previous image in place.
    ''' </summary>
    Private Sub cmbCartoon_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCartoon.SelectedIndexChanged
        Select Case cmbCartoon.Text
            Case "1"
                PictureBox1.Image = ImageList1.Images(0)
            Case "2"
                PictureBox1.Image = ImageList1.Images(1)

        End Select
    End Sub

    ''' <summary>
    ''' Saves only the three initial values to the current type's "First" file. All three must be
    ''' numeric before anything is stored, and CSng keeps fractions. For the fixed-value and virtual
    ''' types, the path stays "" when it is passed to BioParameterFct.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '确定
        Dim strTrainName As String
        If Not (IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) And IsNumeric(TextBox3.Text)) Then
            MsgBox("非法字符或不能为空，请输入数字")
            Exit Sub
        End If
        BParameter.iniRp = CSng(TextBox1.Text)
        BParameter.iniSp = CSng(TextBox2.Text)
        BParameter.iniTrainTime = CSng(TextBox3.Text)

        strTrainName = ""
        Select Case cmbType.Text
            Case "自适应式便秘训练"
                strTrainName = Application.StartupPath + "\ini\BioConstipationFirst.txt"
            Case "大便失禁训练"
                strTrainName = Application.StartupPath + "\ini\BioFecalIncontinenceFirst.txt"
            Case "凯格尔训练"
                strTrainName = Application.StartupPath + "\ini\BioKegelFirst.txt"
            Case "腹压训练"
                strTrainName = Application.StartupPath + "\ini\BioAbdominalFirst.txt"
        End Select
        If clsClass.BioParameterFct(False, strTrainName) = False Then
            MsgBox("初始化参数写入失败!")
        End If
    End Sub
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        ' The initial Rp must be 15 to 60 for every type.
        Me.VerfyTextBox(TextBox1, 15, 60)
    End Sub

    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        ' The upper limit for the initial Sp depends on type: 20 for adaptive constipation, 100
        ' for incontinence and 150 for Kegel and abdominal. The lower limit is always 0.
        Select Case cmbType.Text
            Case "自适应式便秘训练"
                Me.VerfyTextBox(TextBox2, 0, 20)
            Case "大便失禁训练"
                Me.VerfyTextBox(TextBox2, 0, 100)
            Case "凯格尔训练"
                Me.VerfyTextBox(TextBox2, 0, 150)
            Case "腹压训练"
                Me.VerfyTextBox(TextBox2, 0, 150)
        End Select
    End Sub

    Private Sub TextBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Leave
        Me.VerfyTextBox(TextBox3, 10, 30)
    End Sub


    Private Sub TextBox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Leave
        Me.VerfyTextBox(TextBox4, 15, 35)
    End Sub

    Private Sub TextBox5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Leave
        Me.VerfyTextBox(TextBox5, 35, 60)
    End Sub

    ''' <summary>
    ''' For the Sp minimum, only adaptive constipation allows negatives (−10 to 10). Incontinence
    ''' takes 20–100 and Kegel 20–50.
    ''' </summary>
    Private Sub TextBox7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Leave
        If cmbType.Text = "自适应式便秘训练" Then
            Me.VerfyTextBox(TextBox7, -10, 10)
        ElseIf cmbType.Text = "大便失禁训练" Then
            Me.VerfyTextBox(TextBox7, 20, 100)
        ElseIf cmbType.Text = "凯格尔训练" Then
            Me.VerfyTextBox(TextBox7, 20, 50)
        ElseIf cmbType.Text = "腹压训练" Then

        End If
    End Sub

    ''' <summary>
    ''' The Sp maximum is checked for three types: 10–20 for constipation, 10–100 for incontinence
    ''' and 50–150 for Kegel. Other types leave the box unchecked.
    ''' </summary>
    Private Sub TextBox6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Leave
        If cmbType.Text = "自适应式便秘训练" Then
            Me.VerfyTextBox(TextBox6, 10, 20)
        ElseIf cmbType.Text = "大便失禁训练" Then
            Me.VerfyTextBox(TextBox6, 10, 100)
        ElseIf cmbType.Text = "凯格尔训练" Then
            Me.VerfyTextBox(TextBox6, 50, 150)
        End If


    End Sub

    ''' <summary>
    ''' The minimum training time is 5–15 for constipation and 5–20 for incontinence and Kegel. The
    ''' maximum in TextBox8 is 10–30 for all types.
    ''' </summary>
    Private Sub TextBox9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Leave
        If cmbType.Text = "自适应式便秘训练" Then
            Me.VerfyTextBox(TextBox9, 5, 15)
        ElseIf cmbType.Text = "大便失禁训练" Then
            Me.VerfyTextBox(TextBox9, 5, 20)
        ElseIf cmbType.Text = "凯格尔训练" Then
            Me.VerfyTextBox(TextBox9, 5, 20)
        End If

    End Sub

    Private Sub TextBox8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Leave
        Me.VerfyTextBox(TextBox8, 10, 30)
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

    End Sub

    ''' <summary>
    ''' These relax-time ranges must match the ones btnOK checks before saving. Otherwise a value
    ''' accepted on leaving the box could still block the save, or the reverse.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Select Case cmbType.Text
            Case "自适应式便秘训练"
                VerfyTextBox(TextBox12, 40, 60)
            Case "大便失禁训练"
                VerfyTextBox(TextBox12, 5, 60)
            Case "凯格尔训练"
                VerfyTextBox(TextBox12, 5, 20)
            Case "腹压训练"
                VerfyTextBox(TextBox12, 5, 20)
        End Select
    End Sub

    Private Sub TextBox11_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Leave
        ' The mid relax time is Single, so values such as "2.5" pass the 1–3 check.
        Me.VerfyTextBox(TextBox11, 1, 3)
    End Sub

    ''' <summary>
    ''' Fills the boxes with the chosen type's defaults without saving them; they reach the files
    ''' only through btnOK or Button1. For the fixed-value and virtual types, or with no type
    ''' chosen, the boxes are left unchanged.
    ''' </summary>
    Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click


        Select Case cmbType.Text
            Case "自适应式便秘训练"
                '默认
                TextBox1.Text = "30"
                TextBox2.Text = "10"
                TextBox3.Text = "15"
                TextBox4.Text = "20"
                TextBox5.Text = "50"
                TextBox6.Text = "10"
                TextBox7.Text = "-10"
                TextBox8.Text = "12"
                TextBox9.Text = "10"
                TextBox10.Text = "30"
                TextBox12.Text = "45"
                TextBox11.Text = "2"
            Case "大便失禁训练"
                '默认
                TextBox1.Text = "30"
                TextBox2.Text = "50"
                TextBox3.Text = "10"
                TextBox4.Text = "20"
                TextBox5.Text = "50"
                TextBox6.Text = "150"
                TextBox7.Text = "50"
                TextBox8.Text = "15"
                TextBox9.Text = "10"
                TextBox10.Text = "30"
                TextBox12.Text = "45"
                TextBox11.Text = "2"
            Case "凯格尔训练"
                '默认
                TextBox1.Text = "30"
                TextBox2.Text = "50"
                TextBox3.Text = "10"
                TextBox4.Text = "20"
                TextBox5.Text = "50"
                TextBox6.Text = "150"
                TextBox7.Text = "50"
                TextBox8.Text = "10"
                TextBox9.Text = "10"
                TextBox10.Text = "30"
                TextBox12.Text = "20"
                TextBox11.Text = "2"
            Case "腹压训练"
                '默认
                TextBox1.Text = "30"
                TextBox2.Text = "10"
                TextBox3.Text = "20"
                TextBox4.Text = "20"
                TextBox5.Text = "50"
                TextBox6.Text = "10"
                TextBox7.Text = "-10"
                TextBox8.Text = "12"
                TextBox9.Text = "10"
                TextBox10.Text = "30"
                TextBox12.Text = "20"
                TextBox11.Text = "2"
        End Select
    End Sub

End Class

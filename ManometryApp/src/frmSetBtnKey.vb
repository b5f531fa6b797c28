''' <summary>
''' Lets the user pick Alt+letter shortcut keys for two groups of functions, six in the ESO group
''' and thirteen in the ANO group, and saves each group as one key text per line in a file in the
''' ini folder under the startup folder. On load, both files are read into the text boxes and into
''' the tmpStr and anoStr arrays. Each Enter handler moves one of two shared combo boxes over the
''' focused box, makes the box read-only and records a number in txtIndex. The matching
''' SelectionChangeCommitted handler uses that number to pick which box and array slot get the
''' chosen text. Each OK button rebuilds its array from the text boxes, refuses to save when any two
''' entries are equal, then copies the array into EsoKeys or AnoKeys and rewrites the file.
''' </summary>
Public Class frmSetBtnKey
    ''' <summary>
    ''' Loop temporary used only in Load to turn each key code into its enum name.
    ''' </summary>
    Private tmpkeys As Keys
    ''' <summary>
    ''' Target of the next combo commit: 1 to 6 are read by cmbKeys, 6 to 18 by ComboBox1. The value
    ''' 6 is used by both groups without clashing, because each combo handler has its own Select
    ''' Case. The start value 100 matches no Case, so a commit before any Enter changes nothing.
    ''' </summary>
    Private txtIndex As Integer = 100
    ''' <summary>
    ''' Six ESO key texts in file line order: wet, dry, food, birth, custom, cancel. They stay empty
    ''' strings when the file is absent.
    ''' </summary>
    Private tmpStr() As String = {"", "", "", "", "", ""}
    ''' <summary>
    ''' Thirteen ANO key texts in the order ReadAnoToFile reads them and btnOKano writes them.
    ''' </summary>
    Private anoStr() As String = {"", "", "", "", "", "", "", "", "", "", "", "", ""}
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing anything, so choices made in the combo are dropped with the form.
        Me.Close()
    End Sub
    '加载窗体时初始化数据
    Private Sub frmSetBtnKey_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '从配置文件中读取快捷做键值到程序变量中
        ReadEsoToFile()
        ' The two reads have separate Try blocks, so a bad ESO file is reported on its own and
        ' does not stop the ANO file from loading.
        ReadAnoToFile()
        '将快捷键加入到组合框中
        Dim keyCode As Integer
        ' Keys.A to Keys.Z are the consecutive codes 65 to 90. The loop adds 26 entries, "Alt+A"
        ' through "Alt+Z", using the enum name of each key.
        For keyCode = Keys.A To Keys.Z
            tmpkeys = CType(keyCode, Keys)
            Me.cmbKeys.Items.Add("Alt+" + tmpkeys.ToString())
            ' Both combos get the same list, so one letter can be used in both groups. Uniqueness
            ' is only checked within a group.
            Me.ComboBox1.Items.Add("Alt+" + tmpkeys.ToString())
        Next keyCode

        ' Both combos stay hidden until an Enter handler places one over a text box.
        cmbKeys.Visible = False
        ComboBox1.Visible = False
        ' The ampersand makes Q the access key of the OK button.
        Me.btnOK.Text = "确  定(&Q)"
    End Sub
    'ESOM功能设置参数从文件中读取
    Private Sub ReadEsoToFile()
        Try
            ' When the file is missing, the text boxes keep their designer text and tmpStr keeps
            ' its empty strings.
            If IO.File.Exists(Application.StartupPath & "\ini\EsoParameter") Then
                Dim tmpFileStream As IO.StreamReader
                Dim tmpStrEsoKeys As String
                tmpFileStream = IO.File.OpenText(Application.StartupPath & "\ini\EsoParameter")
                Try
                ' Line order is fixed, one key per line. Past the end of the file, ReadLine
                ' returns Nothing and ToString on it throws. The inner Finally then closes the
                ' reader, the outer Catch shows the message, and the copy into tmpStr is skipped.
                ' Boxes filled from earlier lines keep their values.
                tmpStrEsoKeys = tmpFileStream.ReadLine()
                Me.txtWet.Text = tmpStrEsoKeys.ToString
                tmpStrEsoKeys = tmpFileStream.ReadLine()
                Me.txtDry.Text = tmpStrEsoKeys.ToString
                tmpStrEsoKeys = tmpFileStream.ReadLine()
                Me.txtFood.Text = tmpStrEsoKeys.ToString
                tmpStrEsoKeys = tmpFileStream.ReadLine()
                Me.txtBirth.Text = tmpStrEsoKeys.ToString
                tmpStrEsoKeys = tmpFileStream.ReadLine()
                Me.txtCustom.Text = tmpStrEsoKeys.ToString
                tmpStrEsoKeys = tmpFileStream.ReadLine()
                Me.txtCancel.Text = tmpStrEsoKeys.ToString
                Finally
                    ' Closes the reader whether or not all six lines were read.
                    tmpFileStream.Close()
                End Try
                ' Runs only after all six lines were read without error, so tmpStr is either fully
                ' loaded or left as it was.
                Me.tmpStr(0) = txtWet.Text
                Me.tmpStr(1) = txtDry.Text
                Me.tmpStr(2) = txtFood.Text
                Me.tmpStr(3) = txtBirth.Text
                Me.tmpStr(4) = txtCustom.Text
                Me.tmpStr(5) = txtCancel.Text
            End If
        Catch ee As Exception
            ' Errors are only shown. The form stays open with whatever was loaded.
            MessageBox.Show(ee.Message, "ReadEsoToFile_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'ANO功能设置参数从文件中读取
    Private Sub ReadAnoToFile()
        Try
            ' Same pattern as ReadEsoToFile, but with thirteen lines.
            If IO.File.Exists(Application.StartupPath & "\ini\AnoParameter") Then
                Dim tmpFileStream As IO.StreamReader
                Dim tmpStrAnoKeys As String
                tmpFileStream = IO.File.OpenText(Application.StartupPath & "\ini\AnoParameter")
                Try
                ' A file with, say, ten lines fills the first ten boxes, throws on the eleventh
                ' read, and leaves anoStr untouched.
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtBall.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtKS.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtStrain.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtRelax.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtQ.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtCustom1.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtFeel1.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtFeel2.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtFeel3.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtFeel4.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtRairYes.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtRairNo.Text = tmpStrAnoKeys.ToString
                tmpStrAnoKeys = tmpFileStream.ReadLine()
                Me.txtCancel_ano.Text = tmpStrAnoKeys.ToString
                Finally
                    tmpFileStream.Close()
                End Try
                ' Slot i of anoStr matches line i+1 of the file. ComboBox1's handler keeps the
                ' same slots, storing at index txtIndex minus 6.
                Me.anoStr(0) = txtBall.Text
                Me.anoStr(1) = txtKS.Text
                Me.anoStr(2) = txtStrain.Text
                Me.anoStr(3) = txtRelax.Text
                Me.anoStr(4) = txtQ.Text
                Me.anoStr(5) = txtCustom1.Text
                Me.anoStr(6) = txtFeel1.Text
                Me.anoStr(7) = txtFeel2.Text
                Me.anoStr(8) = txtFeel3.Text
                Me.anoStr(9) = txtFeel4.Text
                Me.anoStr(10) = txtRairYes.Text
                Me.anoStr(11) = txtRairNo.Text
                Me.anoStr(12) = txtCancel_ano.Text
            End If
        Catch ee As Exception
            MessageBox.Show(ee.Message, "ReadAnoToFile_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub txtWet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWet.Enter
        ' The combo is placed over the focused box, using the box's Location, width and height.
        ' The two only line up when they share a parent container.
        Me.cmbKeys.Visible = True
        Me.cmbKeys.Location = txtWet.Location
        Me.cmbKeys.Width = Me.txtWet.Width
        Me.cmbKeys.Height = Me.txtWet.Height
        ' Index 1 sends the next cmbKeys commit to txtWet and tmpStr(0).
        txtIndex = 1
        ' Read-only stops typing, so only the Alt+letter entries from the combo reach the box. The
        ' box stays read-only after it loses focus.
        Me.txtWet.ReadOnly = True
    End Sub
    Private Sub txtWet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWet.Leave
    End Sub
    '确定按钮事件
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' File and array errors inside this block are shown in a message box, and the form stays
        ' open.
        Try
            '赋值
            Me.tmpStr(0) = txtWet.Text
            ' The array is rebuilt from the text boxes here. This replaces what the combo handler
            ' stored, so what is checked and saved is exactly what the boxes show.
            Me.tmpStr(1) = txtDry.Text
            Me.tmpStr(2) = txtFood.Text
            Me.tmpStr(3) = txtBirth.Text
            Me.tmpStr(4) = txtCustom.Text
            Me.tmpStr(5) = txtCancel.Text
            Dim i, j As Integer
            ' Every ordered pair with i different from j is compared, up to 30 comparisons. The
            ' first match warns and exits before EsoKeys or the file are touched. Example: wet and
            ' food both "Alt+C" match at i=0, j=2. Two empty boxes also count as equal, so at most
            ' one entry may be empty.
            For i = 0 To 5
                For j = 0 To 5
                    If i <> j Then
                        If tmpStr(i) = tmpStr(j) Then
                            MessageBox.Show("请检查设定快捷键是否唯一性？", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    End If
                Next j
            Next i

            ' EsoKeys is declared outside this class. It is updated only after the uniqueness
            ' check passes.
            For i = 0 To 5
                EsoKeys(i) = tmpStr(i)
            Next i
            ' Any existing file is removed before the new one is created.
            If IO.File.Exists(Application.StartupPath & "\ini\EsoParameter") Then
                IO.File.Delete(Application.StartupPath & "\ini\EsoParameter")
            End If
            Dim tmpwriteFile As IO.StreamWriter
            ' One line per entry in tmpStr order, which is the order ReadEsoToFile reads back on
            ' the next load.
            tmpwriteFile = IO.File.CreateText(Application.StartupPath & "\ini\EsoParameter")
            For i = 0 To 5
                tmpwriteFile.WriteLine(EsoKeys(i).ToString)
            Next i
            tmpwriteFile.Close()
            MessageBox.Show("上消化道功能图标快捷键设置成功！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The form closes only after a successful write. On an exception, the Catch shows the
            ' message instead.
            Me.Close()
        Catch ee As Exception
            MessageBox.Show(ee.Message, "btnOK_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub txtDry_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDry.Enter
        Me.cmbKeys.Visible = True
        Me.cmbKeys.Location = txtDry.Location
        Me.cmbKeys.Width = Me.txtDry.Width
        Me.cmbKeys.Height = Me.txtDry.Height
        ' Index 2 sends the next cmbKeys commit to txtDry and tmpStr(1).
        txtIndex = 2
        Me.txtDry.ReadOnly = True
    End Sub
    Private Sub txtFood_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFood.Enter
        Me.cmbKeys.Visible = True
        Me.cmbKeys.Location = txtFood.Location
        Me.cmbKeys.Width = Me.txtFood.Width
        Me.cmbKeys.Height = Me.txtFood.Height
        ' Index 3 sends the next cmbKeys commit to txtFood and tmpStr(2).
        txtIndex = 3
        Me.txtFood.ReadOnly = True
    End Sub
    Private Sub txtCustom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustom.Enter
        Me.cmbKeys.Visible = True
        Me.cmbKeys.Location = txtCustom.Location
        Me.cmbKeys.Width = Me.txtCustom.Width
        Me.cmbKeys.Height = Me.txtCustom.Height
        ' Index 4 selects Case 4, which writes txtCustom and tmpStr(3).
        txtIndex = 4
        Me.txtCustom.ReadOnly = True
    End Sub
    Private Sub txtBirth_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBirth.Enter
        Me.cmbKeys.Visible = True
        Me.cmbKeys.Location = txtBirth.Location
        Me.cmbKeys.Width = Me.txtBirth.Width
        Me.cmbKeys.Height = Me.txtBirth.Height
        ' Index 5 selects Case 5, which writes txtBirth and tmpStr(4).
        txtIndex = 5
        Me.txtBirth.ReadOnly = True
    End Sub
    Private Sub cmbKeys_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKeys.SelectionChangeCommitted
        ' This event fires on a user choice, not when code sets the selection. txtIndex picks the
        ' target box; a value outside 1 to 6 matches no Case and only hides the combo.
        Select Case txtIndex
            Case 1
                Me.txtWet.Text = Me.cmbKeys.Text
                ' Trim removes surrounding spaces from the stored copy. The box keeps the combo
                ' text as it is.
                Me.tmpStr(0) = Trim(txtWet.Text)
            Case 2
                Me.txtDry.Text = Me.cmbKeys.Text
                Me.tmpStr(1) = Trim(txtDry.Text)
            Case 3
                Me.txtFood.Text = Me.cmbKeys.Text
                Me.tmpStr(2) = Trim(txtFood.Text)
            Case 4
                Me.txtCustom.Text = Me.cmbKeys.Text
                Me.tmpStr(3) = Trim(txtCustom.Text)
            Case 5
                Me.txtBirth.Text = Me.cmbKeys.Text
                Me.tmpStr(4) = Trim(txtBirth.Text)
            Case 6
                Me.txtCancel.Text = Me.cmbKeys.Text
                Me.tmpStr(5) = Trim(txtCancel.Text)
        End Select
        ' The combo is hidden after each pick, so the next pick needs a box to be entered again.
        Me.cmbKeys.Visible = False
    End Sub
    Private Sub txtBall_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBall.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtBall.Location
        Me.ComboBox1.Width = Me.txtBall.Width
        Me.ComboBox1.Height = Me.txtBall.Height
        ' Index 6 here is read only by ComboBox1's handler, so it does not clash with txtCancel's
        ' 6, which only cmbKeys reads.
        txtIndex = 6
        Me.txtBall.ReadOnly = True
    End Sub
    Private Sub ComboBox1_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectionChangeCommitted
        ' Indices 6 to 18 map to anoStr slots 0 to 12, at index minus 6. For example, txtQ sets 10
        ' and Case 10 stores into anoStr(4).
        Select Case txtIndex
            Case 6
                Me.txtBall.Text = Me.ComboBox1.Text
                Me.anoStr(0) = Trim(txtBall.Text)
            Case 7
                Me.txtKS.Text = Me.ComboBox1.Text
                Me.anoStr(1) = Trim(txtKS.Text)
            Case 8
                Me.txtStrain.Text = Me.ComboBox1.Text
                Me.anoStr(2) = Trim(txtStrain.Text)
            Case 9
                Me.txtRelax.Text = Me.ComboBox1.Text
                Me.anoStr(3) = Trim(txtRelax.Text)
            Case 10
                Me.txtQ.Text = Me.ComboBox1.Text
                Me.anoStr(4) = Trim(txtQ.Text)
            Case 11
                Me.txtCustom1.Text = Me.ComboBox1.Text
                Me.anoStr(5) = Trim(txtCustom1.Text)
            Case 12
                Me.txtFeel1.Text = Me.ComboBox1.Text
                Me.anoStr(6) = Trim(txtFeel1.Text)
            Case 13
                Me.txtFeel2.Text = Me.ComboBox1.Text
                Me.anoStr(7) = Trim(txtFeel2.Text)
            Case 14
                Me.txtFeel3.Text = Me.ComboBox1.Text
                Me.anoStr(8) = Trim(txtFeel3.Text)
            Case 15
                Me.txtFeel4.Text = Me.ComboBox1.Text
                Me.anoStr(9) = Trim(txtFeel4.Text)
            Case 16
                Me.txtRairYes.Text = Me.ComboBox1.Text
                Me.anoStr(10) = Trim(txtRairYes.Text)
            Case 17
                Me.txtRairNo.Text = Me.ComboBox1.Text
                Me.anoStr(11) = Trim(txtRairNo.Text)
            Case 18
                Me.txtCancel_ano.Text = Me.ComboBox1.Text
                Me.anoStr(12) = Trim(txtCancel_ano.Text)
        End Select
        ' Hidden after each pick, like cmbKeys.
        Me.ComboBox1.Visible = False
    End Sub
    Private Sub txtKS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKS.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtKS.Location
        Me.ComboBox1.Width = Me.txtKS.Width
        Me.ComboBox1.Height = Me.txtKS.Height
        ' Index 7 sends the next ComboBox1 commit to txtKS and anoStr(1).
        txtIndex = 7
        Me.txtKS.ReadOnly = True
    End Sub
    Private Sub txtStrain_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrain.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtStrain.Location
        Me.ComboBox1.Width = Me.txtStrain.Width
        Me.ComboBox1.Height = Me.txtStrain.Height
        txtIndex = 8
        Me.txtStrain.ReadOnly = True
    End Sub
    Private Sub txtRelax_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRelax.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtRelax.Location
        Me.ComboBox1.Width = Me.txtRelax.Width
        Me.ComboBox1.Height = Me.txtRelax.Height
        txtIndex = 9
        Me.txtRelax.ReadOnly = True
    End Sub

    Private Sub txtQ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQ.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtQ.Location
        Me.ComboBox1.Width = Me.txtQ.Width
        Me.ComboBox1.Height = Me.txtQ.Height
        ' Index 10 sends the next ComboBox1 commit to txtQ and anoStr(4).
        txtIndex = 10
        Me.txtQ.ReadOnly = True
    End Sub
    Private Sub txtCustom1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustom1.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtCustom1.Location
        Me.ComboBox1.Width = Me.txtCustom1.Width
        Me.ComboBox1.Height = Me.txtCustom1.Height
        txtIndex = 11
        Me.txtCustom1.ReadOnly = True
    End Sub
    Private Sub txtFeel1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFeel1.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtFeel1.Location
        Me.ComboBox1.Width = Me.txtFeel1.Width
        Me.ComboBox1.Height = Me.txtFeel1.Height
        txtIndex = 12
        Me.txtFeel1.ReadOnly = True
    End Sub
    Private Sub txtFeel2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFeel2.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtFeel2.Location
        Me.ComboBox1.Width = Me.txtFeel2.Width
        Me.ComboBox1.Height = Me.txtFeel2.Height
        txtIndex = 13
        Me.txtFeel2.ReadOnly = True
    End Sub
    Private Sub txtFeel3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFeel3.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtFeel3.Location
        Me.ComboBox1.Width = Me.txtFeel3.Width
        Me.ComboBox1.Height = Me.txtFeel3.Height
        txtIndex = 14
        Me.txtFeel3.ReadOnly = True
    End Sub
    Private Sub txtFeel4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFeel4.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtFeel4.Location
        Me.ComboBox1.Width = Me.txtFeel4.Width
        Me.ComboBox1.Height = Me.txtFeel4.Height
        ' Index 15 sends the next ComboBox1 commit to txtFeel4 and anoStr(9).
        txtIndex = 15
        Me.txtFeel4.ReadOnly = True
    End Sub
    Private Sub txtRairYes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRairYes.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtRairYes.Location
        Me.ComboBox1.Width = Me.txtRairYes.Width
        Me.ComboBox1.Height = Me.txtRairYes.Height
        txtIndex = 16
        Me.txtRairYes.ReadOnly = True
    End Sub

    Private Sub txtRairNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRairNo.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtRairNo.Location
        Me.ComboBox1.Width = Me.txtRairNo.Width
        Me.ComboBox1.Height = Me.txtRairNo.Height
        txtIndex = 17
        ' Index 17 sends the next ComboBox1 commit to txtRairNo and anoStr(11).
        Me.txtRairNo.ReadOnly = True
    End Sub
    Private Sub btnCancelano_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelano.Click
        ' Closes without saving, the same as btnCancel, so this form has one close button per
        ' group.
        Me.Close()
    End Sub
    Private Sub btnOKano_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOKano.Click
        Try
            '赋值
            Me.anoStr(0) = txtBall.Text
            ' As in btnOK_Click, the array is rebuilt from the boxes, so the saved values are what
            ' the boxes show.
            Me.anoStr(1) = txtKS.Text
            Me.anoStr(2) = txtStrain.Text
            Me.anoStr(3) = txtRelax.Text
            Me.anoStr(4) = txtQ.Text
            Me.anoStr(5) = txtCustom1.Text
            Me.anoStr(6) = txtFeel1.Text
            Me.anoStr(7) = txtFeel2.Text
            Me.anoStr(8) = txtFeel3.Text
            Me.anoStr(9) = txtFeel4.Text
            Me.anoStr(10) = txtRairYes.Text
            Me.anoStr(11) = txtRairNo.Text
            Me.anoStr(12) = txtCancel_ano.Text
            Dim i, j As Integer
            ' Thirteen entries give up to 156 ordered comparisons. Any equal pair, including two
            ' empty boxes, stops the save before AnoKeys or the file change.
            For i = 0 To 12
                For j = 0 To 12
                    If i <> j Then
                        If anoStr(i) = anoStr(j) Then
                            MessageBox.Show("请检查设定快捷键是否唯一性？", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    End If
                Next j
            Next i

            For i = 0 To 12
                ' AnoKeys is declared outside this class. It is filled only after validation
                ' passes.
                AnoKeys(i) = anoStr(i)
            Next i
            If IO.File.Exists(Application.StartupPath & "\ini\AnoParameter") Then
                IO.File.Delete(Application.StartupPath & "\ini\AnoParameter")
            End If
            Dim tmpwriteFile As IO.StreamWriter
            ' Writes thirteen lines in anoStr order, matching the read order in ReadAnoToFile.
            tmpwriteFile = IO.File.CreateText(Application.StartupPath & "\ini\AnoParameter")
            For i = 0 To 12
                tmpwriteFile.WriteLine(AnoKeys(i).ToString)
            Next i
            tmpwriteFile.Close()
            MessageBox.Show("下消化道功能图标快捷键设置成功！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The form closes only after a successful write. On an exception, the Catch shows the
            ' message instead.
            Me.Close()
        Catch ee As Exception
            MessageBox.Show(ee.Message, "btnOK_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '取消标记自定义
    Private Sub txtCancel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCancel.Enter
        Me.cmbKeys.Visible = True
        Me.cmbKeys.Location = txtCancel.Location
        Me.cmbKeys.Width = Me.txtCancel.Width
        Me.cmbKeys.Height = Me.txtCancel.Height
        ' Index 6 selects cmbKeys Case 6, which writes txtCancel and tmpStr(5), the last ESO slot.
        txtIndex = 6
        Me.txtCancel.ReadOnly = True
    End Sub
    Private Sub txtCancel_ano_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCancel_ano.Enter
        Me.ComboBox1.Visible = True
        Me.ComboBox1.Location = txtCancel_ano.Location
        Me.ComboBox1.Width = Me.txtCancel_ano.Width
        Me.ComboBox1.Height = Me.txtCancel_ano.Height
        ' Index 18 selects ComboBox1 Case 18, which writes txtCancel_ano and anoStr(12), the last
        ' ANO slot.
        txtIndex = 18
        Me.txtCancel_ano.ReadOnly = True
    End Sub
End Class

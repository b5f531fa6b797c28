' Dialog with two jobs: it keeps three display options in the BIOGENERAL file under the ini
' folder, and it manages a list of background-music wave files kept in the Snd folder and indexed
' by MusicName.ini. Loading the form reads both files into the check boxes and ListBox1. OK writes
' the options back, while the import, select and delete buttons each change the list and then
' rewrite MusicName.ini in full. SelectedMusicNameIndex is shared by these handlers and is
' 1-based, matching the second line of MusicName.ini, and the shared MusicName value marks the
' current music.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO

Public Class frmBioGeneral
    ''' <summary>
    ''' Written as the first line of BIOGENERAL; the load handler applies the stored options only
    ''' when that line reads "3".
    ''' </summary>
    Dim n_count As Integer = 3 '波形图个数
    Dim bSave, bTrain, bWave As Boolean
    ''' <summary>
    ''' Filled by ReadMusicName with the music names in file order; stays unset when MusicName.ini
    ''' is missing or its first line is empty.
    ''' </summary>
    Dim Parameter() As String '音乐名
    ''' <summary>
    ''' 1-based position of the chosen music, as stored on line two of MusicName.ini; 0 until that
    ''' file is read.
    ''' </summary>
    Dim SelectedMusicNameIndex As Integer = 0
    Private Declare Function SafeArrayGetDim& Lib "oleaut32" (ByRef saArray() As String)
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        bSave = CheckBox1.Checked
        ' The second and third options are stored inverted: a checked box is written as False, and
        ' the load handler turns False back into a checked box.
        bTrain = Not CheckBox2.Checked
        bWave = Not CheckBox3.Checked
        ' The old file is deleted and recreated, so it always holds exactly four lines: the count,
        ' then bSave, bTrain and bWave as True or False.
        If IO.File.Exists(Application.StartupPath + "\ini\" & "BIOGENERAL") = True Then
            IO.File.Delete(Application.StartupPath + "\ini\" & "BIOGENERAL")

        End If
        Dim sw As StreamWriter = File.CreateText(Application.StartupPath + "\ini\" & "BIOGENERAL")
        sw.WriteLine(n_count.ToString)
        sw.WriteLine(bSave.ToString)
        sw.WriteLine(bTrain.ToString)
        sw.WriteLine(bWave.ToString)
        sw.Close()
        Me.Close()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    End Sub

    Private Sub frmBioGeneral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tempstr As String
        Dim sr As StreamReader
        If System.IO.File.Exists(Application.StartupPath + "\ini\" & "BIOGENERAL") = True Then
            sr = File.OpenText(Application.StartupPath + "\ini\" & "BIOGENERAL")
            tempstr = sr.ReadLine
            If tempstr = "3" Then
                tempstr = sr.ReadLine.ToLower
                If tempstr = "false" Then
                    CheckBox1.Checked = False
                Else
                    CheckBox1.Checked = True
                End If
                tempstr = sr.ReadLine.ToLower
                If tempstr = "false" Then
                    CheckBox2.Checked = True
                Else
                    CheckBox2.Checked = False
                End If
                tempstr = sr.ReadLine.ToLower
                If tempstr = "false" Then
                    CheckBox3.Checked = True
                Else
                    CheckBox3.Checked = False
                End If
            End If
            sr.Close()

        Else
            ' Defaults used when no options file exists. Under the inverted storage these would
            ' save bTrain and bWave as False.
            CheckBox1.Checked = False
            CheckBox2.Checked = True
            CheckBox3.Checked = True
            n_count = 3
        End If
        ' Runs on every load, so ListBox1 is rebuilt from MusicName.ini each time the dialog
        ' opens.
        ReadMusicName()

    End Sub

    ''' <summary>
    ''' Parses MusicName.ini: a count on line one, a 1-based selected index on line two, then that
    ''' many names. It fills Parameter, copies the names into ListBox1 and selects the stored entry.
    ''' </summary>
    Private Sub ReadMusicName()
        Dim r As Integer = 0
        '----------------------------------------------------
        Dim strName As String
        Dim sr As StreamReader
        Dim SearchResult As String
        If System.IO.File.Exists(Application.StartupPath + "\Snd\MusicName.ini") = True Then
            sr = File.OpenText(Application.StartupPath + "\Snd\MusicName.ini")
            SearchResult = sr.ReadLine
            ' An empty first line skips parsing, so Parameter keeps whatever it held before.
            If Not (SearchResult = vbNullString) Then
                Dim count As Integer = CType(SearchResult, Integer)
                ReDim Parameter(0 To count - 1)
                SelectedMusicNameIndex = CType(sr.ReadLine, Integer)
                For r = 0 To count - 1
                    Parameter(r) = sr.ReadLine.ToString
                Next
            End If
            sr.Close()
        End If
        Dim i, j As Integer
        Err().Clear()
        ' On Error Resume Next lets the UBound probe fail quietly. Error 9 from it ends the method
        ' before ListBox1 is cleared.
        On Error Resume Next
        Debug.Print(UBound(Parameter))
        If Err().Number = 9 Then
            Exit Sub
        End If
        ListBox1.Items.Clear()
        j = Parameter.Length()
        If j >= 1 Then
            For r = 0 To j - 1
                ListBox1.Items.Add(Parameter(r).ToString)
            Next
        Else
            Exit Sub
        End If
        ' Converts the stored 1-based index to the list's 0-based one; a stored 2 selects the
        ' second item, index 1.
        ListBox1.SetSelected(SelectedMusicNameIndex - 1, True)
        '----------------------------------------------------
    End Sub

    ''' <summary>
    ''' Imports a chosen wav file by adding its bare name to the list, copying it into Snd and
    ''' rewriting MusicName.ini. Any exception is shown in a message box.
    ''' </summary>
    Private Sub InputBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputBtn.Click
        Try
            Dim openFileDialog1 As New OpenFileDialog()
            openFileDialog1.InitialDirectory = Application.StartupPath + "\" & "FileDat"
            openFileDialog1.Filter = "hrv files (*.wav)|*.wav"
            openFileDialog1.FilterIndex = 2
            openFileDialog1.RestoreDirectory = True
            If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim myStream As Stream
                ' Opening and closing the chosen file means an unreadable selection goes to the
                ' Catch block before the list changes.
                myStream = openFileDialog1.OpenFile()
                myStream.Close()
                Dim filename As String = openFileDialog1.FileName
                ' The last piece of the split is the bare file name; C:\Data\calm.wav gives
                ' calm.wav, which is used both as the list entry and as the copy target.
                Dim trr As String() = Split(filename, "\")
                '判断是否在列表里
                Dim iMusic As Integer
                For iMusic = 0 To ListBox1.Items.Count - 1
                    ' Duplicates are detected by exact file-name match only, and the list is left
                    ' unchanged.
                    If ListBox1.Items.Item(iMusic).ToString = trr(trr.Length - 1) Then
                        MessageBox.Show("此文件已存在！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub

                    End If
                Next
                '--------------'
                ListBox1.Items.Add(trr(trr.Length - 1))
                ' An existing file of the same name in Snd is kept, not overwritten.
                If Not (IO.File.Exists(Application.StartupPath + "\Snd\" & trr(trr.Length - 1))) Then
                    IO.File.Copy(filename, Application.StartupPath + "\Snd\" & trr(trr.Length - 1))
                End If
                If IO.File.Exists(Application.StartupPath + "\Snd\" + "MusicName.ini") = True Then
                    IO.File.Delete(Application.StartupPath + "\Snd\" + "MusicName.ini")
                End If
                Dim sw As StreamWriter = File.CreateText(Application.StartupPath + "\Snd\" + "MusicName.ini")
                sw.WriteLine(ListBox1.Items.Count)
                ' The new item is appended at the end, so the stored index still points to the
                ' same entry.
                sw.WriteLine(SelectedMusicNameIndex)
                For i As Integer = 0 To ListBox1.Items.Count - 1
                    sw.WriteLine(ListBox1.Items.Item(i).ToString)
                Next
                sw.Close()
                MessageBox.Show("文件导入成功！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the highlighted item the current music: sets MusicName and the 1-based index, then
    ''' rewrites MusicName.ini with them.
    ''' </summary>
    Private Sub SelectedBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedBtn.Click
        Dim iMusic As Integer
        If ListBox1.SelectedIndex >= 0 Then
            MusicName = ListBox1.SelectedItem.ToString
            SelectedMusicNameIndex = ListBox1.SelectedIndex + 1
            If IO.File.Exists(Application.StartupPath + "\Snd\" + "MusicName.ini") = True Then
                IO.File.Delete(Application.StartupPath + "\Snd\" + "MusicName.ini")
            End If
            Dim sw As StreamWriter = File.CreateText(Application.StartupPath + "\Snd\" + "MusicName.ini")
            sw.WriteLine(ListBox1.Items.Count)
            sw.WriteLine(SelectedMusicNameIndex)
            For iMusic = 0 To ListBox1.Items.Count - 1
                sw.WriteLine(ListBox1.Items.Item(iMusic).ToString)
            Next
            sw.Close()
            MessageBox.Show("设置成功！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("请选择音乐名！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub DelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelBtn.Click
        Dim iMusic As Integer
        If ListBox1.SelectedIndex >= 0 Then
            ' The current music is found by name against MusicName and cannot be deleted.
            If ListBox1.SelectedItem.ToString = MusicName Then
                MessageBox.Show("不能删除当前背景音乐！", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Else
                If MessageBox.Show("您想要删除这首音乐吗？", "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                    Exit Sub

                End If
                ' The name is taken from the selection before Remove, so the wav file in Snd is
                ' deleted first.
                If IO.File.Exists(Application.StartupPath + "\Snd\" & ListBox1.SelectedItem.ToString) Then
                    IO.File.Delete(Application.StartupPath + "\Snd\" & ListBox1.SelectedItem.ToString)
                End If
                ListBox1.Items.Remove(ListBox1.SelectedItem)

                '设定指针位置
                For iMusic = 0 To ListBox1.Items.Count - 1
                    ' Finds the current music again, because later entries shift up after a
                    ' removal. With a, b, c and c current at index 3, deleting a leaves c first,
                    ' so the index becomes 1. If MusicName is not in the list, the old index is
                    ' kept.
                    If MusicName = ListBox1.Items.Item(iMusic).ToString Then
                        SelectedMusicNameIndex = iMusic + 1
                    End If
                Next
                If IO.File.Exists(Application.StartupPath + "\Snd\" + "MusicName.ini") = True Then
                    IO.File.Delete(Application.StartupPath + "\Snd\" + "MusicName.ini")
                End If
                Dim sw As StreamWriter = File.CreateText(Application.StartupPath + "\Snd\" + "MusicName.ini")
                sw.WriteLine(ListBox1.Items.Count)
                sw.WriteLine(SelectedMusicNameIndex)
                For iMusic = 0 To ListBox1.Items.Count - 1
                    sw.WriteLine(ListBox1.Items.Item(iMusic).ToString)
                Next
                sw.Close()
            End If
        Else
            MessageBox.Show("请选择音乐名！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites MusicName.ini from the list alone, storing the list's selection plus 1, or 1 when
    ''' nothing is selected, instead of SelectedMusicNameIndex. Errors are reported in a message
    ''' box.
    ''' </summary>
    Private Sub SaveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim iMusic As Integer
            If IO.File.Exists(Application.StartupPath + "\Snd\" + "MusicName.ini") = True Then
                IO.File.Delete(Application.StartupPath + "\Snd\" + "MusicName.ini")
            End If
            Dim sw As StreamWriter = File.CreateText(Application.StartupPath + "\Snd\" + "MusicName.ini")
            sw.WriteLine(ListBox1.Items.Count)
            If ListBox1.SelectedIndex >= 0 Then
                sw.WriteLine(ListBox1.SelectedIndex + 1)
            Else
                sw.WriteLine(1)
            End If
            For iMusic = 0 To ListBox1.Items.Count - 1
                sw.WriteLine(ListBox1.Items.Item(iMusic).ToString)
            Next
            sw.Close()
            MessageBox.Show("保存成功！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "保存出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class

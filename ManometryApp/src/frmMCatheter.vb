' Lets the user pick a catheter from a grid filtered by the current program, then copies that
' catheter's channel setup into shared globals before the form closes. Load fills the grid,
' restores saved column widths and starts a background thread that redraws the catheter picture
' every 100 ms from ChannelsStatus and CatheterJJU. Changing the selection refreshes those two
' arrays through dgCatheterClick and sets bclick so the thread repaints the background image. OK
' or a double-click decodes the row's "+"-separated channel flags into bit masks, status text,
' distance and location arrays, and calibration values from a per-catheter ini file. Closing the
' form stops and joins the drawing thread.
Imports System.IO
Public Class frmMCatheter
    Dim clsClass1 As Class1
    ''' <summary>
    ''' Row index kept by dgCatheter_SelectionChanged and read by AcceptOkBtn; it starts at 0 so OK
    ''' works before any selection event.
    ''' </summary>
    Dim selectRow As Integer = 0
    ''' <summary>
    ''' Graphics surface on PicCatheter, created in Load and used only by the DrawCatheter thread.
    ''' </summary>
    Dim gg As System.Drawing.Graphics

    Dim ThreadDraw As System.Threading.Thread
    ''' <summary>
    ''' Loop condition for DrawCatheter; FormClosing clears it so the loop ends after its current
    ''' 100 ms sleep.
    ''' </summary>
    Dim ThreadRun As Boolean = False
    ''' <summary>
    ''' Channel flags of the last clicked row, filled by dgCatheterClick; AcceptOkBtn and the
    ''' double-click handler declare their own local chDir instead.
    ''' </summary>
    Dim chDir() As String
    ''' <summary>
    ''' Set on every selection change and cleared by the drawing thread once it has repainted the
    ''' background image over the old dots.
    ''' </summary>
    Dim bclick As Boolean = False

    ''' <summary>
    ''' The order matters: the grid is filled and row 0 applied before the thread starts, so the
    ''' first frame already has channel states to draw.
    ''' </summary>
    Private Sub frmMCatheter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim sql = ""
            clsClass1 = New Class1

            ' The program name chooses both the catheter-type filter for the query and the
            ' picture; any other name closes the form at once.
            Select Case CurrentProgrameName
                Case "食管测压"
                    sql = "select * from Catheter where 导管类型='上消化道测压导管' or 导管类型='食管测压导管'"
                    ' Reading the bytes into a MemoryStream first means the Bitmap keeps no handle
                    ' on the image file.
                    PicCatheter.BackgroundImage = New Bitmap(New MemoryStream(File.ReadAllBytes(Application.StartupPath & "\Image\EsoCatheter_01.gif")))
                Case "肛直肠测压"
                    sql = "select * from Catheter where 导管类型='下消化道测压导管' or 导管类型='肛直肠测压导管'"
                    PicCatheter.BackgroundImage = New Bitmap(New MemoryStream(File.ReadAllBytes(Application.StartupPath & "\Image\AnoCatheter1.gif")))
                Case "生物反馈", "虚拟生物反馈", "腹压训练", "肛门松驰训练"
                    ' The four training programs share one prefix match on the type column and the
                    ' same picture as the anorectal branch.
                    sql = "select * from Catheter where 导管类型 like '生物反馈%' "
                    PicCatheter.BackgroundImage = New Bitmap(New MemoryStream(File.ReadAllBytes(Application.StartupPath & "\Image\AnoCatheter1.gif")))
                Case Else
                    MessageBox.Show("未指定测压操作系统，请联系管理员!")
                    ' Nothing below runs, so no drawing thread outlives the closed form.
                    Me.Close()
                    Exit Sub
            End Select
            If sql <> "" Then
                ' After the grid is filled, row 0 is applied so ChannelsStatus and CatheterJJU
                ' hold its values; an empty grid makes dgCatheterClick show its own error box.
                clsClass1.iniDataGridView(dgCatheter, sql, "Catheter")
                dgCatheterClick(0)
            End If

            ' Width file layout: first line is the column count N, then N lines of widths, as
            ' written by ZhidingTable. If N exceeds the grid's columns the exception is caught
            ' below and the drawing thread is never started.
            If File.Exists(Application.StartupPath & "\ini\inifrmMCatheterdgPatient.ini") = True Then
                Dim objReader As System.IO.StreamReader = File.OpenText(Application.StartupPath & "\ini\inifrmMCatheterdgPatient.ini")
                Dim iCloumCount As Integer = 0
                Dim a As Integer = CInt(objReader.ReadLine().ToString)
                For iCloumCount = 0 To a - 1
                    dgCatheter.Columns(iCloumCount).Width = CInt(objReader.ReadLine().ToString)
                Next
                objReader.Close()
            End If

            ' The thread starts last, after gg exists and ThreadRun is True, so the loop runs from
            ' its first check.
            gg = PicCatheter.CreateGraphics()
            ThreadRun = True
            ThreadDraw = New System.Threading.Thread(AddressOf DrawCatheter)
            ThreadDraw.Start()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "窗体载入_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the width file from scratch with the column count and then one width per line, the
    ''' format Load reads back.
    ''' </summary>
    Private Sub ZhidingTable()
        Try
            If File.Exists(Application.StartupPath & "\ini\inifrmMCatheterdgPatient.ini") = True Then
                File.Delete(Application.StartupPath & "\ini\inifrmMCatheterdgPatient.ini")
            End If
            Dim myWriter As System.IO.StreamWriter = File.CreateText(Application.StartupPath & "\ini\inifrmMCatheterdgPatient.ini")
            myWriter.WriteLine(dgCatheter.ColumnCount.ToString)
            Dim i As Integer
            For i = 0 To dgCatheter.ColumnCount - 1
                myWriter.WriteLine(dgCatheter.Columns(i).Width.ToString)
            Next
            myWriter.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "配置文件读取失败", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub frmMCatheter_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
            Case Keys.Escape
        End Select

    End Sub

    ''' <summary>
    ''' Applies the selected row to the shared globals and closes the form; every early exit leaves
    ''' the form open.
    ''' </summary>
    Private Sub AcceptOkBtn()
        Try
            ' Column widths are saved before any check, so they persist even when the selection is
            ' rejected.
            ZhidingTable()

            ' Column 11 holds the channel flags; an empty value means the row is no usable
            ' catheter.
            If dgCatheter.Item(11, selectRow).Value.ToString = "" Or dgCatheter.Item(11, selectRow).Value.ToString = Nothing Then
                MessageBox.Show("请选择导管！", "dgCatheter_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            strCatheterName = dgCatheter.Item(1, selectRow).Value.ToString
            strCatheterType = dgCatheter.Item(2, selectRow).Value.ToString
            ' The two generic type names are mapped to the program names used elsewhere; other
            ' types pass through unchanged.
            If strCatheterType = "上消化道测压导管" Then
                strCatheterType = "食管测压"
            ElseIf strCatheterType = "下消化道测压导管" Then
                strCatheterType = "肛直肠测压"
            End If
            Dim stryy As String = dgCatheter.Item(11, selectRow).Value.ToString
            ' The flags are stored highest channel first, so reversing gives a(0) as channel 1.
            ' Example: "0+0+0+0+0+0+1+1" yields a(0)="1" and a(1)="1", all others "0".
            Dim chDir() As String = Split(stryy, "+")
            Dim a(7) As String
            Dim bAnyChannelOpen As Boolean = False
            Dim i As Integer
            For i = 0 To 7
                a(i) = chDir(7 - i)
                If a(i) = True Then
                    bAnyChannelOpen = True
                End If
            Next
            ' This rejection comes after strCatheterName and strCatheterType are already set, but
            ' before masks and arrays change.
            If bAnyChannelOpen = False Then
                MsgBox("该测压导管所有通道都已被屏蔽，不能使用，请重新选择其他导管")
                Exit Sub
            End If
            Dim RunCount As Integer = 0
            ' Both masks are rebuilt from zero; each channel adds 2^i to exactly one of them, so
            ' together they always sum to 255.
            OpenWaterByte = 0
            CloseWaterByte = 0
            Dim openStr As String = "正在使用第"
            Dim closeStr As String = "未使用第"
            For i = 0 To 7
                If a(i) = "0" Then
                    ChannelsStatus(i) = False
                    CalibrationIndex(i) = 1
                    ' In the example above, channels 3 to 8 are closed, so CloseWaterByte =
                    ' 4+8+16+32+64+128 = 252 and OpenWaterByte = 1+2 = 3.
                    CloseWaterByte += 2 ^ i
                    CatheterSensorSetupArray(i) = 0
                    ' The first number is appended without a comma and later ones with one, giving
                    ' "未使用第3,4,5,6,7,8" in the example.
                    If closeStr = "未使用第" Then
                        closeStr &= CStr(i + 1)
                    Else
                        closeStr = closeStr & "," & CStr(i + 1)
                    End If
                Else
                    ChannelsStatus(i) = True
                    CalibrationIndex(i) = 1
                    OpenWaterByte += 2 ^ i
                    CatheterSensorSetupArray(i) = 1
                    If openStr = "正在使用第" Then
                        openStr &= CStr(i + 1)
                    Else
                        openStr = openStr & "," & CStr(i + 1)
                    End If
                    RunCount += 1
                End If
                ' Both arrays end up indexed alike: element k comes from column 10-k, so columns 3
                ' to 10 fill positions 7 down to 0.
                CatheterJJU(7 - i) = CSng(dgCatheter.Item(3 + i, selectRow).Value.ToString)
                CatheterLocationArray(i) = CSng(dgCatheter.Item(10 - i, selectRow).Value.ToString)
            Next
            ' With all eight channels open the unused-channel part is left out of the information
            ' text.
            If RunCount = 8 Then
                strCatheterInformation = strCatheterName.ToString & ":" & openStr.ToString & " 通道；"
            Else
                strCatheterInformation = strCatheterName.ToString & ":" & openStr.ToString & " 通道；" & closeStr.ToString & "通道。"
            End If
            CurrentRunChannels = RunCount
            bCatheterStatus = True
            Dim iniCatheter As String
            Dim Counts As Integer
            Dim s As String
            ' Per-catheter file layout: a text line, a count line, 8 iniAverageLow values, another
            ' text line, a count line, then 8 iniCalibrationIndex values, 20 lines in all.
            If File.Exists(Application.StartupPath & "\ini\" & strCatheterName & ".ini") = True Then

                Using objReader As System.IO.StreamReader = File.OpenText(Application.StartupPath & "\ini\" & strCatheterName & ".ini")
                iniCatheter = objReader.ReadLine().ToString
                Counts = CInt(objReader.ReadLine().ToString)
                For i = 0 To 7
                    iniAverageLow(i) = CSng(objReader.ReadLine().ToString)
                Next
                s = objReader.ReadLine().ToString
                Counts = CInt(objReader.ReadLine().ToString)
                For i = 0 To 7
                    iniCalibrationIndex(i) = CSng(objReader.ReadLine().ToString)
                Next
                End Using

            Else
                ' Without a file every channel gets a zero baseline and a calibration factor of 1.
                For i = 0 To 7
                    iniAverageLow(i) = 0
                    iniCalibrationIndex(i) = 1
                Next
            End If
            ' Closing also triggers FormClosing, which stops the drawing thread.
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AcceptOkBtn_Error", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Cancel closes without touching any shared globals.
    ''' </summary>
    Private Sub AcceptCancelBtn()
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AcceptCancelBtn_Error", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        AcceptOkBtn()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        AcceptCancelBtn()
    End Sub
    ''' <summary>
    ''' Refreshes only ChannelsStatus and CatheterJJU from a row so the drawing can preview it;
    ''' masks, locations and calibration are left to OK or double-click. A row with empty column 0
    ''' is ignored.
    ''' </summary>
    Private Sub dgCatheterClick(ByVal row As Integer)
        Try
            If dgCatheter.Item(0, row).Value.ToString = "" Or dgCatheter.Item(0, row).Value.ToString = Nothing Then
                Exit Sub
            End If
            Dim stryy As String = dgCatheter.Item(11, row).Value.ToString
            chDir = Split(stryy, "+")
            Dim i As Integer
            For i = 0 To 7
                ' Flag i maps to channel 7-i; any flag other than "1" or "0" leaves that channel's
                ' state as it was.
                If chDir(i) = "1" Then
                    ChannelsStatus(7 - i) = True
                ElseIf chDir(i) = "0" Then
                    ChannelsStatus(7 - i) = False
                End If
                ' Column 3+i goes to CatheterJJU(7-i), the same mapping AcceptOkBtn uses.
                CatheterJJU(7 - i) = CSng(dgCatheter.Item(3 + i, row).Value.ToString)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "dgCatheterClick_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same work as AcceptOkBtn for the row under the cursor, but has no
    ''' all-channels-closed check and does not save column widths.
    ''' </summary>
    Private Sub dgCatheter_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgCatheter.DoubleClick
        Try
            ' Uses CurrentRow directly rather than selectRow.
            Dim row As Integer = dgCatheter.CurrentRow.Index
            If dgCatheter.Item(11, row).Value.ToString = "" Or dgCatheter.Item(11, row).Value.ToString = Nothing Then
                MessageBox.Show("请选择导管！", "dgCatheter_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            strCatheterName = dgCatheter.Item(1, row).Value.ToString
            strCatheterType = dgCatheter.Item(2, row).Value.ToString
            If strCatheterType = "上消化道测压导管" Then
                strCatheterType = "食管测压"
            ElseIf strCatheterType = "下消化道测压导管" Then
                strCatheterType = "肛直肠测压"
            End If
            Dim stryy As String = dgCatheter.Item(11, row).Value.ToString
            Dim chDir() As String = Split(stryy, "+")
            Dim a(7) As String
            Dim i As Integer
            For i = 0 To 7
                a(i) = chDir(7 - i)
            Next
            Dim RunCount As Integer = 0
            OpenWaterByte = 0
            CloseWaterByte = 0
            ' The prefixes here lack the "第" of AcceptOkBtn and every number is preceded by a
            ' comma, e.g. "正在使用,1,2".
            Dim openStr As String = "正在使用"
            Dim closeStr As String = "未使用"
            For i = 0 To 7
                If a(i) = "0" Then
                    ChannelsStatus(i) = False
                    CalibrationIndex(i) = 1
                    CloseWaterByte += 2 ^ i
                    CatheterSensorSetupArray(i) = 0
                    closeStr = closeStr & "," & CStr(i + 1)
                Else
                    ChannelsStatus(i) = True
                    CalibrationIndex(i) = 1
                    OpenWaterByte += 2 ^ i
                    CatheterSensorSetupArray(i) = 1
                    openStr = openStr & "," & CStr(i + 1)
                    RunCount += 1
                End If
                CatheterJJU(7 - i) = CSng(dgCatheter.Item(3 + i, row).Value.ToString)

                CatheterLocationArray(i) = CSng(dgCatheter.Item(10 - i, row).Value.ToString)
            Next
            If RunCount = 8 Then
                strCatheterInformation = strCatheterName.ToString & ":" & openStr.ToString & " 通道；"
            Else
                strCatheterInformation = strCatheterName.ToString & ":" & openStr.ToString & " 通道；" & closeStr.ToString & "通道。"
            End If
            CurrentRunChannels = RunCount
            bCatheterStatus = True
            Dim iniCatheter As String
            Dim Counts As Integer
            Dim s As String
            ' Same 20-line ini layout and defaults as in AcceptOkBtn.
            If File.Exists(Application.StartupPath & "\ini\" & strCatheterName & ".ini") = True Then

                Using objReader As System.IO.StreamReader = File.OpenText(Application.StartupPath & "\ini\" & strCatheterName & ".ini")
                iniCatheter = objReader.ReadLine().ToString
                Counts = CInt(objReader.ReadLine().ToString)
                For i = 0 To 7
                    iniAverageLow(i) = CSng(objReader.ReadLine().ToString)
                Next
                s = objReader.ReadLine().ToString
                Counts = CInt(objReader.ReadLine().ToString)
                For i = 0 To 7
                    iniCalibrationIndex(i) = CSng(objReader.ReadLine().ToString)
                Next
                End Using

            Else
                For i = 0 To 7
                    iniAverageLow(i) = 0
                    iniCalibrationIndex(i) = 1
                Next
            End If
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CatheterDouble_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the background thread, clearing the surface once and then redrawing the channel dots
    ''' and distance labels every 100 ms until ThreadRun is cleared. Green marks an open channel and
    ''' black a closed one.
    ''' </summary>
    Private Sub DrawCatheter()
        Try

            ' This clear happens only once; later frames draw over earlier ones, and only the
            ' background image repaint after a selection change wipes them.
            gg.Clear(Color.White)
            While ThreadRun
                Dim i As Integer = 0
                Dim intCurrentRow(7) As Integer
                Select Case CurrentProgrameName
                    Case "食管测压"
                        ' The image is repainted only after a selection change, since the dots and
                        ' labels are redrawn every pass anyway.
                        If bclick = True Then
                            gg.DrawImage(New Drawing.Bitmap(New MemoryStream(File.ReadAllBytes(Application.StartupPath & "\Image\EsoCatheter_01.gif"))), New Point(0, 0))
                            bclick = False
                        End If
                        i = 0
                        For i = 0 To 7
                            ' Dots go at y = 20, 40, …, 160 for channels 1 to 8.
                            intCurrentRow(i) = 20 * (i + 1)
                        Next
                        i = 0
                        For i = 0 To 7
                            If ChannelsStatus(i) = True Then
                                gg.FillEllipse(Brushes.Green, New Rectangle(22, intCurrentRow(i), 10, 10))
                                If i <> 7 Then
                                    ' Labels for channels 1 to 7 sit at y = 30 + 20i (30 to 150);
                                    ' channel 8 is set apart at y = 100 + 140 = 240. This branch
                                    ' labels channel i with CatheterJJU(7-i).
                                    gg.DrawString(CatheterJJU(7 - i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Green, 170, 30 + (i) * 20)
                                Else
                                    gg.DrawString(CatheterJJU(7 - i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Green, 170, 100 + (i) * 20)
                                End If
                            Else
                                gg.FillEllipse(Brushes.Black, New Rectangle(22, intCurrentRow(i), 10, 10))
                                If i <> 7 Then
                                    gg.DrawString(CatheterJJU(7 - i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Black, 170, 30 + (i) * 20)
                                Else
                                    gg.DrawString(CatheterJJU(7 - i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Black, 170, 100 + (i) * 20)
                                End If

                            End If

                        Next

                    Case "肛直肠测压"
                        If bclick = True Then
                            gg.DrawImage(New Drawing.Bitmap(New MemoryStream(File.ReadAllBytes(Application.StartupPath & "\Image\AnoCatheter1.gif"))), New Point(0, 0))
                            bclick = False
                        End If
                        i = 0
                        For i = 0 To 7
                            ' Dots are shifted down by 135: y = 155 for channel 1 through 295 for
                            ' channel 8.
                            intCurrentRow(i) = 135 + 20 * (i + 1)
                        Next
                        i = 0
                        For i = 0 To 7
                            If ChannelsStatus(i) = True Then
                                gg.FillEllipse(Brushes.Green, New Rectangle(22, intCurrentRow(i), 10, 10))
                                If i = 0 Then
                                    ' Here channel i shows CatheterJJU(i); channel 1 is at y = 70
                                    ' and the others at 140 + 20i, i.e. 160 to 280.
                                    gg.DrawString(CatheterJJU(i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Green, 170, 70 + (i) * 20)
                                Else
                                    gg.DrawString(CatheterJJU(i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Green, 170, 140 + (i) * 20)
                                End If

                            Else
                                gg.FillEllipse(Brushes.Black, New Rectangle(22, intCurrentRow(i), 10, 10))
                                If i = 0 Then
                                    gg.DrawString(CatheterJJU(i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Black, 170, 70 + (i) * 20)
                                Else
                                    gg.DrawString(CatheterJJU(i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Black, 170, 140 + (i) * 20)
                                End If
                            End If

                        Next
                    Case "生物反馈", "虚拟生物反馈", "腹压训练", "肛门松驰训练"
                        If bclick = True Then
                            gg.DrawImage(New Drawing.Bitmap(New MemoryStream(File.ReadAllBytes(Application.StartupPath & "\Image\AnoCatheter1.gif"))), New Point(0, 0))
                            bclick = False
                        End If
                        i = 0
                        For i = 0 To 7
                            ' The training programs use the same dot rows and label placement as
                            ' the anorectal branch.
                            intCurrentRow(i) = 135 + 20 * (i + 1)
                        Next
                        i = 0
                        For i = 0 To 7
                            If ChannelsStatus(i) = True Then
                                gg.FillEllipse(Brushes.Green, New Rectangle(22, intCurrentRow(i), 10, 10))
                                If i <> 0 Then
                                    gg.DrawString(CatheterJJU(i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Green, 170, 140 + (i) * 20)
                                Else
                                    gg.DrawString(CatheterJJU(i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Green, 170, 70 + (i) * 20)
                                End If

                            Else
                                gg.FillEllipse(Brushes.Black, New Rectangle(22, intCurrentRow(i), 10, 10))
                                If i <> 0 Then
                                    gg.DrawString(CatheterJJU(i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Black, 170, 140 + (i) * 20)
                                Else
                                    gg.DrawString(CatheterJJU(i).ToString & "cm", New Font("宋体", 12, FontStyle.Bold), Brushes.Black, 170, 70 + (i) * 20)
                                End If
                            End If

                        Next

                End Select
                ' Sets the redraw rate and also limits how long FormClosing waits after ThreadRun
                ' is cleared.
                System.Threading.Thread.Sleep(100)
            End While

        Catch ex As Exception
            MessageBox.Show(ex.Message, "DrawCatheter_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing ThreadRun lets the drawing loop finish on its own, and Join waits for it before the
    ''' form and its controls go away.
    ''' </summary>
    Private Sub frmMCatheter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ThreadRun = False
        If ThreadDraw IsNot Nothing AndAlso ThreadDraw.IsAlive = True Then
            ThreadDraw.Join()
            ThreadDraw.Abort()
        End If
    End Sub

    ''' <summary>
    ''' The RowCount check guards against the event firing while the grid is empty.
    ''' </summary>
    Private Sub dgCatheter_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgCatheter.SelectionChanged
        If dgCatheter.RowCount > 0 Then
            Dim row As Integer = dgCatheter.CurrentRow.Index
            selectRow = row
            dgCatheterClick(row)
            ' Set after the arrays are updated so the next drawing pass repaints the picture and
            ' then draws the new row's channels.
            bclick = True
        End If

    End Sub
End Class

' Lets the main form start external analysis programs and the measurement modules, delete a stored
' study, print a report, save and restore grid column widths and splitter positions, and switch
' the water valves of the connected device. AnalysisPatientData chooses the external analyzer from
' the study file's extension and the enabled-item flags, and both analysis menu entries send the
' selected path in strPatientDataPath to it. Valve state is shared across three places:
' ChannelsStatus, which decides each channel button's colour; WaterBallStatus, the recorded state;
' and the eight buttons themselves, green for open and red for closed. TimeLoad_Tick waits until
' the colours agree with ChannelsStatus, then LoadPrograme_EXE shows the chosen module modally
' with the main timers paused. Most methods with a Try block write the caught exception to the
' Eventlog table.
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Ports
Imports AngstDumpsGradeLib.DataDumps

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the external analyzer for one study file, chosen by the file extension. tmpstudyfile is
    ''' a path relative to the startup folder, and bioType is the study type from the grid, or empty
    ''' when called from the context menu.
    ''' </summary>
    Public Sub AnalysisPatientData(ByVal tmpstudyfile As String, ByVal bioType As String)
        Try
            Dim retval As Integer
            Dim tmp As String = ""
            Dim esofile As String
            Dim operate_type As Boolean
            Dim operate_type1 As Boolean
            Dim operate_type2 As Boolean

            ' tmpstudyfile is joined straight onto the startup path, so it has to begin with a
            ' backslash, for example "\esofiles\123.eso".
            tmp = Application.StartupPath & tmpstudyfile

            '检查该条数据是否存在于硬盘上，如果不存在，则直接退出
            If Not System.IO.File.Exists(tmp) Then
                MessageBox.Show("该数据文件不存在！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' For "\esofiles\123.eso", strarray ends with "eso" and stespath ends with "123.eso".
            ' Only the file name is passed on, and each branch supplies its own folder prefix.
            Dim strarray() As String
            Dim stespath() As String
            strarray = Split(tmpstudyfile, ".")
            stespath = Split(tmpstudyfile, "\")
            '从注册文件中读取操作项目
            GetOperateProject(operate_type, operate_type1, operate_type2)
            ' The text after the last dot is the extension. An extension that matches no Case
            ' falls through without any message.
            esofile = strarray(strarray.Length - 1)

            Select Case esofile
                Case "eso"
                    If Not operate_type Then
                        MessageBox.Show("此检查项目未开通，请联系厂家!", "食管测压分析....", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    If System.IO.File.Exists(Application.StartupPath & "\ESOM.exe") Then
                        ' The analyzer receives a path relative to its own working folder. For the
                        ' example above the command is "<startup>\ESOM.exe esofiles\123.eso".
                        ' retval receives the process id from Shell and is not used afterwards.
                        retval = Shell(Application.StartupPath & "\ESOM.exe esofiles\" & stespath(stespath.Length - 1).ToString, AppWinStyle.NormalFocus)
                    Else
                        MessageBox.Show("上消化道专家分析系统不存在，请检查系统完整性！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Case "ano"
                    If Not operate_type1 Then
                        MessageBox.Show("此检查项目未开通，请联系厂家!", "肛直肠测压分析....", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    Dim productName As String = ""
                    If My.Application.Info.Copyright.Contains("天津") Then
                        productName = "Biofeedback_Data\"
                    End If

                    ' Only the exact grid type string selects the biofiles folder. RMAnalysis
                    ' passes an empty bioType, so from the context menu an "ano" file is always
                    ' opened from anofiles.
                    If bioType = "生物反馈8" Then
                        Dim Bio8Path As String = ""
                        Bio8Path = Application.StartupPath & "\ANOM.exe " & productName & "biofiles\" & stespath(stespath.Length - 1).ToString
                        If System.IO.File.Exists(Application.StartupPath & "\ANOM.exe") Then
                            retval = Shell(Bio8Path, AppWinStyle.NormalFocus)
                        Else
                            MessageBox.Show("生物反馈训练专家分析系统不存在，请检查系统完整性！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Else
                        Dim anoPath As String = ""
                        anoPath = Application.StartupPath & "\ANOM.exe " & productName & "anofiles\" & stespath(stespath.Length - 1).ToString
                        If System.IO.File.Exists(Application.StartupPath & "\ANOM.exe") Then
                            retval = Shell(anoPath, AppWinStyle.NormalFocus)
                        Else
                            MessageBox.Show("下消化道专家分析系统不存在，请检查系统完整性！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                Case "bio"
                    ' A "bio" file is not sent to an external program. It is handled the same way
                    ' as a double-click on the study grid.
                    dgPatientDataDoubleClick()
            End Select

        Catch ex As Exception
            ' Doubling each single quote keeps the message valid inside the SQL string literal, so
            ' "can't" is stored as "can''t". The module name is written as literal text with
            ' surrounding spaces.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Now, "Short Date") & "',' AnalysisPatientData ','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "AnalysisPatientData_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Toolbar analysis. The study type is read from column 2 of the current study row. If no row
    ''' is current, CurrentRow is Nothing, and the resulting exception is logged by the Catch block.
    ''' </summary>
    Private Sub tspAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspAnalysis.Click
        Try
            Dim i As Integer
            Dim ptype As String
            i = dgPatientData.CurrentRow.Index
            ptype = Trim(dgPatientData.Item(2, i).Value.ToString)
            ' strPatientDataPath is the shared selection that the study grid is expected to set.
            ' An empty value means no study is selected.
            If Not strPatientDataPath = "" Then
                AnalysisPatientData(strPatientDataPath, ptype)
            Else
                MessageBox.Show("病人测压数据文件不存在，请重新选择！", "tspAnalysis_Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Now, "Short Date") & "','" & tspAnalysis.Text & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspAnalysis_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LVChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Context-menu analysis. It works like tspAnalysis but passes no study type, so the
    ''' biofeedback-8 branch is never taken.
    ''' </summary>
    Private Sub RMAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMAnalysis.Click
        Try
            If Not strPatientDataPath = "" Then
                AnalysisPatientData(strPatientDataPath, "")
            Else
                MessageBox.Show("病人测压数据文件不存在，请重新选择！", "tspAnalysis_Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Now, "Short Date") & "','" & RMAnalysis.Text & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspAnalysis_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected study in this order: database row, grid refresh, then the data file on
    ''' disk.
    ''' </summary>
    Private Sub RMDeleteData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMDeleteData.Click
        Dim strDelete As String
        Try
            ' fStudyID identifies the Study row and strPatientNumber the patient whose remaining
            ' studies are shown again. Both, along with strPatientDataPath, are expected to belong
            ' to the current selection.
            If fStudyID = "" Then
                MessageBox.Show("请选择病人操作编号！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            strDelete = "delete from Study where 操作编号='" & Replace(fStudyID.ToString, "'", "''") & "'"

            If MessageBox.Show("确定要删除该病人的测压数据？删除后无法恢复！", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                ' The grid is reloaded and the file removed only when at least one row was
                ' deleted. If the DELETE matches nothing, the file stays on disk.
                If clsClass1.DataExecuteNonQuery(oleDbConnection1, strDelete) >= 1 Then
                    ' strDelete is reused here as the SELECT that refills dgPatientData, newest
                    ' 操作编号 first.
                    strDelete = "select * from Study where 病人编号='" & Replace(strPatientNumber.ToString, "'", "''") & "' order by 操作编号 desc"
                    display_PatientOpertion(dgPatientData, strDelete, "Study")
                    If System.IO.File.Exists(Application.StartupPath & strPatientDataPath) Then
                        System.IO.File.Delete(Application.StartupPath & strPatientDataPath) '删除文件
                    End If

                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Now, "Short Date") & "','" & RMDeleteData.Text & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "删除数据_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Report printing. Any exception from PrintPatientform is logged under the menu item's text.
    ''' </summary>
    Private Sub RMReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMReport.Click
        Try
            PrintPatientform()
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Now, "Short Date") & "','" & RMReport.Text & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "报告打印_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub tspSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspSet.Click
        Try
            If System.IO.File.Exists(Application.StartupPath & "\ini\iniLVPatient.ini") Then
                System.IO.File.Delete(Application.StartupPath & "\ini\iniLVPatient.ini") '删除文件
            End If
            Dim sw As System.IO.StreamWriter
            ' CreateText needs the ini folder to exist. If it is missing, the exception reaches
            ' the Catch block, whose message tells the user to press this button again and
            ' restart.
            sw = System.IO.File.CreateText(Application.StartupPath & "\ini\iniLVPatient.ini")
            Dim lv As System.Int32

            Dim i As Int32 = 0
            lv = dgPatient.ColumnCount

            sw.WriteLine(lv.ToString)
            For i = 0 To lv - 1
                sw.WriteLine(dgPatient.Columns(i).Width.ToString)
            Next
            sw.Close()

            lv = dgPatientData.Columns.Count
            ' With no study columns, the method returns before the child-grid file and both
            ' splitter files are written.
            If lv = 0 Then Exit Sub
            If System.IO.File.Exists(Application.StartupPath & "\ini\iniLVChild.ini") Then
                System.IO.File.Delete(Application.StartupPath & "\ini\iniLVChild.ini") '删除文件
            End If
            sw = System.IO.File.CreateText(Application.StartupPath & "\ini\iniLVChild.ini")
            sw.WriteLine(lv.ToString)
            For i = 0 To lv - 1
                sw.WriteLine(dgPatientData.Columns(i).Width.ToString)
            Next
            sw.Close()

            '更新SplitContainer1
            updateSplitContainerDir(True, SplitContainer1)
            updateSplitContainerDir(True, SplitContainer2)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Now, "Short Date") & "','" & tspSet.Text & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message + "解决方法：请在主界面的工具栏里点击'定制'按钮，然后重新启动软件。", "定制_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves (btag True) or restores (btag False) one SplitContainer's SplitterDistance in the ini
    ''' folder. The file name comes from the control Name, so only SplitContainer1 and
    ''' SplitContainer2 have their own file. This method has no Catch, so errors reach the caller.
    ''' </summary>
    Private Sub updateSplitContainerDir(ByVal btag As Boolean, ByVal cls_SplitContainer As System.Windows.Forms.SplitContainer)
        Dim clsStreamW As StreamWriter
        Dim clsStreamR As StreamReader
        Dim file_name As String = ""

        If cls_SplitContainer.Name = "SplitContainer1" Then
            file_name = "SplitContainer1.ini"
        ElseIf cls_SplitContainer.Name = "SplitContainer2" Then
            file_name = "SplitContainer2.ini"
        End If

        If btag = True Then
            If System.IO.File.Exists(Application.StartupPath & "\ini\" & file_name) Then
                System.IO.File.Delete(Application.StartupPath & "\ini\" & file_name)  '删除文件
            End If
            clsStreamW = System.IO.File.CreateText(Application.StartupPath & "\ini\" & file_name)
            ' Both containers write the same marker line "SplitContainer1Dir". Restore checks for
            ' that marker before it trusts the second line.
            clsStreamW.WriteLine("SplitContainer1Dir")
            clsStreamW.WriteLine(cls_SplitContainer.SplitterDistance.ToString)
            clsStreamW.Close()  '关闭文件
        Else
            If System.IO.File.Exists(Application.StartupPath & "\ini\" & file_name) Then
                clsStreamR = System.IO.File.OpenText(Application.StartupPath & "\ini\" & file_name)
                Try
                Dim str1 As String
                Dim lvHeight As Integer
                ' The first line must equal the marker. Any other content falls back to a distance
                ' of 260.
                str1 = clsStreamR.ReadLine.ToString
                If str1 = Trim("SplitContainer1Dir") Then
                    ' The second line is converted from String to Integer implicitly, so a
                    ' non-numeric line throws. The Finally block still closes the reader.
                    lvHeight = clsStreamR.ReadLine
                    cls_SplitContainer.SplitterDistance = lvHeight
                Else
                    cls_SplitContainer.SplitterDistance = 260
                End If
                Finally
                    clsStreamR.Close()    '关闭文件
                End Try
            Else
                ' A missing file also gives the default distance of 260.
                cls_SplitContainer.SplitterDistance = 260
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the column widths written by tspSet_Click into lvPatientWidth and lvChildWidth. A file
    ''' that does not exist leaves its array unchanged.
    ''' </summary>
    Private Sub ReadTableColWidth()
        Try
            Dim sR As System.IO.StreamReader
            Dim columnCount As Integer

            If System.IO.File.Exists(Application.StartupPath & "\ini\iniLVPatient.ini") Then
                sR = System.IO.File.OpenText(Application.StartupPath & "\ini\iniLVPatient.ini") '打开文件
                Try
                ' The first line is the column count. It is converted implicitly and sizes the
                ' array, so a count of 0 gives ReDim (-1), which is an empty array.
                columnCount = sR.ReadLine()
                ReDim lvPatientWidth(columnCount - 1)
                Dim i As Int32 = 0
                For i = 0 To columnCount - 1
                    ' Each following line becomes one width in column order. The number of lines
                    ' read is the stored count, whatever the grid currently has.
                    lvPatientWidth(i) = sR.ReadLine
                Next
                Finally
                    sR.Close()
                End Try
            End If
            If System.IO.File.Exists(Application.StartupPath & "\ini\iniLVChild.ini") Then
                sR = System.IO.File.OpenText(Application.StartupPath & "\ini\iniLVChild.ini") '打开文件
                Try
                columnCount = sR.ReadLine
                ReDim lvChildWidth(columnCount - 1)
                Dim i As Int32 = 0
                For i = 0 To columnCount - 1
                    lvChildWidth(i) = sR.ReadLine
                Next

                Finally
                    sR.Close()
                End Try
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Now, "Short Date") & "',' ReadTableColWidth','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "读取表格配置文件_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Close-valve button. On a GAP-24A device it shares the WaterBallStatus(0) toggle with
    ''' btnOpenWaterBall_Click. The close command is sent only when the toggle turns False. Starting
    ''' from False, pressing Open sets True and opens; pressing Close then sets False and closes.
    ''' Pressing Close twice in a row sets True and does nothing the first time.
    ''' </summary>
    Private Sub btnCloseWaterBall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseWaterBall.Click
        Try
            If LinkDeviceOK Then
                If FT_Description = "GAP-24A" Then
                    WaterBallStatus(0) = Not WaterBallStatus(0)
                    If WaterBallStatus(0) Then
                    Else

                        OpenClose24WaterBall(2, 3)
                        btn2.BackColor = Color.Red
                    End If
                    ' Exit Sub keeps the 24-channel path from also reaching the 8-channel close
                    ' below.
                    Exit Sub
                End If
                If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                    ' This branch does not check bCatheterStatus, unlike opening.
                    CloseAllWaterball()
                End If
            End If
        Catch ex As Exception
            ' The event is logged under btn1's text, not this button's.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Now, "Short Date") & "','" & btn1.Text & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "btn1_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the close command with argument 0, then marks all eight channels closed in
    ''' WaterBallStatus and paints btn1 to btn8 red. It does not check LinkDeviceOK.
    ''' </summary>
    Private Sub CloseAllWaterball()
        CloseWaterBall(0)
        Dim i As Integer
        For i = 0 To 7
            WaterBallStatus(i) = False
        Next
        btn1.BackColor = Color.Red
        btn2.BackColor = Color.Red
        btn3.BackColor = Color.Red
        btn4.BackColor = Color.Red
        btn5.BackColor = Color.Red
        btn6.BackColor = Color.Red
        btn7.BackColor = Color.Red
        btn8.BackColor = Color.Red
    End Sub
    ''' <summary>
    ''' Opens the valves of the chosen catheter: CloseWaterByte is closed, then OpenWaterByte opened
    ''' 200 ms later, and the eight buttons follow ChannelsStatus. False when no catheter has been
    ''' chosen (bCatheterStatus), in which case nothing is sent.
    ''' </summary>
    Private Function OpenWaterBall() As Boolean
        If Not bCatheterStatus Then
            Return False
        End If
        CloseWaterBall(CloseWaterByte)
        System.Threading.Thread.Sleep(200)
        ' This call has an argument, so it resolves to another OpenWaterBall overload and not to
        ' this parameterless function.
        OpenWaterBall(OpenWaterByte)
        For i As Integer = 0 To 7
            btnWaterChannels(i, ChannelsStatus(i))
        Next
        Return True
    End Function
    ''' <summary>
    ''' Open-valve button. For GAP-24A it toggles the same WaterBallStatus(0) flag as the close
    ''' button and sends the open command only when the flag turns True. For the two 8-channel
    ''' descriptions it opens the chosen catheter's valves.
    ''' </summary>
    Private Sub btnOpenWaterBall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenWaterBall.Click
        Try
            If LinkDeviceOK Then
                If FT_Description = "GAP-24A" Then
                    WaterBallStatus(0) = Not WaterBallStatus(0)
                    If WaterBallStatus(0) Then

                        OpenClose24WaterBall(2, 2)
                        btn1.BackColor = Color.Green
                    End If
                    Exit Sub
                End If
                If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                    ' False here means no catheter was chosen, so the user is asked to pick one or
                    ' to use the valve buttons by hand.
                    If Not OpenWaterBall() Then
                        MessageBox.Show("请先选择测压导管或人工操作水阀控制按钮！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Now, "Short Date") & "','" & btn1.Text & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "btn1_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Each tick adds 100 to iLoadProgrameTimer and continues until the button colours match
    ''' ChannelsStatus or iLoadProgrameTimeOut is reached. Either way it then launches the module
    ''' named in cmbPrograme.
    ''' </summary>
    Private Sub TimeLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeLoad.Tick
        iLoadProgrameTimer += 100

        If iLoadProgrameTimer < iLoadProgrameTimeOut Then
            If CheckBallStatue() = False Then
                ' The bar moves by 100 per tick and is capped at Maximum.
                Dim barValue As Integer = PBarPrograme.Value + 100
                If barValue >= PBarPrograme.Maximum Then
                    barValue = PBarPrograme.Maximum
                End If
                PBarPrograme.Value = barValue
                ' The bar starts at 10, the value it is reset to below, so it reaches 310 after
                ' three ticks, 610 after six, and so on. Every three ticks the next channel button
                ' is painted, and btn8 is painted at 2410 after 24 ticks. Another start value
                ' would never hit these exact Case values.
                Select Case PBarPrograme.Value
                    Case 310
                        Btn_ValveClr(btn1, 0)
                    Case 610
                        Btn_ValveClr(btn2, 1)
                    Case 910
                        Btn_ValveClr(btn3, 2)
                    Case 1210
                        Btn_ValveClr(btn4, 3)
                    Case 1510
                        Btn_ValveClr(btn5, 4)
                    Case 1810
                        Btn_ValveClr(btn6, 5)
                    Case 2110
                        Btn_ValveClr(btn7, 6)
                    Case 2410
                        Btn_ValveClr(btn8, 7)
                End Select

            Else
                ' Colours match: stop the timer, reset the counter and bar for the next launch,
                ' hide the progress panel, and start the selected module.
                TimeLoad.Enabled = False
                iLoadProgrameTimer = 0
                PBarPrograme.Value = 10
                PanLoadPrograme.Visible = False
                LoadPrograme_EXE(cmbPrograme.Text)
            End If
        Else
            ' The timeout path does the same reset and launch even when the colours do not all
            ' match yet.
            TimeLoad.Enabled = False
            iLoadProgrameTimer = 0
            PBarPrograme.Value = 10
            PanLoadPrograme.Visible = False
            LoadPrograme_EXE(cmbPrograme.Text)
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when all eight buttons show the colour their ChannelsStatus entry calls
    ''' for. It stops at the first mismatch.
    ''' </summary>
    Private Function CheckBallStatue() As Boolean
        Dim i As Integer = 0
        Dim retval As Boolean = False
        retval = CBtnStatue(0, btn1)
        If retval = False Then Return False

        retval = CBtnStatue(1, btn2)
        If retval = False Then Return False

        retval = CBtnStatue(2, btn3)
        If retval = False Then Return False

        retval = CBtnStatue(3, btn4)
        If retval = False Then Return False

        retval = CBtnStatue(4, btn5)
        If retval = False Then Return False

        retval = CBtnStatue(5, btn6)
        If retval = False Then Return False

        retval = CBtnStatue(6, btn7)
        If retval = False Then Return False

        retval = CBtnStatue(7, btn8)
        If retval = False Then Return False

        Return True
    End Function
    ''' <summary>
    ''' One channel matches when the button is green for a True ChannelsStatus entry, or red for a
    ''' False one. Any other colour counts as a mismatch.
    ''' </summary>
    Private Function CBtnStatue(ByVal chan As Integer, ByVal btn As Button) As Boolean
        If ChannelsStatus(chan) = True Then
            If btn.BackColor <> Color.Green Then
                Return False
            End If
        Else
            If btn.BackColor <> Color.Red Then
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Paints one button and records the matching WaterBallStatus entry, so that CBtnStatue later
    ''' finds that channel in agreement.
    ''' </summary>
    Private Sub Btn_ValveClr(ByVal btn As Button, ByVal chan As Integer)
        Try
            If ChannelsStatus(chan) Then
                btn.BackColor = Color.Green
                WaterBallStatus(chan) = True
            Else
                btn.BackColor = Color.Red
                WaterBallStatus(chan) = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the module named by frm_pro as a modal dialog. The main form's RealTime and
    ''' DataDisposeTimer timers are paused until the dialog closes. An unknown name opens nothing,
    ''' but the timers are still restarted afterwards.
    ''' </summary>
    Private Sub LoadPrograme_EXE(ByVal frm_pro As String)
        Try

            RealTime.Enabled = False
            DataDisposeTimer.Enabled = False
            If BfrmHardwareControl Then
                ' BfrmHardwareControl marks that the hardware control form is open, and it is
                ' closed before the module takes over.
                instfrmHardwareControl.Close()
            End If
            Select Case frm_pro
                Case "食管测压"
                    ' m_RunModuleName records which module is running: ESO, ANO, or BIO for all
                    ' four biofeedback variants.
                    m_RunModuleName = "ESO"
                    instForm1 = New Form1
                    instForm1.ShowDialog()
                Case "肛直肠测压"
                    m_RunModuleName = "ANO"
                    instfrmAnalmanometry = New frmAnalmanometry
                    instfrmAnalmanometry.ShowDialog()
                Case "生物反馈"
                    m_RunModuleName = "BIO"
                    instfrmBiofeedBackDirectX = New frmBiofeedBackDirectX
                    instfrmBiofeedBackDirectX.ShowDialog()
                Case "虚拟生物反馈"
                    m_RunModuleName = "BIO"
                    ' The virtual biofeedback entry uses the same form class as 生物反馈, held in a
                    ' separate instance field.
                    instfrmVirtualBiofeedBack = New frmBiofeedBackDirectX
                    instfrmVirtualBiofeedBack.ShowDialog()
                Case "腹压训练"
                    m_RunModuleName = "BIO"
                    instfrmBiofuya = New frmBiofu_Parameter
                    instfrmBiofuya.ShowDialog()
                Case "肛门松驰训练"
                    m_RunModuleName = "BIO"
                    instfrmBioGang = New frmBiogang_Parameter
                    instfrmBioGang.ShowDialog()
            End Select
            ' ShowDialog blocks, so these lines run only after the module window closes. Both
            ' indices are reset so the main form's data handling starts again from zero.
            RealTime.Enabled = True
            DataDisposeTimer.Enabled = True
            data_index = 0
            MainFormDataProssIndex = 0
            If FT_Description = "MEDGT" Or FT_Description = "USB MDG-08A" Then
                '有自动关闭水阀功能
            Else
                ' For the remaining devices the main form closes the valves itself, clears all
                ' eight channel buttons and repeats the patient-grid click handling. A GAP-24A
                ' device also receives its own close command, and btn2 is painted red.
                CloseWaterBall(0)
                Dim i As Integer
                For i = 0 To 7
                    btnWaterChannels(i, False)
                Next
                Call Mouse_dgPatientClick()
                If FT_Description = "GAP-24A" Then
                    OpenClose24WaterBall(2, 3)
                    btn2.BackColor = Color.Red
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
End Class

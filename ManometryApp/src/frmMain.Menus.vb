' Handles the main form's menu and toolbar commands: it loads analysis result text files into the
' study tables, opens modal editor windows, checks the guide steps before starting a test
' programme, runs the patient search panel and connects the device. Most handlers do their work,
' then insert an Eventlog row holding the short date, a module label and a summary. On an
' exception they log ex.Message with single quotes doubled and show a message box. readDataFile
' needs Module1.rptFilename, prtStudyID and str2 to be set first. The programme handlers share
' VerifyCyaProcess and the cmbPrograme selection, and they run the valve cycle only while
' bCatheterStatus is True, which cmbPrograme_SelectedValueChanged resets to False.
Option Strict Off
Option Explicit On
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports System.Threading
Imports Microsoft.DirectX.DirectSound
Imports Microsoft.Office.Interop
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '读取结果文件，并更新数据库 update ESOLoadingData，print
    Private Sub readDataFile(ByVal filename As String)
        Dim ii As Integer
        Dim strdb As String = ""
        '定义读取文件流
        Dim SReader As System.IO.StreamReader = Nothing
        ' Holds up to 101 lines (indices 0 to 100). The ESO parser uses indices 0 to 46 and the
        ' ANO parser uses 0 to 16.
        Dim readdata(100) As String
        Dim LoadDataTable As String = ""
        Dim strfilepath As String = ""
        Try
            ' "eso" and "ano" pick the subfolder under the startup path. Any other value leaves
            ' strfilepath empty, so File.Exists returns False and the missing-file warning is
            ' shown.
            Select Case Module1.rptFilename
                Case "eso"
                    strfilepath = (System.Windows.Forms.Application.StartupPath + "\esofiles\" + filename.ToString)
                Case "ano"
                    strfilepath = (System.Windows.Forms.Application.StartupPath + "\anofiles\" + filename.ToString)
            End Select

            If System.IO.File.Exists(strfilepath) Then
                SReader = System.IO.File.OpenText(strfilepath)
                Dim instfrmMain As frmMain
                ' The file name, not rptFilename, chooses the parser. An unrecognised name leaves
                ' both strdb and LoadDataTable empty.
                Select Case filename
                    Case "SolmenoESOResult2.txt"
                        ' Reads exactly 47 lines. If the file is shorter, ReadLine returns Nothing
                        ' and the .ToString call throws, so the Catch below logs it and nothing is
                        ' written. Each value is trimmed and its single quotes doubled so it can
                        ' sit inside the quoted SQL literals.
                        For ii = 0 To 46
                            readdata(ii) = Trim(SReader.ReadLine.ToString).Replace("'", "''")
                        Next
                        strdb = "update ESOLoadingData set 上端位置='" + readdata(0).ToString + "',平均长度='" + readdata(1).ToString + "',最大静息压='" + readdata(2).ToString + _
                        "',最小静息压='" + readdata(3).ToString + "',平均静息压='" + readdata(4).ToString + "',呼气末端平均压='" + readdata(5).ToString + _
                        "',最大湿咽松弛压='" + readdata(6).ToString + "',最小湿咽松弛压='" + readdata(7).ToString + "',平均松弛压='" + readdata(8).ToString + _
                                       "',完全松弛压='" + readdata(9).ToString + "',平均值L='" + readdata(10).ToString + "',最大值L='" + readdata(11).ToString + _
                                       "',最小值L='" + readdata(12).ToString + "',平均宽度L='" + readdata(13).ToString + "',超低压临界值定义='" + readdata(14).ToString + _
                                       "',收缩波超低压L='" + readdata(15).ToString + "',超高压临界值定义='" + readdata(16).ToString + "',收缩波超高压L='" + readdata(17).ToString + _
                                       "',平均值M='" + readdata(18).ToString + "',最大值M='" + readdata(19).ToString + "',最小值M='" + readdata(20).ToString + _
                                       "',平均宽度M='" + readdata(21).ToString + "',超低压临界值定义M='" + readdata(22).ToString + "',收缩波超低压M='" + readdata(23).ToString + _
                                       "',超高压临界值定义M='" + readdata(24).ToString + "',收缩波超高压M='" + readdata(25).ToString + "',正向传导L='" + readdata(26).ToString + _
                                       "',同步收缩L='" + readdata(27).ToString + "',逆向传导L='" + readdata(28).ToString + _
                                       "',多峰波L='" + readdata(29).ToString + "',正向传导M='" + readdata(30).ToString + _
                                        "',同步收缩M='" + readdata(31).ToString + "',逆向传导M='" + readdata(32).ToString + "',多峰波M='" + readdata(33).ToString + _
                                        "',正向传导U='" + readdata(34).ToString + "',同步收缩U='" + readdata(35).ToString + "',逆向传导U='" + readdata(36).ToString + _
                                        "',多峰波U='" + readdata(37).ToString + "',位置='" + readdata(38).ToString + _
                                        "',长度='" + readdata(39).ToString + "',上最大值='" + readdata(40).ToString + "',上最小值='" + readdata(41).ToString + _
                                      "',上平均值='" + readdata(42).ToString + "',上干咽松弛压力='" + readdata(43).ToString + _
                                      "',松弛运动协调='" + readdata(44).ToString + "',是否测定='" + readdata(45).ToString + "',推进速度='" + readdata(46) + _
                                       "' where StudyID='" + prtStudyID.ToString + "'"
                        LoadDataTable = "ESOLoadingData"
                    Case "SolmenoANOMResult2.txt"
                        ' Reads at most 17 lines and stops early at end of stream. Because Exit
                        ' For skips the increment, ii keeps the index of the last line read. A
                        ' 16-line file exits with ii = 15, and a 17-line file exits with ii = 16.
                        For ii = 0 To 16
                            readdata(ii) = Trim(SReader.ReadLine.ToString).Replace("'", "''")
                            If SReader.EndOfStream Then
                                Exit For
                            End If
                        Next
                        ' Only ii = 15 or ii = 16 builds a statement. A file with fewer than 16
                        ' lines gives a smaller ii, and one with more than 17 lines finishes the
                        ' loop with ii = 17. Both leave strdb empty while LoadDataTable is still
                        ' set below.
                        Select Case ii
                            Case 15
                                strdb = "update ANOLoadingData set 肛门皮肤反射='" + readdata(0).ToString + "',长度='" + readdata(1).ToString + _
                          "',静息压='" + readdata(2).ToString + "',缩肛压力增加='" + readdata(3).ToString + "',缩肛持续时间='" + readdata(4).ToString + "',RAIR存在之最小容积='" + readdata(5).ToString + _
                          "',直肠压力增加='" + readdata(6).ToString + "',肛门括约肌压='" + readdata(7).ToString + "',同样='" + readdata(8).ToString + "',减少='" + readdata(9).ToString + _
                          "',矛盾性收缩='" + readdata(10).ToString + "',冲击性最低有感扩张='" + readdata(11).ToString + "',连续性扩张测试第一次感觉='" + readdata(12).ToString + "',便意感='" + readdata(13).ToString + "',最大忍耐='" + readdata(14).ToString + _
                          "',病人性别='" + readdata(15).ToString + "' where StudyID='" + prtStudyID.ToString + "'"
                            Case 16
                                strdb = "update ANOLoadingData set 肛门皮肤反射='" + readdata(0).ToString + "',长度='" + readdata(1).ToString + _
                                "',静息压='" + readdata(2).ToString + "',缩肛压力增加='" + readdata(3).ToString + "',缩肛持续时间='" + readdata(4).ToString + "',RAIR存在之最小容积='" + readdata(5).ToString + _
                                "',直肠压力增加='" + readdata(6).ToString + "',肛门括约肌压='" + readdata(7).ToString + "',同样='" + readdata(8).ToString + "',减少='" + readdata(9).ToString + _
                                "',矛盾性收缩='" + readdata(10).ToString + "',连续性扩张测试第一次感觉='" + readdata(11).ToString + "',便意感='" + readdata(12).ToString + "',窘迫感='" + readdata(13) + _
                                                "',最大忍耐='" + readdata(14).ToString + "',病人性别='" + readdata(15).ToString + "',冲击性最低有感扩张='" + readdata(16).ToString + _
                                "' where StudyID='" + prtStudyID.ToString + "'"
                        End Select

                        LoadDataTable = "ANOLoadingData"

                End Select
                ' Closes the reader before any database work, so the result file is no longer held
                ' open by this method.
                SReader.Close()
                instfrmMain = New frmMain()

                ' Runs before the LoadDataTable check. For an unrecognised file name it is
                ' therefore called with strdb still empty.
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strdb)
                ' Only the two known result files set LoadDataTable. Any other name stops here,
                ' before the diagnosis text and study flag are written.
                If LoadDataTable = "" Then
                    Exit Sub
                End If
                ' When str2 is empty, neither 诊断结果 nor the Study flag is changed. Otherwise str2
                ' is written, with its quotes doubled, to the same table and study that were
                ' updated above.
                If str2 = "" Then
                Else
                    strdb = "update " & LoadDataTable & " set 诊断结果='" & str2.ToString.Replace("'", "''") & "' where StudyID='" & prtStudyID.ToString & "'"
                    clsClass1.DataExecuteNonQuery(oleDbConnection1, strdb)
                    Dim strStudy As String = "是"
                    ' Study rows are matched on 操作编号 against the same prtStudyID. 分析 is set to "是"
                    ' only after the 诊断结果 update has run.
                    strdb = "update Study set 分析='" & strStudy & "' where 操作编号='" & prtStudyID.ToString & "'"
                    clsClass1.DataExecuteNonQuery(oleDbConnection1, strdb)
                End If
            Else
                ' Shown both for a missing file and for an unknown rptFilename, since either
                ' leaves File.Exists False.
                MessageBox.Show("分析文件不存在，请分析后再打印！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        Catch ex As Exception
            ' Covers failures during reading, when the reader is still open. A second Close after
            ' the one above does not throw on a StreamReader.
            If SReader IsNot Nothing Then SReader.Close()
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','readDataFile','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    '基本信息录入
    Private Sub tspReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspReport.Click
        ' Pauses the RealTime timer while PrintPatientform runs and restarts it afterwards. There
        ' is no Try here, so an exception from PrintPatientform leaves the timer disabled.
        RealTime.Enabled = False
        PrintPatientform()
        RealTime.Enabled = True

    End Sub

    '程序选择_错误
    Private Sub cmbPrograme_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPrograme.SelectedValueChanged
        Try
            ' Only the six listed names update CurrentProgrameName; any other text keeps the
            ' previous value. The label clear and catheter reset below run on every change.
            Select Case cmbPrograme.Text   'GAP-08A 管理
                Case "食管测压"
                    CurrentProgrameName = cmbPrograme.Text
                Case "肛直肠测压"
                    CurrentProgrameName = cmbPrograme.Text
                Case "生物反馈"
                    CurrentProgrameName = cmbPrograme.Text
                Case "虚拟生物反馈"
                    CurrentProgrameName = cmbPrograme.Text
                Case "腹压训练"
                    CurrentProgrameName = cmbPrograme.Text
                Case "肛门松驰训练"
                    CurrentProgrameName = cmbPrograme.Text
            End Select
            LabInformation.Text = ""
            ' With bCatheterStatus False, the programme handlers skip the valve cycle and the
            ' loading label until it is set True again.
            bCatheterStatus = False
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & cmbPrograme.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "程序选择_错误", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub tspMenuAmpLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuAmpLink.Click
        ' Opens frmDatabaseBack, the same form tspMenuBack opens, held in instfrmAmpLinkWaterBall.
        instfrmAmpLinkWaterBall = New frmDatabaseBack '实例窗体
        instfrmAmpLinkWaterBall.ShowDialog()
        ' ShowDialog blocks until the window closes. The "成功返回！" row is then written however the
        ' window was closed, using the menu text as the module name.
        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuAmpLink.Text & "','成功返回！')"
        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
    End Sub

    '电机上下
    Private Sub tspCatheterJu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspCatheterJu.Click
        instfrmCatheterUpDown = New frmCatheterUpDown
        instfrmCatheterUpDown.ShowDialog()
        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspCatheterJu.Text & "','成功返回！')"
        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
    End Sub

    '患者信息
    Private Sub tspMenuPatient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuPatient.Click
        ' Same open, wait and log pattern as the other modal editor windows.
        instfrmPatient = New frmPatient
        instfrmPatient.ShowDialog()

        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuPatient.Text & "','成功返回！')"
        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
    End Sub

    '医生信息  
    Private Sub tspMenuDoctor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuDoctor.Click
        instfrmDoctor = New frmDoctor
        instfrmDoctor.ShowDialog()

        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuDoctor.Text & "','成功返回！')"
        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
    End Sub

    '导管信息
    Private Sub tspMenuCatheter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuCatheter.Click
        instfrmCatheter = New frmCatheter
        instfrmCatheter.ShowDialog()

        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuCatheter.Text & "','成功返回！')"
        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
    End Sub


    '退出系统
    Private Sub tspMenuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuExit.Click
        Me.Close()
    End Sub

    '查找病人信息
    Private Sub tspMenuFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuFind.Click
        ' Toggles the search panel. Label9 switches between the search title on a light background
        ' and the navigation title on a blue one.
        PanResearch.Visible = Not PanResearch.Visible
        If PanResearch.Visible = True Then
            Label9.Text = "病人基本信息查询"
            Label9.BackColor = System.Drawing.Color.FromArgb(236, 233, 216)
        Else
            Label9.Text = "系统操作导航"

            Label9.BackColor = System.Drawing.Color.FromArgb(107, 132, 220)
        End If
    End Sub

    Private Sub tspPatient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspPatient.Click
        ' The toolbar buttons reuse the menu handlers, so they show the same dialogs and write the
        ' same log rows.
        tspMenuPatient_Click(sender, e)
    End Sub

    Private Sub tspDoctor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspDoctor.Click
        tspMenuDoctor_Click(sender, e)
    End Sub

    Private Sub tspCatheter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspCatheter.Click
        tspMenuCatheter_Click(sender, e)
    End Sub

    Private Sub tsbExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbExit.Click
        tspMenuExit_Click(sender, e)
    End Sub

    '科研查询
    Private Sub tspResearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspResearch.Click
        instfrmresearch = New frmResearch
        instfrmresearch.ShowDialog()
        ' Unlike the other modal windows here, this one is disposed as soon as ShowDialog returns.
        instfrmresearch.Dispose()
    End Sub

    ''' <summary>
    ''' Checks the steps of the guide panel that every test programme relies on: a patient, a
    ''' doctor and an operator must be chosen, since the modules show and save them. The catheter
    ''' stays optional; the callers only skip the valve cycle without one.
    ''' </summary>
    Private Function VerifyCyaProcess() As Boolean
        ' The checks run in order (patient, doctor, operator) and stop at the first empty value,
        ' so only one warning is shown per attempt.
        If strPatientNumber = "" Then
            MessageBox.Show("请在测压流程中，在选择病人中，请选择病人！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If strDoctorName = "" Then
            MessageBox.Show("请在测压流程中，在选择医生中，请选择医生！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If strOperateName = "" Then
            MessageBox.Show("请在测压流程中，在选择医生中，请选择操作者！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    '食管测压_Error
    Private Sub tspMenuESOM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuESOM.Click
        Try
            ' Same gate as the other programme handlers. The menu item must also match the
            ' programme chosen in cmbPrograme, keeping the two selections consistent.
            If VerifyCyaProcess() = False Then
                Exit Sub
            End If
            If cmbPrograme.Text <> "食管测压" Then
                MessageBox.Show("请在测压流程中，在选择测压程序中，请选择食管测压！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The timer is started and the panel shown before the catheter check, so loading goes
            ' ahead with or without a catheter. Only the valve cycle and the label text depend on
            ' bCatheterStatus.
            TimeLoad.Enabled = True
            PanLoadPrograme.Visible = True

            If bCatheterStatus = True Then

                CloseWaterBall(CloseWaterByte)
                ' Blocks the UI thread for 200 ms between the close and open commands.
                Thread.Sleep(200)
                OpenWaterBall(OpenWaterByte)

                LabLoadName.Text = " 正在加载" & cmbPrograme.Text & "程序请稍等..." '食管测压
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuESOM.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "食管测压_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '肛直肠测压
    Private Sub tspMenuANOM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuANOM.Click
        Try
            ' Same sequence as the oesophageal handler, but requires 肛直肠测压 to be selected.
            If VerifyCyaProcess() = False Then
                Exit Sub
            End If
            If cmbPrograme.Text <> "肛直肠测压" Then
                MessageBox.Show("请在测压流程中，在选择测压程序中，请选择肛直肠测压！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            TimeLoad.Enabled = True
            PanLoadPrograme.Visible = True

            If bCatheterStatus = True Then
                CloseWaterBall(CloseWaterByte)
                Thread.Sleep(200)
                OpenWaterBall(OpenWaterByte)

                LabLoadName.Text = " 正在加载" & cmbPrograme.Text & "程序请稍等..."
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuANOM.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "肛直肠测压_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '生物反馈
    Private Sub tspMenuBio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuBio.Click
        Try
            ' Same sequence as the oesophageal handler, but requires 生物反馈 to be selected.
            If VerifyCyaProcess() = False Then
                Exit Sub
            End If
            If cmbPrograme.Text <> "生物反馈" Then
                MessageBox.Show("请在测压流程中，在选择测压程序中，请选择生物反馈！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            TimeLoad.Enabled = True
            PanLoadPrograme.Visible = True

            If bCatheterStatus = True Then
                CloseWaterBall(CloseWaterByte)
                Thread.Sleep(200)
                OpenWaterBall(OpenWaterByte)

                LabLoadName.Text = " 正在加载" & cmbPrograme.Text & "程序请稍等..." '生物反馈
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuBio.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "生物反馈_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspMenuAnaESOM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuAnaESOM.Click
        Try
            ' Shell starts ESOM.exe from the startup folder and returns without waiting for it. If
            ' the executable is missing, Shell throws, and the Catch logs and shows the message.
            Dim PidESOM As Integer = Shell(System.Windows.Forms.Application.StartupPath & "\ESOM.exe ", AppWinStyle.NormalFocus)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuAnaESOM.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show("错误:" & ex.Message)
        End Try
    End Sub

    Private Sub tspAnaANOM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspAnaANOM.Click
        Try
            ' Same as the ESOM launcher, but for ANOM.exe.
            Dim PidANOM As Integer = Shell(System.Windows.Forms.Application.StartupPath & "\ANOM.exe ", AppWinStyle.NormalFocus)
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspAnaANOM.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show("错误:" & ex.Message)
        End Try
    End Sub

    Private Sub cmbTable_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTable.SelectedValueChanged
        ' Changing the search table rebuilds the search panel through iniPanResearch.
        iniPanResearch()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            ' With Or, both sides are evaluated, and an empty table or field name stops the search
            ' before any SQL is built.
            If cmbTable.Text = "" Or cmbField.Text = "" Then
                MessageBox.Show("搜索范围或搜索字段名称不能为空！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' For AnalysisData, cmbField selects the conclusion table to search (ANO_CHECK or
            ' ESO_CHECK) instead of a column name. Any other field text runs no query.
            If ReTableName = "AnalysisData" Then
                Dim strFileds As String
                ' The same columns as the patient list, which the row handlers read by position.
                strFileds = patientFields

                Select Case cmbField.Text
                    Case "结论\肛门直肠动力分析"
                        ' The search text has its quotes doubled and is matched as a substring on
                        ' 结论, newest 标识 first. An empty search box matches every row whose 结论 is
                        ' not null.
                        Dim sqlstrANO As String = "select " & strFileds & " from ANO_CHECK where 结论 like '%" + txtStrSql.Text.Replace("'", "''") + "%' order by 标识 desc"
                        inidgPatient(dgPatient, sqlstrANO, "ANO_CHECK")
                    Case "结论\食管动力分析"
                        Dim sqlstrESO As String = "select " & strFileds & " from ESO_CHECK where 结论 like '%" + txtStrSql.Text.Replace("'", "''") + "%' order by 标识 desc"
                        inidgPatient(dgPatient, sqlstrESO, "ESO_CHECK")
                End Select
            Else
                ' The field name is placed in the SQL unquoted, so it must exactly match an item
                ' in the combo list. FindStringExact returns -1 when there is no match.
                If cmbField.FindStringExact(cmbField.Text) < 0 Then
                    MessageBox.Show("请从列表中选择搜索字段名称！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim sqlstr As String = "select *"
                ' Unlike the AnalysisData branch, this one selects every column of ReTableName.
                sqlstr = sqlstr + " from " & ReTableName & " where " + cmbField.Text + " like '%" + txtStrSql.Text.Replace("'", "''") + "%' order by 标识 desc"
                inidgPatient(dgPatient, sqlstr, ReTableName)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & btnOK.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "btnOK_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        PanResearch.Visible = False
    End Sub

    Private Sub tspMenuEquControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuEquControl.Click
        ' A new non-modal window is opened only while BfrmHardwareControl is False. Because Show
        ' returns at once, the log row is written at open time rather than on close.
        If BfrmHardwareControl = False Then
            instfrmHardwareControl = New frmHardwareControl
            instfrmHardwareControl.Show()
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuEquControl.Text & "','成功返回！')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
        End If

    End Sub

    '设备连接检测
    Private Sub tspMenuLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuLink.Click
        CheckDeviceLinkStatus()
    End Sub

    Private Sub CheckDeviceLinkStatus()
        ' When tj_type is True, the whole link check is skipped.
        If tj_type = True Then Exit Sub
        Try
            ' Connects only when LinkDeviceOK is False. The configuration is read only if
            ' FT_Description afterwards matches one of the two accepted descriptions.
            If LinkDeviceOK = False Then
                Linkdevice_FT245R(hardstr)
                If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                    ' Replaces clsClass1 with a new Class1 before reading the configuration.
                    clsClass1 = New Class1()
                    Dim sqlpz As String = "select shang,xia from pz where 编号=1"
                    oleDbReader = clsClass1.DataReader(oleDbConnection1, sqlpz)
                    If oleDbReader.HasRows Then
                        ' If several rows match 编号 = 1, the values from the last row read are
                        ' kept. With no rows, both values stay unchanged.
                        While oleDbReader.Read
                            ' GetValue returns an Object, which is converted implicitly under
                            ' Option Strict Off.
                            DropCatheterValue = oleDbReader.GetValue(0) '数据库导管推进配置值上 电压
                            anoDropCatheterValue = oleDbReader.GetValue(1) '数据库导管推进配置值下 电压
                        End While
                    End If
                    oleDbReader.Close()
                End If

            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','CheckDeviceLinkStatus','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CheckDeviceLinkStatus_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '注射液附加设置
    Private Sub tspTankSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspTankSet.Click
        ' Runs the same device link check as tspMenuLink.
        CheckDeviceLinkStatus()
    End Sub

    '波形颜色设置
    Private Sub tspMenuColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuColor.Click
        instfrmWaveColor = New frmWaveColor
        instfrmWaveColor.ShowDialog()
        strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuColor.Text & "','成功返回！')"
        clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
        Dim i As Integer = 9
        ' The For loop overwrites the initial 9. Pens 0 to 7 are rebuilt at width 2 from WaveClr
        ' after the dialog closes, so any changed colours take effect for the traces.
        For i = 0 To 7
            WaveColor(i) = New System.Drawing.Pen(WaveClr(i), 2)
        Next i
    End Sub

    '数据库备份与恢复
    Private Sub tspMenuBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuBack.Click
        ' The backup dialog opens only when CFBak.dll is in the startup folder. Otherwise a
        ' message is shown and nothing is logged.
        Dim strcf As String = System.Windows.Forms.Application.StartupPath & "\CFBak.dll"
        If System.IO.File.Exists(strcf) Then
            instfrmDatabaseBack = New frmDatabaseBack
            instfrmDatabaseBack.ShowDialog()
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuBack.Text & "','成功返回！')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
        Else
            MessageBox.Show("文件丢失，请联系管理员！")
        End If
    End Sub

    '事件日志
    Private Sub tspMenuEventlog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspMenuEventlog.Click
        ' Opens the event log viewer; unlike the other modal windows, no log row is written here.
        instfrmEvent_log = New frmEvent_log '实例窗体
        instfrmEvent_log.ShowDialog()
    End Sub

    Private Sub RMExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RMExport.Click
        '导出2010
        instfrmExperot = New frmExperot()
        instfrmExperot.ShowDialog()
    End Sub

    '虚拟生物反馈
    Private Sub tspVirtualBio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tspVirtualBio.Click
        Try
            If VerifyCyaProcess() = False Then
                Exit Sub
            End If
            If cmbPrograme.Text <> "虚拟生物反馈" Then
                MessageBox.Show("请在测压流程中，在选择测压程序中，请选择虚拟生物反馈！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            TimeLoad.Enabled = True
            PanLoadPrograme.Visible = True

            If bCatheterStatus = True Then
                CloseWaterBall(CloseWaterByte)
                Thread.Sleep(200)
                OpenWaterBall(OpenWaterByte)

                LabLoadName.Text = " 正在加载" & cmbPrograme.Text & "程序请稍等..."
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspVirtualBio.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "虚拟生物反馈_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '之前
    Private Function GetBallStatus() As Boolean
        Try
            ' Returns the result of HardwareProtocolStatus called with 9 and three zeros.
            Dim bRes As Boolean = importClsProtocol.HardwareProtocolStatus(9, 0, 0, 0)
            Return bRes

        Catch ex As Exception

            ' The integer 0 converts to False, so an exception reads the same as a negative
            ' status.
            Return 0
        End Try
    End Function

    '之后
    Private Function Get24BallStatusv40(ByVal ftHandle As Integer, ByRef msgError As String) As Boolean
        Try
            Dim bRes As Boolean = False
            ' Same query shape as GetBallStatus, but with 5 as the first argument.
            bRes = importClsProtocol.HardwareProtocolStatus(5, 0, 0, 0)
            Return bRes

        Catch ex As Exception
            ' The caller receives the exception text through msgError. On success, msgError is
            ' left as passed in.
            msgError = ex.Message.ToString
            Return 0
        End Try
    End Function

End Class

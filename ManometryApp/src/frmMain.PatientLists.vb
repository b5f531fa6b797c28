' Covers the main form's patient-list pages. Picking a patient in dgPatient fills shared patient
' fields and PatientList, then loads that patient's Study rows into dgPatientData. Clicking a
' study row sets the current study fields that other handlers use; double-clicking opens it for
' analysis or biofeedback viewing. The file also reads and drives the water-ball valve hardware
' through importClsProtocol, gated by FT_Description and iVersion. It imports remote requisitions
' from the YZ_PACS database into the local Patient table, and handles menu commands that open
' dialogs, help files, the updater and parameter reloads.
Imports System.IO 'StreamWriter 类所在的命名空间
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Threading.Thread
Imports ImageEvent.DrawGraphEventArgs
Imports System.Math
Imports ManoRpt.clsRptPrint
Imports System.Data.OleDb
Imports YZ_PACS

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "获取24个单元的状态"

    ''' <summary>
    ''' Sends protocol command 5 with all other arguments 0 and returns the hardware's answer; any
    ''' exception becomes False, so a caller cannot tell a failed call from a negative status.
    ''' </summary>
    Private Function Get24BallStatus() As Boolean
        Try
            Dim tmpR As Boolean = False
            tmpR = importClsProtocol.HardwareProtocolStatus(5, 0, 0, 0)
            Return tmpR
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' GAP-24A valve command in the 11-byte frame 55 55 iCommand 00 00 00 00 00 iValve AA AA:
    ''' iCommand 2 opens and 3 closes, iValve 2 is every valve. Other devices are left alone.
    ''' </summary>
    Private Sub OpenClose24WaterBall(ByVal iValve As Integer, ByVal iCommand As Integer)
        Try
            If FT_Description = "GAP-24A" Then
                importClsProtocol.HardwareProtocolStatus(iCommand, 0, 0, iValve)
            End If
        Catch ex As Exception
            ' The error is logged and shown here and not rethrown, so a failed valve command never
            ' reaches the caller.
            clsClass1.WriteEventlog("OpenClose24WaterBall", ex.Message)
            MessageBox.Show(ex.Message, "OpenClose24WaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Colours btn by whether the requested valve state (WaterBallStatus(chan)) agrees with the two
    ''' readback flags: green for open with 1/0, red for closed with 0/1, yellow for anything else.
    ''' For example, WaterBallStatus True with tmpP11=0 and tmpP22=1 gives yellow.
    ''' </summary>
    Private Sub GetBallStatue_clr(ByVal btn As Button, ByVal chan As Integer, ByVal tmpP11 As Integer, ByVal tmpP22 As Integer)
        Try
            If FT_Description = "GAP-24A" Then
                If WaterBallStatus(chan) And tmpP11 = 1 And tmpP22 = 0 Then
                    btn.BackColor = Color.Green
                ElseIf Not WaterBallStatus(chan) And tmpP11 = 0 And tmpP22 = 1 Then
                    btn.BackColor = Color.Red
                Else
                    btn.BackColor = Color.Yellow
                End If
                ' GAP-24A returns here, so the serial/GAP-08A branch below is never reached for
                ' it.
                Exit Sub
            End If
            If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                ' Version 1 additionally requires bWaterBall_Status for green or red, so without
                ' it every button turns yellow. An iVersion other than 1 or 2 leaves the colour
                ' unchanged.
                If iVersion = 1 Then
                    If WaterBallStatus(chan) And tmpP11 = 1 And tmpP22 = 0 And bWaterBall_Status Then
                        btn.BackColor = Color.Green
                    ElseIf Not WaterBallStatus(chan) And tmpP11 = 0 And tmpP22 = 1 And bWaterBall_Status Then
                        btn.BackColor = Color.Red
                    Else
                        btn.BackColor = Color.Yellow
                    End If
                End If
                If iVersion = 2 Then
                    If WaterBallStatus(chan) And tmpP11 = 1 And tmpP22 = 0 Then
                        btn.BackColor = Color.Green
                    ElseIf Not WaterBallStatus(chan) And tmpP11 = 0 And tmpP22 = 1 Then
                        btn.BackColor = Color.Red
                    Else
                        btn.BackColor = Color.Yellow
                    End If
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Splits Da into bits, least significant first, in an eight-slot array. Trace for 6: slot 0
    ''' gets 0 and D1 becomes 3, slot 1 gets 1 and D1 becomes 1, slot 2 gets 1 and D1 becomes 0, so
    ''' the result is 0,1,1,0,0,0,0,0.
    ''' </summary>
    Private Function ConvertProtocolToByte(ByVal Da As Integer) As Integer()
        Dim re As Integer() = New Integer(7) {}
        Dim i, D1 As Integer
        Try
            D1 = Da
            i = 0
            ' A zero input skips the loop and returns all zeros. A negative input also skips the
            ' loop, because D1 is already below 1.
            If Da = 0 Then
                For i = 0 To 7
                    re(i) = 0
                Next
                Return re
            End If
            Do Until D1 < 1
                re(i) = D1 Mod 2
                i = i + 1
                ' (D1*10)\20 is integer halving: 7 gives 70\20 = 3. A value above 255 needs a
                ' ninth slot; the index error is caught and the first eight bits are returned.
                D1 = (D1 * 10) \ 20
            Loop
            Return re
        Catch ex As Exception
            Return re
        End Try
    End Function

    ''' <summary>
    ''' Sends status command 10 only for serial or GAP-08A hardware at version 1. The call's return
    ''' value is discarded.
    ''' </summary>
    Private Sub GetSystemLinkStatus()
        Try
            If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                If iVersion = 1 Then
                    importClsProtocol.HardwareProtocolStatus(10, 0, 0, 0)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetSystemStatus_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "运行系统诊断"

    Private Sub tspMenu_Diagnose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenu_Diagnose.Click
        instfrmSystemDiagnose = New frmSystemDiagnose()
        instfrmSystemDiagnose.ShowDialog()
        ' After the diagnose dialog closes, the tank-pressure button handler runs with the same
        ' arguments to refresh the pressure display.
        btnTankPressure_Click(sender, e)
    End Sub

#End Region

#Region "病人基本信息"
    ''' <summary>
    ''' Copies the current dgPatient row into the shared patient strings, using grid columns 0–5, 9,
    ''' 11, 12 and 14. DBNull cells become empty strings. Without a current row the Index read
    ''' throws into the Catch.
    ''' </summary>
    Private Sub Mouse_dgPatientClick()
        Dim intRow As Integer = -1
        Dim i As Integer
        Dim count As Integer
        Dim editSql As String
        Try
            intRow = Me.dgPatient.CurrentRow.Index
            If intRow = -1 Then Exit Sub
            strPatientNumber = Trim(dgPatient.Item(0, intRow).Value.ToString)
            strPatientName = Trim(dgPatient.Item(1, intRow).Value.ToString)
            strAge = Trim(dgPatient.Item(2, intRow).Value.ToString)
            strGender = Trim(dgPatient.Item(3, intRow).Value.ToString)
            strAddress = Trim(dgPatient.Item(4, intRow).Value.ToString)
            strPhone = Trim(dgPatient.Item(5, intRow).Value.ToString)
            strMainSymptom = Trim(dgPatient.Item(9, intRow).Value.ToString)
            strRemark = Trim(dgPatient.Item(11, intRow).Value.ToString)
            strHospitalID = Trim(dgPatient.Item(12, intRow).Value.ToString)
            strKeShiName = Trim(dgPatient.Item(14, intRow).Value.ToString)
            LabNumber.Text = strPatientNumber
            LabName.Text = strPatientName
            ' Quotes in the patient number are doubled before it goes into the SQL literal.
            ' patientFields decides which columns fill PatientList.
            editSql = "select " & patientFields & " from Patient where 病人编号='" + strPatientNumber.ToString.Replace("'", "''") + "'"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, editSql)
            ' With no matching row, PatientList is not resized and keeps whatever the previous
            ' selection left in it.
            If Not oleDbReader.HasRows Then
            Else
                count = oleDbReader.FieldCount()
                ReDim PatientList(count - 1)
                Do While oleDbReader.Read
                    For i = 0 To count - 1
                        PatientList(i) = oleDbReader.GetValue(i).ToString()
                    Next

                    ' Only the first matching row is copied; duplicates of the patient number are
                    ' ignored.
                    Exit Do
                Loop
            End If
            oleDbReader.Close()
            ' Studies are listed newest first by 操作编号, so row 0 is the latest test.
            editSql = "select 病人编号,操作编号,操作类型,操作名称,数据路径,医生,操作者,日期,分析,打印 from Study where 病人编号='" + strPatientNumber.Replace("'", "''") + "' order by 操作编号 desc"
            display_PatientOpertion(dgPatientData, editSql, "Study") '显示病人操作数据信息
            ' Refreshes the current-study fields for the new list. With zero study rows the click
            ' handler exits early, so the previous study's fields stay set.
            dgPatientData_Click(Nothing, Nothing)
        Catch ex As Exception
            ' The reader is shared, so it is closed here on failure to keep the next query from
            ' finding it still open.
            If oleDbReader IsNot Nothing AndAlso Not oleDbReader.IsClosed Then oleDbReader.Close()
            MessageBox.Show(ex.Message, "dgPatient_Error")
        End Try
    End Sub

    ''' <summary>
    ''' Binds dg through iniDataGridView, but the count label and menu states always read
    ''' dgPatientData, whatever grid is passed.
    ''' </summary>
    Private Sub display_PatientOpertion(ByVal dg As DataGridView, ByVal sql As String, ByVal table As String)
        clsClass1.iniDataGridView(dg, sql, table)
        Label23.Text = "当前病人测压信息共有" & dgPatientData.RowCount.ToString() & "条"
        ' RMDeleteData.Enabled stands in for all four menu items. They are switched only when that
        ' state disagrees with the row count, so all four must be toggled together.
        If dgPatientData.RowCount = 0 And RMDeleteData.Enabled = True Then
            RMDeleteData.Enabled = False
            RMAnalysis.Enabled = False
            RMReport.Enabled = False
            RMExport.Enabled = False
        ElseIf dgPatientData.RowCount > 0 And RMDeleteData.Enabled = False Then
            RMDeleteData.Enabled = True
            RMAnalysis.Enabled = True
            RMReport.Enabled = True
            RMExport.Enabled = True
        End If
        ' dgPatientData_ColumnWidthChanged clears bSetColumnsWidth, so after a width change the
        ' next load calls SetDataGridColWidth again.
        If bSetColumnsWidth = False Then SetDataGridColWidth(dg)
    End Sub
#End Region

#Region "病人历史数据切换"

    Private Sub dgPatientData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgPatientData.DoubleClick
        dgPatientDataDoubleClick()
    End Sub

    Private Sub dgPatientDataDoubleClick()
        Dim strDataPath As String = ""
        Dim strBIOType As String = ""
        Dim strBioStudyID As String = ""
        Try
            Dim intRow As Integer = Me.dgPatientData.CurrentRow.Index
            ' Column 4 is the data path, column 2 the study type and column 1 the study ID.
            ' Without a current row the Index read throws into the Catch.
            strDataPath = Trim(dgPatientData.Item(4, intRow).Value.ToString)
            strBIOType = Trim(dgPatientData.Item(2, intRow).Value.ToString)
            strBioStudyID = Trim(dgPatientData.Item(1, intRow).Value.ToString)
            ' Biofeedback rows never reach AnalysisPatientData. A .json path goes to
            ' OpenJsonRecord(1), any other opens the virtual biofeedback view.
            If strBIOType = "虚拟生物反馈" Or strBIOType = "生物反馈" Or strBIOType = "腹压训练" Or strBIOType = "肛门松驰训练" Or strBIOType = "生物反馈-便秘" Or strBIOType = "生物反馈-大便失禁" Or strBIOType = "凯格尔训练" Then
                If strDataPath.Contains(".json") Then
                    Call OpenJsonRecord(1)
                Else
                    strStudyID = strBioStudyID
                    vBioPath = strDataPath
                    instfrmDisplayVirtualBio = New frmDisplayVirtualBio()
                    instfrmDisplayVirtualBio.ShowDialog()
                End If
                Exit Sub
            End If
            ' Any non-biofeedback row with a path goes to AnalysisPatientData with its type. An
            ' empty path only shows a warning.
            If strDataPath <> "" Then
                Call AnalysisPatientData(strDataPath, strBIOType)
            Else
                MessageBox.Show("病人测压数据文件不存在，请重新选择！", "tspAnalysis_Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "LVChild_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' No viewer of this program reads a .json biofeedback record, so the selected one (column 4,
    ''' a path under the program folder) is handed to the program registered for it, as open_file
    ''' does; iShowCmd is the ShellExecute show command, 1 for a normal window.
    ''' </summary>
    Private Sub OpenJsonRecord(ByVal iShowCmd As Integer)
        Try
            Dim intRow As Integer = Me.dgPatientData.CurrentRow.Index
            ' Column 4 holds a path relative to the program folder, so it is appended directly to
            ' StartupPath and must start with a separator.
            Dim strRecordPath As String = Application.StartupPath & Trim(dgPatientData.Item(4, intRow).Value.ToString)
            If File.Exists(strRecordPath) Then
                ' strStudyID changes only when the file exists, so a missing file leaves the
                ' previous study ID in place.
                strStudyID = Trim(dgPatientData.Item(1, intRow).Value.ToString)
                ShellExecute(Me.Handle.ToInt32(), "Open", strRecordPath, "", "", iShowCmd)
            Else
                MessageBox.Show("该数据文件不存在！", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("Parameters", ex.Message)
            MessageBox.Show(ex.Message, "Parameters_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "检查病人历史测压情况"
    Private Sub dgPatientData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgPatientData.Click
        ' An empty study grid exits before anything is cleared, so the last study's path, ID and
        ' report name survive.
        If dgPatientData.RowCount = 0 Then Exit Sub
        '检查单元有效性(路径，)
        dgPatientdataClick()
    End Sub

    ''' <summary>
    ''' Sets the shared current-study state that report, export and analysis commands read.
    ''' </summary>
    Private Sub dgPatientdataClick()
        ' These four are cleared before the row is read, so a failure partway through leaves them
        ' empty instead of stale.
        strPatientDataPath = "" '测压数据文件路径
        fStudyID = "" '操作编号
        rptFilename = "" '分析报告名称
        strPatientID = ""
        Dim tmpData() As String
        Dim intRow As Integer

        ' This read sits outside the Try, so a missing current row throws to the caller;
        ' Mouse_dgPatientClick catches it.
        intRow = Me.dgPatientData.CurrentRow.Index
        Try
            strPatientDataPath = dgPatientData.Item(4, intRow).Value.ToString
            fStudyID = dgPatientData.Item(1, intRow).Value.ToString
            strPatientID = dgPatientData.Item(0, intRow).Value.ToString
            pub_AnalysisData = dgPatientData.Item(7, intRow).Value.ToString
            Option_tpye = dgPatientData.Item(2, intRow).Value.ToString
            strOperateName = dgPatientData.Item(6, intRow).Value.ToString
            strStudyID = fStudyID.ToString
            ' The report name is the text after the last dot of the data path. For example,
            ' "\data\0001.eso" splits into "\data\0001" and "eso", giving "eso".
            tmpData = Split(strPatientDataPath, ".")
            strDataExperotPath = strPatientDataPath
            ' A path with no dot gives one element, so rptFilename stays empty.
            If tmpData.Length >= 2 Then
                rptFilename = tmpData(tmpData.Length - 1)
            End If
            ' With bESOUESAnalysis set, an "eso" file maps to the "eso_ues" report name.
            If bESOUESAnalysis And rptFilename = "eso" Then
                rptFilename = rptFilename & "_ues"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "LVChild_Click_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " 菜单栏事件处理函数集 "

    '选择病人历史记录和查看生物反馈
    Private Sub dgPatient_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgPatient.SelectionChanged
        ' SelectionChanged also fires while the grid is being rebound, with no current row; the
        ' guard keeps Mouse_dgPatientClick from running then.
        If dgPatient.RowCount <= 0 OrElse dgPatient.CurrentRow Is Nothing Then Exit Sub
        Mouse_dgPatientClick()
    End Sub

    '病人测压信息
    Private Sub Label16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label16.Click
        If dgPatient.RowCount <= 0 OrElse dgPatient.CurrentRow Is Nothing Then Exit Sub
        Mouse_dgPatientClick()
    End Sub

    Private Sub tspMenuVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuVersion.Click
        open_file("\ManometryWhatsnew.txt")
    End Sub

    ''' <summary>
    ''' filename is appended straight to StartupPath, so it must begin with a backslash.
    ''' ShellExecute's result is kept but not checked, so a failed launch shows nothing.
    ''' </summary>
    Private Sub open_file(ByVal filename As String)
        Try
            If File.Exists(Application.StartupPath & filename) Then
                Dim ShellResult As Long
                ShellResult = ShellExecute(Me.Handle.ToInt32(), _
                "Open", Application.StartupPath & filename, _
                     "", "", 1)
            Else
                MessageBox.Show(filename.ToString & " is not exist！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "OpenHelpFile_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RMCheck_BIOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMCheck_BIOM.Click
        Try
            ' OperationType is set to 1 before frmPatientSymptoms opens, so the form can read it
            ' during loading.
            OperationType = 1
            instfrmPatientSymptoms = New frmPatientSymptoms()
            instfrmPatientSymptoms.ShowDialog()
        Catch ex As Exception
            ' A failure is recorded in the Eventlog table with a short-date timestamp and the menu
            ' text as its module. Quotes in the message are doubled so the literal stays valid.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & RMCheck_BIOM.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "查看症状_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dgPatientData_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgPatientData.ColumnWidthChanged
        bSetColumnsWidth = False
    End Sub

    ''' <summary>
    ''' Starts abdominal-pressure training only after VerifyCyaProcess passes and the program combo
    ''' already shows that program; TimeLoad then runs the loading.
    ''' </summary>
    Private Sub tspMenu_fu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenu_fu.Click
        Try
            If VerifyCyaProcess() = False Then Exit Sub
            '检查单元有效性(路径，)
            If cmbPrograme.Text <> "腹压训练" Then
                MessageBox.Show("请在测压流程中，在选择测压程序中，请选择腹压训练！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            TimeLoad.Enabled = True
            PanLoadPrograme.Visible = True
            ' With a catheter present, the water balls are closed, then after a 200 ms pause on
            ' the UI thread they are reopened. The loading label is set only in this case.
            If bCatheterStatus Then
                CloseWaterBall(CloseWaterByte)
                Sleep(200)
                OpenWaterBall(OpenWaterByte)
                LabLoadName.Text = " 正在加载" & cmbPrograme.Text & "程序请稍等..."
            End If
        Catch ex As Exception
            ' The event-log entry uses the biofeedback menu text as its module name, not this menu
            ' item's text.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuBio.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "生物反馈_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as tspMenu_fu_Click, but requires the anal-relaxation training program in
    ''' the combo.
    ''' </summary>
    Private Sub tspMenu_gang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenu_gang.Click
        Try
            If VerifyCyaProcess() = False Then Exit Sub
            '检查单元有效性(路径，)
            If cmbPrograme.Text <> "肛门松驰训练" Then
                MessageBox.Show("请在测压流程中，在选择测压程序中，请选择肛门松驰训练！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            TimeLoad.Enabled = True
            PanLoadPrograme.Visible = True
            If bCatheterStatus Then
                CloseWaterBall(CloseWaterByte)
                Sleep(200)
                OpenWaterBall(OpenWaterByte)
                LabLoadName.Text = " 正在加载" & cmbPrograme.Text & "程序请稍等..."
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & tspMenuBio.Text & "','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "生物反馈_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspMenuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuHelp.Click
        Try
            ' The help PDF is opened with whatever program is registered for it; if it is missing,
            ' only a message box appears.
            If File.Exists(Application.StartupPath & "\ManometryHelp.pdf") Then
                Dim ShellResult As Long
                ShellResult = ShellExecute(Me.Handle.ToInt32(), _
                "Open", Application.StartupPath & "\ManometryHelp.pdf", _
                     "", "", 1)
            Else
                MsgBox("该文档正在建设中...，请联系管理员！")
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    Private Sub SplitContainer1_Panel1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitContainer1.Resize
        ' Stores the splitter position on every resize, so SplitWidth1 always holds the latest
        ' distance.
        SplitWidth1 = SplitContainer1.SplitterDistance
    End Sub

    Private Sub SplitContainer2_Panel2_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitContainer2.Resize
        ' Does the same for SplitContainer2, storing its position in SplitWidth2.
        SplitWidth2 = SplitContainer2.SplitterDistance
    End Sub

    Private Sub tspMenu_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenu_update.Click
        If File.Exists(Application.StartupPath & "\ManUpdate.exe") Then
            Dim ShellResult As Integer
            ' The updater starts first, then bupdate is set and the application exits, so the
            ' updater runs while this program closes.
            ShellResult = Shell((Application.StartupPath & "\ManUpdate.exe"), AppWinStyle.NormalFocus)
            bupdate = True
            Application.Exit()
        Else
            MessageBox.Show("系统更新文件不存在，请检查系统完整性！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub tspMenu_Parameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenu_Parameter.Click
        instfrmSystemsetup = New frmSystemSetup()
        instfrmSystemsetup.ShowDialog()
        ' initialization parameter of clinic
        Call iniGenralSetup()
        Call iniEsoParameter()
        Call iniAnoParameter()
        Call iniBioParameter()
    End Sub


#End Region

#Region " 事件处理函数集 "


    Private Sub cmbOperationtype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOperationtype.SelectedIndexChanged '选择操作的类型
        SetcmbOperationType()
    End Sub

    ''' <summary>
    ''' Filters the patient list by the chosen test type, using main symptom, newest first by 标识.
    ''' The biofeedback filter is the same as the anorectal one; "所有测压", any other text and an empty
    ''' combo list every patient.
    ''' </summary>
    Private Sub SetcmbOperationType()
        Try
            If cmbOperationtype.Text <> "" Then
                Dim strOperationtype As String = Trim(cmbOperationtype.Text)
                Dim strSql_PatientView As String = ""
                Select Case strOperationtype
                    Case "食管测压"
                        strSql_PatientView = "select " & patientFields & " from Patient where 主要症状='胸痛' or 主要症状='吞咽困难' or 主要症状='其他' order by 标识 desc"
                    Case "肛直肠测压"
                        strSql_PatientView = "select " & patientFields & " from Patient where 主要症状='便秘' or 主要症状='大便失禁' or 主要症状='其他' order by 标识 desc"
                    Case "生物反馈"
                        strSql_PatientView = "select " & patientFields & " from Patient where 主要症状='便秘' or 主要症状='大便失禁' or 主要症状='其他' order by 标识 desc"
                    Case "所有测压"
                        strSql_PatientView = "select " & patientFields & " from Patient order by 标识 desc"
                    Case Else
                        strSql_PatientView = "select " & patientFields & " from Patient order by 标识 desc"
                End Select
                inidgPatient(dgPatient, strSql_PatientView, "Patient")
            Else
                Dim strSql_Patient As String = ""
                strSql_Patient = "select " & patientFields & " from Patient order by 标识 desc"
                inidgPatient(dgPatient, strSql_Patient, "Patient")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Column 0 of dgPACSView holds the requisition RID. As an integer, it is concatenated into the
    ''' SQL without quoting.
    ''' </summary>
    Private Sub dgPACSView_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgPACSView.SelectionChanged
        Try
            Dim RIndex As Integer = dgPACSView.RowCount
            If RIndex <= 0 Then Exit Sub
            Dim Index_Row As Integer = dgPACSView.CurrentRow.Index
            Dim rid As Integer = dgPACSView.Item(0, Index_Row).Value
            Dim sql_PACS_Str As String = "select 条码号,检查号 from T_ES_ExamiRequisition where RID=" + rid.ToString
            dllYZ_PACS.rd = dllYZ_PACS.DataReader(dllYZ_PACS.cn, sql_PACS_Str)
            ' If several rows come back, the labels show the last one.
            Do While dllYZ_PACS.rd.Read
                labKH.Text = dllYZ_PACS.rd.GetValue(0).ToString
                labJCH.Text = dllYZ_PACS.rd.GetValue(1).ToString
            Loop
            dllYZ_PACS.rd.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "dgPACSView_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Reconnects to the remote database only when the connection is not open. PanelPCAS visibility
    ''' and bLinkServer_SQL record the outcome, and the list is refreshed only on success.
    ''' </summary>
    Private Sub btnYZPACS_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYZPACS_Refresh.Click
        If dllYZ_PACS.cn.State = ConnectionState.Open Then
            Call DisplayRecordPatient()
        Else
            dllYZ_PACS.cn.Close()
            If dllYZ_PACS.iniConnection(ServerSQL_STRING) = False Then
                MsgBox("访问远程数据库失败！")
                PanelPCAS.Visible = False
                bLinkServer_SQL = False
            Else
                PanelPCAS.Visible = True
                bLinkServer_SQL = True
            End If
            If PanelPCAS.Visible = True Then
                Call DisplayRecordPatient()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Imports the selected remote requisition into the local Patient table, then marks it as
    ''' received on the remote side.
    ''' </summary>
    Private Sub btnYZPACS_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYZPACS_OK.Click
        Try
            Dim RIndex As Integer = dgPACSView.RowCount
            If RIndex <= 0 Then Exit Sub
            Dim Index_Row As Integer = dgPACSView.CurrentRow.Index
            Dim rid As Integer = dgPACSView.Item(0, Index_Row).Value
            Dim sql_PACS_Str As String = "select 申请单号,检查号,条码号,卡号,发票号,住院号,姓名,性别,出生日期,科室名称,床号,收费,诊室号,号牌,登记医生,登记时间,当前状态,联系地址,联系电话,临床诊断,预约日期 from T_ES_ExamiRequisition where RID=" + rid.ToString
            dllYZ_PACS.rd = dllYZ_PACS.DataReader(dllYZ_PACS.cn, sql_PACS_Str)
            Dim count As Integer = dllYZ_PACS.rd.FieldCount
            ' PatientList is indexed by the select order above, from 0 for 申请单号 to 20 for 预约日期;
            ' the insert below depends on that order.
            ReDim PatientList(count - 1)
            Dim i As Integer
            Do While dllYZ_PACS.rd.Read
                For i = 0 To count - 1
                    PatientList(i) = dllYZ_PACS.rd.GetValue(i).ToString()
                Next
            Loop
            dllYZ_PACS.rd.Close()
            ' The birth year comes from the first four characters of 出生日期 (index 8). Age counts
            ' both end years, so a birth year four before the current year gives 5.
            Dim years As Integer = CInt(Mid(PatientList(8), 1, 4))
            Dim ages As Integer = Today.Year - years + 1
            If oleDbConnection1.State = ConnectionState.Open Then
                Dim strSql As String
                ' 出生日期 (8) and 联系电话 (18) are not stored, and 临床诊断 (19) is saved as 主要症状. 收费 (11)
                ' is parsed as a Decimal and written unquoted in invariant culture, so a
                ' non-numeric value throws into the Catch before anything is inserted.
                Dim PatientadddataString As String = "insert into Patient (申请单号,病人编号,条码号,卡号,发票号,住院号,病人名称,性别,科室名称,床号,收费,诊室号,号牌,登记医生,登记时间,当前状态,住址,主要症状,预约日期,年龄)values('" + PatientList(0).Replace("'", "''") + "','" + PatientList(1).Replace("'", "''") + "','" + PatientList(2).Replace("'", "''") + "','" + PatientList(3).Replace("'", "''") + _
                "','" + PatientList(4).Replace("'", "''") + "','" + PatientList(5).Replace("'", "''") + "','" + PatientList(6).Replace("'", "''") + "','" + PatientList(7).Replace("'", "''") + _
                "','" + PatientList(9).Replace("'", "''") + "','" + PatientList(10).Replace("'", "''") + "'," + Decimal.Parse(PatientList(11)).ToString(System.Globalization.CultureInfo.InvariantCulture) + ",'" + PatientList(12).Replace("'", "''") + _
                "','" + PatientList(13).Replace("'", "''") + "','" + PatientList(14).Replace("'", "''") + "','" + PatientList(15).Replace("'", "''") + "','" + PatientList(16).Replace("'", "''") + "','" + PatientList(17).Replace("'", "''") + "','" + PatientList(19).Replace("'", "''") + "','" + PatientList(20).Replace("'", "''") + "'," & ages & ")"
                ' The remote status update and list refresh happen only after the local insert
                ' reports at least one row. If that insert fails, the requisition stays
                ' unreceived.
                If clsClass1.DataExecuteNonQuery(oleDbConnection1, PatientadddataString) > 0 Then
                    '更新病人信息
                    sql_PACS_Str = "select " & patientFields & " from Patient order by 标识 desc"
                    inidgPatient(dgPatient, sql_PACS_Str, "Patient")
                    dllYZ_PACS.DataExecuteNonQuery(dllYZ_PACS.cn, "update T_ES_ExamiRequisition set 当前状态='已接诊' where RID=" + rid.ToString)
                    Call DisplayRecordPatient()
                    ' The result of this counter update is not used.
                    strSql = "update T_ES_ExamineNo set ExamineNo='1' where EAD='ES1000'"
                    If dllYZ_PACS.DataExecuteNonQuery(dllYZ_PACS.cn, strSql) > 0 Then
                    End If
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "btnYZPACS_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "向导菜单"
    Private Sub tspMenuSystemset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuSystemset.Click
        instfrmSystemSetParameter = New frmSystemSetParameter()
        instfrmSystemSetParameter.ShowDialog()
    End Sub

    Private Sub tspMenu_SAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenu_SAS.Click
        ' A patient must have been selected in dgPatient first, because strPatientNumber is set by
        ' Mouse_dgPatientClick.
        If strPatientNumber = "" Or strPatientNumber = Nothing Then
            MsgBox("请先选择要做检查的病人ID！")
            Exit Sub
        End If
        Dim tmpLstr As New AngstDumpsGradeLib.AngstDumpsGrade
        ' Slot 0 is the hospital name plus a fixed suffix and slots 1–4 hold number, name, gender
        ' and age; slots 5–8 are passed empty.
        Dim PatientALLInfo(8) As String
        PatientALLInfo(0) = str_regHospitalName + "胃肠动力研究中心"
        PatientALLInfo(1) = strPatientNumber
        PatientALLInfo(2) = strPatientName
        PatientALLInfo(3) = strGender
        PatientALLInfo(4) = strAge
        PatientALLInfo(5) = ""
        PatientALLInfo(6) = ""
        PatientALLInfo(7) = ""
        PatientALLInfo(8) = ""
        tmpLstr.frmAngstdumpsGradeShow(oleDbConnection1, "SADS", PatientALLInfo)
    End Sub
#End Region

#Region "自定义医院名称"
    Private Sub tspMenuCusInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuCusInfo.Click

        Dim instfrmCusInformation As frmCusInformation = New frmCusInformation()
        instfrmCusInformation.ShowDialog()
        ' The window title is reapplied after the dialog closes, so an edited name shows at once.
        SetHospitalName()
    End Sub
    Private Sub SetHospitalName()
        Dim sFileName As String = Application.StartupPath & "\ini\Cusini"
        Dim FileReader As StreamReader
        ' If the file is missing, str_regHospitalName and the window title are left as they were.
        If File.Exists(sFileName) Then
            FileReader = File.OpenText(sFileName)
            ' The first line is skipped; the hospital name is on the second. A file with one line
            ' makes ReadLine return Nothing and ToString throw, and the file is closed first.
            FileReader.ReadLine()
            Try
                str_regHospitalName = FileReader.ReadLine().ToString()
            Finally
                FileReader.Close()
            End Try
            ' A non-empty name leads the title; an empty second line falls back to the fixed
            ' product title. Both include the assembly version.
            If str_regHospitalName <> "" Then
                Me.Text = str_regHospitalName + "(消化道动力检查与辅助性专家诊断系统V" & My.Application.Info.Version.ToString & ")"
            Else
                Me.Text = "迈达医疗仪器系列之(消化道动力检查与辅助性专家诊断系统V" & My.Application.Info.Version.ToString & ")"
            End If
        End If
    End Sub

#End Region

End Class

' Startup logic for the main form: it stops if another copy of the program is already running,
' restores splitter widths, reads hospital and hardware-version settings, adds any missing
' database columns, may require a login, and then shows frmHardSelected. After that it configures
' menus and the USB link according to ModulFtd2XX.FT_Description and iVersion. It then loads
' patients, doctors and tank pressure, fills the project combo boxes and starts the data and
' Bluetooth timers. Module-level fields such as FT_Description, iVersion, m_CatheterStyle,
' clsClass1 and oleDbConnection1 carry state between these steps, so their order matters. The
' project setup menu reuses RefreshProjectConfiguration to rebuild the combo boxes when its dialog
' is confirmed.
Imports System.IO
Imports System.Threading
Imports System.Math
Imports ImageEvent.UsbsbModule
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports ManometryApp.ModuleDLL
Imports ManometryApp.ModulFtd2XX
Imports System.Windows.Forms.VisualStyles
Imports ManometryApp.JPSK

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents process As System.Diagnostics.Process

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pname As String = System.Diagnostics.Process.GetCurrentProcess.ProcessName
        Dim iRes As Integer
        Dim myProcessArray() As System.Diagnostics.Process
        ' GetProcessesByName includes the current process, so a length above 1 means another
        ' instance with the same process name is running.
        myProcessArray = System.Diagnostics.Process.GetProcessesByName(pname)
        iRes = myProcessArray.Length

        If iRes > 1 Then
            MessageBox.Show("该程序已经运行了！", "消息提示...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Disposing the form during Load closes it; Exit Sub skips all remaining startup work.
            Me.Dispose()
            Exit Sub
        End If

        ManometryApp.ModulFtd2XX.FT_MDCONDescription = ""

        Dim strPath As String
        strPath = Application.StartupPath & "\ini\databasepath.ini"
        If (clsClass1.DatabasePath(True, strPath, True)) Then
        End If

        Dim sToday As String
        sToday = DateTime.Today.ToShortDateString

        Dim lLoginDelay As Long
        Dim whfrmHardSelected As frmHardSelected
        Const str1 As String = "天津"
        Dim sSQL As String
        Dim sVersion As String = My.Application.Info.Version.ToString
        ' The version string must match exactly, so the splitter settings are applied in only one
        ' build; every other version keeps the designer splitter distances.
        Select Case sVersion

            Case "1.2.0.4"
                If (System.IO.File.Exists(Application.StartupPath & "\ini\" & "iniSplit")) = False Then
                    SplitWidth1 = 195
                    SplitWidth2 = 338
                Else
                    ' The first two lines of iniSplit are the two splitter widths; CInt needs each
                    ' to be numeric, and this read is outside any Try.
                    Using ReadSplit As StreamReader = System.IO.File.OpenText(Application.StartupPath & "\ini\" & "iniSplit")
                    SplitWidth1 = CInt(ReadSplit.ReadLine.ToString)
                    SplitWidth2 = CInt(ReadSplit.ReadLine.ToString)
                    ReadSplit.Close()
                    End Using
                End If
                SplitContainer1.SplitterDistance = SplitWidth1
                SplitContainer2.SplitterDistance = SplitWidth2
            Case Else
        End Select
        clsClass1 = New Class1
        Try

            Call SetHospitalName()
            Call SetReportTitle()
            clsClass1.MedHardVersion(True, iVersion)
            ' Only the values 1 and 2 set STRDescriptionName; any other value leaves it unchanged.
            If iVersion = 1 Then
                ManometryApp.ModulFtd2XX.STRDescriptionName = "GAP-36A"
            ElseIf iVersion = 2 Then
                ManometryApp.ModulFtd2XX.STRDescriptionName = "MDCON"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "读取医院信息ERROR")
        End Try
        Me.LabInformation.Text = ""
        importClsProtocol = New ClsProtocol
        hardnum = 0
        hardstr = ""
        ' IniFieldData and the later queries all go through oleDbConnection1, and they run after
        ' LinkDatabase.
        LinkDatabase()
        IniFieldData()
        If (My.Application.Info.Copyright.Contains(str1) = True) Then
            Dim whfrmLogin As New LoginDLL.frmLogin
            whfrmLogin.sDatabasePath = Module1.databasefullpath
            whfrmLogin.sIniParamsPath = "ini"
            whfrmLogin.sTitle = "消化道动力检测系统"
            whfrmLogin.ShowDialog()
            If (whfrmLogin.bLoginSuccess = False) Then
                Me.Dispose()
                Exit Sub
            Else
                lLoginDelay = whfrmLogin.iLoginDelay
            End If

        End If
        whfrmHardSelected = New frmHardSelected
        whfrmHardSelected.iLoginDelay = lLoginDelay
        ' Every check on FT_Description and m_CatheterStyle below runs after this modal dialog
        ' closes.
        whfrmHardSelected.ShowDialog()
        If m_CatheterStyle = "液态" Then tspMenuBT.Visible = (False)
        ' Both Bluetooth menu items stay visible only for the descriptions "USB MDG-08A" and
        ' "MEDGT".
        If (ModulFtd2XX.FT_Description <> "USB MDG-08A" And ModulFtd2XX.FT_Description <> "MEDGT") Then
            stpMenuResetBluetooth.Visible = (False)
            tspMenuCloseBluetooth.Visible = (False)
        End If
        ' The equipment menu is hidden for the two Bluetooth descriptions and also for "GAP-24A".
        If (ModulFtd2XX.FT_Description = "USB MDG-08A" Or ModulFtd2XX.FT_Description = "MEDGT" Or ModulFtd2XX.FT_Description = "GAP-24A") Then
            tspEquipment.Visible = (False)
        End If
        If (ModulFtd2XX.FT_Description = "GAP-24A" And iVersion = 2) Then
            Dim strReply As String = ""
            Dim strOPReply As Object
            Dim lReturn As Object
            ' The reply text goes through an Object variable so that LinkMDCON_FT245R can hand
            ' back its message; a False result shows that message, and any other result sets the
            ' status text.
            strOPReply = strReply
            lReturn = LinkMDCON_FT245R(strOPReply)
            strReply = strOPReply
            Select Case lReturn
                Case False
                    MsgBox(strReply)
                Case Else
                    tspLinkStatus.Text = "MDCON-USB设备连接成功！"
            End Select
        End If

        ' This block repeats the GAP-24A link step for the serial and GAP-08A descriptions, but
        ' again only when iVersion is 2.
        If ((ModulFtd2XX.FT_Description = "USB <-> Serial" Or ModulFtd2XX.FT_Description = "GAP-08A") And iVersion = 2) Then
            Dim strReply As String = ""
            Dim strOPReply As Object
            Dim lReturn As Object
            strOPReply = strReply
            lReturn = LinkMDCON_FT245R(strOPReply)
            strReply = strOPReply

            Select Case lReturn
                Case False
                    MsgBox(strReply)
                Case Else
                    tspLinkStatus.Text = "MDCON-USB设备连接成功！"

            End Select
        End If


        If ((ModulFtd2XX.FT_Description = "USB <-> Serial" Or ModulFtd2XX.FT_Description = "GAP-08A") And iVersion = 1) Then
            ' When iVersion is 1, no MDCON link is made; instead a fixed 8-byte frame is written
            ' through FT_Handle, numitem receives the count written, and ftstatus is stored
            ' without being checked here.
            Dim cBuffers(7) As Byte
            Dim numitem As Integer
            cBuffers(0) = &H55
            cBuffers(1) = &H55
            cBuffers(2) = &H8
            cBuffers(3) = 0
            cBuffers(4) = 0
            cBuffers(5) = 0
            cBuffers(6) = &HAA
            cBuffers(7) = &HAA
            ftstatus = ModulFtd2XX.FT_Write(FT_Handle, cBuffers, 8, numitem)
        End If
        If ModulFtd2XX.FT_Description = "MEDGT" Then
            ' Only "MEDGT" passes True; every other description passes False.
            Call ChangeToolMacStatus(True)
        Else
            Call ChangeToolMacStatus(False)
        End If

        iniPanResearch()
        PanResearch.Visible = (False)

        ' VerifyTable_Field runs before the patient query, which selects the patientFields columns
        ' with the highest 标识 first.
        VerifyTable_Field()
        Try
            sSQL = "select " & patientFields & " from Patient order by 标识 desc"
            Call inidgPatient(dgPatient, sSQL, "Patient")

            Call iniDoctor()
            Call iniTankPressure()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "读取患者信息ERROR")
        End Try
        Call IniFormButtonInfo()
        ' The index is reset before the timer is enabled, because from then on DataDisposeTimer
        ' fires every 100 ms.
        MainFormDataProssIndex = 0
        Me.DataDisposeTimer.Interval = 100
        Me.DataDisposeTimer.Enabled = True

        RefreshProjectConfiguration()

        Try
            sSQL = "select shang,xia from pz where 编号=1"
            ' If pz has several rows with 编号=1, the loop leaves the values of the last one; with
            ' no rows, both values keep what they held before.
            oleDbReader = clsClass1.DataReader(oleDbConnection1, sSQL)
            If oleDbReader.HasRows Then
                While oleDbReader.Read()
                    DropCatheterValue = oleDbReader.GetValue(0)
                    anoDropCatheterValue = oleDbReader.GetValue(1)
                End While
            End If
            oleDbReader.Close()
        Catch ex As Exception
            ' The reader is closed here as well, so a failed read does not leave it open on the
            ' shared connection.
            If oleDbReader IsNot Nothing AndAlso Not oleDbReader.IsClosed Then oleDbReader.Close()
            MessageBox.Show(ex.Message.ToString, "检查数据库完整性ERROR")
        End Try
        Call Variable()

        If ModulFtd2XX.FT_Description = "MEDGT" Then
            ' Solid catheter parameters are reset only for MEDGT, after Variable has run.
            Call IniSolidCatheterParameter()
        End If
        '判断是否有校准腔
        If clsClass1.CALJIAO(True) = False And (ModulFtd2XX.FT_Description = "USB MDG-08A" Or ModulFtd2XX.FT_Description = "MEDGT") Then
            ' VB And/Or do not short-circuit, so CALJIAO(True) is evaluated for every device, but
            ' the prompt and settings dialog appear only for "USB MDG-08A" or "MEDGT".
            MsgBox("请配置校准腔")
            instfrmSystemSetParameter = New frmSystemSetParameter
            instfrmSystemSetParameter.ShowDialog()
        End If

        ' The Bluetooth timer is enabled as the final startup step.
        Me.BlueToothTimer.Enabled = (True)

    End Sub

    ''' <summary>
    ''' Each block adds one column, and only when TableHasField returns False for that table and column. Fill
    ''' is used here just to run the ALTER statement.
    ''' </summary>
    Private Sub IniFieldData()
        ' Each column check stands alone: a failed ALTER shows an error and the next check still
        ' runs, and each successful ALTER shows its own success message, so a database missing all
        ' four columns shows up to four dialogs.
        Dim strSQL As String

        '数据库添加生物反馈训练数据字段 2013年2月4日22:54:30
        If TableHasField("BIOMResult", "训练数据") = False Then
            strSQL = "ALTER TABLE BIOMResult ADD COLUMN 训练数据 ntext"
            Try
                ds = New System.Data.DataSet()
                ds.Clear()
                oleDbAdp = New OleDbDataAdapter(strSQL, oleDbConnection1)
                oleDbAdp.Fill(ds, "BIOMResult")
                MessageBox.Show("数据库添加BIOMResult表中‘训练数据’字段，成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("数据库添加BIOMResult表中‘训练数据’字段出错！", ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        '数据库添加生物反馈训练数据字段 2013年2月4日22:54:30

        '数据库添加是否测压测试时间字段 2013年7月31日13:52:13
        If TableHasField("Study", "开始时间") = False Then
            ' Start and end time are checked separately, so a Study table missing only one of them
            ' gains just that column.
            strSQL = "ALTER TABLE Study ADD COLUMN 开始时间 date"
            Try
                ds = New System.Data.DataSet()
                ds.Clear()
                oleDbAdp = New OleDbDataAdapter(strSQL, oleDbConnection1)
                oleDbAdp.Fill(ds, "Study")
                MessageBox.Show("数据库添加Study表中‘开始时间’字段，成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("数据库添加Study表中‘开始时间’字段出错！", ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        If TableHasField("Study", "结束时间") = False Then
            strSQL = "ALTER TABLE Study ADD COLUMN 结束时间 date"
            Try
                ds = New System.Data.DataSet()
                ds.Clear()
                oleDbAdp = New OleDbDataAdapter(strSQL, oleDbConnection1)
                oleDbAdp.Fill(ds, "Study")
                MessageBox.Show("数据库添加Study表中‘结束时间’字段，成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("数据库添加Study表中‘结束时间’字段出错！", ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        If TableHasField("Patient", "其他症状") = False Then
            strSQL = "ALTER TABLE Patient ADD COLUMN 其他症状 varchar(255)"
            Try
                ds = New System.Data.DataSet()
                ds.Clear()
                oleDbAdp = New OleDbDataAdapter(strSQL, oleDbConnection1)
                oleDbAdp.Fill(ds, "Patient")
                MessageBox.Show("数据库添加Patient表中‘其他症状’字段，成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("数据库添加Patient表中‘其他症状’字段出错！", ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        '数据库添加是否测压测试时间字段 2013年7月31日13:52:13
    End Sub

    Private Sub IniSolidCatheterParameter()
        With m_SolidCP
            ' ReDim with upper bound 36 gives each array 37 elements, indices 0 through 36, which
            ' the loop below covers exactly.
            ReDim .b(36)
            .bStatus = False
            .fRealtimeT = 0
            .fTbaseline = 0
            ReDim .k(36)
            .kT = 1
            .m_Conamp = 1.1
            ReDim .t(36)
        End With

        ' After this loop every k(i) is 1 and every b(i) and t(i) is 0.
        For i As Integer = 0 To 36
            With m_SolidCP
                .b(i) = 0
                .k(i) = 1
                .t(i) = 0
            End With
        Next

    End Sub

    Private Sub RefreshProjectConfiguration()
        ' The flags start False and stay False if GetOperateProject cannot read the configuration;
        ' then cmbPrograme is empty and cmbOperationtype holds only "所有测压".
        Dim boEso As Boolean = False
        Dim boAno As Boolean = False
        Dim boCio As Boolean = False
        Call GetOperateProject(boEso, boAno, boCio)

        cmbPrograme.Items.Clear()
        cmbOperationtype.Items.Clear()

        ' 食管测压 goes into cmbPrograme only for the "液态" catheter style but into cmbOperationtype
        ' whenever it is enabled. For example, with eso and bio enabled and a non-liquid catheter,
        ' cmbPrograme holds [生物反馈] and cmbOperationtype holds [食管测压, 生物反馈, 所有测压].
        If boEso And m_CatheterStyle = "液态" Then
            cmbPrograme.Items.Add("食管测压")
        End If

        If boEso Then
            cmbOperationtype.Items.Add("食管测压")
        End If

        If boAno Then
            cmbPrograme.Items.Add("肛直肠测压")
            cmbOperationtype.Items.Add("肛直肠测压")
        End If

        If boCio Then
            cmbPrograme.Items.Add("生物反馈")
            cmbOperationtype.Items.Add("生物反馈")
        End If
        ' "所有测压" is always added last, and only to cmbOperationtype.
        cmbOperationtype.Items.Add("所有测压")
    End Sub

    '检查项目配置
    Private Sub tspMenuCProjectSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuCProjectSetup.Click
        Using instfrmProjectSetup As New frmProjectSetup
            ' The combo boxes are rebuilt only when the dialog returns OK; Using disposes the
            ' dialog in either case.
            If instfrmProjectSetup.ShowDialog() = DialogResult.OK Then
                RefreshProjectConfiguration()
            End If
        End Using
    End Sub

    Private Sub GetOperateProject(ByRef beso As Boolean, ByRef bano As Boolean, ByRef bbio As Boolean)
        Dim i As Byte
        Dim iEso As Byte
        ' The three ByRef flags are changed only when OnExeInspectProject returns True;
        ' ConvertToInt then derives all three from the single iEso value.
        If clsClass1.OnExeInspectProject(i, iEso, True) Then
            clsClass1.ConvertToInt(iEso, beso, bano, bbio)
        End If
    End Sub

End Class

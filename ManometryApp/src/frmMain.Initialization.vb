' Initialization and setup helpers for the main manometry form. They open the Access database
' through clsClass1, add missing columns and widen column types, load colour and examination
' parameter settings, read one-line ini files under the startup path, connect to the FTDI device
' and show or hide controls to suit the connected device. Most methods share the form-level
' oleDbReader and oleDbConnection1, reopening and closing the reader for each query. LinkDatabase
' must run before any method that calls clsClass1, since it creates that object. IniFormButtonInfo
' acts on LinkDeviceOK, which LinkDevice sets. Failures are shown in a message box, and most
' handlers also write a row to the Eventlog table.
Imports System.IO
Imports System.Data.OleDb
Imports System.Threading
Imports System.Runtime.InteropServices
Imports ImageEvent.clsImgHelp
Imports System.Math
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Web

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets control visibility from FT_Description, and from iVersion when a device is linked. Any
    ''' description not matched below leaves the controls as they were. In the first two branches
    ''' btn1 is never touched, and btn2–btn8 are shown only for iVersion 1; other versions leave
    ''' those buttons unchanged.
    ''' </summary>
    Private Sub IniFormButtonInfo()
        If LinkDeviceOK Then
            If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                If iVersion = 1 Then
                    btn2.Visible = True
                    btn3.Visible = True
                    btn4.Visible = True
                    btn5.Visible = True
                    btn6.Visible = True
                    btn7.Visible = True
                    btn8.Visible = True
                End If
                btnOpenWaterBall.Visible = True
                btnCloseWaterBall.Visible = True

                If iVersion = 1 Then
                    ' Tank pressure is sent from the text box using the version 1 or version 2
                    ' routine. Any other iVersion value sends nothing.
                    TankPressure(txtTankPressure.Text)
                ElseIf iVersion = 2 Then
                    ' strError is passed to GetMDCONTankPressure but is not examined afterwards.
                    Dim strError As String = ""
                    GetMDCONTankPressure(strError, txtTankPressure.Text)
                End If

            ElseIf FT_Description = "GAP-24A" Then
                btn2.Visible = False
                btn3.Visible = False
                btn4.Visible = False
                btn5.Visible = False
                btn6.Visible = False
                btn7.Visible = False
                btn8.Visible = False

                btnOpenWaterBall.Visible = True
                btnCloseWaterBall.Visible = True
                If iVersion = 1 Then
                    TankPressure(txtTankPressure.Text)
                ElseIf iVersion = 2 Then
                    Dim strError As String = ""
                    GetMDCONTankPressure(strError, txtTankPressure.Text)
                End If

            ElseIf FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT" Then
                ' These two device descriptions hide every channel, water-ball, tank-pressure and
                ' push control, as well as Panel2.
                btn1.Visible = False
                btn2.Visible = False
                btn3.Visible = False
                btn4.Visible = False
                btn5.Visible = False
                btn6.Visible = False
                btn7.Visible = False
                btn8.Visible = False
                btnOpenWaterBall.Visible = False
                btnCloseWaterBall.Visible = False

                btnOpenWaterBall.Visible = False
                btnCloseWaterBall.Visible = False
                Label4.Visible = False
                txtTankPressure.Visible = False
                Label5.Visible = False
                btnTankPressure.Visible = False
                btnPush.Visible = False
                btnWater.Visible = False
                Panel2.Visible = False
            End If

        Else
            btn1.Visible = True
            btn2.Visible = True
            btn3.Visible = True
            btn4.Visible = True
            btn5.Visible = True
            btn6.Visible = True
            btn7.Visible = True
            btn8.Visible = True
        End If

        ' This check sits outside the LinkDeviceOK branch, so these status labels are hidden for
        ' these descriptions even when no device is linked.
        If FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT" Then
            ToolStripStatusLabel1.Visible = False
            ToolStripStatusLabel2.Visible = False
            ToolStripStatusLabel3.Visible = False
            ToolStripStatusLabel5.Visible = False
            tspLabDisplayTP.Visible = False
            tspLabDisplayPP.Visible = False
        End If

    End Sub
    '显示一次在线患者资料
    Public Sub DisplayRecordPatient()
        Dim sql_str As String
        ' Selects only requisitions with STATE>0, room '8' and the waiting status. The three
        ' selected columns guarantee that the column indexes 0 and 2 used below exist.
        sql_str = "select RID,姓名,性别 from T_ES_ExamiRequisition where STATE>0 and 诊室号='8' and 当前状态='等待'"
        dllYZ_PACS.iniDataGridView(dgPACSView, sql_str, "T_ES_ExamiRequisition")
        dgPACSView.Columns(0).Width = 30
        dgPACSView.Columns(2).Width = 50
    End Sub
    ''' <summary>
    ''' Upgrades the database schema in place. Each check opens a reader on the table, scans GetName
    ''' for the column and closes the reader, then issues ALTER TABLE only when the column is absent
    ''' or has the old type. A second run therefore finds everything present and changes nothing.
    ''' Because one Try wraps every check, the first exception skips all the remaining checks.
    ''' </summary>
    Private Sub VerifyTable_Field()
        Dim strSql As String
        Dim iNum As Integer
        Dim i As Integer
        Dim bFind As Boolean
        Try
            bFind = False
            strSql = "select * from hd"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            i = 0
            Do Until i > iNum - 1
                If oleDbReader.GetName(i) = "4" Then
                    bFind = True
                    Exit Do
                End If
                i = i + 1
            Loop
            ' The reader is closed before the ALTER so that the shared connection is free to run
            ' another command.
            oleDbReader.Close()
            If bFind = False Then
                strSql = "alter table hd add column 4 varchar(50)"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If

            strSql = "select * from ANOLoadingData"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            bFind = False
            i = 0
            Do Until i > iNum - 1
                If oleDbReader.GetName(i) = "窘迫感" Then
                    bFind = True
                    Exit Do
                End If
                i = i + 1
            Loop
            oleDbReader.Close()
            If bFind = False Then
                strSql = "alter table ANOLoadingData add column 窘迫感 varchar(50)"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If

            strSql = "select * from Patient"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            bFind = False
            i = 0
            Do Until i > iNum - 1
                If oleDbReader.GetName(i) = "住院号" Then
                    bFind = True
                    Exit Do
                End If
                i = i + 1
            Loop
            oleDbReader.Close()
            If bFind = False Then
                strSql = "alter table Patient add column 住院号 varchar(50)"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If

            '修改Patient数据表中年龄字段类型
            strSql = "select 年龄 from Patient"
            ' Only one field is selected, so the loop runs once and tests field 0. An Int32 age
            ' column is converted to Single, which allows fractional ages.
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            bFind = False
            i = 0
            Do Until i > iNum - 1
                If oleDbReader.GetFieldType(0).ToString = "System.Int32" Then
                    bFind = True
                End If
                i = i + 1
            Loop
            oleDbReader.Close()
            If bFind = True Then
                strSql = "ALTER TABLE Patient ALTER COLUMN 年龄 Single"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If

            strSql = "select * from pz"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            bFind = False
            ' Only the type of column index 1 is tested. When it is Int32, both shang and xia are
            ' converted to Single. A pz table with fewer than two columns throws here and skips
            ' every check that follows.
            If oleDbReader.GetFieldType(1).ToString = "System.Int32" Then
                bFind = True
            End If
            oleDbReader.Close()
            If bFind = True Then
                strSql = "ALTER TABLE pz ALTER COLUMN shang Single"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
                strSql = "ALTER TABLE pz ALTER COLUMN xia Single"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If

            '==========修改结论型报告中的诊断结果字段，统一于Text数据类型
            bFind = False
            strSql = "select * from ANOMResult"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            i = 0
            Do Until i > iNum - 1
                If oleDbReader.GetName(i) = "诊断结果" Then
                    Dim ty As String
                    ty = oleDbReader.GetFieldType(i).ToString
                    ' Any field type whose name differs from "System.Text" sets bFind, and the
                    ' ALTER to text follows.
                    If oleDbReader.GetFieldType(i).ToString <> "System.Text" Then
                        bFind = True
                        Exit Do
                    End If
                End If
                i = i + 1
            Loop
            oleDbReader.Close()
            If bFind = True Then
                strSql = "ALTER TABLE ANOMResult ALTER COLUMN 诊断结果 text"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If


            strSql = "select * from ESOMResult"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            bFind = False
            i = 0
            Do Until i > iNum - 1
                If oleDbReader.GetName(i) = "UES特性" Then
                    bFind = True
                    Exit Do
                End If
                i = i + 1
            Loop
            oleDbReader.Close()
            If bFind = False Then
                strSql = "alter table ESOMResult add column UES特性 varchar(50)"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If
            '=================Esomresult Add Column "日期"
            strSql = "select * from ESOMResult"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            bFind = False
            i = 0
            Do Until i > iNum - 1
                If oleDbReader.GetName(i) = "日期" Then
                    bFind = True
                    Exit Do
                End If
                i = i + 1
            Loop
            oleDbReader.Close()
            If bFind = False Then
                strSql = "alter table ESOMResult add column 日期 varchar(50)"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If

            strSql = "select * from ANOMResult"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            bFind = False
            i = 0
            Do Until i > iNum - 1
                If oleDbReader.GetName(i) = "日期" Then
                    bFind = True
                    Exit Do
                End If
                i = i + 1
            Loop
            oleDbReader.Close()
            If bFind = False Then
                strSql = "alter table ANOMResult add column 日期 varchar(50)"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If

            strSql = "select * from Patient"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
            iNum = oleDbReader.FieldCount
            bFind = False
            i = 0
            Do Until i > iNum - 1
                If oleDbReader.GetName(i) = "标识" Then
                    bFind = True
                    Exit Do
                End If
                i = i + 1
            Loop
            oleDbReader.Close()
            If bFind = False Then
                ' Counter is the Access autonumber type. The patient list in LinkLabel1_Click
                ' sorts on this column in descending order, so new rows come first.
                strSql = "alter table Patient add column 标识 Counter"
                clsClass1.DataExecuteNonQuery(oleDbConnection1, strSql)
            End If

        Catch ex As Exception
            ' The message appears once, for whichever check failed. Nothing is written to Eventlog
            ' here.
            MessageBox.Show(ex.Message, "检验字段_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills cmbField to suit the table name chosen in cmbTable. For the patient table, cmbField
    ''' lists every column name read from Patient. For diagnosis it holds two fixed entries and
    ''' ReTableName is set to AnalysisData. Any other choice only clears txtStrSql and leaves
    ''' cmbField and ReTableName as they were.
    ''' </summary>
    Private Sub iniPanResearch()
        Try
            Dim i As Integer
            i = 0
            txtStrSql.Text = ""
            Dim strABCD As String
            strABCD = cmbTable.Text
            Select Case strABCD
                Case "病人基本信息"
                    ReTableName = "Patient"
                    If ReTableName = "" Or ReTableName = Nothing Then
                        Exit Sub
                    End If
                    Dim strSql As String
                    strSql = "select * from " & ReTableName.ToString
                    oleDbReader = clsClass1.DataReader(oleDbConnection1, strSql)
                    Dim iNumFields As Integer
                    iNumFields = oleDbReader.FieldCount
                    ' The list is cleared before it is refilled, so choosing the same table again
                    ' does not add duplicate names.
                    cmbField.Items.Clear()
                    i = 0
                    Do Until i > iNumFields - 1
                        cmbField.Items.Add(oleDbReader.GetName(i).ToString)
                        i = i + 1
                    Loop
                    oleDbReader.Close()

                Case "病人诊断信息"
                    cmbField.Items.Clear()
                    ReTableName = "AnalysisData"
                    cmbField.Items.Add("结论\食管动力分析")
                    cmbField.Items.Add("结论\肛门直肠动力分析")
            End Select
        Catch ex As Exception
            ' Writes the failure to Eventlog with the short date, the module name and the message.
            ' Single quotes are doubled so the SQL literal stays intact: can't open becomes can''t
            ' open. If this insert itself throws, the exception leaves the handler and no message
            ' box appears.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                             "values('" & Format(Date.Now, "Short Date") & "','" & _
                                             "iniPanResearch" & "','" & _
                                             Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "iniPanResearch_Error")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the device once, or resets it if it is already open. On a first connection it calls
    ''' Linkdevice_FT245R with hardstr and, on success, sets read and write timeouts of 50 ms each.
    ''' When the device is already linked, FT_ResetDevice is called instead and its status is
    ''' ignored. An exception leaves LinkDeviceOK unchanged.
    ''' </summary>
    Public Sub LinkDevice()
        Try
            If Not LinkDeviceOK Then
                If ModulFtd2XX.Linkdevice_FT245R(hardstr) Then

                    If FT_SetTimeouts(FT_Handle, 50, 50) = FT_STATUS.FT_OK Then
                    End If
                    ' LinkDeviceOK becomes True whatever status FT_SetTimeouts returned, because
                    ' its If block is empty.
                    LinkDeviceOK = True
                Else
                    LinkDeviceOK = False
                End If
            Else
                Dim ftstatus As FT_STATUS = FT_ResetDevice(FT_Handle)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                         "values('" & Format(Date.Now, "Short Date") & "','" & _
                                         "LinkDevice" & "','" & _
                                         Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "LinkDevice_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Applies one-time UI setup and defaults: panel colours, a maximized window, the logo at the
    ''' right edge of ToolStrip1, default doctor and operator names, channel button colours and
    ''' timers, followed by the settings loaders. One Try covers all of it, so an exception skips
    ''' every step after the one that failed.
    ''' </summary>
    Private Sub Variable()
        Try
            Panleft.BackColor = Color.FromArgb(107, 132, 220)
            Panleft1.BackColor = Color.FromArgb(214, 223, 247)
            Panleft2.BackColor = Color.FromArgb(214, 223, 247)
            Panleft3.BackColor = Color.FromArgb(214, 223, 247)
            Panleft4.BackColor = Color.FromArgb(214, 223, 247)
            Panleft5.BackColor = Color.FromArgb(214, 223, 247)
            WindowState = FormWindowState.Maximized
            Pic_Log.Left = ToolStrip1.Width - Pic_Log.Width
            Pic_Log.Top = ToolStrip1.Top

            Dim fileinfo As String
            Dim reader As StreamReader
            ' The default doctor is the first line of this file. The file is deleted after it is
            ' read, and ChboxDoctor is checked, so later starts without a new file keep the
            ' designer defaults.
            fileinfo = Application.StartupPath & "\ini\inichBoxDoctor.ini"
            If File.Exists(fileinfo) Then
                reader = File.OpenText(fileinfo)
                strDefaultDoctor = reader.ReadLine
                cmbDoctor.Text = strDefaultDoctor
                strDoctorName = cmbDoctor.Text
                reader.Close()
                File.Delete(fileinfo)
                ChboxDoctor.Checked = True
            End If

            ' Works the same way as the doctor file, filling cmbNurse and strOperateName from the
            ' file's first line.
            fileinfo = Application.StartupPath & "\ini\inichBoxNurse.ini"
            If File.Exists(fileinfo) Then
                reader = File.OpenText(fileinfo)
                strDefaultNurse = reader.ReadLine
                cmbNurse.Text = strDefaultNurse
                strOperateName = cmbNurse.Text
                reader.Close()
                File.Delete(fileinfo)
                ChBoxNurse.Checked = True
            End If

            btn1.BackColor = Color.Red
            btn2.BackColor = Color.Red
            btn3.BackColor = Color.Red
            btn4.BackColor = Color.Red
            btn5.BackColor = Color.Red
            btn6.BackColor = Color.Red
            btn7.BackColor = Color.Red
            btn8.BackColor = Color.Red

            Dim i As Integer
            i = 0
            ' Each of the eight channels, 0 to 7, starts with iniAverageLow 0 and
            ' iniCalibrationIndex 1.
            For i = 0 To 7
                iniAverageLow(i) = 0
                iniCalibrationIndex(i) = 1
            Next
            ValueY = 100
            ValueX = 60
            ScaleY = 1.0
            ScaleX = 1.0
            ReadTableColWidth()
            PanLoadPrograme.Visible = False
            ' Centres the loading panel over dgPatient using integer division. For example, a grid
            ' 800 wide and a panel 300 wide give a left position of (800−300)\2 = 250.
            PanLoadPrograme.Location = New Point((dgPatient.Width - PanLoadPrograme.Width) \ 2, (dgPatient.Height - PanLoadPrograme.Height) \ 2)
            ' The progress bar is given a maximum of 3000. TimeLoad is set to a 100 ms interval
            ' but left disabled, while RealTime starts now and ticks every second.
            PBarPrograme.Maximum = 3000
            TimeLoad.Enabled = False
            TimeLoad.Interval = 100
            RealTime.Interval = 1000
            RealTime.Enabled = True
            ' The colour setup runs before the oesophageal, anorectal and biofeedback parameters.
            ' Each loader falls back to its default initialisation when loading fails.
            Call iniGenralSetup()
            Call iniEsoParameter()
            Call iniAnoParameter()
            Call iniBioParameter()

            updateSplitContainerDir(False, SplitContainer1)
            updateSplitContainerDir(False, SplitContainer2)


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Variable_Error")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the colour settings, recreating the default set if loading fails. It then builds a pen
    ''' of width pen_size for each of the eight channel colours. WaveClr must hold at least ten
    ''' entries, because it also takes the background colour and the catheter colour at index 9.
    ''' </summary>
    Private Sub iniGenralSetup()
        Try
            Dim k As Integer
            k = 0
            Dim success As Boolean = clsClass1.LoadClrSetup()
            If success = False Then
                clsClass1.ReCreateSystemColorSet()

            End If

            k = 0
            Do Until k > 7
                WaveClr(k) = channelClr(k)
                WaveColor(k) = New System.Drawing.Pen(WaveClr(k), pen_size)
                k = k + 1
            Loop
            ' WaveClr takes the background colour at the Background slot and the catheter colour
            ' at index 9, but no pens are made for them.
            WaveClr(WaveColorIndex.Background) = channelBack
            WaveClr(9) = channelCatheter.fColor
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "iniGenralSetup_Error")
        End Try
    End Sub
    ''' <summary>
    ''' This loader has no Try. An exception here reaches the Catch in Variable, which then skips
    ''' the anorectal and biofeedback loaders and the split-container updates.
    ''' </summary>
    Private Sub iniEsoParameter()
        Dim success As Boolean = clsClass1.LoadEsoParameter()
        If Not success Then
            clsClass1.InitializationEsoParameter()
        End If
    End Sub
    Private Sub iniAnoParameter()
        Try
            Dim success As Boolean = clsClass1.LoadAnoParameter()
            If Not success Then
                clsClass1.InitializationAnoParameter()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub iniBioParameter()
        Try
            Dim success As Boolean = clsClass1.LoadBioParameter()
            If Not success Then
                clsClass1.InitializationBioParameter()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills cmbDoctor with people whose role is 医生 and cmbNurse with people whose role is 操作者;
    ''' both lists read the 医生名字 column. Items are appended without clearing first, so a second call
    ''' adds duplicate names.
    ''' </summary>
    Private Sub iniDoctor()
        Try

            Dim str_sql As String
            str_sql = "select 医生名字 from Person where 职务='医生'"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, str_sql)
            If oleDbReader.HasRows Then
                While oleDbReader.Read()
                    cmbDoctor.Items.Add(oleDbReader.GetValue(0).ToString)

                End While
            End If
            oleDbReader.Close()
            str_sql = "select 医生名字 from Person where 职务='操作者'"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, str_sql)
            If oleDbReader.HasRows Then
                While oleDbReader.Read()
                    cmbNurse.Items.Add(oleDbReader.GetValue(0).ToString)

                End While
            End If
            oleDbReader.Close()
            ' Only the first matching row is read. When no row matches strOperateName,
            ' strOperatePhone keeps its earlier value. Quotes in the name are doubled so the SQL
            ' literal stays intact.
            str_sql = "select 联系方式 from Person where 医生名字='" + Replace(strOperateName, "'", "''") + "'"
            oleDbReader = clsClass1.DataReader(oleDbConnection1, str_sql)
            While oleDbReader.Read()
                strOperatePhone = oleDbReader.GetValue(0).ToString
                Exit While
            End While
            oleDbReader.Close()
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                         "values('" & Format(Date.Now, "Short Date") & "','" & _
                                         "iniDoctor" & "','" & _
                                         Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "iniDoctor_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The tank pressure comes from the first line of the ini file. If the file is absent,
    ''' txtTankPressure and CurrentPressure are left as they were.
    ''' </summary>
    Private Sub iniTankPressure()
        Try
            If File.Exists(Application.StartupPath + "\ini\iniTankPressure.ini") = True Then
                Dim reader As StreamReader = File.OpenText(Application.StartupPath + "\ini\iniTankPressure.ini")
                txtTankPressure.Text = reader.ReadLine
                reader.Close()
                CurrentPressure = txtTankPressure.Text
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                         "values('" & Format(Date.Now, "Short Date") & "','" & _
                                         "iniTankPressure" & "','" & _
                                         Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "水箱压力初始化_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub inidgPatient(ByVal gdView As DataGridView, ByVal strSql As String, ByVal str_table As String)
        Dim t1 As DateTime = DateTime.Now
        clsClass1.iniDataGridView(gdView, strSql, str_table)
        Dim t2 As DateTime = DateTime.Now
        Dim tm As TimeSpan = t2 - t1
        Label18.Text = "当前共有" + gdView.RowCount.ToString + "条记录"

        If My.Application.Info.Copyright.Contains("天津") Then
            Label18.Text = Label18.Text + " 查询耗时：" + tm.TotalMilliseconds.ToString("0") + "ms"
        End If


        SetDataGridColWidth(gdView)
    End Sub
    '设置Column宽度
    Private Sub SetDataGridColWidth(ByVal gdView As DataGridView)
        Try
            Dim gdName As String
            Dim i As Integer
            gdName = gdView.Name.ToString
            Select Case gdName
                Case "dgPatient"
                    If File.Exists(Application.StartupPath + "\ini\iniLVPatient.ini") = True Then
                        Dim reader As StreamReader = File.OpenText(Application.StartupPath + "\ini\iniLVPatient.ini")
                        Try
                            Dim iNumColumns As Integer
                            iNumColumns = reader.ReadLine
                            For i = 0 To iNumColumns - 1
                                gdView.Columns(i).Width = reader.ReadLine
                            Next
                        Finally
                            ' Finally closes the file even when a width line fails to convert.
                            reader.Close()
                        End Try
                        ' bSetColumnsWidth is set only after every width has been applied without
                        ' error.
                        bSetColumnsWidth = True
                    End If
                Case "dgPatientData"
                    If File.Exists(Application.StartupPath + "\ini\iniLVChild.ini") = True Then
                        Dim reader As StreamReader = File.OpenText(Application.StartupPath + "\ini\iniLVChild.ini")
                        Try
                            Dim iNumColumns As Integer
                            iNumColumns = reader.ReadLine
                            For i = 0 To iNumColumns - 1
                                gdView.Columns(i).Width = reader.ReadLine
                            Next
                        Finally
                            reader.Close()
                        End Try
                        bSetColumnsWidth = True
                    End If
            End Select
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                         "values('" & Format(Date.Now, "Short Date") & "','" & _
                                         "SetDataGridColWidth" & "','" & _
                                         Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message.ToString, "SetDataGridColWidth_Error")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces clsClass1 with a new instance and opens the Access link. Every method that uses
    ''' clsClass1 depends on this running first.
    ''' </summary>
    Private Sub LinkDatabase()
        clsClass1 = New Class1
        clsClass1.LinkAccess()
    End Sub

    ''' <summary>
    ''' Opens the patient form modally, then reloads dgPatient with the patientFields columns,
    ''' newest 标识 first. If logging fails, the link text is used as the module name.
    ''' </summary>
    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        instfrmPatient = New frmPatient
        instfrmPatient.ShowDialog()
        Try
            Dim strSql As String
            strSql = "select " + patientFields + " from Patient order by 标识 desc"
            inidgPatient(dgPatient, strSql, "Patient")
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                         "values('" & Format(Date.Now, "Short Date") & "','" & _
                                         Replace(LinkLabel1.Text, "'", "''") & "','" & _
                                         Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "RefreshPatient_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '选择测压导管
    Private Sub LinkLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click
        ' The dialog is disposed once it closes. LabInformation changes only when bCatheterStatus
        ' is true; otherwise it keeps its previous text.
        instfrmMCatheter = New frmMCatheter
        instfrmMCatheter.ShowDialog()
        instfrmMCatheter.Dispose()
        If bCatheterStatus Then LabInformation.Text = strCatheterInformation
    End Sub

    '开始测压操作
    Private Sub LinkLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel3.Click
        ' Sends control to the menu handler for the selected programme, passing sender and e
        ' through. Any other text, including an empty one, shows a warning.
        Select Case cmbPrograme.Text
            Case "食管测压"
                tspMenuESOM_Click(sender, e)
            Case "肛直肠测压"
                tspMenuANOM_Click(sender, e)
            Case "生物反馈"
                tspMenuBio_Click(sender, e)
            Case Else
                MessageBox.Show("请在测压流程中，在选择测压程序中，请选择测压程序！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

End Class

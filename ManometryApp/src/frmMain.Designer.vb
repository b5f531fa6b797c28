Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspLabDisplayTP = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspLabDisplayPP = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspLinkStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspLabelError = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspBatteryName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspBarBatteryPower = New System.Windows.Forms.ToolStripProgressBar()
        Me.tspLabelBatteryValue = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.文件FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuPatient = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuDoctor = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuCatheter = New System.Windows.Forms.ToolStripMenuItem()
        Me.stpMenuDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuCusInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspMenuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuSystemDiagnose = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuTankPressure = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspCatheterJu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenu_Diagnose = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenu_Parameter = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuSystemset = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuAnoSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.操作OToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuESOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuANOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuBio = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuEGG = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspVirtualBio = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenu_fu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenu_gang = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenu_SAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.分析AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuAnaESOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspAnaANOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuPH = New System.Windows.Forms.ToolStripMenuItem()
        Me.工具TToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuBT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuBTSetMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuBTResearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuBTExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspMenuBTUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuRestartReceive = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuRestartSender = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspMenuBTBattery = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuBTCatheterInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuBTStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.stpMenuResetBluetooth = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuCloseBluetooth = New System.Windows.Forms.ToolStripMenuItem()
        Me.检查设备ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新增项目ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.支持蓝牙摇控器ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuAmpLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuEquControl = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuEventlog = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenu_update = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuCProjectSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.帮助HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.技术支持ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMenuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.故障排除EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.软件注册ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tspPatient = New System.Windows.Forms.ToolStripButton()
        Me.tspDoctor = New System.Windows.Forms.ToolStripButton()
        Me.tspCatheter = New System.Windows.Forms.ToolStripButton()
        Me.tspTankSet = New System.Windows.Forms.ToolStripButton()
        Me.tspEquipment = New System.Windows.Forms.ToolStripButton()
        Me.tspReport = New System.Windows.Forms.ToolStripButton()
        Me.tspAnalysis = New System.Windows.Forms.ToolStripButton()
        Me.tspResearch = New System.Windows.Forms.ToolStripButton()
        Me.tspSet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspBtnSMac = New System.Windows.Forms.ToolStripButton()
        Me.tspcmbTBList = New System.Windows.Forms.ToolStripComboBox()
        Me.tspBtnWMac = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.Panleft = New System.Windows.Forms.Panel()
        Me.PanResearch = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtStrSql = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbField = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbTable = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Panleft5 = New System.Windows.Forms.Panel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panleft4 = New System.Windows.Forms.Panel()
        Me.LabInformation = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Panleft3 = New System.Windows.Forms.Panel()
        Me.cmbPrograme = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panleft2 = New System.Windows.Forms.Panel()
        Me.ChBoxNurse = New System.Windows.Forms.CheckBox()
        Me.cmbNurse = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ChboxDoctor = New System.Windows.Forms.CheckBox()
        Me.cmbDoctor = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panleft1 = New System.Windows.Forms.Panel()
        Me.LabName = New System.Windows.Forms.Label()
        Me.LabNumber = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btnWater = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn8 = New System.Windows.Forms.Button()
        Me.btnPush = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btnCloseWaterBall = New System.Windows.Forms.Button()
        Me.btn7 = New System.Windows.Forms.Button()
        Me.btnOpenWaterBall = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.btnTankPressure = New System.Windows.Forms.Button()
        Me.txtTankPressure = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.RightMenu_Parent = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RMCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.RMCheck_ESOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.RMCheck_ANOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.RMCheck_BIOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.RightMenu_Child = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RMDeleteData = New System.Windows.Forms.ToolStripMenuItem()
        Me.RMAnalysis = New System.Windows.Forms.ToolStripMenuItem()
        Me.RMReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.RMExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorPro = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TimeLoad = New System.Windows.Forms.Timer(Me.components)
        Me.Pic_Log = New System.Windows.Forms.PictureBox()
        Me.RealTime = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.PanLoadPrograme = New System.Windows.Forms.Panel()
        Me.LabLoadName = New System.Windows.Forms.Label()
        Me.PBarPrograme = New System.Windows.Forms.ProgressBar()
        Me.LabProName = New System.Windows.Forms.Label()
        Me.dgPatient = New System.Windows.Forms.DataGridView()
        Me.PanelPCAS = New System.Windows.Forms.Panel()
        Me.dgPACSView = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.labJCH = New System.Windows.Forms.Label()
        Me.labKH = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnYZPACS_Refresh = New System.Windows.Forms.Button()
        Me.btnYZPACS_OK = New System.Windows.Forms.Button()
        Me.cmbOperationtype = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.dgPatientData = New System.Windows.Forms.DataGridView()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.DataDisposeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BlueToothTimer = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panleft.SuspendLayout()
        Me.PanResearch.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panleft5.SuspendLayout()
        Me.Panleft4.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panleft3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panleft2.SuspendLayout()
        Me.Panleft1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.RightMenu_Parent.SuspendLayout()
        Me.RightMenu_Child.SuspendLayout()
        CType(Me.ErrorPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Log, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.PanLoadPrograme.SuspendLayout()
        CType(Me.dgPatient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPCAS.SuspendLayout()
        CType(Me.dgPACSView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgPatientData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tspLabDisplayTP, Me.ToolStripStatusLabel5, Me.ToolStripStatusLabel3, Me.tspLabDisplayPP, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel6, Me.tspLinkStatus, Me.ToolStripStatusLabel7, Me.ToolStripStatusLabel8, Me.tspLabelError, Me.ToolStripStatusLabel9, Me.tspBatteryName, Me.tspBarBatteryPower, Me.tspLabelBatteryValue})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 675)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1232, 24)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(112, 19)
        Me.ToolStripStatusLabel1.Text = "水箱压力监测："
        '
        'tspLabDisplayTP
        '
        Me.tspLabDisplayTP.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspLabDisplayTP.ForeColor = System.Drawing.Color.Blue
        Me.tspLabDisplayTP.Name = "tspLabDisplayTP"
        Me.tspLabDisplayTP.Size = New System.Drawing.Size(14, 19)
        Me.tspLabDisplayTP.Text = "0"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripStatusLabel5.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(49, 19)
        Me.ToolStripStatusLabel5.Text = "Kpa   "
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripStatusLabel3.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(127, 19)
        Me.ToolStripStatusLabel3.Text = "储气罐压力监测："
        '
        'tspLabDisplayPP
        '
        Me.tspLabDisplayPP.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspLabDisplayPP.ForeColor = System.Drawing.Color.Blue
        Me.tspLabDisplayPP.Name = "tspLabDisplayPP"
        Me.tspLabDisplayPP.Size = New System.Drawing.Size(14, 19)
        Me.tspLabDisplayPP.Text = "0"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripStatusLabel2.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(28, 19)
        Me.ToolStripStatusLabel2.Text = "Kpa"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(56, 19)
        Me.ToolStripStatusLabel4.Text = "            "
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripStatusLabel6.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(112, 19)
        Me.ToolStripStatusLabel6.Text = "设备连接状态："
        '
        'tspLinkStatus
        '
        Me.tspLinkStatus.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspLinkStatus.ForeColor = System.Drawing.Color.Blue
        Me.tspLinkStatus.Name = "tspLinkStatus"
        Me.tspLinkStatus.Size = New System.Drawing.Size(105, 19)
        Me.tspLinkStatus.Text = "设备连接失败！"
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(20, 19)
        Me.ToolStripStatusLabel7.Text = "   "
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripStatusLabel8.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Size = New System.Drawing.Size(82, 19)
        Me.ToolStripStatusLabel8.Text = "系统提示："
        '
        'tspLabelError
        '
        Me.tspLabelError.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspLabelError.ForeColor = System.Drawing.Color.Blue
        Me.tspLabelError.Name = "tspLabelError"
        Me.tspLabelError.Size = New System.Drawing.Size(56, 19)
        Me.tspLabelError.Text = "ToolStr"
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(0, 19)
        '
        'tspBatteryName
        '
        Me.tspBatteryName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspBatteryName.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.tspBatteryName.Name = "tspBatteryName"
        Me.tspBatteryName.Size = New System.Drawing.Size(68, 19)
        Me.tspBatteryName.Text = "电池电量"
        '
        'tspBarBatteryPower
        '
        Me.tspBarBatteryPower.Name = "tspBarBatteryPower"
        Me.tspBarBatteryPower.Size = New System.Drawing.Size(50, 18)
        '
        'tspLabelBatteryValue
        '
        Me.tspLabelBatteryValue.Name = "tspLabelBatteryValue"
        Me.tspLabelBatteryValue.Size = New System.Drawing.Size(26, 19)
        Me.tspLabelBatteryValue.Text = "0%"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件FToolStripMenuItem, Me.tspMenuSystemDiagnose, Me.操作OToolStripMenuItem, Me.分析AToolStripMenuItem, Me.工具TToolStripMenuItem, Me.帮助HToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(1232, 25)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '文件FToolStripMenuItem
        '
        Me.文件FToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspMenuPatient, Me.tspMenuDoctor, Me.tspMenuCatheter, Me.stpMenuDatabase, Me.tspMenuCusInfo, Me.ToolStripMenuItem1, Me.tspMenuExit})
        Me.文件FToolStripMenuItem.Name = "文件FToolStripMenuItem"
        Me.文件FToolStripMenuItem.Size = New System.Drawing.Size(82, 21)
        Me.文件FToolStripMenuItem.Text = "文件管理(&F)"
        '
        'tspMenuPatient
        '
        Me.tspMenuPatient.Image = My.Resources._1
        Me.tspMenuPatient.Name = "tspMenuPatient"
        Me.tspMenuPatient.Size = New System.Drawing.Size(168, 28)
        Me.tspMenuPatient.Text = "病人管理(&P)"
        '
        'tspMenuDoctor
        '
        Me.tspMenuDoctor.Image = CType(resources.GetObject("tspMenuDoctor.Image"), System.Drawing.Image)
        Me.tspMenuDoctor.Name = "tspMenuDoctor"
        Me.tspMenuDoctor.Size = New System.Drawing.Size(168, 28)
        Me.tspMenuDoctor.Text = "医生管理(&D)"
        '
        'tspMenuCatheter
        '
        Me.tspMenuCatheter.Image = CType(resources.GetObject("tspMenuCatheter.Image"), System.Drawing.Image)
        Me.tspMenuCatheter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspMenuCatheter.Name = "tspMenuCatheter"
        Me.tspMenuCatheter.Size = New System.Drawing.Size(168, 28)
        Me.tspMenuCatheter.Text = "测压导管管理(&C)"
        '
        'stpMenuDatabase
        '
        Me.stpMenuDatabase.Name = "stpMenuDatabase"
        Me.stpMenuDatabase.Size = New System.Drawing.Size(168, 28)
        Me.stpMenuDatabase.Text = "数据库管理(&M)"
        '
        'tspMenuCusInfo
        '
        Me.tspMenuCusInfo.Name = "tspMenuCusInfo"
        Me.tspMenuCusInfo.Size = New System.Drawing.Size(168, 28)
        Me.tspMenuCusInfo.Text = "客户信息注册(&I)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(165, 6)
        '
        'tspMenuExit
        '
        Me.tspMenuExit.Image = CType(resources.GetObject("tspMenuExit.Image"), System.Drawing.Image)
        Me.tspMenuExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspMenuExit.Name = "tspMenuExit"
        Me.tspMenuExit.Size = New System.Drawing.Size(168, 28)
        Me.tspMenuExit.Text = "退  出(&X)"
        '
        'tspMenuSystemDiagnose
        '
        Me.tspMenuSystemDiagnose.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspMenuTankPressure, Me.tspMenuFind, Me.tspCatheterJu, Me.tspMenuColor, Me.tspMenu_Diagnose, Me.tspMenu_Parameter, Me.tspMenuSystemset, Me.tspMenuAnoSetup})
        Me.tspMenuSystemDiagnose.Name = "tspMenuSystemDiagnose"
        Me.tspMenuSystemDiagnose.Size = New System.Drawing.Size(59, 21)
        Me.tspMenuSystemDiagnose.Text = "编辑(&E)"
        '
        'tspMenuTankPressure
        '
        Me.tspMenuTankPressure.Image = CType(resources.GetObject("tspMenuTankPressure.Image"), System.Drawing.Image)
        Me.tspMenuTankPressure.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspMenuTankPressure.Name = "tspMenuTankPressure"
        Me.tspMenuTankPressure.Size = New System.Drawing.Size(193, 28)
        Me.tspMenuTankPressure.Text = "设置水箱压力(&T)"
        Me.tspMenuTankPressure.Visible = False
        '
        'tspMenuFind
        '
        Me.tspMenuFind.Image = CType(resources.GetObject("tspMenuFind.Image"), System.Drawing.Image)
        Me.tspMenuFind.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspMenuFind.Name = "tspMenuFind"
        Me.tspMenuFind.Size = New System.Drawing.Size(193, 28)
        Me.tspMenuFind.Text = "病人信息查找(&F)"
        '
        'tspCatheterJu
        '
        Me.tspCatheterJu.Name = "tspCatheterJu"
        Me.tspCatheterJu.Size = New System.Drawing.Size(193, 28)
        Me.tspCatheterJu.Text = "设置导管拉动距离(&D)"
        '
        'tspMenuColor
        '
        Me.tspMenuColor.Name = "tspMenuColor"
        Me.tspMenuColor.Size = New System.Drawing.Size(193, 28)
        Me.tspMenuColor.Text = "波形颜色"
        '
        'tspMenu_Diagnose
        '
        Me.tspMenu_Diagnose.Image = My.Resources.gif00001
        Me.tspMenu_Diagnose.Name = "tspMenu_Diagnose"
        Me.tspMenu_Diagnose.Size = New System.Drawing.Size(193, 28)
        Me.tspMenu_Diagnose.Text = "系统诊断"
        '
        'tspMenu_Parameter
        '
        Me.tspMenu_Parameter.Name = "tspMenu_Parameter"
        Me.tspMenu_Parameter.Size = New System.Drawing.Size(193, 28)
        Me.tspMenu_Parameter.Text = "系统选项"
        '
        'tspMenuSystemset
        '
        Me.tspMenuSystemset.Name = "tspMenuSystemset"
        Me.tspMenuSystemset.Size = New System.Drawing.Size(193, 28)
        Me.tspMenuSystemset.Text = "系统设置"
        '
        'tspMenuAnoSetup
        '
        Me.tspMenuAnoSetup.Name = "tspMenuAnoSetup"
        Me.tspMenuAnoSetup.Size = New System.Drawing.Size(193, 28)
        Me.tspMenuAnoSetup.Text = "肛直肠分析参数设置"
        '
        '操作OToolStripMenuItem
        '
        Me.操作OToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspMenuESOM, Me.tspMenuANOM, Me.tspMenuBio, Me.tspMenuEGG, Me.tspVirtualBio, Me.tspMenu_fu, Me.tspMenu_gang, Me.tspMenu_SAS})
        Me.操作OToolStripMenuItem.Name = "操作OToolStripMenuItem"
        Me.操作OToolStripMenuItem.Size = New System.Drawing.Size(62, 21)
        Me.操作OToolStripMenuItem.Text = "操作(&O)"
        '
        'tspMenuESOM
        '
        Me.tspMenuESOM.Image = My.Resources.ce
        Me.tspMenuESOM.Name = "tspMenuESOM"
        Me.tspMenuESOM.Size = New System.Drawing.Size(167, 22)
        Me.tspMenuESOM.Text = "食管测压(&E)"
        '
        'tspMenuANOM
        '
        Me.tspMenuANOM.Image = My.Resources.ce
        Me.tspMenuANOM.Name = "tspMenuANOM"
        Me.tspMenuANOM.Size = New System.Drawing.Size(167, 22)
        Me.tspMenuANOM.Text = "肛直肠测压(&A)"
        '
        'tspMenuBio
        '
        Me.tspMenuBio.Image = My.Resources.ce
        Me.tspMenuBio.Name = "tspMenuBio"
        Me.tspMenuBio.Size = New System.Drawing.Size(167, 22)
        Me.tspMenuBio.Text = "生物反馈(&B)"
        '
        'tspMenuEGG
        '
        Me.tspMenuEGG.Name = "tspMenuEGG"
        Me.tspMenuEGG.Size = New System.Drawing.Size(167, 22)
        Me.tspMenuEGG.Text = "胃电图(&W)"
        Me.tspMenuEGG.Visible = False
        '
        'tspVirtualBio
        '
        Me.tspVirtualBio.Name = "tspVirtualBio"
        Me.tspVirtualBio.Size = New System.Drawing.Size(167, 22)
        Me.tspVirtualBio.Text = "虚拟生物反馈(&V)"
        Me.tspVirtualBio.Visible = False
        '
        'tspMenu_fu
        '
        Me.tspMenu_fu.Name = "tspMenu_fu"
        Me.tspMenu_fu.Size = New System.Drawing.Size(167, 22)
        Me.tspMenu_fu.Text = "腹压训练(&F)"
        Me.tspMenu_fu.Visible = False
        '
        'tspMenu_gang
        '
        Me.tspMenu_gang.Name = "tspMenu_gang"
        Me.tspMenu_gang.Size = New System.Drawing.Size(167, 22)
        Me.tspMenu_gang.Text = "肛门松驰训练(&G)"
        Me.tspMenu_gang.Visible = False
        '
        'tspMenu_SAS
        '
        Me.tspMenu_SAS.Name = "tspMenu_SAS"
        Me.tspMenu_SAS.Size = New System.Drawing.Size(167, 22)
        Me.tspMenu_SAS.Text = "SAS/SDS检测(&D)"
        '
        '分析AToolStripMenuItem
        '
        Me.分析AToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspMenuAnaESOM, Me.tspAnaANOM, Me.tspMenuPH})
        Me.分析AToolStripMenuItem.Name = "分析AToolStripMenuItem"
        Me.分析AToolStripMenuItem.Size = New System.Drawing.Size(60, 21)
        Me.分析AToolStripMenuItem.Text = "分析(&A)"
        '
        'tspMenuAnaESOM
        '
        Me.tspMenuAnaESOM.Image = My.Resources.ce
        Me.tspMenuAnaESOM.Name = "tspMenuAnaESOM"
        Me.tspMenuAnaESOM.Size = New System.Drawing.Size(205, 22)
        Me.tspMenuAnaESOM.Text = "食管动力分析(&E)"
        '
        'tspAnaANOM
        '
        Me.tspAnaANOM.Image = My.Resources.ce
        Me.tspAnaANOM.Name = "tspAnaANOM"
        Me.tspAnaANOM.Size = New System.Drawing.Size(205, 22)
        Me.tspAnaANOM.Text = "肛直肠动力分析(&A)"
        '
        'tspMenuPH
        '
        Me.tspMenuPH.Image = My.Resources.ce
        Me.tspMenuPH.Name = "tspMenuPH"
        Me.tspMenuPH.Size = New System.Drawing.Size(205, 22)
        Me.tspMenuPH.Text = "24小时PH值监测分析(&P)"
        Me.tspMenuPH.Visible = False
        '
        '工具TToolStripMenuItem
        '
        Me.工具TToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspMenuLink, Me.tspMenuBT, Me.stpMenuResetBluetooth, Me.tspMenuCloseBluetooth, Me.检查设备ToolStripMenuItem, Me.新增项目ToolStripMenuItem, Me.tspMenuAmpLink, Me.tspMenuEquControl, Me.tspMenuBack, Me.tspMenuEventlog, Me.tspMenu_update, Me.tspMenuCProjectSetup})
        Me.工具TToolStripMenuItem.Name = "工具TToolStripMenuItem"
        Me.工具TToolStripMenuItem.Size = New System.Drawing.Size(59, 21)
        Me.工具TToolStripMenuItem.Text = "工具(&T)"
        '
        'tspMenuLink
        '
        Me.tspMenuLink.Image = CType(resources.GetObject("tspMenuLink.Image"), System.Drawing.Image)
        Me.tspMenuLink.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspMenuLink.Name = "tspMenuLink"
        Me.tspMenuLink.Size = New System.Drawing.Size(219, 28)
        Me.tspMenuLink.Text = "连接设备(&S)"
        '
        'tspMenuBT
        '
        Me.tspMenuBT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspMenuBTSetMode, Me.tspMenuBTResearch, Me.tspMenuBTExit, Me.ToolStripMenuItem2, Me.tspMenuBTUser, Me.tspMenuRestartReceive, Me.tspMenuRestartSender, Me.ToolStripMenuItem3, Me.tspMenuBTBattery, Me.tspMenuBTCatheterInfo, Me.tspMenuBTStatus})
        Me.tspMenuBT.Name = "tspMenuBT"
        Me.tspMenuBT.Size = New System.Drawing.Size(219, 28)
        Me.tspMenuBT.Text = "蓝牙设备管理(&D)"
        '
        'tspMenuBTSetMode
        '
        Me.tspMenuBTSetMode.Name = "tspMenuBTSetMode"
        Me.tspMenuBTSetMode.Size = New System.Drawing.Size(152, 22)
        Me.tspMenuBTSetMode.Text = "蓝牙设置模式"
        '
        'tspMenuBTResearch
        '
        Me.tspMenuBTResearch.Name = "tspMenuBTResearch"
        Me.tspMenuBTResearch.Size = New System.Drawing.Size(152, 22)
        Me.tspMenuBTResearch.Text = "搜索蓝牙MAC"
        '
        'tspMenuBTExit
        '
        Me.tspMenuBTExit.Name = "tspMenuBTExit"
        Me.tspMenuBTExit.Size = New System.Drawing.Size(152, 22)
        Me.tspMenuBTExit.Text = "退出蓝牙设置"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(149, 6)
        '
        'tspMenuBTUser
        '
        Me.tspMenuBTUser.Name = "tspMenuBTUser"
        Me.tspMenuBTUser.Size = New System.Drawing.Size(152, 22)
        Me.tspMenuBTUser.Text = "用户采样模式"
        '
        'tspMenuRestartReceive
        '
        Me.tspMenuRestartReceive.Name = "tspMenuRestartReceive"
        Me.tspMenuRestartReceive.Size = New System.Drawing.Size(152, 22)
        Me.tspMenuRestartReceive.Text = "重启接收端"
        '
        'tspMenuRestartSender
        '
        Me.tspMenuRestartSender.Name = "tspMenuRestartSender"
        Me.tspMenuRestartSender.Size = New System.Drawing.Size(152, 22)
        Me.tspMenuRestartSender.Text = "重启发送端"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(149, 6)
        '
        'tspMenuBTBattery
        '
        Me.tspMenuBTBattery.Name = "tspMenuBTBattery"
        Me.tspMenuBTBattery.Size = New System.Drawing.Size(152, 22)
        Me.tspMenuBTBattery.Text = "电池电量"
        '
        'tspMenuBTCatheterInfo
        '
        Me.tspMenuBTCatheterInfo.Name = "tspMenuBTCatheterInfo"
        Me.tspMenuBTCatheterInfo.Size = New System.Drawing.Size(152, 22)
        Me.tspMenuBTCatheterInfo.Text = "导管信息"
        '
        'tspMenuBTStatus
        '
        Me.tspMenuBTStatus.Name = "tspMenuBTStatus"
        Me.tspMenuBTStatus.Size = New System.Drawing.Size(152, 22)
        Me.tspMenuBTStatus.Text = "状态信息"
        '
        'stpMenuResetBluetooth
        '
        Me.stpMenuResetBluetooth.Name = "stpMenuResetBluetooth"
        Me.stpMenuResetBluetooth.Size = New System.Drawing.Size(219, 28)
        Me.stpMenuResetBluetooth.Text = "重启蓝牙设备(&B)"
        '
        'tspMenuCloseBluetooth
        '
        Me.tspMenuCloseBluetooth.Name = "tspMenuCloseBluetooth"
        Me.tspMenuCloseBluetooth.Size = New System.Drawing.Size(219, 28)
        Me.tspMenuCloseBluetooth.Text = "关闭蓝牙设备(&C)"
        '
        '检查设备ToolStripMenuItem
        '
        Me.检查设备ToolStripMenuItem.Name = "检查设备ToolStripMenuItem"
        Me.检查设备ToolStripMenuItem.Size = New System.Drawing.Size(219, 28)
        Me.检查设备ToolStripMenuItem.Text = "检查设备"
        Me.检查设备ToolStripMenuItem.Visible = False
        '
        '新增项目ToolStripMenuItem
        '
        Me.新增项目ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.支持蓝牙摇控器ToolStripMenuItem})
        Me.新增项目ToolStripMenuItem.Image = CType(resources.GetObject("新增项目ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.新增项目ToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.新增项目ToolStripMenuItem.Name = "新增项目ToolStripMenuItem"
        Me.新增项目ToolStripMenuItem.Size = New System.Drawing.Size(219, 28)
        Me.新增项目ToolStripMenuItem.Text = "新增项目(&A)"
        Me.新增项目ToolStripMenuItem.Visible = False
        '
        '支持蓝牙摇控器ToolStripMenuItem
        '
        Me.支持蓝牙摇控器ToolStripMenuItem.Name = "支持蓝牙摇控器ToolStripMenuItem"
        Me.支持蓝牙摇控器ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.支持蓝牙摇控器ToolStripMenuItem.Text = "支持蓝牙摇控器"
        '
        'tspMenuAmpLink
        '
        Me.tspMenuAmpLink.Image = CType(resources.GetObject("tspMenuAmpLink.Image"), System.Drawing.Image)
        Me.tspMenuAmpLink.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspMenuAmpLink.Name = "tspMenuAmpLink"
        Me.tspMenuAmpLink.Size = New System.Drawing.Size(219, 28)
        Me.tspMenuAmpLink.Text = "放大器与8路水阀连接配置"
        Me.tspMenuAmpLink.Visible = False
        '
        'tspMenuEquControl
        '
        Me.tspMenuEquControl.Image = CType(resources.GetObject("tspMenuEquControl.Image"), System.Drawing.Image)
        Me.tspMenuEquControl.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspMenuEquControl.Name = "tspMenuEquControl"
        Me.tspMenuEquControl.Size = New System.Drawing.Size(219, 28)
        Me.tspMenuEquControl.Text = "设备控制器"
        '
        'tspMenuBack
        '
        Me.tspMenuBack.Name = "tspMenuBack"
        Me.tspMenuBack.Size = New System.Drawing.Size(219, 28)
        Me.tspMenuBack.Text = "数据备份恢复"
        '
        'tspMenuEventlog
        '
        Me.tspMenuEventlog.Name = "tspMenuEventlog"
        Me.tspMenuEventlog.Size = New System.Drawing.Size(219, 28)
        Me.tspMenuEventlog.Text = "事件日志查看"
        '
        'tspMenu_update
        '
        Me.tspMenu_update.Name = "tspMenu_update"
        Me.tspMenu_update.Size = New System.Drawing.Size(219, 28)
        Me.tspMenu_update.Text = "系统更新"
        '
        'tspMenuCProjectSetup
        '
        Me.tspMenuCProjectSetup.Name = "tspMenuCProjectSetup"
        Me.tspMenuCProjectSetup.Size = New System.Drawing.Size(219, 28)
        Me.tspMenuCProjectSetup.Text = "检查项目配置(&S)"
        '
        '帮助HToolStripMenuItem
        '
        Me.帮助HToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.技术支持ToolStripMenuItem, Me.tspMenuAbout, Me.tspMenuVersion, Me.tspMenuHelp, Me.故障排除EToolStripMenuItem, Me.软件注册ToolStripMenuItem})
        Me.帮助HToolStripMenuItem.Name = "帮助HToolStripMenuItem"
        Me.帮助HToolStripMenuItem.Size = New System.Drawing.Size(61, 21)
        Me.帮助HToolStripMenuItem.Text = "帮助(&H)"
        '
        '技术支持ToolStripMenuItem
        '
        Me.技术支持ToolStripMenuItem.Image = CType(resources.GetObject("技术支持ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.技术支持ToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.技术支持ToolStripMenuItem.Name = "技术支持ToolStripMenuItem"
        Me.技术支持ToolStripMenuItem.Size = New System.Drawing.Size(211, 28)
        Me.技术支持ToolStripMenuItem.Text = "技术支持(&T)"
        '
        'tspMenuAbout
        '
        Me.tspMenuAbout.Name = "tspMenuAbout"
        Me.tspMenuAbout.Size = New System.Drawing.Size(211, 28)
        Me.tspMenuAbout.Text = "关于ManometryApp(A)"
        '
        'tspMenuVersion
        '
        Me.tspMenuVersion.Name = "tspMenuVersion"
        Me.tspMenuVersion.Size = New System.Drawing.Size(211, 28)
        Me.tspMenuVersion.Text = "版本升级情况(&V)"
        '
        'tspMenuHelp
        '
        Me.tspMenuHelp.Name = "tspMenuHelp"
        Me.tspMenuHelp.Size = New System.Drawing.Size(211, 28)
        Me.tspMenuHelp.Text = "帮助文档(&H)"
        '
        '故障排除EToolStripMenuItem
        '
        Me.故障排除EToolStripMenuItem.Name = "故障排除EToolStripMenuItem"
        Me.故障排除EToolStripMenuItem.Size = New System.Drawing.Size(211, 28)
        Me.故障排除EToolStripMenuItem.Text = "故障排除(&E)"
        '
        '软件注册ToolStripMenuItem
        '
        Me.软件注册ToolStripMenuItem.Name = "软件注册ToolStripMenuItem"
        Me.软件注册ToolStripMenuItem.Size = New System.Drawing.Size(211, 28)
        Me.软件注册ToolStripMenuItem.Text = "软件注册"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspPatient, Me.tspDoctor, Me.tspCatheter, Me.tspTankSet, Me.tspEquipment, Me.tspReport, Me.tspAnalysis, Me.tspResearch, Me.tspSet, Me.ToolStripSeparator1, Me.tspBtnSMac, Me.tspcmbTBList, Me.tspBtnWMac, Me.ToolStripSeparator2, Me.tsbExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(1232, 50)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tspPatient
        '
        Me.tspPatient.Image = CType(resources.GetObject("tspPatient.Image"), System.Drawing.Image)
        Me.tspPatient.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspPatient.Name = "tspPatient"
        Me.tspPatient.Size = New System.Drawing.Size(76, 47)
        Me.tspPatient.Text = "病人管理"
        '
        'tspDoctor
        '
        Me.tspDoctor.Image = CType(resources.GetObject("tspDoctor.Image"), System.Drawing.Image)
        Me.tspDoctor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspDoctor.Name = "tspDoctor"
        Me.tspDoctor.Size = New System.Drawing.Size(76, 47)
        Me.tspDoctor.Text = "医生管理"
        '
        'tspCatheter
        '
        Me.tspCatheter.Image = CType(resources.GetObject("tspCatheter.Image"), System.Drawing.Image)
        Me.tspCatheter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspCatheter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspCatheter.Name = "tspCatheter"
        Me.tspCatheter.Size = New System.Drawing.Size(80, 47)
        Me.tspCatheter.Text = "测压导管"
        '
        'tspTankSet
        '
        Me.tspTankSet.Image = CType(resources.GetObject("tspTankSet.Image"), System.Drawing.Image)
        Me.tspTankSet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspTankSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspTankSet.Name = "tspTankSet"
        Me.tspTankSet.Size = New System.Drawing.Size(80, 47)
        Me.tspTankSet.Text = "连接设备"
        '
        'tspEquipment
        '
        Me.tspEquipment.Image = CType(resources.GetObject("tspEquipment.Image"), System.Drawing.Image)
        Me.tspEquipment.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspEquipment.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspEquipment.Name = "tspEquipment"
        Me.tspEquipment.Size = New System.Drawing.Size(92, 47)
        Me.tspEquipment.Text = "设备控制器"
        '
        'tspReport
        '
        Me.tspReport.Image = My.Resources._13
        Me.tspReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspReport.Name = "tspReport"
        Me.tspReport.Size = New System.Drawing.Size(76, 47)
        Me.tspReport.Text = "报告打印"
        '
        'tspAnalysis
        '
        Me.tspAnalysis.Image = My.Resources.ce
        Me.tspAnalysis.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspAnalysis.Name = "tspAnalysis"
        Me.tspAnalysis.Size = New System.Drawing.Size(76, 47)
        Me.tspAnalysis.Text = "智能分析"
        '
        'tspResearch
        '
        Me.tspResearch.Image = CType(resources.GetObject("tspResearch.Image"), System.Drawing.Image)
        Me.tspResearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspResearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspResearch.Name = "tspResearch"
        Me.tspResearch.Size = New System.Drawing.Size(104, 47)
        Me.tspResearch.Text = "病人信息查询"
        '
        'tspSet
        '
        Me.tspSet.Image = My.Resources.zhiding
        Me.tspSet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspSet.Name = "tspSet"
        Me.tspSet.Size = New System.Drawing.Size(52, 47)
        Me.tspSet.Text = "定制"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 50)
        '
        'tspBtnSMac
        '
        Me.tspBtnSMac.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tspBtnSMac.Image = CType(resources.GetObject("tspBtnSMac.Image"), System.Drawing.Image)
        Me.tspBtnSMac.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnSMac.Name = "tspBtnSMac"
        Me.tspBtnSMac.Size = New System.Drawing.Size(100, 47)
        Me.tspBtnSMac.Text = "①搜索蓝牙MAC"
        '
        'tspcmbTBList
        '
        Me.tspcmbTBList.Name = "tspcmbTBList"
        Me.tspcmbTBList.Size = New System.Drawing.Size(121, 50)
        '
        'tspBtnWMac
        '
        Me.tspBtnWMac.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tspBtnWMac.Image = CType(resources.GetObject("tspBtnWMac.Image"), System.Drawing.Image)
        Me.tspBtnWMac.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnWMac.Name = "tspBtnWMac"
        Me.tspBtnWMac.Size = New System.Drawing.Size(72, 47)
        Me.tspBtnWMac.Text = "②蓝牙配对"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 50)
        '
        'tsbExit
        '
        Me.tsbExit.Image = My.Resources._17
        Me.tsbExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Size = New System.Drawing.Size(52, 47)
        Me.tsbExit.Text = "退出"
        '
        'Panleft
        '
        Me.Panleft.AutoScroll = True
        Me.Panleft.Controls.Add(Me.PanResearch)
        Me.Panleft.Controls.Add(Me.Label9)
        Me.Panleft.Controls.Add(Me.PictureBox4)
        Me.Panleft.Controls.Add(Me.Panleft5)
        Me.Panleft.Controls.Add(Me.Panleft4)
        Me.Panleft.Controls.Add(Me.PictureBox3)
        Me.Panleft.Controls.Add(Me.PictureBox2)
        Me.Panleft.Controls.Add(Me.Panleft3)
        Me.Panleft.Controls.Add(Me.PictureBox1)
        Me.Panleft.Controls.Add(Me.Panleft2)
        Me.Panleft.Controls.Add(Me.Panleft1)
        Me.Panleft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panleft.Location = New System.Drawing.Point(0, 0)
        Me.Panleft.Name = "Panleft"
        Me.Panleft.Size = New System.Drawing.Size(252, 596)
        Me.Panleft.TabIndex = 3
        '
        'PanResearch
        '
        Me.PanResearch.BackColor = System.Drawing.Color.White
        Me.PanResearch.Controls.Add(Me.Panel4)
        Me.PanResearch.Controls.Add(Me.Label12)
        Me.PanResearch.Controls.Add(Me.Label19)
        Me.PanResearch.Controls.Add(Me.btnCancel)
        Me.PanResearch.Controls.Add(Me.btnOK)
        Me.PanResearch.Controls.Add(Me.txtStrSql)
        Me.PanResearch.Controls.Add(Me.Label20)
        Me.PanResearch.Controls.Add(Me.cmbField)
        Me.PanResearch.Controls.Add(Me.Label21)
        Me.PanResearch.Controls.Add(Me.cmbTable)
        Me.PanResearch.Controls.Add(Me.Label22)
        Me.PanResearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanResearch.ForeColor = System.Drawing.Color.Blue
        Me.PanResearch.Location = New System.Drawing.Point(0, 17)
        Me.PanResearch.Name = "PanResearch"
        Me.PanResearch.Size = New System.Drawing.Size(235, 581)
        Me.PanResearch.TabIndex = 10
        Me.PanResearch.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Location = New System.Drawing.Point(11, 44)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(180, 5)
        Me.Panel4.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.Image = CType(resources.GetObject("Label12.Image"), System.Drawing.Image)
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Location = New System.Drawing.Point(11, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 23)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "    搜索信息"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(235, 22)
        Me.Label19.TabIndex = 8
        '
        'btnCancel
        '
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(99, 190)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 37)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "取   消"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(10, 190)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(83, 37)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "立即搜索"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtStrSql
        '
        Me.txtStrSql.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtStrSql.ForeColor = System.Drawing.Color.Blue
        Me.txtStrSql.Location = New System.Drawing.Point(11, 158)
        Me.txtStrSql.Name = "txtStrSql"
        Me.txtStrSql.Size = New System.Drawing.Size(182, 26)
        Me.txtStrSql.TabIndex = 5
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(11, 143)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 12)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "包含文字："
        '
        'cmbField
        '
        Me.cmbField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmbField.ForeColor = System.Drawing.Color.Blue
        Me.cmbField.FormattingEnabled = True
        Me.cmbField.Location = New System.Drawing.Point(11, 114)
        Me.cmbField.Name = "cmbField"
        Me.cmbField.Size = New System.Drawing.Size(182, 24)
        Me.cmbField.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(11, 99)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(89, 12)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "搜索字段名称："
        '
        'cmbTable
        '
        Me.cmbTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTable.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmbTable.ForeColor = System.Drawing.Color.Blue
        Me.cmbTable.FormattingEnabled = True
        Me.cmbTable.Items.AddRange(New Object() {"病人基本信息", "病人诊断信息"})
        Me.cmbTable.Location = New System.Drawing.Point(11, 70)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(182, 24)
        Me.cmbTable.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(11, 55)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 12)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "搜索范围："
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(235, 17)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "系统操作导航"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(88, 501)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(56, 27)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 8
        Me.PictureBox4.TabStop = False
        '
        'Panleft5
        '
        Me.Panleft5.Controls.Add(Me.LinkLabel3)
        Me.Panleft5.Controls.Add(Me.Label11)
        Me.Panleft5.Location = New System.Drawing.Point(9, 529)
        Me.Panleft5.Name = "Panleft5"
        Me.Panleft5.Size = New System.Drawing.Size(222, 69)
        Me.Panleft5.TabIndex = 7
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Image = CType(resources.GetObject("LinkLabel3.Image"), System.Drawing.Image)
        Me.LinkLabel3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel3.Location = New System.Drawing.Point(6, 35)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(100, 23)
        Me.LinkLabel3.TabIndex = 2
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "开始测压操作"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Image = My.Resources.title
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Location = New System.Drawing.Point(1, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(183, 23)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "  开始测压操作"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panleft4
        '
        Me.Panleft4.Controls.Add(Me.LabInformation)
        Me.Panleft4.Controls.Add(Me.Label8)
        Me.Panleft4.Controls.Add(Me.LinkLabel2)
        Me.Panleft4.Controls.Add(Me.Label15)
        Me.Panleft4.ForeColor = System.Drawing.Color.Blue
        Me.Panleft4.Location = New System.Drawing.Point(9, 382)
        Me.Panleft4.Name = "Panleft4"
        Me.Panleft4.Size = New System.Drawing.Size(222, 119)
        Me.Panleft4.TabIndex = 6
        '
        'LabInformation
        '
        Me.LabInformation.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabInformation.ForeColor = System.Drawing.Color.Black
        Me.LabInformation.Location = New System.Drawing.Point(10, 74)
        Me.LabInformation.Name = "LabInformation"
        Me.LabInformation.Size = New System.Drawing.Size(194, 40)
        Me.LabInformation.TabIndex = 4
        Me.LabInformation.Text = "Label12"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 12)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "导管详细信息："
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Image = CType(resources.GetObject("LinkLabel2.Image"), System.Drawing.Image)
        Me.LinkLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel2.Location = New System.Drawing.Point(6, 34)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(138, 23)
        Me.LinkLabel2.TabIndex = 1
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "测压导管录入和选择"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Image = My.Resources.title
        Me.Label15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label15.Location = New System.Drawing.Point(1, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(183, 23)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "  选择测压导管"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(88, 356)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(56, 27)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 5
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(88, 260)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(56, 27)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'Panleft3
        '
        Me.Panleft3.Controls.Add(Me.cmbPrograme)
        Me.Panleft3.Controls.Add(Me.Label14)
        Me.Panleft3.Controls.Add(Me.Label13)
        Me.Panleft3.ForeColor = System.Drawing.Color.Blue
        Me.Panleft3.Location = New System.Drawing.Point(9, 287)
        Me.Panleft3.Name = "Panleft3"
        Me.Panleft3.Size = New System.Drawing.Size(222, 69)
        Me.Panleft3.TabIndex = 3
        '
        'cmbPrograme
        '
        Me.cmbPrograme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrograme.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmbPrograme.ForeColor = System.Drawing.Color.Blue
        Me.cmbPrograme.FormattingEnabled = True
        Me.cmbPrograme.Items.AddRange(New Object() {"食管测压", "肛直肠测压", "生物反馈", "虚拟生物反馈"})
        Me.cmbPrograme.Location = New System.Drawing.Point(90, 36)
        Me.cmbPrograme.Name = "cmbPrograme"
        Me.cmbPrograme.Size = New System.Drawing.Size(119, 20)
        Me.cmbPrograme.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.Image = CType(resources.GetObject("Label14.Image"), System.Drawing.Image)
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Location = New System.Drawing.Point(6, 34)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(85, 23)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "选择程序："
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Image = My.Resources.title
        Me.Label13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label13.Location = New System.Drawing.Point(1, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(183, 23)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "  选择操作程序"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(88, 133)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(56, 27)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'Panleft2
        '
        Me.Panleft2.Controls.Add(Me.ChBoxNurse)
        Me.Panleft2.Controls.Add(Me.cmbNurse)
        Me.Panleft2.Controls.Add(Me.Label7)
        Me.Panleft2.Controls.Add(Me.ChboxDoctor)
        Me.Panleft2.Controls.Add(Me.cmbDoctor)
        Me.Panleft2.Controls.Add(Me.Label6)
        Me.Panleft2.Controls.Add(Me.Label10)
        Me.Panleft2.ForeColor = System.Drawing.Color.Blue
        Me.Panleft2.Location = New System.Drawing.Point(9, 160)
        Me.Panleft2.Name = "Panleft2"
        Me.Panleft2.Size = New System.Drawing.Size(223, 100)
        Me.Panleft2.TabIndex = 1
        '
        'ChBoxNurse
        '
        Me.ChBoxNurse.AutoSize = True
        Me.ChBoxNurse.Location = New System.Drawing.Point(174, 68)
        Me.ChBoxNurse.Name = "ChBoxNurse"
        Me.ChBoxNurse.Size = New System.Drawing.Size(48, 16)
        Me.ChBoxNurse.TabIndex = 7
        Me.ChBoxNurse.Text = "默认"
        Me.ChBoxNurse.UseVisualStyleBackColor = True
        '
        'cmbNurse
        '
        Me.cmbNurse.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmbNurse.ForeColor = System.Drawing.Color.Blue
        Me.cmbNurse.FormattingEnabled = True
        Me.cmbNurse.Location = New System.Drawing.Point(109, 66)
        Me.cmbNurse.Name = "cmbNurse"
        Me.cmbNurse.Size = New System.Drawing.Size(64, 20)
        Me.cmbNurse.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Location = New System.Drawing.Point(4, 65)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 23)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "请选择操作者："
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChboxDoctor
        '
        Me.ChboxDoctor.AutoSize = True
        Me.ChboxDoctor.Location = New System.Drawing.Point(174, 39)
        Me.ChboxDoctor.Name = "ChboxDoctor"
        Me.ChboxDoctor.Size = New System.Drawing.Size(48, 16)
        Me.ChboxDoctor.TabIndex = 4
        Me.ChboxDoctor.Text = "默认"
        Me.ChboxDoctor.UseVisualStyleBackColor = True
        '
        'cmbDoctor
        '
        Me.cmbDoctor.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmbDoctor.ForeColor = System.Drawing.Color.Blue
        Me.cmbDoctor.FormattingEnabled = True
        Me.cmbDoctor.Location = New System.Drawing.Point(109, 37)
        Me.cmbDoctor.Name = "cmbDoctor"
        Me.cmbDoctor.Size = New System.Drawing.Size(64, 20)
        Me.cmbDoctor.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Image = CType(resources.GetObject("Label6.Image"), System.Drawing.Image)
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label6.Location = New System.Drawing.Point(5, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 23)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "请选择医生："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Image = My.Resources.title
        Me.Label10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label10.Location = New System.Drawing.Point(1, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(183, 23)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "  选择医生"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panleft1
        '
        Me.Panleft1.Controls.Add(Me.LabName)
        Me.Panleft1.Controls.Add(Me.LabNumber)
        Me.Panleft1.Controls.Add(Me.Label3)
        Me.Panleft1.Controls.Add(Me.Label2)
        Me.Panleft1.Controls.Add(Me.LinkLabel1)
        Me.Panleft1.Controls.Add(Me.Label1)
        Me.Panleft1.ForeColor = System.Drawing.Color.Blue
        Me.Panleft1.Location = New System.Drawing.Point(9, 20)
        Me.Panleft1.Name = "Panleft1"
        Me.Panleft1.Size = New System.Drawing.Size(222, 113)
        Me.Panleft1.TabIndex = 0
        '
        'LabName
        '
        Me.LabName.AutoSize = True
        Me.LabName.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabName.ForeColor = System.Drawing.Color.Blue
        Me.LabName.Location = New System.Drawing.Point(65, 92)
        Me.LabName.Name = "LabName"
        Me.LabName.Size = New System.Drawing.Size(0, 14)
        Me.LabName.TabIndex = 5
        '
        'LabNumber
        '
        Me.LabNumber.AutoSize = True
        Me.LabNumber.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabNumber.ForeColor = System.Drawing.Color.Blue
        Me.LabNumber.Location = New System.Drawing.Point(65, 68)
        Me.LabNumber.Name = "LabNumber"
        Me.LabNumber.Size = New System.Drawing.Size(0, 14)
        Me.LabNumber.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "病人名称："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "病人编号："
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Image = CType(resources.GetObject("LinkLabel1.Image"), System.Drawing.Image)
        Me.LinkLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel1.Location = New System.Drawing.Point(6, 34)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(78, 23)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "病人录入"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Image = My.Resources.title
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(1, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "  选择病人"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.btn4)
        Me.Panel2.Controls.Add(Me.btn5)
        Me.Panel2.Controls.Add(Me.btnWater)
        Me.Panel2.Controls.Add(Me.btn2)
        Me.Panel2.Controls.Add(Me.btn8)
        Me.Panel2.Controls.Add(Me.btnPush)
        Me.Panel2.Controls.Add(Me.btn3)
        Me.Panel2.Controls.Add(Me.btnCloseWaterBall)
        Me.Panel2.Controls.Add(Me.btn7)
        Me.Panel2.Controls.Add(Me.btnOpenWaterBall)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.btn6)
        Me.Panel2.Controls.Add(Me.btnTankPressure)
        Me.Panel2.Controls.Add(Me.txtTankPressure)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.btn1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(972, 64)
        Me.Panel2.TabIndex = 5
        '
        'btn4
        '
        Me.btn4.BackColor = System.Drawing.Color.Silver
        Me.btn4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn4.Font = New System.Drawing.Font("隶书", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn4.ForeColor = System.Drawing.Color.White
        Me.btn4.Location = New System.Drawing.Point(132, 18)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(32, 31)
        Me.btn4.TabIndex = 4
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = False
        Me.btn4.Visible = False
        '
        'btn5
        '
        Me.btn5.BackColor = System.Drawing.Color.Silver
        Me.btn5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn5.Font = New System.Drawing.Font("隶书", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn5.ForeColor = System.Drawing.Color.White
        Me.btn5.Location = New System.Drawing.Point(170, 18)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(32, 31)
        Me.btn5.TabIndex = 5
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = False
        Me.btn5.Visible = False
        '
        'btnWater
        '
        Me.btnWater.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnWater.ForeColor = System.Drawing.Color.Blue
        Me.btnWater.Location = New System.Drawing.Point(720, 11)
        Me.btnWater.Name = "btnWater"
        Me.btnWater.Size = New System.Drawing.Size(66, 50)
        Me.btnWater.TabIndex = 16
        Me.btnWater.Text = "一键水箱换水"
        Me.btnWater.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.BackColor = System.Drawing.Color.Silver
        Me.btn2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn2.Font = New System.Drawing.Font("隶书", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn2.ForeColor = System.Drawing.Color.White
        Me.btn2.Location = New System.Drawing.Point(56, 17)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(32, 31)
        Me.btn2.TabIndex = 2
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = False
        Me.btn2.Visible = False
        '
        'btn8
        '
        Me.btn8.BackColor = System.Drawing.Color.Silver
        Me.btn8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn8.Font = New System.Drawing.Font("隶书", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn8.ForeColor = System.Drawing.Color.White
        Me.btn8.Location = New System.Drawing.Point(285, 17)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(32, 31)
        Me.btn8.TabIndex = 8
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = False
        Me.btn8.Visible = False
        '
        'btnPush
        '
        Me.btnPush.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnPush.ForeColor = System.Drawing.Color.Blue
        Me.btnPush.Location = New System.Drawing.Point(649, 11)
        Me.btnPush.Name = "btnPush"
        Me.btnPush.Size = New System.Drawing.Size(65, 50)
        Me.btnPush.TabIndex = 15
        Me.btnPush.Text = "一键冲毛细管"
        Me.btnPush.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.BackColor = System.Drawing.Color.Silver
        Me.btn3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn3.Font = New System.Drawing.Font("隶书", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn3.ForeColor = System.Drawing.Color.White
        Me.btn3.Location = New System.Drawing.Point(94, 17)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(32, 31)
        Me.btn3.TabIndex = 3
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = False
        Me.btn3.Visible = False
        '
        'btnCloseWaterBall
        '
        Me.btnCloseWaterBall.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnCloseWaterBall.ForeColor = System.Drawing.Color.Blue
        Me.btnCloseWaterBall.Location = New System.Drawing.Point(403, 12)
        Me.btnCloseWaterBall.Name = "btnCloseWaterBall"
        Me.btnCloseWaterBall.Size = New System.Drawing.Size(61, 46)
        Me.btnCloseWaterBall.TabIndex = 14
        Me.btnCloseWaterBall.Text = "关闭  水阀"
        Me.btnCloseWaterBall.UseVisualStyleBackColor = True
        '
        'btn7
        '
        Me.btn7.BackColor = System.Drawing.Color.Silver
        Me.btn7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn7.Font = New System.Drawing.Font("隶书", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn7.ForeColor = System.Drawing.Color.White
        Me.btn7.Location = New System.Drawing.Point(247, 17)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(32, 31)
        Me.btn7.TabIndex = 7
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = False
        Me.btn7.Visible = False
        '
        'btnOpenWaterBall
        '
        Me.btnOpenWaterBall.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnOpenWaterBall.ForeColor = System.Drawing.Color.Blue
        Me.btnOpenWaterBall.Location = New System.Drawing.Point(335, 12)
        Me.btnOpenWaterBall.Name = "btnOpenWaterBall"
        Me.btnOpenWaterBall.Size = New System.Drawing.Size(62, 46)
        Me.btnOpenWaterBall.TabIndex = 13
        Me.btnOpenWaterBall.Text = "打开  水阀"
        Me.btnOpenWaterBall.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(527, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Kpa"
        '
        'btn6
        '
        Me.btn6.BackColor = System.Drawing.Color.Silver
        Me.btn6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn6.Font = New System.Drawing.Font("隶书", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn6.ForeColor = System.Drawing.Color.White
        Me.btn6.Location = New System.Drawing.Point(208, 18)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(32, 31)
        Me.btn6.TabIndex = 6
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = False
        Me.btn6.Visible = False
        '
        'btnTankPressure
        '
        Me.btnTankPressure.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnTankPressure.ForeColor = System.Drawing.Color.Blue
        Me.btnTankPressure.Location = New System.Drawing.Point(568, 24)
        Me.btnTankPressure.Name = "btnTankPressure"
        Me.btnTankPressure.Size = New System.Drawing.Size(75, 31)
        Me.btnTankPressure.TabIndex = 11
        Me.btnTankPressure.Text = "确  定"
        Me.btnTankPressure.UseVisualStyleBackColor = True
        '
        'txtTankPressure
        '
        Me.txtTankPressure.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtTankPressure.ForeColor = System.Drawing.Color.Blue
        Me.txtTankPressure.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtTankPressure.Location = New System.Drawing.Point(472, 28)
        Me.txtTankPressure.Name = "txtTankPressure"
        Me.txtTankPressure.Size = New System.Drawing.Size(49, 26)
        Me.txtTankPressure.TabIndex = 10
        Me.txtTankPressure.Text = "80"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(465, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 14)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "水箱压力："
        '
        'btn1
        '
        Me.btn1.BackColor = System.Drawing.Color.Silver
        Me.btn1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn1.Font = New System.Drawing.Font("隶书", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn1.ForeColor = System.Drawing.Color.White
        Me.btn1.Location = New System.Drawing.Point(18, 18)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(32, 30)
        Me.btn1.TabIndex = 0
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(204, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 12)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Label18"
        '
        'RightMenu_Parent
        '
        Me.RightMenu_Parent.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RMCheck})
        Me.RightMenu_Parent.Name = "RightMenu_Parent"
        Me.RightMenu_Parent.Size = New System.Drawing.Size(125, 26)
        '
        'RMCheck
        '
        Me.RMCheck.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RMCheck_ESOM, Me.RMCheck_ANOM, Me.RMCheck_BIOM})
        Me.RMCheck.Name = "RMCheck"
        Me.RMCheck.Size = New System.Drawing.Size(124, 22)
        Me.RMCheck.Text = "查看症状"
        '
        'RMCheck_ESOM
        '
        Me.RMCheck_ESOM.Name = "RMCheck_ESOM"
        Me.RMCheck_ESOM.Size = New System.Drawing.Size(172, 22)
        Me.RMCheck_ESOM.Text = "上消化道症状记录"
        '
        'RMCheck_ANOM
        '
        Me.RMCheck_ANOM.Name = "RMCheck_ANOM"
        Me.RMCheck_ANOM.Size = New System.Drawing.Size(172, 22)
        Me.RMCheck_ANOM.Text = "下消化道症状记录"
        '
        'RMCheck_BIOM
        '
        Me.RMCheck_BIOM.Name = "RMCheck_BIOM"
        Me.RMCheck_BIOM.Size = New System.Drawing.Size(172, 22)
        Me.RMCheck_BIOM.Text = "生物反馈症状记录"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(102, 2)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(47, 12)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Label23"
        '
        'RightMenu_Child
        '
        Me.RightMenu_Child.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RMDeleteData, Me.RMAnalysis, Me.RMReport, Me.RMExport})
        Me.RightMenu_Child.Name = "RightMenu_Child"
        Me.RightMenu_Child.Size = New System.Drawing.Size(142, 92)
        '
        'RMDeleteData
        '
        Me.RMDeleteData.Image = My.Resources._14
        Me.RMDeleteData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RMDeleteData.Name = "RMDeleteData"
        Me.RMDeleteData.Size = New System.Drawing.Size(141, 22)
        Me.RMDeleteData.Text = "删除数据(&D)"
        '
        'RMAnalysis
        '
        Me.RMAnalysis.Image = My.Resources.ce
        Me.RMAnalysis.Name = "RMAnalysis"
        Me.RMAnalysis.Size = New System.Drawing.Size(141, 22)
        Me.RMAnalysis.Text = "分析数据(&A)"
        '
        'RMReport
        '
        Me.RMReport.Image = My.Resources._13
        Me.RMReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RMReport.Name = "RMReport"
        Me.RMReport.Size = New System.Drawing.Size(141, 22)
        Me.RMReport.Text = "报告打印(&P)"
        '
        'RMExport
        '
        Me.RMExport.Name = "RMExport"
        Me.RMExport.Size = New System.Drawing.Size(141, 22)
        Me.RMExport.Text = "导出数据(E)"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1.gif")
        Me.ImageList1.Images.SetKeyName(1, "Para.gif")
        Me.ImageList1.Images.SetKeyName(2, "Adjust.gif")
        Me.ImageList1.Images.SetKeyName(3, "c.gif")
        '
        'ErrorPro
        '
        Me.ErrorPro.ContainerControl = Me
        '
        'Pic_Log
        '
        Me.Pic_Log.Image = CType(resources.GetObject("Pic_Log.Image"), System.Drawing.Image)
        Me.Pic_Log.Location = New System.Drawing.Point(822, 174)
        Me.Pic_Log.Name = "Pic_Log"
        Me.Pic_Log.Size = New System.Drawing.Size(95, 48)
        Me.Pic_Log.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Log.TabIndex = 7
        Me.Pic_Log.TabStop = False
        '
        'RealTime
        '
        Me.RealTime.Interval = 150
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 75)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panleft)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1232, 600)
        Me.SplitContainer1.SplitterDistance = 256
        Me.SplitContainer1.TabIndex = 8
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 64)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.PanLoadPrograme)
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgPatient)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PanelPCAS)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmbOperationtype)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label18)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label17)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label23)
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgPatientData)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label16)
        Me.SplitContainer2.Size = New System.Drawing.Size(972, 536)
        Me.SplitContainer2.SplitterDistance = 331
        Me.SplitContainer2.TabIndex = 6
        '
        'PanLoadPrograme
        '
        Me.PanLoadPrograme.Controls.Add(Me.LabLoadName)
        Me.PanLoadPrograme.Controls.Add(Me.PBarPrograme)
        Me.PanLoadPrograme.Controls.Add(Me.LabProName)
        Me.PanLoadPrograme.ForeColor = System.Drawing.Color.Blue
        Me.PanLoadPrograme.Location = New System.Drawing.Point(197, 85)
        Me.PanLoadPrograme.Name = "PanLoadPrograme"
        Me.PanLoadPrograme.Size = New System.Drawing.Size(399, 127)
        Me.PanLoadPrograme.TabIndex = 10
        '
        'LabLoadName
        '
        Me.LabLoadName.AutoSize = True
        Me.LabLoadName.Location = New System.Drawing.Point(105, 77)
        Me.LabLoadName.Name = "LabLoadName"
        Me.LabLoadName.Size = New System.Drawing.Size(179, 12)
        Me.LabLoadName.TabIndex = 2
        Me.LabLoadName.Text = "正在加载食管测压程序请稍等..."
        '
        'PBarPrograme
        '
        Me.PBarPrograme.Location = New System.Drawing.Point(31, 47)
        Me.PBarPrograme.MarqueeAnimationSpeed = 10
        Me.PBarPrograme.Maximum = 3000
        Me.PBarPrograme.Minimum = 10
        Me.PBarPrograme.Name = "PBarPrograme"
        Me.PBarPrograme.Size = New System.Drawing.Size(344, 23)
        Me.PBarPrograme.TabIndex = 1
        Me.PBarPrograme.Value = 10
        '
        'LabProName
        '
        Me.LabProName.AutoSize = True
        Me.LabProName.Location = New System.Drawing.Point(29, 24)
        Me.LabProName.Name = "LabProName"
        Me.LabProName.Size = New System.Drawing.Size(59, 12)
        Me.LabProName.TabIndex = 0
        Me.LabProName.Text = "温馨提示:"
        '
        'dgPatient
        '
        Me.dgPatient.AllowUserToAddRows = False
        Me.dgPatient.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(232, 245, 254)
        Me.dgPatient.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgPatient.BackgroundColor = System.Drawing.Color.White
        Me.dgPatient.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPatient.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgPatient.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPatient.ContextMenuStrip = Me.RightMenu_Parent
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPatient.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgPatient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPatient.Location = New System.Drawing.Point(0, 23)
        Me.dgPatient.MultiSelect = False
        Me.dgPatient.Name = "dgPatient"
        Me.dgPatient.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPatient.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgPatient.RowTemplate.Height = 23
        Me.dgPatient.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPatient.Size = New System.Drawing.Size(764, 304)
        Me.dgPatient.TabIndex = 4
        '
        'PanelPCAS
        '
        Me.PanelPCAS.Controls.Add(Me.dgPACSView)
        Me.PanelPCAS.Controls.Add(Me.Panel1)
        Me.PanelPCAS.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelPCAS.Location = New System.Drawing.Point(764, 23)
        Me.PanelPCAS.Name = "PanelPCAS"
        Me.PanelPCAS.Size = New System.Drawing.Size(204, 304)
        Me.PanelPCAS.TabIndex = 9
        Me.PanelPCAS.Visible = False
        '
        'dgPACSView
        '
        Me.dgPACSView.AllowUserToAddRows = False
        Me.dgPACSView.AllowUserToDeleteRows = False
        Me.dgPACSView.AllowUserToResizeColumns = False
        Me.dgPACSView.AllowUserToResizeRows = False
        Me.dgPACSView.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPACSView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgPACSView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPACSView.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgPACSView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPACSView.Location = New System.Drawing.Point(0, 80)
        Me.dgPACSView.MultiSelect = False
        Me.dgPACSView.Name = "dgPACSView"
        Me.dgPACSView.ReadOnly = True
        Me.dgPACSView.RowTemplate.Height = 23
        Me.dgPACSView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPACSView.Size = New System.Drawing.Size(204, 224)
        Me.dgPACSView.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.labJCH)
        Me.Panel1.Controls.Add(Me.labKH)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.btnYZPACS_Refresh)
        Me.Panel1.Controls.Add(Me.btnYZPACS_OK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(204, 80)
        Me.Panel1.TabIndex = 4
        '
        'labJCH
        '
        Me.labJCH.AutoSize = True
        Me.labJCH.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labJCH.ForeColor = System.Drawing.Color.Blue
        Me.labJCH.Location = New System.Drawing.Point(49, 62)
        Me.labJCH.Name = "labJCH"
        Me.labJCH.Size = New System.Drawing.Size(54, 12)
        Me.labJCH.TabIndex = 13
        Me.labJCH.Text = "Label27"
        '
        'labKH
        '
        Me.labKH.AutoSize = True
        Me.labKH.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labKH.ForeColor = System.Drawing.Color.Blue
        Me.labKH.Location = New System.Drawing.Point(49, 43)
        Me.labKH.Name = "labKH"
        Me.labKH.Size = New System.Drawing.Size(54, 12)
        Me.labKH.TabIndex = 12
        Me.labKH.Text = "Label26"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(0, 64)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(57, 12)
        Me.Label25.TabIndex = 11
        Me.Label25.Text = "检查号："
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(0, 44)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(57, 12)
        Me.Label24.TabIndex = 10
        Me.Label24.Text = "条码号："
        '
        'btnYZPACS_Refresh
        '
        Me.btnYZPACS_Refresh.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnYZPACS_Refresh.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.btnYZPACS_Refresh.Location = New System.Drawing.Point(35, 4)
        Me.btnYZPACS_Refresh.Name = "btnYZPACS_Refresh"
        Me.btnYZPACS_Refresh.Size = New System.Drawing.Size(75, 34)
        Me.btnYZPACS_Refresh.TabIndex = 9
        Me.btnYZPACS_Refresh.Text = "刷  新"
        Me.btnYZPACS_Refresh.UseVisualStyleBackColor = True
        '
        'btnYZPACS_OK
        '
        Me.btnYZPACS_OK.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnYZPACS_OK.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.btnYZPACS_OK.Location = New System.Drawing.Point(116, 4)
        Me.btnYZPACS_OK.Name = "btnYZPACS_OK"
        Me.btnYZPACS_OK.Size = New System.Drawing.Size(75, 34)
        Me.btnYZPACS_OK.TabIndex = 8
        Me.btnYZPACS_OK.Text = "登  记"
        Me.btnYZPACS_OK.UseVisualStyleBackColor = True
        '
        'cmbOperationtype
        '
        Me.cmbOperationtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOperationtype.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmbOperationtype.ForeColor = System.Drawing.Color.Blue
        Me.cmbOperationtype.FormattingEnabled = True
        Me.cmbOperationtype.Items.AddRange(New Object() {"食管测压", "肛直肠测压", "生物反馈", "所有测压"})
        Me.cmbOperationtype.Location = New System.Drawing.Point(75, 1)
        Me.cmbOperationtype.Name = "cmbOperationtype"
        Me.cmbOperationtype.Size = New System.Drawing.Size(121, 22)
        Me.cmbOperationtype.TabIndex = 7
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(968, 23)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "操作类型："
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgPatientData
        '
        Me.dgPatientData.AllowUserToAddRows = False
        Me.dgPatientData.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(232, 245, 254)
        Me.dgPatientData.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgPatientData.BackgroundColor = System.Drawing.Color.White
        Me.dgPatientData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPatientData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgPatientData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPatientData.ContextMenuStrip = Me.RightMenu_Child
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPatientData.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgPatientData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPatientData.Location = New System.Drawing.Point(0, 20)
        Me.dgPatientData.MultiSelect = False
        Me.dgPatientData.Name = "dgPatientData"
        Me.dgPatientData.ReadOnly = True
        Me.dgPatientData.RowTemplate.Height = 23
        Me.dgPatientData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPatientData.Size = New System.Drawing.Size(968, 177)
        Me.dgPatientData.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label16.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(968, 20)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "病人测压信息"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BlueToothTimer
        '
        Me.BlueToothTimer.Interval = 1000
        '
        'frmMain
        '
        Me.AcceptButton = Me.btnTankPressure
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1232, 699)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Pic_Log)
        Me.Controls.Add(Me.StatusStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.Text = "迈达医疗仪器系列之(消化道动力检查与辅助性专家诊断系统V1.2.0)"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panleft.ResumeLayout(False)
        Me.PanResearch.ResumeLayout(False)
        Me.PanResearch.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panleft5.ResumeLayout(False)
        Me.Panleft4.ResumeLayout(False)
        Me.Panleft4.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panleft3.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panleft2.ResumeLayout(False)
        Me.Panleft2.PerformLayout()
        Me.Panleft1.ResumeLayout(False)
        Me.Panleft1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.RightMenu_Parent.ResumeLayout(False)
        Me.RightMenu_Child.ResumeLayout(False)
        CType(Me.ErrorPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Log, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.PanLoadPrograme.ResumeLayout(False)
        Me.PanLoadPrograme.PerformLayout()
        CType(Me.dgPatient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPCAS.ResumeLayout(False)
        CType(Me.dgPACSView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgPatientData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspLabDisplayTP As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspLabDisplayPP As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspLinkStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspLabelError As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspBatteryName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspBarBatteryPower As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tspLabelBatteryValue As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 文件FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuPatient As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuDoctor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuCatheter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stpMenuDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuCusInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspMenuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuSystemDiagnose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuTankPressure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspCatheterJu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenu_Diagnose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenu_Parameter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuSystemset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuAnoSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 操作OToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuESOM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuANOM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuBio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuEGG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspVirtualBio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenu_fu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenu_gang As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenu_SAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 分析AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuAnaESOM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspAnaANOM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuPH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工具TToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuBT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuBTSetMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuBTResearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuBTExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspMenuBTUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuRestartReceive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuRestartSender As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspMenuBTBattery As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuBTCatheterInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuBTStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stpMenuResetBluetooth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuCloseBluetooth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 检查设备ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新增项目ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 支持蓝牙摇控器ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuAmpLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuEquControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuEventlog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenu_update As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuCProjectSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 帮助HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 技术支持ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspMenuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 故障排除EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 软件注册ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tspPatient As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspDoctor As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspCatheter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspTankSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspEquipment As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspAnalysis As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspResearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspBtnSMac As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspcmbTBList As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tspBtnWMac As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panleft As System.Windows.Forms.Panel
    Friend WithEvents PanResearch As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtStrSql As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbField As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbTable As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Panleft5 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panleft4 As System.Windows.Forms.Panel
    Friend WithEvents LabInformation As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panleft3 As System.Windows.Forms.Panel
    Friend WithEvents cmbPrograme As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panleft2 As System.Windows.Forms.Panel
    Friend WithEvents ChBoxNurse As System.Windows.Forms.CheckBox
    Friend WithEvents cmbNurse As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ChboxDoctor As System.Windows.Forms.CheckBox
    Friend WithEvents cmbDoctor As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panleft1 As System.Windows.Forms.Panel
    Friend WithEvents LabName As System.Windows.Forms.Label
    Friend WithEvents LabNumber As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btnWater As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn8 As System.Windows.Forms.Button
    Friend WithEvents btnPush As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btnCloseWaterBall As System.Windows.Forms.Button
    Friend WithEvents btn7 As System.Windows.Forms.Button
    Friend WithEvents btnOpenWaterBall As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents btnTankPressure As System.Windows.Forms.Button
    Friend WithEvents txtTankPressure As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents RightMenu_Parent As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RMCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RMCheck_ESOM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RMCheck_ANOM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RMCheck_BIOM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents RightMenu_Child As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RMDeleteData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RMAnalysis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RMReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RMExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ErrorPro As System.Windows.Forms.ErrorProvider
    Friend WithEvents TimeLoad As System.Windows.Forms.Timer
    Friend WithEvents Pic_Log As System.Windows.Forms.PictureBox
    Friend WithEvents RealTime As System.Windows.Forms.Timer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanLoadPrograme As System.Windows.Forms.Panel
    Friend WithEvents LabLoadName As System.Windows.Forms.Label
    Friend WithEvents PBarPrograme As System.Windows.Forms.ProgressBar
    Friend WithEvents LabProName As System.Windows.Forms.Label
    Friend WithEvents dgPatient As System.Windows.Forms.DataGridView
    Friend WithEvents PanelPCAS As System.Windows.Forms.Panel
    Friend WithEvents dgPACSView As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents labJCH As System.Windows.Forms.Label
    Friend WithEvents labKH As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents btnYZPACS_Refresh As System.Windows.Forms.Button
    Friend WithEvents btnYZPACS_OK As System.Windows.Forms.Button
    Friend WithEvents cmbOperationtype As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents dgPatientData As System.Windows.Forms.DataGridView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents DataDisposeTimer As System.Windows.Forms.Timer
    Friend WithEvents BlueToothTimer As System.Windows.Forms.Timer
End Class

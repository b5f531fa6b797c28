<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdjustBiofeedBack
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdjustBiofeedBack))
        Me.tspTask = New System.Windows.Forms.ToolStrip
        Me.tspbtnCalibration = New System.Windows.Forms.ToolStripButton
        Me.tspBtnStart = New System.Windows.Forms.ToolStripButton
        Me.tspBtnStop = New System.Windows.Forms.ToolStripButton
        Me.tspBtnPause = New System.Windows.Forms.ToolStripButton
        Me.tspBtnSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tspBtnUp = New System.Windows.Forms.ToolStripButton
        Me.tspBtnDown = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tspBtnDisplaymode = New System.Windows.Forms.ToolStripButton
        Me.tspBtnTool = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tspBtnCatheter = New System.Windows.Forms.ToolStripButton
        Me.tspBtnBaseline = New System.Windows.Forms.ToolStripButton
        Me.tspBtnClose = New System.Windows.Forms.ToolStripButton
        Me.tspA = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspG = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspNurseName = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspPatientName = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspPatientNumber = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.picDisplayWave = New System.Windows.Forms.PictureBox
        Me.CMenuRight = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TMenuTank = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer21 = New System.Windows.Forms.Timer(Me.components)
        Me.NumericY = New System.Windows.Forms.NumericUpDown
        Me.Timer11 = New System.Windows.Forms.Timer(Me.components)
        Me.NumericX = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.LabDisplay = New System.Windows.Forms.Label
        Me.TimerRecord1 = New System.Windows.Forms.Timer(Me.components)
        Me.LabTime = New System.Windows.Forms.Label
        Me.LabInformation = New System.Windows.Forms.Label
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspDoctorName = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspTool = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.stpBottom = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspTankRealtime = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspLabelTankPressure = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.RealTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.tspTask.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.picDisplayWave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMenuRight.SuspendLayout()
        CType(Me.NumericY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspTool.SuspendLayout()
        Me.stpBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'tspTask
        '
        Me.tspTask.AutoSize = False
        Me.tspTask.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspbtnCalibration, Me.tspBtnStart, Me.tspBtnStop, Me.tspBtnPause, Me.tspBtnSave, Me.ToolStripSeparator1, Me.tspBtnUp, Me.tspBtnDown, Me.ToolStripSeparator4, Me.tspBtnDisplaymode, Me.tspBtnTool, Me.ToolStripSeparator2, Me.tspBtnCatheter, Me.tspBtnBaseline, Me.tspBtnClose})
        Me.tspTask.Location = New System.Drawing.Point(0, 0)
        Me.tspTask.Name = "tspTask"
        Me.tspTask.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tspTask.Size = New System.Drawing.Size(1179, 40)
        Me.tspTask.TabIndex = 10
        Me.tspTask.Text = "ToolStrip1"
        '
        'tspbtnCalibration
        '
        Me.tspbtnCalibration.Image = CType(resources.GetObject("tspbtnCalibration.Image"), System.Drawing.Image)
        Me.tspbtnCalibration.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspbtnCalibration.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnCalibration.Name = "tspbtnCalibration"
        Me.tspbtnCalibration.Size = New System.Drawing.Size(60, 37)
        Me.tspbtnCalibration.Text = "压力校准"
        Me.tspbtnCalibration.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnStart
        '
        Me.tspBtnStart.Image = CType(resources.GetObject("tspBtnStart.Image"), System.Drawing.Image)
        Me.tspBtnStart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnStart.Name = "tspBtnStart"
        Me.tspBtnStart.Size = New System.Drawing.Size(36, 37)
        Me.tspBtnStart.Text = "开始"
        Me.tspBtnStart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tspBtnStart.Visible = False
        '
        'tspBtnStop
        '
        Me.tspBtnStop.Image = CType(resources.GetObject("tspBtnStop.Image"), System.Drawing.Image)
        Me.tspBtnStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnStop.Name = "tspBtnStop"
        Me.tspBtnStop.Size = New System.Drawing.Size(36, 37)
        Me.tspBtnStop.Text = "停止"
        Me.tspBtnStop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnPause
        '
        Me.tspBtnPause.Image = CType(resources.GetObject("tspBtnPause.Image"), System.Drawing.Image)
        Me.tspBtnPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnPause.Name = "tspBtnPause"
        Me.tspBtnPause.Size = New System.Drawing.Size(36, 37)
        Me.tspBtnPause.Text = "暂停"
        Me.tspBtnPause.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tspBtnPause.Visible = False
        '
        'tspBtnSave
        '
        Me.tspBtnSave.Image = CType(resources.GetObject("tspBtnSave.Image"), System.Drawing.Image)
        Me.tspBtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnSave.Name = "tspBtnSave"
        Me.tspBtnSave.Size = New System.Drawing.Size(36, 37)
        Me.tspBtnSave.Text = "保存"
        Me.tspBtnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tspBtnSave.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        Me.ToolStripSeparator1.Visible = False
        '
        'tspBtnUp
        '
        Me.tspBtnUp.Image = CType(resources.GetObject("tspBtnUp.Image"), System.Drawing.Image)
        Me.tspBtnUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnUp.Name = "tspBtnUp"
        Me.tspBtnUp.Size = New System.Drawing.Size(60, 37)
        Me.tspBtnUp.Text = "拉出导管"
        Me.tspBtnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tspBtnUp.Visible = False
        '
        'tspBtnDown
        '
        Me.tspBtnDown.Image = CType(resources.GetObject("tspBtnDown.Image"), System.Drawing.Image)
        Me.tspBtnDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnDown.Name = "tspBtnDown"
        Me.tspBtnDown.Size = New System.Drawing.Size(60, 37)
        Me.tspBtnDown.Text = "插入导管"
        Me.tspBtnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tspBtnDown.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        Me.ToolStripSeparator4.Visible = False
        '
        'tspBtnDisplaymode
        '
        Me.tspBtnDisplaymode.Image = CType(resources.GetObject("tspBtnDisplaymode.Image"), System.Drawing.Image)
        Me.tspBtnDisplaymode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnDisplaymode.Name = "tspBtnDisplaymode"
        Me.tspBtnDisplaymode.Size = New System.Drawing.Size(60, 37)
        Me.tspBtnDisplaymode.Text = "显示模式"
        Me.tspBtnDisplaymode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tspBtnDisplaymode.Visible = False
        '
        'tspBtnTool
        '
        Me.tspBtnTool.Image = CType(resources.GetObject("tspBtnTool.Image"), System.Drawing.Image)
        Me.tspBtnTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnTool.Name = "tspBtnTool"
        Me.tspBtnTool.Size = New System.Drawing.Size(48, 37)
        Me.tspBtnTool.Text = "工具箱"
        Me.tspBtnTool.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tspBtnTool.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'tspBtnCatheter
        '
        Me.tspBtnCatheter.Image = CType(resources.GetObject("tspBtnCatheter.Image"), System.Drawing.Image)
        Me.tspBtnCatheter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnCatheter.Name = "tspBtnCatheter"
        Me.tspBtnCatheter.Size = New System.Drawing.Size(60, 37)
        Me.tspBtnCatheter.Text = "导管配置"
        Me.tspBtnCatheter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tspBtnCatheter.Visible = False
        '
        'tspBtnBaseline
        '
        Me.tspBtnBaseline.Image = CType(resources.GetObject("tspBtnBaseline.Image"), System.Drawing.Image)
        Me.tspBtnBaseline.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnBaseline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnBaseline.Name = "tspBtnBaseline"
        Me.tspBtnBaseline.Size = New System.Drawing.Size(60, 37)
        Me.tspBtnBaseline.Text = "调整基线"
        Me.tspBtnBaseline.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnClose
        '
        Me.tspBtnClose.Image = CType(resources.GetObject("tspBtnClose.Image"), System.Drawing.Image)
        Me.tspBtnClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnClose.Name = "tspBtnClose"
        Me.tspBtnClose.Size = New System.Drawing.Size(36, 37)
        Me.tspBtnClose.Text = "关闭"
        Me.tspBtnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspA
        '
        Me.tspA.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspA.ForeColor = System.Drawing.Color.Blue
        Me.tspA.Name = "tspA"
        Me.tspA.Size = New System.Drawing.Size(53, 17)
        Me.tspA.Text = "ToolStri"
        '
        'ToolStripStatusLabel11
        '
        Me.ToolStripStatusLabel11.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel11.Name = "ToolStripStatusLabel11"
        Me.ToolStripStatusLabel11.Size = New System.Drawing.Size(44, 17)
        Me.ToolStripStatusLabel11.Text = "年龄："
        '
        'tspG
        '
        Me.tspG.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspG.ForeColor = System.Drawing.Color.Blue
        Me.tspG.Name = "tspG"
        Me.tspG.Size = New System.Drawing.Size(53, 17)
        Me.tspG.Text = "ToolStri"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(145, 17)
        Me.ToolStripStatusLabel2.Text = "                    "
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(44, 17)
        Me.ToolStripStatusLabel9.Text = "性别："
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(70, 17)
        Me.ToolStripStatusLabel5.Text = "病人编号："
        '
        'tspNurseName
        '
        Me.tspNurseName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspNurseName.ForeColor = System.Drawing.Color.Blue
        Me.tspNurseName.Name = "tspNurseName"
        Me.tspNurseName.Size = New System.Drawing.Size(53, 17)
        Me.tspNurseName.Text = "ToolStri"
        '
        'tspPatientName
        '
        Me.tspPatientName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspPatientName.ForeColor = System.Drawing.Color.Blue
        Me.tspPatientName.Name = "tspPatientName"
        Me.tspPatientName.Size = New System.Drawing.Size(77, 17)
        Me.tspPatientName.Text = "ToolStripSta"
        '
        'tspPatientNumber
        '
        Me.tspPatientNumber.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspPatientNumber.ForeColor = System.Drawing.Color.Blue
        Me.tspPatientNumber.Name = "tspPatientNumber"
        Me.tspPatientNumber.Size = New System.Drawing.Size(59, 17)
        Me.tspPatientNumber.Text = "ToolStrip"
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(70, 17)
        Me.ToolStripStatusLabel7.Text = "病人名字："
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.picDisplayWave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(131, 40)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1048, 619)
        Me.Panel2.TabIndex = 21
        '
        'picDisplayWave
        '
        Me.picDisplayWave.BackColor = System.Drawing.Color.Black
        Me.picDisplayWave.ContextMenuStrip = Me.CMenuRight
        Me.picDisplayWave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picDisplayWave.Location = New System.Drawing.Point(0, 0)
        Me.picDisplayWave.Name = "picDisplayWave"
        Me.picDisplayWave.Size = New System.Drawing.Size(1048, 619)
        Me.picDisplayWave.TabIndex = 2
        Me.picDisplayWave.TabStop = False
        '
        'CMenuRight
        '
        Me.CMenuRight.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TMenuTank})
        Me.CMenuRight.Name = "CMenuRight"
        Me.CMenuRight.Size = New System.Drawing.Size(149, 26)
        '
        'TMenuTank
        '
        Me.TMenuTank.Image = My.Resources.Resources.she
        Me.TMenuTank.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TMenuTank.Name = "TMenuTank"
        Me.TMenuTank.Size = New System.Drawing.Size(148, 22)
        Me.TMenuTank.Text = "水箱压力调零"
        '
        'Timer21
        '
        '
        'NumericY
        '
        Me.NumericY.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.NumericY.Increment = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericY.Location = New System.Drawing.Point(694, 11)
        Me.NumericY.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericY.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericY.Name = "NumericY"
        Me.NumericY.Size = New System.Drawing.Size(61, 23)
        Me.NumericY.TabIndex = 20
        Me.NumericY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericY.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericY.Visible = False
        '
        'Timer11
        '
        '
        'NumericX
        '
        Me.NumericX.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.NumericX.Increment = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericX.Location = New System.Drawing.Point(591, 11)
        Me.NumericX.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumericX.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericX.Name = "NumericX"
        Me.NumericX.Size = New System.Drawing.Size(66, 23)
        Me.NumericX.TabIndex = 17
        Me.NumericX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericX.Value = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NumericX.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(663, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Y轴："
        Me.Label3.Visible = False
        '
        'LabDisplay
        '
        Me.LabDisplay.Font = New System.Drawing.Font("Times New Roman", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabDisplay.Location = New System.Drawing.Point(2, 565)
        Me.LabDisplay.Name = "LabDisplay"
        Me.LabDisplay.Size = New System.Drawing.Size(131, 40)
        Me.LabDisplay.TabIndex = 19
        Me.LabDisplay.Text = "05:09"
        Me.LabDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TimerRecord1
        '
        '
        'LabTime
        '
        Me.LabTime.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabTime.ForeColor = System.Drawing.Color.Blue
        Me.LabTime.Image = My.Resources.Resources.title
        Me.LabTime.Location = New System.Drawing.Point(-2, 545)
        Me.LabTime.Name = "LabTime"
        Me.LabTime.Size = New System.Drawing.Size(135, 15)
        Me.LabTime.TabIndex = 18
        Me.LabTime.Text = " 　时间"
        Me.LabTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabInformation
        '
        Me.LabInformation.Location = New System.Drawing.Point(0, 402)
        Me.LabInformation.Name = "LabInformation"
        Me.LabInformation.Size = New System.Drawing.Size(133, 125)
        Me.LabInformation.TabIndex = 16
        Me.LabInformation.Text = "　　压力校准信息"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(57, 17)
        Me.ToolStripStatusLabel3.Text = "操作者："
        '
        'tspDoctorName
        '
        Me.tspDoctorName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspDoctorName.ForeColor = System.Drawing.Color.Blue
        Me.tspDoctorName.Name = "tspDoctorName"
        Me.tspDoctorName.Size = New System.Drawing.Size(47, 17)
        Me.tspDoctorName.Text = "ToolStr"
        '
        'tspTool
        '
        Me.tspTool.AutoSize = False
        Me.tspTool.Dock = System.Windows.Forms.DockStyle.Left
        Me.tspTool.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tspTool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel5, Me.ToolStripLabel4})
        Me.tspTool.Location = New System.Drawing.Point(0, 40)
        Me.tspTool.Name = "tspTool"
        Me.tspTool.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tspTool.Size = New System.Drawing.Size(131, 619)
        Me.tspTool.TabIndex = 11
        Me.tspTool.Text = "ToolStrip2"
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(129, 0)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.BackgroundImage = My.Resources.Resources.title
        Me.ToolStripLabel4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripLabel4.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(129, 14)
        Me.ToolStripLabel4.Text = "　详细信息"
        Me.ToolStripLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(44, 17)
        Me.ToolStripStatusLabel1.Text = "医生："
        '
        'stpBottom
        '
        Me.stpBottom.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.stpBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tspDoctorName, Me.ToolStripStatusLabel3, Me.tspNurseName, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel5, Me.tspPatientNumber, Me.ToolStripStatusLabel7, Me.tspPatientName, Me.ToolStripStatusLabel9, Me.tspG, Me.ToolStripStatusLabel11, Me.tspA, Me.ToolStripStatusLabel4, Me.tspTankRealtime, Me.ToolStripStatusLabel6, Me.tspLabelTankPressure})
        Me.stpBottom.Location = New System.Drawing.Point(0, 659)
        Me.stpBottom.Name = "stpBottom"
        Me.stpBottom.Size = New System.Drawing.Size(1179, 22)
        Me.stpBottom.TabIndex = 14
        Me.stpBottom.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(83, 17)
        Me.ToolStripStatusLabel4.Text = "校准腔压力："
        '
        'tspTankRealtime
        '
        Me.tspTankRealtime.ForeColor = System.Drawing.Color.Blue
        Me.tspTankRealtime.Name = "tspTankRealtime"
        Me.tspTankRealtime.Size = New System.Drawing.Size(12, 17)
        Me.tspTankRealtime.Text = "0"
        Me.tspTankRealtime.Visible = False
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(99, 17)
        Me.ToolStripStatusLabel6.Text = "水箱压力(Kpa):"
        '
        'tspLabelTankPressure
        '
        Me.tspLabelTankPressure.ForeColor = System.Drawing.Color.Blue
        Me.tspLabelTankPressure.Name = "tspLabelTankPressure"
        Me.tspLabelTankPressure.Size = New System.Drawing.Size(31, 17)
        Me.tspLabelTankPressure.Text = "就绪"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(557, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "X轴："
        Me.Label2.Visible = False
        '
        'RealTimer
        '
        '
        'Timer1
        '
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 76)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "　　压力校准信息"
        '
        'frmAdjustBiofeedBack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1179, 681)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.NumericY)
        Me.Controls.Add(Me.LabDisplay)
        Me.Controls.Add(Me.NumericX)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabTime)
        Me.Controls.Add(Me.LabInformation)
        Me.Controls.Add(Me.tspTool)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tspTask)
        Me.Controls.Add(Me.stpBottom)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdjustBiofeedBack"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生物反馈导管位置调整"
        Me.tspTask.ResumeLayout(False)
        Me.tspTask.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.picDisplayWave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMenuRight.ResumeLayout(False)
        CType(Me.NumericY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tspTool.ResumeLayout(False)
        Me.tspTool.PerformLayout()
        Me.stpBottom.ResumeLayout(False)
        Me.stpBottom.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tspTask As System.Windows.Forms.ToolStrip
    Friend WithEvents tspbtnCalibration As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnPause As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspBtnUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspBtnDisplaymode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnTool As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspBtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspA As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel11 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspG As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspNurseName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspPatientName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspPatientNumber As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents picDisplayWave As System.Windows.Forms.PictureBox
    Friend WithEvents CMenuRight As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TMenuTank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer21 As System.Windows.Forms.Timer
    Friend WithEvents NumericY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Timer11 As System.Windows.Forms.Timer
    Friend WithEvents NumericX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabDisplay As System.Windows.Forms.Label
    Friend WithEvents TimerRecord1 As System.Windows.Forms.Timer
    Friend WithEvents LabTime As System.Windows.Forms.Label
    Friend WithEvents LabInformation As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspDoctorName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspTool As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stpBottom As System.Windows.Forms.StatusStrip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tspBtnCatheter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnBaseline As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspTankRealtime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RealTimer As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspLabelTankPressure As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

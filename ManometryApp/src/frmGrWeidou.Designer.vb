Partial Class frmGrWeidou
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGrWeidou))
        Me.tspTask = New System.Windows.Forms.ToolStrip()
        Me.tspbtnCalibration = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnStart = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnStop = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnPause = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspBtnUp = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnDown = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspBtnEquControl = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnTool = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnQuick = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnBaseline = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnNavigate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspBtnClose = New System.Windows.Forms.ToolStripButton()
        Me.tspbtnDMode = New System.Windows.Forms.ToolStripButton()
        Me.stpBottom = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspDoctorName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspNurseName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspPatientNumber = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspPatientName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspG = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspA = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspTankRealtime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtGuide = New System.Windows.Forms.RichTextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.TimerRecord = New System.Windows.Forms.Timer(Me.components)
        Me.LabInformation = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.picDisplayWave = New System.Windows.Forms.PictureBox()
        Me.CMenuRight = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TMenuTank = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumericY = New System.Windows.Forms.NumericUpDown()
        Me.NumericX = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tspWSwallow = New System.Windows.Forms.ToolStripButton()
        Me.tspDSwallow = New System.Windows.Forms.ToolStripButton()
        Me.tspDeepBreath = New System.Windows.Forms.ToolStripButton()
        Me.tspSolidFood = New System.Windows.Forms.ToolStripButton()
        Me.tspCustomeInput = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.tspTool = New System.Windows.Forms.ToolStrip()
        Me.tsp_Cancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RealTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageMark = New System.Windows.Forms.ImageList(Me.components)
        Me.tspTask.SuspendLayout()
        Me.stpBottom.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.picDisplayWave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMenuRight.SuspendLayout()
        CType(Me.NumericY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspTool.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tspTask
        '
        Me.tspTask.AutoSize = False
        Me.tspTask.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspbtnCalibration, Me.tspBtnStart, Me.tspBtnStop, Me.tspBtnPause, Me.tspBtnSave, Me.ToolStripSeparator1, Me.tspBtnUp, Me.tspBtnDown, Me.ToolStripSeparator4, Me.tspBtnEquControl, Me.tspBtnTool, Me.tspBtnQuick, Me.tspBtnBaseline, Me.tspBtnNavigate, Me.ToolStripSeparator2, Me.tspBtnClose, Me.tspbtnDMode})
        Me.tspTask.Location = New System.Drawing.Point(0, 0)
        Me.tspTask.Name = "tspTask"
        Me.tspTask.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tspTask.Size = New System.Drawing.Size(1028, 40)
        Me.tspTask.TabIndex = 0
        Me.tspTask.Text = "ToolStrip1"
        '
        'tspbtnCalibration
        '
        Me.tspbtnCalibration.Image = CType(resources.GetObject("tspbtnCalibration.Image"), System.Drawing.Image)
        Me.tspbtnCalibration.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspbtnCalibration.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnCalibration.Name = "tspbtnCalibration"
        Me.tspbtnCalibration.Size = New System.Drawing.Size(59, 37)
        Me.tspbtnCalibration.Text = "压力校准"
        Me.tspbtnCalibration.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnStart
        '
        Me.tspBtnStart.Image = CType(resources.GetObject("tspBtnStart.Image"), System.Drawing.Image)
        Me.tspBtnStart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnStart.Name = "tspBtnStart"
        Me.tspBtnStart.Size = New System.Drawing.Size(35, 37)
        Me.tspBtnStart.Text = "开始"
        Me.tspBtnStart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnStop
        '
        Me.tspBtnStop.Image = CType(resources.GetObject("tspBtnStop.Image"), System.Drawing.Image)
        Me.tspBtnStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnStop.Name = "tspBtnStop"
        Me.tspBtnStop.Size = New System.Drawing.Size(35, 37)
        Me.tspBtnStop.Text = "停止"
        Me.tspBtnStop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnPause
        '
        Me.tspBtnPause.Image = CType(resources.GetObject("tspBtnPause.Image"), System.Drawing.Image)
        Me.tspBtnPause.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnPause.Name = "tspBtnPause"
        Me.tspBtnPause.Size = New System.Drawing.Size(35, 37)
        Me.tspBtnPause.Text = "暂停"
        Me.tspBtnPause.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnSave
        '
        Me.tspBtnSave.Image = CType(resources.GetObject("tspBtnSave.Image"), System.Drawing.Image)
        Me.tspBtnSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnSave.Name = "tspBtnSave"
        Me.tspBtnSave.Size = New System.Drawing.Size(35, 37)
        Me.tspBtnSave.Text = "保存"
        Me.tspBtnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'tspBtnUp
        '
        Me.tspBtnUp.Image = CType(resources.GetObject("tspBtnUp.Image"), System.Drawing.Image)
        Me.tspBtnUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnUp.Name = "tspBtnUp"
        Me.tspBtnUp.Size = New System.Drawing.Size(59, 37)
        Me.tspBtnUp.Text = "外拉导管"
        Me.tspBtnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnDown
        '
        Me.tspBtnDown.Image = CType(resources.GetObject("tspBtnDown.Image"), System.Drawing.Image)
        Me.tspBtnDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnDown.Name = "tspBtnDown"
        Me.tspBtnDown.Size = New System.Drawing.Size(59, 37)
        Me.tspBtnDown.Text = "内插导管"
        Me.tspBtnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        '
        'tspBtnEquControl
        '
        Me.tspBtnEquControl.Image = CType(resources.GetObject("tspBtnEquControl.Image"), System.Drawing.Image)
        Me.tspBtnEquControl.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnEquControl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnEquControl.Name = "tspBtnEquControl"
        Me.tspBtnEquControl.Size = New System.Drawing.Size(59, 37)
        Me.tspBtnEquControl.Text = "导管距离"
        Me.tspBtnEquControl.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnTool
        '
        Me.tspBtnTool.Image = CType(resources.GetObject("tspBtnTool.Image"), System.Drawing.Image)
        Me.tspBtnTool.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnTool.Name = "tspBtnTool"
        Me.tspBtnTool.Size = New System.Drawing.Size(47, 37)
        Me.tspBtnTool.Text = "工具箱"
        Me.tspBtnTool.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnQuick
        '
        Me.tspBtnQuick.Image = CType(resources.GetObject("tspBtnQuick.Image"), System.Drawing.Image)
        Me.tspBtnQuick.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnQuick.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnQuick.Name = "tspBtnQuick"
        Me.tspBtnQuick.Size = New System.Drawing.Size(71, 37)
        Me.tspBtnQuick.Text = "快捷键设置"
        Me.tspBtnQuick.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnBaseline
        '
        Me.tspBtnBaseline.Image = CType(resources.GetObject("tspBtnBaseline.Image"), System.Drawing.Image)
        Me.tspBtnBaseline.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnBaseline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnBaseline.Name = "tspBtnBaseline"
        Me.tspBtnBaseline.Size = New System.Drawing.Size(59, 37)
        Me.tspBtnBaseline.Text = "调整基线"
        Me.tspBtnBaseline.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnNavigate
        '
        Me.tspBtnNavigate.Image = CType(resources.GetObject("tspBtnNavigate.Image"), System.Drawing.Image)
        Me.tspBtnNavigate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnNavigate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnNavigate.Name = "tspBtnNavigate"
        Me.tspBtnNavigate.Size = New System.Drawing.Size(35, 37)
        Me.tspBtnNavigate.Text = "导航"
        Me.tspBtnNavigate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'tspBtnClose
        '
        Me.tspBtnClose.Image = CType(resources.GetObject("tspBtnClose.Image"), System.Drawing.Image)
        Me.tspBtnClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnClose.Name = "tspBtnClose"
        Me.tspBtnClose.Size = New System.Drawing.Size(35, 37)
        Me.tspBtnClose.Text = "关闭"
        Me.tspBtnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspbtnDMode
        '
        Me.tspbtnDMode.Image = CType(resources.GetObject("tspbtnDMode.Image"), System.Drawing.Image)
        Me.tspbtnDMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnDMode.Name = "tspbtnDMode"
        Me.tspbtnDMode.Size = New System.Drawing.Size(59, 37)
        Me.tspbtnDMode.Text = "显示模式"
        Me.tspbtnDMode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'stpBottom
        '
        Me.stpBottom.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.stpBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tspDoctorName, Me.ToolStripStatusLabel3, Me.tspNurseName, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel5, Me.tspPatientNumber, Me.ToolStripStatusLabel7, Me.tspPatientName, Me.ToolStripStatusLabel9, Me.tspG, Me.ToolStripStatusLabel11, Me.tspA, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel6, Me.tspTankRealtime})
        Me.stpBottom.Location = New System.Drawing.Point(0, 636)
        Me.stpBottom.Name = "stpBottom"
        Me.stpBottom.Size = New System.Drawing.Size(1028, 22)
        Me.stpBottom.TabIndex = 3
        Me.stpBottom.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(44, 17)
        Me.ToolStripStatusLabel1.Text = "医生："
        '
        'tspDoctorName
        '
        Me.tspDoctorName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspDoctorName.ForeColor = System.Drawing.Color.Blue
        Me.tspDoctorName.Name = "tspDoctorName"
        Me.tspDoctorName.Size = New System.Drawing.Size(47, 17)
        Me.tspDoctorName.Text = "ToolStr"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(57, 17)
        Me.ToolStripStatusLabel3.Text = "操作者："
        '
        'tspNurseName
        '
        Me.tspNurseName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspNurseName.ForeColor = System.Drawing.Color.Blue
        Me.tspNurseName.Name = "tspNurseName"
        Me.tspNurseName.Size = New System.Drawing.Size(53, 17)
        Me.tspNurseName.Text = "ToolStri"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(96, 17)
        Me.ToolStripStatusLabel2.Text = "             "
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(70, 17)
        Me.ToolStripStatusLabel5.Text = "病人编号："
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
        'tspPatientName
        '
        Me.tspPatientName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspPatientName.ForeColor = System.Drawing.Color.Blue
        Me.tspPatientName.Name = "tspPatientName"
        Me.tspPatientName.Size = New System.Drawing.Size(77, 17)
        Me.tspPatientName.Text = "ToolStripSta"
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(44, 17)
        Me.ToolStripStatusLabel9.Text = "性别："
        '
        'tspG
        '
        Me.tspG.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspG.ForeColor = System.Drawing.Color.Blue
        Me.tspG.Name = "tspG"
        Me.tspG.Size = New System.Drawing.Size(53, 17)
        Me.tspG.Text = "ToolStri"
        '
        'ToolStripStatusLabel11
        '
        Me.ToolStripStatusLabel11.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel11.Name = "ToolStripStatusLabel11"
        Me.ToolStripStatusLabel11.Size = New System.Drawing.Size(44, 17)
        Me.ToolStripStatusLabel11.Text = "年龄："
        '
        'tspA
        '
        Me.tspA.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspA.ForeColor = System.Drawing.Color.Blue
        Me.tspA.Name = "tspA"
        Me.tspA.Size = New System.Drawing.Size(53, 17)
        Me.tspA.Text = "ToolStri"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(131, 17)
        Me.ToolStripStatusLabel4.Text = "                  "
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(157, 12)
        Me.ToolStripStatusLabel6.Text = "水箱压力实时监测(Kpa)："
        '
        'tspTankRealtime
        '
        Me.tspTankRealtime.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspTankRealtime.ForeColor = System.Drawing.Color.Blue
        Me.tspTankRealtime.Name = "tspTankRealtime"
        Me.tspTankRealtime.Size = New System.Drawing.Size(41, 12)
        Me.tspTankRealtime.Text = "150   "
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.Panel1)
        Me.panBottom.Controls.Add(Me.Panel3)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(131, 576)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(897, 60)
        Me.panBottom.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtGuide)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(194, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(703, 60)
        Me.Panel1.TabIndex = 1
        '
        'txtGuide
        '
        Me.txtGuide.BackColor = System.Drawing.Color.Black
        Me.txtGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGuide.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtGuide.ForeColor = System.Drawing.Color.White
        Me.txtGuide.Location = New System.Drawing.Point(0, 0)
        Me.txtGuide.Name = "txtGuide"
        Me.txtGuide.ReadOnly = True
        Me.txtGuide.Size = New System.Drawing.Size(703, 60)
        Me.txtGuide.TabIndex = 1
        Me.txtGuide.Text = "欢迎使用示例医疗提供食管测压自动导航系统！"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.btn4)
        Me.Panel3.Controls.Add(Me.btn1)
        Me.Panel3.Controls.Add(Me.btn3)
        Me.Panel3.Controls.Add(Me.btn2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(194, 60)
        Me.Panel3.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(77, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(43, 53)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "完成退出"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btn4
        '
        Me.btn4.Location = New System.Drawing.Point(122, 31)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(69, 26)
        Me.btn4.TabIndex = 3
        Me.btn4.Text = "开    始"
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Location = New System.Drawing.Point(6, 3)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(69, 26)
        Me.btn1.TabIndex = 0
        Me.btn1.Text = "外拉导管"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Location = New System.Drawing.Point(6, 31)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(69, 26)
        Me.btn3.TabIndex = 2
        Me.btn3.Text = "湿咽"
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Location = New System.Drawing.Point(122, 3)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(69, 26)
        Me.btn2.TabIndex = 1
        Me.btn2.Text = "内插导管"
        Me.btn2.UseVisualStyleBackColor = True
        '
        'LabInformation
        '
        Me.LabInformation.Location = New System.Drawing.Point(0, 349)
        Me.LabInformation.Name = "LabInformation"
        Me.LabInformation.Size = New System.Drawing.Size(127, 125)
        Me.LabInformation.TabIndex = 5
        Me.LabInformation.Text = "　　压力校准信息"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.picDisplayWave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(131, 40)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(897, 536)
        Me.Panel2.TabIndex = 9
        '
        'picDisplayWave
        '
        Me.picDisplayWave.BackColor = System.Drawing.Color.Black
        Me.picDisplayWave.ContextMenuStrip = Me.CMenuRight
        Me.picDisplayWave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picDisplayWave.Location = New System.Drawing.Point(0, 0)
        Me.picDisplayWave.Name = "picDisplayWave"
        Me.picDisplayWave.Size = New System.Drawing.Size(897, 536)
        Me.picDisplayWave.TabIndex = 2
        Me.picDisplayWave.TabStop = False
        '
        'CMenuRight
        '
        Me.CMenuRight.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TMenuTank})
        Me.CMenuRight.Name = "CMenuRight"
        Me.CMenuRight.Size = New System.Drawing.Size(147, 26)
        '
        'TMenuTank
        '
        Me.TMenuTank.Image = My.Resources.Resources.she
        Me.TMenuTank.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TMenuTank.Name = "TMenuTank"
        Me.TMenuTank.Size = New System.Drawing.Size(146, 22)
        Me.TMenuTank.Text = "水箱压力调零"
        '
        'NumericY
        '
        Me.NumericY.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.NumericY.Increment = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericY.Location = New System.Drawing.Point(938, 7)
        Me.NumericY.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericY.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericY.Name = "NumericY"
        Me.NumericY.Size = New System.Drawing.Size(46, 23)
        Me.NumericY.TabIndex = 7
        Me.NumericY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericY.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'NumericX
        '
        Me.NumericX.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.NumericX.Increment = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericX.Location = New System.Drawing.Point(859, 7)
        Me.NumericX.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumericX.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericX.Name = "NumericX"
        Me.NumericX.Size = New System.Drawing.Size(47, 23)
        Me.NumericX.TabIndex = 1
        Me.NumericX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericX.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(907, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Y轴："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(825, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "X轴："
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.BackColor = System.Drawing.Color.White
        Me.ToolStripLabel1.BackgroundImage = My.Resources.Resources.title
        Me.ToolStripLabel1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(129, 14)
        Me.ToolStripLabel1.Text = "　操作按钮"
        Me.ToolStripLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspWSwallow
        '
        Me.tspWSwallow.Image = CType(resources.GetObject("tspWSwallow.Image"), System.Drawing.Image)
        Me.tspWSwallow.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspWSwallow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspWSwallow.Name = "tspWSwallow"
        Me.tspWSwallow.Size = New System.Drawing.Size(129, 36)
        Me.tspWSwallow.Text = "湿　　咽"
        Me.tspWSwallow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspDSwallow
        '
        Me.tspDSwallow.Image = CType(resources.GetObject("tspDSwallow.Image"), System.Drawing.Image)
        Me.tspDSwallow.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspDSwallow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspDSwallow.Name = "tspDSwallow"
        Me.tspDSwallow.Size = New System.Drawing.Size(129, 36)
        Me.tspDSwallow.Text = "干　　咽"
        Me.tspDSwallow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspDeepBreath
        '
        Me.tspDeepBreath.Image = CType(resources.GetObject("tspDeepBreath.Image"), System.Drawing.Image)
        Me.tspDeepBreath.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspDeepBreath.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspDeepBreath.Name = "tspDeepBreath"
        Me.tspDeepBreath.Size = New System.Drawing.Size(129, 36)
        Me.tspDeepBreath.Text = "深 呼 吸"
        Me.tspDeepBreath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspSolidFood
        '
        Me.tspSolidFood.Image = CType(resources.GetObject("tspSolidFood.Image"), System.Drawing.Image)
        Me.tspSolidFood.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspSolidFood.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspSolidFood.Name = "tspSolidFood"
        Me.tspSolidFood.Size = New System.Drawing.Size(129, 36)
        Me.tspSolidFood.Text = "固体食物"
        Me.tspSolidFood.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspCustomeInput
        '
        Me.tspCustomeInput.Image = CType(resources.GetObject("tspCustomeInput.Image"), System.Drawing.Image)
        Me.tspCustomeInput.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspCustomeInput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspCustomeInput.Name = "tspCustomeInput"
        Me.tspCustomeInput.Size = New System.Drawing.Size(129, 36)
        Me.tspCustomeInput.Text = "自定义　"
        Me.tspCustomeInput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(129, 14)
        Me.ToolStripLabel2.Text = "      "
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(129, 0)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(129, 14)
        Me.ToolStripLabel3.Text = "  "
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
        'tspTool
        '
        Me.tspTool.AutoSize = False
        Me.tspTool.Dock = System.Windows.Forms.DockStyle.Left
        Me.tspTool.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tspTool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tsp_Cancel, Me.ToolStripSeparator3, Me.tspWSwallow, Me.tspDSwallow, Me.tspDeepBreath, Me.tspSolidFood, Me.tspCustomeInput, Me.ToolStripLabel2, Me.ToolStripLabel5, Me.ToolStripLabel3, Me.ToolStripLabel4})
        Me.tspTool.Location = New System.Drawing.Point(0, 40)
        Me.tspTool.Name = "tspTool"
        Me.tspTool.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tspTool.Size = New System.Drawing.Size(131, 596)
        Me.tspTool.TabIndex = 1
        Me.tspTool.Text = "ToolStrip2"
        '
        'tsp_Cancel
        '
        Me.tsp_Cancel.Image = My.Resources.Resources.gj11
        Me.tsp_Cancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsp_Cancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsp_Cancel.Name = "tsp_Cancel"
        Me.tsp_Cancel.Size = New System.Drawing.Size(129, 36)
        Me.tsp_Cancel.Text = "取消标记"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(129, 6)
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(990, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(291, 40)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(64, 389)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Label1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "btn001.gif")
        Me.ImageList1.Images.SetKeyName(1, "btn002.gif")
        Me.ImageList1.Images.SetKeyName(2, "btn003.gif")
        '
        'ImageMark
        '
        Me.ImageMark.ImageStream = CType(resources.GetObject("ImageMark.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageMark.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageMark.Images.SetKeyName(0, "1.bmp")
        Me.ImageMark.Images.SetKeyName(1, "2.bmp")
        Me.ImageMark.Images.SetKeyName(2, "31.bmp")
        Me.ImageMark.Images.SetKeyName(3, "4.bmp")
        Me.ImageMark.Images.SetKeyName(4, "5.bmp")
        Me.ImageMark.Images.SetKeyName(5, "6.bmp")
        Me.ImageMark.Images.SetKeyName(6, "51.bmp")
        '
        'frmGrWeidou
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 658)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.NumericY)
        Me.Controls.Add(Me.LabInformation)
        Me.Controls.Add(Me.NumericX)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.tspTool)
        Me.Controls.Add(Me.stpBottom)
        Me.Controls.Add(Me.tspTask)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmGrWeidou"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "胃窦十二指肠测压系统"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tspTask.ResumeLayout(False)
        Me.tspTask.PerformLayout()
        Me.stpBottom.ResumeLayout(False)
        Me.stpBottom.PerformLayout()
        Me.panBottom.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.picDisplayWave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMenuRight.ResumeLayout(False)
        CType(Me.NumericY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tspTool.ResumeLayout(False)
        Me.tspTool.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

Partial Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnalmanometry))
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnOperation = New System.Windows.Forms.Button()
        Me.btnRelax = New System.Windows.Forms.Button()
        Me.btnSkip = New System.Windows.Forms.Button()
        Me.btnAdjust = New System.Windows.Forms.Button()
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
        Me.tspbtnQuick = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnBaseline = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnNavigate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspbtnDMode = New System.Windows.Forms.ToolStripButton()
        Me.tspbtnright = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspBtnClose = New System.Windows.Forms.ToolStripButton()
        Me.tspA = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspG = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspNurseName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspPatientName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspPatientNumber = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.picDisplayWave = New System.Windows.Forms.PictureBox()
        Me.CMenuRight = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TMenuTank = New System.Windows.Forms.ToolStripMenuItem()
        Me.Picture_Right = New System.Windows.Forms.PictureBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.NumericY = New System.Windows.Forms.NumericUpDown()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NumericX = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TimerRecord = New System.Windows.Forms.Timer(Me.components)
        Me.LabInformation = New System.Windows.Forms.Label()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspDoctorName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspTool = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tspCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspCQQ = New System.Windows.Forms.ToolStripButton()
        Me.tspDeepBreath = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspWSwallow = New System.Windows.Forms.ToolStripButton()
        Me.tspDSwallow = New System.Windows.Forms.ToolStripButton()
        Me.tspSolidFood = New System.Windows.Forms.ToolStripButton()
        Me.tspSp1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspCustomeInput = New System.Windows.Forms.ToolStripButton()
        Me.tspSp2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspFeel = New System.Windows.Forms.ToolStripButton()
        Me.tspBY = New System.Windows.Forms.ToolStripButton()
        Me.tspJP = New System.Windows.Forms.ToolStripButton()
        Me.tspCS = New System.Windows.Forms.ToolStripButton()
        Me.tspSp3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspRY = New System.Windows.Forms.ToolStripButton()
        Me.tspRW = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stpBottom = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspTankRealtime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspStatusT = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspStatusTvalue = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RealTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Time_right = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageMark = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspPause = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mtspCab = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mtspExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.导管ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspCather = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mtspDVD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mtspMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mtspProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.帮助ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataDisposeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.panBottom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tspTask.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.picDisplayWave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMenuRight.SuspendLayout()
        CType(Me.Picture_Right, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspTool.SuspendLayout()
        Me.stpBottom.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.Panel1)
        Me.panBottom.Controls.Add(Me.Panel3)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(131, 664)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(1145, 60)
        Me.panBottom.TabIndex = 15
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RichTextBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(162, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(983, 60)
        Me.Panel1.TabIndex = 1
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.Black
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RichTextBox1.ForeColor = System.Drawing.Color.White
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(983, 60)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = "欢迎使用宁波迈达医疗提供肛直肠测压自动导航系统！"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.btnOperation)
        Me.Panel3.Controls.Add(Me.btnRelax)
        Me.Panel3.Controls.Add(Me.btnSkip)
        Me.Panel3.Controls.Add(Me.btnAdjust)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(162, 60)
        Me.Panel3.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(88, 32)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 25)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "退   出"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnOperation
        '
        Me.btnOperation.Location = New System.Drawing.Point(88, 4)
        Me.btnOperation.Name = "btnOperation"
        Me.btnOperation.Size = New System.Drawing.Size(76, 25)
        Me.btnOperation.TabIndex = 1
        Me.btnOperation.Text = "开始"
        Me.btnOperation.UseVisualStyleBackColor = True
        '
        'btnRelax
        '
        Me.btnRelax.Location = New System.Drawing.Point(87, 3)
        Me.btnRelax.Name = "btnRelax"
        Me.btnRelax.Size = New System.Drawing.Size(76, 26)
        Me.btnRelax.TabIndex = 3
        Me.btnRelax.Text = "放松"
        Me.btnRelax.UseVisualStyleBackColor = True
        '
        'btnSkip
        '
        Me.btnSkip.Location = New System.Drawing.Point(6, 3)
        Me.btnSkip.Name = "btnSkip"
        Me.btnSkip.Size = New System.Drawing.Size(75, 26)
        Me.btnSkip.TabIndex = 0
        Me.btnSkip.Text = "跳  过"
        Me.btnSkip.UseVisualStyleBackColor = True
        '
        'btnAdjust
        '
        Me.btnAdjust.Location = New System.Drawing.Point(6, 31)
        Me.btnAdjust.Name = "btnAdjust"
        Me.btnAdjust.Size = New System.Drawing.Size(75, 26)
        Me.btnAdjust.TabIndex = 2
        Me.btnAdjust.Text = "调整基线"
        Me.btnAdjust.UseVisualStyleBackColor = True
        '
        'tspTask
        '
        Me.tspTask.AutoSize = False
        Me.tspTask.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspbtnCalibration, Me.tspBtnStart, Me.tspBtnStop, Me.tspBtnPause, Me.tspBtnSave, Me.ToolStripSeparator1, Me.tspBtnUp, Me.tspBtnDown, Me.ToolStripSeparator4, Me.tspBtnEquControl, Me.tspBtnTool, Me.tspbtnQuick, Me.tspBtnBaseline, Me.tspBtnNavigate, Me.ToolStripSeparator2, Me.tspbtnDMode, Me.tspbtnright, Me.ToolStripSeparator6, Me.tspBtnClose})
        Me.tspTask.Location = New System.Drawing.Point(0, 25)
        Me.tspTask.Name = "tspTask"
        Me.tspTask.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tspTask.Size = New System.Drawing.Size(1276, 40)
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
        Me.tspBtnPause.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnPause.Name = "tspBtnPause"
        Me.tspBtnPause.Size = New System.Drawing.Size(36, 37)
        Me.tspBtnPause.Text = "暂停"
        Me.tspBtnPause.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnSave
        '
        Me.tspBtnSave.Image = CType(resources.GetObject("tspBtnSave.Image"), System.Drawing.Image)
        Me.tspBtnSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnSave.Name = "tspBtnSave"
        Me.tspBtnSave.Size = New System.Drawing.Size(36, 37)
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
        Me.tspBtnUp.Size = New System.Drawing.Size(60, 37)
        Me.tspBtnUp.Text = "外拉导管"
        Me.tspBtnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnDown
        '
        Me.tspBtnDown.Image = CType(resources.GetObject("tspBtnDown.Image"), System.Drawing.Image)
        Me.tspBtnDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnDown.Name = "tspBtnDown"
        Me.tspBtnDown.Size = New System.Drawing.Size(60, 37)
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
        Me.tspBtnEquControl.Size = New System.Drawing.Size(60, 37)
        Me.tspBtnEquControl.Text = "导管距离"
        Me.tspBtnEquControl.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnTool
        '
        Me.tspBtnTool.Image = CType(resources.GetObject("tspBtnTool.Image"), System.Drawing.Image)
        Me.tspBtnTool.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnTool.Name = "tspBtnTool"
        Me.tspBtnTool.Size = New System.Drawing.Size(48, 37)
        Me.tspBtnTool.Text = "工具箱"
        Me.tspBtnTool.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspbtnQuick
        '
        Me.tspbtnQuick.Image = CType(resources.GetObject("tspbtnQuick.Image"), System.Drawing.Image)
        Me.tspbtnQuick.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspbtnQuick.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnQuick.Name = "tspbtnQuick"
        Me.tspbtnQuick.Size = New System.Drawing.Size(72, 37)
        Me.tspbtnQuick.Text = "快捷键设置"
        Me.tspbtnQuick.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'tspBtnNavigate
        '
        Me.tspBtnNavigate.Image = CType(resources.GetObject("tspBtnNavigate.Image"), System.Drawing.Image)
        Me.tspBtnNavigate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnNavigate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnNavigate.Name = "tspBtnNavigate"
        Me.tspBtnNavigate.Size = New System.Drawing.Size(36, 37)
        Me.tspBtnNavigate.Text = "导航"
        Me.tspBtnNavigate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'tspbtnDMode
        '
        Me.tspbtnDMode.Image = CType(resources.GetObject("tspbtnDMode.Image"), System.Drawing.Image)
        Me.tspbtnDMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnDMode.Name = "tspbtnDMode"
        Me.tspbtnDMode.Size = New System.Drawing.Size(60, 37)
        Me.tspbtnDMode.Text = "显示模式"
        Me.tspbtnDMode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspbtnright
        '
        Me.tspbtnright.Image = My.Resources.Resources.bmp110513001
        Me.tspbtnright.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnright.Name = "tspbtnright"
        Me.tspbtnright.Size = New System.Drawing.Size(48, 37)
        Me.tspbtnright.Text = "模拟图"
        Me.tspbtnright.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 40)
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
        Me.tspA.Size = New System.Drawing.Size(29, 17)
        Me.tspA.Text = "就绪"
        '
        'ToolStripStatusLabel11
        '
        Me.ToolStripStatusLabel11.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel11.Name = "ToolStripStatusLabel11"
        Me.ToolStripStatusLabel11.Size = New System.Drawing.Size(64, 17)
        Me.ToolStripStatusLabel11.Text = "系统提示:"
        '
        'tspG
        '
        Me.tspG.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspG.ForeColor = System.Drawing.Color.Blue
        Me.tspG.Name = "tspG"
        Me.tspG.Size = New System.Drawing.Size(29, 17)
        Me.tspG.Text = "tspG"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(89, 17)
        Me.ToolStripStatusLabel2.Text = "            "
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
        Me.Panel2.Controls.Add(Me.Picture_Right)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(131, 65)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1145, 599)
        Me.Panel2.TabIndex = 21
        '
        'picDisplayWave
        '
        Me.picDisplayWave.BackColor = System.Drawing.Color.Black
        Me.picDisplayWave.ContextMenuStrip = Me.CMenuRight
        Me.picDisplayWave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picDisplayWave.Location = New System.Drawing.Point(0, 0)
        Me.picDisplayWave.Name = "picDisplayWave"
        Me.picDisplayWave.Size = New System.Drawing.Size(895, 599)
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
        'Picture_Right
        '
        Me.Picture_Right.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture_Right.Dock = System.Windows.Forms.DockStyle.Right
        Me.Picture_Right.Location = New System.Drawing.Point(895, 0)
        Me.Picture_Right.Name = "Picture_Right"
        Me.Picture_Right.Size = New System.Drawing.Size(250, 599)
        Me.Picture_Right.TabIndex = 3
        Me.Picture_Right.TabStop = False
        '
        'NumericY
        '
        Me.NumericY.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.NumericY.Increment = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericY.Location = New System.Drawing.Point(949, 32)
        Me.NumericY.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericY.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericY.Name = "NumericY"
        Me.NumericY.Size = New System.Drawing.Size(40, 23)
        Me.NumericY.TabIndex = 20
        Me.NumericY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericY.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'NumericX
        '
        Me.NumericX.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.NumericX.Increment = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericX.Location = New System.Drawing.Point(877, 32)
        Me.NumericX.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumericX.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericX.Name = "NumericX"
        Me.NumericX.Size = New System.Drawing.Size(38, 23)
        Me.NumericX.TabIndex = 17
        Me.NumericX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericX.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(918, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Y轴："
        '
        'LabInformation
        '
        Me.LabInformation.Location = New System.Drawing.Point(0, 678)
        Me.LabInformation.Name = "LabInformation"
        Me.LabInformation.Size = New System.Drawing.Size(131, 28)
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
        Me.tspTool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripLabel3, Me.tspCancel, Me.ToolStripSeparator5, Me.tspCQQ, Me.tspDeepBreath, Me.ToolStripSeparator3, Me.tspWSwallow, Me.tspDSwallow, Me.tspSolidFood, Me.tspSp1, Me.tspCustomeInput, Me.tspSp2, Me.tspFeel, Me.tspBY, Me.tspJP, Me.tspCS, Me.tspSp3, Me.tspRY, Me.tspRW, Me.ToolStripLabel2, Me.ToolStripLabel4})
        Me.tspTool.Location = New System.Drawing.Point(0, 65)
        Me.tspTool.Name = "tspTool"
        Me.tspTool.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tspTool.Size = New System.Drawing.Size(131, 659)
        Me.tspTool.TabIndex = 11
        Me.tspTool.Text = "ToolStrip2"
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
        'tspCancel
        '
        Me.tspCancel.Image = My.Resources.Resources.gj11
        Me.tspCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspCancel.Name = "tspCancel"
        Me.tspCancel.Size = New System.Drawing.Size(129, 36)
        Me.tspCancel.Text = "取消标记"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(129, 6)
        '
        'tspCQQ
        '
        Me.tspCQQ.Image = CType(resources.GetObject("tspCQQ.Image"), System.Drawing.Image)
        Me.tspCQQ.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspCQQ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspCQQ.Name = "tspCQQ"
        Me.tspCQQ.Size = New System.Drawing.Size(129, 36)
        Me.tspCQQ.Text = "吹 气 球(&C)"
        '
        'tspDeepBreath
        '
        Me.tspDeepBreath.Image = CType(resources.GetObject("tspDeepBreath.Image"), System.Drawing.Image)
        Me.tspDeepBreath.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspDeepBreath.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspDeepBreath.Name = "tspDeepBreath"
        Me.tspDeepBreath.Size = New System.Drawing.Size(129, 36)
        Me.tspDeepBreath.Text = "咳    嗽"
        Me.tspDeepBreath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(129, 6)
        '
        'tspWSwallow
        '
        Me.tspWSwallow.Image = CType(resources.GetObject("tspWSwallow.Image"), System.Drawing.Image)
        Me.tspWSwallow.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspWSwallow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspWSwallow.Name = "tspWSwallow"
        Me.tspWSwallow.Size = New System.Drawing.Size(129, 34)
        Me.tspWSwallow.Text = "排　　便"
        Me.tspWSwallow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspDSwallow
        '
        Me.tspDSwallow.Image = CType(resources.GetObject("tspDSwallow.Image"), System.Drawing.Image)
        Me.tspDSwallow.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspDSwallow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspDSwallow.Name = "tspDSwallow"
        Me.tspDSwallow.Size = New System.Drawing.Size(129, 36)
        Me.tspDSwallow.Text = "放    松"
        Me.tspDSwallow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspSolidFood
        '
        Me.tspSolidFood.Image = CType(resources.GetObject("tspSolidFood.Image"), System.Drawing.Image)
        Me.tspSolidFood.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspSolidFood.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspSolidFood.Name = "tspSolidFood"
        Me.tspSolidFood.Size = New System.Drawing.Size(129, 36)
        Me.tspSolidFood.Text = "提    肛"
        Me.tspSolidFood.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspSp1
        '
        Me.tspSp1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.tspSp1.Name = "tspSp1"
        Me.tspSp1.Size = New System.Drawing.Size(129, 6)
        '
        'tspCustomeInput
        '
        Me.tspCustomeInput.Image = CType(resources.GetObject("tspCustomeInput.Image"), System.Drawing.Image)
        Me.tspCustomeInput.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspCustomeInput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspCustomeInput.Name = "tspCustomeInput"
        Me.tspCustomeInput.Size = New System.Drawing.Size(129, 36)
        Me.tspCustomeInput.Text = "自 定 义　"
        Me.tspCustomeInput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspSp2
        '
        Me.tspSp2.Name = "tspSp2"
        Me.tspSp2.Size = New System.Drawing.Size(129, 6)
        '
        'tspFeel
        '
        Me.tspFeel.Image = CType(resources.GetObject("tspFeel.Image"), System.Drawing.Image)
        Me.tspFeel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspFeel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspFeel.Name = "tspFeel"
        Me.tspFeel.Size = New System.Drawing.Size(129, 36)
        Me.tspFeel.Text = "有 感 觉"
        '
        'tspBY
        '
        Me.tspBY.Image = CType(resources.GetObject("tspBY.Image"), System.Drawing.Image)
        Me.tspBY.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBY.Name = "tspBY"
        Me.tspBY.Size = New System.Drawing.Size(129, 36)
        Me.tspBY.Text = "有 便 意"
        '
        'tspJP
        '
        Me.tspJP.Image = CType(resources.GetObject("tspJP.Image"), System.Drawing.Image)
        Me.tspJP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspJP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspJP.Name = "tspJP"
        Me.tspJP.Size = New System.Drawing.Size(129, 36)
        Me.tspJP.Text = "窘 迫 感"
        '
        'tspCS
        '
        Me.tspCS.Image = CType(resources.GetObject("tspCS.Image"), System.Drawing.Image)
        Me.tspCS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspCS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspCS.Name = "tspCS"
        Me.tspCS.Size = New System.Drawing.Size(129, 36)
        Me.tspCS.Text = "最大承受"
        '
        'tspSp3
        '
        Me.tspSp3.Name = "tspSp3"
        Me.tspSp3.Size = New System.Drawing.Size(129, 6)
        '
        'tspRY
        '
        Me.tspRY.Image = CType(resources.GetObject("tspRY.Image"), System.Drawing.Image)
        Me.tspRY.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspRY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspRY.Name = "tspRY"
        Me.tspRY.Size = New System.Drawing.Size(129, 36)
        Me.tspRY.Text = "RAIR 有"
        '
        'tspRW
        '
        Me.tspRW.Image = CType(resources.GetObject("tspRW.Image"), System.Drawing.Image)
        Me.tspRW.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspRW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspRW.Name = "tspRW"
        Me.tspRW.Size = New System.Drawing.Size(129, 36)
        Me.tspRW.Text = "RAIR 无"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(129, 14)
        Me.ToolStripLabel2.Text = "      "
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
        Me.stpBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tspDoctorName, Me.ToolStripStatusLabel3, Me.tspNurseName, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel5, Me.tspPatientNumber, Me.ToolStripStatusLabel7, Me.tspPatientName, Me.ToolStripStatusLabel9, Me.tspG, Me.ToolStripStatusLabel11, Me.tspA, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel6, Me.tspTankRealtime, Me.ToolStripStatusLabel8, Me.tspStatusT, Me.tspStatusTvalue})
        Me.stpBottom.Location = New System.Drawing.Point(0, 724)
        Me.stpBottom.Name = "stpBottom"
        Me.stpBottom.Size = New System.Drawing.Size(1276, 22)
        Me.stpBottom.TabIndex = 14
        Me.stpBottom.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(54, 17)
        Me.ToolStripStatusLabel4.Text = "       "
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(157, 17)
        Me.ToolStripStatusLabel6.Text = "水箱压力实时监测(Kpa)："
        '
        'tspTankRealtime
        '
        Me.tspTankRealtime.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspTankRealtime.ForeColor = System.Drawing.Color.Blue
        Me.tspTankRealtime.Name = "tspTankRealtime"
        Me.tspTankRealtime.Size = New System.Drawing.Size(11, 17)
        Me.tspTankRealtime.Text = "0"
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Size = New System.Drawing.Size(61, 17)
        Me.ToolStripStatusLabel8.Text = "        "
        '
        'tspStatusT
        '
        Me.tspStatusT.ForeColor = System.Drawing.Color.Blue
        Me.tspStatusT.Name = "tspStatusT"
        Me.tspStatusT.Size = New System.Drawing.Size(143, 17)
        Me.tspStatusT.Text = "体内温差\温度基线(℃)"
        '
        'tspStatusTvalue
        '
        Me.tspStatusTvalue.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tspStatusTvalue.ForeColor = System.Drawing.Color.Blue
        Me.tspStatusTvalue.Name = "tspStatusTvalue"
        Me.tspStatusTvalue.Size = New System.Drawing.Size(11, 17)
        Me.tspStatusTvalue.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(843, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "X轴："
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(989, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(271, 40)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'RealTimer
        '
        Me.RealTimer.Interval = 500
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "btn001.gif")
        Me.ImageList1.Images.SetKeyName(1, "btn002.gif")
        Me.ImageList1.Images.SetKeyName(2, "btn003.gif")
        Me.ImageList1.Images.SetKeyName(3, "bmp110513001.bmp")
        Me.ImageList1.Images.SetKeyName(4, "bmp110513002.bmp")
        '
        'ImageMark
        '
        Me.ImageMark.ImageStream = CType(resources.GetObject("ImageMark.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageMark.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageMark.Images.SetKeyName(0, "1.bmp")
        Me.ImageMark.Images.SetKeyName(1, "2.bmp")
        Me.ImageMark.Images.SetKeyName(2, "3.bmp")
        Me.ImageMark.Images.SetKeyName(3, "4.bmp")
        Me.ImageMark.Images.SetKeyName(4, "5.bmp")
        Me.ImageMark.Images.SetKeyName(5, "6.bmp")
        Me.ImageMark.Images.SetKeyName(6, "7.bmp")
        Me.ImageMark.Images.SetKeyName(7, "8.bmp")
        Me.ImageMark.Images.SetKeyName(8, "9.bmp")
        Me.ImageMark.Images.SetKeyName(9, "10.bmp")
        Me.ImageMark.Images.SetKeyName(10, "11.bmp")
        Me.ImageMark.Images.SetKeyName(11, "12.bmp")
        Me.ImageMark.Images.SetKeyName(12, "13.bmp")
        Me.ImageMark.Images.SetKeyName(13, "14.bmp")
        Me.ImageMark.Images.SetKeyName(14, "15.bmp")
        Me.ImageMark.Images.SetKeyName(15, "51.bmp")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.导管ToolStripMenuItem, Me.设置ToolStripMenuItem, Me.帮助ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1276, 25)
        Me.MenuStrip1.TabIndex = 23
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mtspStart, Me.mtspPause, Me.mtspStop, Me.mtspSave, Me.ToolStripMenuItem2, Me.mtspCab, Me.mtspLine, Me.ToolStripMenuItem3, Me.mtspExit})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(59, 21)
        Me.ToolStripMenuItem1.Text = "开始(&P)"
        '
        'mtspStart
        '
        Me.mtspStart.Name = "mtspStart"
        Me.mtspStart.Size = New System.Drawing.Size(142, 22)
        Me.mtspStart.Text = "开始(&P)"
        '
        'mtspPause
        '
        Me.mtspPause.Name = "mtspPause"
        Me.mtspPause.Size = New System.Drawing.Size(142, 22)
        Me.mtspPause.Text = "暂停(&P)"
        '
        'mtspStop
        '
        Me.mtspStop.Name = "mtspStop"
        Me.mtspStop.Size = New System.Drawing.Size(142, 22)
        Me.mtspStop.Text = "停止(&T)"
        '
        'mtspSave
        '
        Me.mtspSave.Name = "mtspSave"
        Me.mtspSave.Size = New System.Drawing.Size(142, 22)
        Me.mtspSave.Text = "保存(S)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(139, 6)
        '
        'mtspCab
        '
        Me.mtspCab.Name = "mtspCab"
        Me.mtspCab.Size = New System.Drawing.Size(142, 22)
        Me.mtspCab.Text = "压力校准(O)"
        '
        'mtspLine
        '
        Me.mtspLine.Name = "mtspLine"
        Me.mtspLine.Size = New System.Drawing.Size(142, 22)
        Me.mtspLine.Text = "调整基线(&L)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(139, 6)
        '
        'mtspExit
        '
        Me.mtspExit.Name = "mtspExit"
        Me.mtspExit.Size = New System.Drawing.Size(142, 22)
        Me.mtspExit.Text = "退出(&E)"
        '
        '导管ToolStripMenuItem
        '
        Me.导管ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mtspOut, Me.mtspIn, Me.mtspCather})
        Me.导管ToolStripMenuItem.Name = "导管ToolStripMenuItem"
        Me.导管ToolStripMenuItem.Size = New System.Drawing.Size(60, 21)
        Me.导管ToolStripMenuItem.Text = "导管(&C)"
        '
        'mtspOut
        '
        Me.mtspOut.Name = "mtspOut"
        Me.mtspOut.Size = New System.Drawing.Size(140, 22)
        Me.mtspOut.Text = "外拉(&O)"
        '
        'mtspIn
        '
        Me.mtspIn.Name = "mtspIn"
        Me.mtspIn.Size = New System.Drawing.Size(140, 22)
        Me.mtspIn.Text = "内插(I)"
        '
        'mtspCather
        '
        Me.mtspCather.Name = "mtspCather"
        Me.mtspCather.Size = New System.Drawing.Size(140, 22)
        Me.mtspCather.Text = "导管距离(C)"
        '
        '设置ToolStripMenuItem
        '
        Me.设置ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mtspTool, Me.mtspSet, Me.ToolStripMenuItem4, Me.mtspDVD, Me.mtspDisplay, Me.mtspMode, Me.ToolStripMenuItem5, Me.mtspProject})
        Me.设置ToolStripMenuItem.Name = "设置ToolStripMenuItem"
        Me.设置ToolStripMenuItem.Size = New System.Drawing.Size(59, 21)
        Me.设置ToolStripMenuItem.Text = "设置(&S)"
        '
        'mtspTool
        '
        Me.mtspTool.Name = "mtspTool"
        Me.mtspTool.Size = New System.Drawing.Size(167, 22)
        Me.mtspTool.Text = "工具箱(&T)"
        '
        'mtspSet
        '
        Me.mtspSet.Name = "mtspSet"
        Me.mtspSet.Size = New System.Drawing.Size(167, 22)
        Me.mtspSet.Text = "快捷键设置(&K)"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(164, 6)
        '
        'mtspDVD
        '
        Me.mtspDVD.Name = "mtspDVD"
        Me.mtspDVD.Size = New System.Drawing.Size(167, 22)
        Me.mtspDVD.Text = "导航(&D)"
        '
        'mtspDisplay
        '
        Me.mtspDisplay.Name = "mtspDisplay"
        Me.mtspDisplay.Size = New System.Drawing.Size(167, 22)
        Me.mtspDisplay.Text = "显示模式(&M)"
        '
        'mtspMode
        '
        Me.mtspMode.Name = "mtspMode"
        Me.mtspMode.Size = New System.Drawing.Size(167, 22)
        Me.mtspMode.Text = "模拟图/曲线图(&L)"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(164, 6)
        '
        'mtspProject
        '
        Me.mtspProject.Name = "mtspProject"
        Me.mtspProject.Size = New System.Drawing.Size(167, 22)
        Me.mtspProject.Text = "选项...(&X)"
        '
        '帮助ToolStripMenuItem
        '
        Me.帮助ToolStripMenuItem.Name = "帮助ToolStripMenuItem"
        Me.帮助ToolStripMenuItem.Size = New System.Drawing.Size(61, 21)
        Me.帮助ToolStripMenuItem.Text = "帮助(&H)"
        '
        'DataDisposeTimer
        '
        Me.DataDisposeTimer.Interval = 80
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(129, 17)
        Me.ToolStripLabel3.Text = "  "
        '
        'frmAnalmanometry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1276, 746)
        Me.Controls.Add(Me.LabInformation)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.NumericY)
        Me.Controls.Add(Me.NumericX)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.tspTool)
        Me.Controls.Add(Me.stpBottom)
        Me.Controls.Add(Me.tspTask)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmAnalmanometry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "肛直肠测压系统"
        Me.panBottom.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.tspTask.ResumeLayout(False)
        Me.tspTask.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.picDisplayWave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMenuRight.ResumeLayout(False)
        CType(Me.Picture_Right, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tspTool.ResumeLayout(False)
        Me.tspTool.PerformLayout()
        Me.stpBottom.ResumeLayout(False)
        Me.stpBottom.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

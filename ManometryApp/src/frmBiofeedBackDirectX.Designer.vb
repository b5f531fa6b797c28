Partial Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBiofeedBackDirectX))
        Me.PicBackground = New System.Windows.Forms.PictureBox
        Me.tspCatheterSetup = New System.Windows.Forms.ToolStripButton
        Me.tspBtnPra = New System.Windows.Forms.ToolStripButton
        Me.tspbtnStop = New System.Windows.Forms.ToolStripButton
        Me.tspbtnPause = New System.Windows.Forms.ToolStripButton
        Me.tspbtnStart = New System.Windows.Forms.ToolStripButton
        Me.PreDataTime = New System.Windows.Forms.Timer(Me.components)
        Me.GetDatafromHardware = New System.Windows.Forms.Timer(Me.components)
        Me.tspbtnSystem = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tspbtnSound = New System.Windows.Forms.ToolStripButton
        Me.tspbtnSave = New System.Windows.Forms.ToolStripButton
        Me.tspbtnDisplay = New System.Windows.Forms.ToolStripButton
        Me.tspBtnWave = New System.Windows.Forms.ToolStripButton
        Me.tspBtnClose = New System.Windows.Forms.ToolStripButton
        Me.TimeSecond = New System.Windows.Forms.Timer(Me.components)
        Me.btnAdjust = New System.Windows.Forms.Button
        Me.btnTigang = New System.Windows.Forms.Button
        Me.btnAdjustTrain = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.MenuOpertion = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOStart = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOSave = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOPause = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOStop = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOCal = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOExit = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSet = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSCathter = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSTrain = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSGern = New System.Windows.Forms.ToolStripMenuItem
        Me.tspMenubtnSound = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSystem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSParameter = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSWave = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuHBio = New System.Windows.Forms.ToolStripMenuItem
        Me.DataDisposeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.btnZero = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspLableTankPressure = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspLabelPump = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspStatusT = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspStatusTvalue = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsbError = New System.Windows.Forms.ToolStripStatusLabel
        CType(Me.PicBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicBackground
        '
        Me.PicBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicBackground.Location = New System.Drawing.Point(0, 67)
        Me.PicBackground.Name = "PicBackground"
        Me.PicBackground.Size = New System.Drawing.Size(1081, 440)
        Me.PicBackground.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBackground.TabIndex = 20
        Me.PicBackground.TabStop = False
        '
        'tspCatheterSetup
        '
        Me.tspCatheterSetup.Image = CType(resources.GetObject("tspCatheterSetup.Image"), System.Drawing.Image)
        Me.tspCatheterSetup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspCatheterSetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspCatheterSetup.Name = "tspCatheterSetup"
        Me.tspCatheterSetup.Size = New System.Drawing.Size(60, 39)
        Me.tspCatheterSetup.Text = "导管配置"
        Me.tspCatheterSetup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnPra
        '
        Me.tspBtnPra.Image = CType(resources.GetObject("tspBtnPra.Image"), System.Drawing.Image)
        Me.tspBtnPra.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnPra.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnPra.Name = "tspBtnPra"
        Me.tspBtnPra.Size = New System.Drawing.Size(60, 39)
        Me.tspBtnPra.Text = "参数设置"
        Me.tspBtnPra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspbtnStop
        '
        Me.tspbtnStop.Image = CType(resources.GetObject("tspbtnStop.Image"), System.Drawing.Image)
        Me.tspbtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnStop.Name = "tspbtnStop"
        Me.tspbtnStop.Size = New System.Drawing.Size(36, 39)
        Me.tspbtnStop.Text = "停止"
        Me.tspbtnStop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspbtnPause
        '
        Me.tspbtnPause.Image = CType(resources.GetObject("tspbtnPause.Image"), System.Drawing.Image)
        Me.tspbtnPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnPause.Name = "tspbtnPause"
        Me.tspbtnPause.Size = New System.Drawing.Size(36, 39)
        Me.tspbtnPause.Text = "暂停"
        Me.tspbtnPause.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspbtnStart
        '
        Me.tspbtnStart.Image = CType(resources.GetObject("tspbtnStart.Image"), System.Drawing.Image)
        Me.tspbtnStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnStart.Name = "tspbtnStart"
        Me.tspbtnStart.Size = New System.Drawing.Size(36, 39)
        Me.tspbtnStart.Text = "开始"
        Me.tspbtnStart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'PreDataTime
        '
        '
        'GetDatafromHardware
        '
        Me.GetDatafromHardware.Interval = 80
        '
        'tspbtnSystem
        '
        Me.tspbtnSystem.Image = CType(resources.GetObject("tspbtnSystem.Image"), System.Drawing.Image)
        Me.tspbtnSystem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspbtnSystem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnSystem.Name = "tspbtnSystem"
        Me.tspbtnSystem.Size = New System.Drawing.Size(36, 39)
        Me.tspbtnSystem.Text = "校准"
        Me.tspbtnSystem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspbtnSound, Me.tspbtnSystem, Me.tspbtnStart, Me.tspbtnSave, Me.tspbtnPause, Me.tspbtnStop, Me.tspCatheterSetup, Me.tspBtnPra, Me.tspbtnDisplay, Me.tspBtnWave, Me.tspBtnClose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(1081, 42)
        Me.ToolStrip1.TabIndex = 21
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tspbtnSound
        '
        Me.tspbtnSound.Image = My.Resources.Resources.Sound_32px_530486_easyicon_net
        Me.tspbtnSound.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnSound.Name = "tspbtnSound"
        Me.tspbtnSound.Size = New System.Drawing.Size(60, 39)
        Me.tspbtnSound.Text = "音量调节"
        Me.tspbtnSound.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspbtnSave
        '
        Me.tspbtnSave.Image = CType(resources.GetObject("tspbtnSave.Image"), System.Drawing.Image)
        Me.tspbtnSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnSave.Name = "tspbtnSave"
        Me.tspbtnSave.Size = New System.Drawing.Size(36, 39)
        Me.tspbtnSave.Text = "保存"
        Me.tspbtnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspbtnDisplay
        '
        Me.tspbtnDisplay.Image = CType(resources.GetObject("tspbtnDisplay.Image"), System.Drawing.Image)
        Me.tspbtnDisplay.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspbtnDisplay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspbtnDisplay.Name = "tspbtnDisplay"
        Me.tspbtnDisplay.Size = New System.Drawing.Size(113, 39)
        Me.tspbtnDisplay.Text = "显示/隐藏训练参数"
        Me.tspbtnDisplay.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnWave
        '
        Me.tspBtnWave.Image = CType(resources.GetObject("tspBtnWave.Image"), System.Drawing.Image)
        Me.tspBtnWave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnWave.Name = "tspBtnWave"
        Me.tspBtnWave.Size = New System.Drawing.Size(89, 39)
        Me.tspBtnWave.Text = "显示/隐藏波形"
        Me.tspBtnWave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspBtnClose
        '
        Me.tspBtnClose.Image = CType(resources.GetObject("tspBtnClose.Image"), System.Drawing.Image)
        Me.tspBtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnClose.Name = "tspBtnClose"
        Me.tspBtnClose.Size = New System.Drawing.Size(36, 39)
        Me.tspBtnClose.Text = "关闭"
        Me.tspBtnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TimeSecond
        '
        '
        'btnAdjust
        '
        Me.btnAdjust.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnAdjust.Location = New System.Drawing.Point(129, 442)
        Me.btnAdjust.Name = "btnAdjust"
        Me.btnAdjust.Size = New System.Drawing.Size(132, 62)
        Me.btnAdjust.TabIndex = 24
        Me.btnAdjust.Text = "请调整基线位置"
        Me.btnAdjust.UseVisualStyleBackColor = True
        '
        'btnTigang
        '
        Me.btnTigang.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnTigang.Location = New System.Drawing.Point(259, 442)
        Me.btnTigang.Name = "btnTigang"
        Me.btnTigang.Size = New System.Drawing.Size(132, 62)
        Me.btnTigang.TabIndex = 25
        Me.btnTigang.Text = "请 提 肛"
        Me.btnTigang.UseVisualStyleBackColor = True
        '
        'btnAdjustTrain
        '
        Me.btnAdjustTrain.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnAdjustTrain.Location = New System.Drawing.Point(389, 442)
        Me.btnAdjustTrain.Name = "btnAdjustTrain"
        Me.btnAdjustTrain.Size = New System.Drawing.Size(132, 62)
        Me.btnAdjustTrain.TabIndex = 26
        Me.btnAdjustTrain.Text = "获取训练参数"
        Me.btnAdjustTrain.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuOpertion, Me.MenuSet, Me.MenuSystem, Me.MenuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1081, 25)
        Me.MenuStrip1.TabIndex = 27
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MenuOpertion
        '
        Me.MenuOpertion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuOStart, Me.MenuOSave, Me.MenuOPause, Me.MenuOStop, Me.MenuOCal, Me.MenuOExit})
        Me.MenuOpertion.Name = "MenuOpertion"
        Me.MenuOpertion.Size = New System.Drawing.Size(44, 21)
        Me.MenuOpertion.Text = "检查"
        '
        'MenuOStart
        '
        Me.MenuOStart.Name = "MenuOStart"
        Me.MenuOStart.Size = New System.Drawing.Size(108, 22)
        Me.MenuOStart.Text = "开  始"
        '
        'MenuOSave
        '
        Me.MenuOSave.Name = "MenuOSave"
        Me.MenuOSave.Size = New System.Drawing.Size(108, 22)
        Me.MenuOSave.Text = "保  存"
        '
        'MenuOPause
        '
        Me.MenuOPause.Name = "MenuOPause"
        Me.MenuOPause.Size = New System.Drawing.Size(108, 22)
        Me.MenuOPause.Text = "暂  停"
        '
        'MenuOStop
        '
        Me.MenuOStop.Name = "MenuOStop"
        Me.MenuOStop.Size = New System.Drawing.Size(108, 22)
        Me.MenuOStop.Text = "停  止"
        '
        'MenuOCal
        '
        Me.MenuOCal.Name = "MenuOCal"
        Me.MenuOCal.Size = New System.Drawing.Size(108, 22)
        Me.MenuOCal.Text = "校  准"
        '
        'MenuOExit
        '
        Me.MenuOExit.Name = "MenuOExit"
        Me.MenuOExit.Size = New System.Drawing.Size(108, 22)
        Me.MenuOExit.Text = "退  出"
        '
        'MenuSet
        '
        Me.MenuSet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSCathter, Me.MenuSTrain, Me.MenuSGern, Me.tspMenubtnSound})
        Me.MenuSet.Name = "MenuSet"
        Me.MenuSet.Size = New System.Drawing.Size(44, 21)
        Me.MenuSet.Text = "设置"
        '
        'MenuSCathter
        '
        Me.MenuSCathter.Name = "MenuSCathter"
        Me.MenuSCathter.Size = New System.Drawing.Size(148, 22)
        Me.MenuSCathter.Text = "导管配置"
        '
        'MenuSTrain
        '
        Me.MenuSTrain.Name = "MenuSTrain"
        Me.MenuSTrain.Size = New System.Drawing.Size(148, 22)
        Me.MenuSTrain.Text = "训练参数定义"
        '
        'MenuSGern
        '
        Me.MenuSGern.Name = "MenuSGern"
        Me.MenuSGern.Size = New System.Drawing.Size(148, 22)
        Me.MenuSGern.Text = "常规配置"
        '
        'tspMenubtnSound
        '
        Me.tspMenubtnSound.Name = "tspMenubtnSound"
        Me.tspMenubtnSound.Size = New System.Drawing.Size(148, 22)
        Me.tspMenubtnSound.Text = "音量调节"
        '
        'MenuSystem
        '
        Me.MenuSystem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSParameter, Me.MenuSWave})
        Me.MenuSystem.Name = "MenuSystem"
        Me.MenuSystem.Size = New System.Drawing.Size(44, 21)
        Me.MenuSystem.Text = "系统"
        '
        'MenuSParameter
        '
        Me.MenuSParameter.Name = "MenuSParameter"
        Me.MenuSParameter.Size = New System.Drawing.Size(177, 22)
        Me.MenuSParameter.Text = "显示/隐藏训练参数"
        '
        'MenuSWave
        '
        Me.MenuSWave.Name = "MenuSWave"
        Me.MenuSWave.Size = New System.Drawing.Size(177, 22)
        Me.MenuSWave.Text = "显示/隐藏波形"
        '
        'MenuHelp
        '
        Me.MenuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuHBio})
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(44, 21)
        Me.MenuHelp.Text = "帮助"
        '
        'MenuHBio
        '
        Me.MenuHBio.Name = "MenuHBio"
        Me.MenuHBio.Size = New System.Drawing.Size(148, 22)
        Me.MenuHBio.Text = "关于生物反馈"
        '
        'DataDisposeTimer
        '
        '
        'btnZero
        '
        Me.btnZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZero.Location = New System.Drawing.Point(0, 442)
        Me.btnZero.Name = "btnZero"
        Me.btnZero.Size = New System.Drawing.Size(132, 62)
        Me.btnZero.TabIndex = 29
        Me.btnZero.Text = "肛缘置零"
        Me.btnZero.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tspLableTankPressure, Me.ToolStripStatusLabel3, Me.tspLabelPump, Me.ToolStripStatusLabel4, Me.tspStatusT, Me.tspStatusTvalue, Me.tsbError})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 507)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1081, 22)
        Me.StatusStrip1.TabIndex = 30
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(59, 17)
        Me.ToolStripStatusLabel1.Text = "水箱压力:"
        '
        'tspLableTankPressure
        '
        Me.tspLableTankPressure.Name = "tspLableTankPressure"
        Me.tspLableTankPressure.Size = New System.Drawing.Size(15, 17)
        Me.tspLableTankPressure.Text = "0"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(71, 17)
        Me.ToolStripStatusLabel3.Text = "储气罐压力:"
        '
        'tspLabelPump
        '
        Me.tspLabelPump.Name = "tspLabelPump"
        Me.tspLabelPump.Size = New System.Drawing.Size(15, 17)
        Me.tspLabelPump.Text = "0"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(24, 17)
        Me.ToolStripStatusLabel4.Text = "    "
        '
        'tspStatusT
        '
        Me.tspStatusT.Name = "tspStatusT"
        Me.tspStatusT.Size = New System.Drawing.Size(141, 17)
        Me.tspStatusT.Text = "体内温差\温度基线(℃)："
        '
        'tspStatusTvalue
        '
        Me.tspStatusTvalue.Name = "tspStatusTvalue"
        Me.tspStatusTvalue.Size = New System.Drawing.Size(15, 17)
        Me.tspStatusTvalue.Text = "0"
        '
        'tsbError
        '
        Me.tsbError.Name = "tsbError"
        Me.tsbError.Size = New System.Drawing.Size(0, 17)
        '
        'frmBiofeedBackDirectX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1081, 529)
        Me.Controls.Add(Me.btnZero)
        Me.Controls.Add(Me.btnAdjustTrain)
        Me.Controls.Add(Me.btnTigang)
        Me.Controls.Add(Me.btnAdjust)
        Me.Controls.Add(Me.PicBackground)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmBiofeedBackDirectX"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生物反馈训练系统"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PicBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PicBackground As System.Windows.Forms.PictureBox
    Friend WithEvents tspCatheterSetup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnPra As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspbtnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspbtnPause As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspbtnStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents PreDataTime As System.Windows.Forms.Timer
    Friend WithEvents GetDatafromHardware As System.Windows.Forms.Timer
    Friend WithEvents tspbtnSystem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TimeSecond As System.Windows.Forms.Timer
    Friend WithEvents tspbtnDisplay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnWave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAdjust As System.Windows.Forms.Button
    Friend WithEvents btnTigang As System.Windows.Forms.Button
    Friend WithEvents btnAdjustTrain As System.Windows.Forms.Button
End Class

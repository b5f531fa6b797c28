<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisplayVirtualBio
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDisplayVirtualBio))
        Me.pic_Display = New System.Windows.Forms.PictureBox
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.HScrollBarMax = New System.Windows.Forms.HScrollBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tspYbtn_f = New System.Windows.Forms.ToolStripButton
        Me.tspYbtn_s = New System.Windows.Forms.ToolStripButton
        Me.tspXbtn_f = New System.Windows.Forms.ToolStripButton
        Me.tspXbtn_s = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnMarkClr = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnBiaoClr = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnClr2 = New System.Windows.Forms.Button
        Me.btnClr1 = New System.Windows.Forms.Button
        Me.btnBackColor = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ClrDialog = New System.Windows.Forms.ColorDialog
        CType(Me.pic_Display, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_Display
        '
        Me.pic_Display.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_Display.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic_Display.Location = New System.Drawing.Point(191, 0)
        Me.pic_Display.Margin = New System.Windows.Forms.Padding(4)
        Me.pic_Display.Name = "pic_Display"
        Me.pic_Display.Size = New System.Drawing.Size(839, 517)
        Me.pic_Display.TabIndex = 0
        Me.pic_Display.TabStop = False
        '
        'StatusBar
        '
        Me.StatusBar.AutoSize = False
        Me.StatusBar.BackColor = System.Drawing.SystemColors.Control
        Me.StatusBar.Location = New System.Drawing.Point(0, 534)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusBar.Size = New System.Drawing.Size(1030, 20)
        Me.StatusBar.TabIndex = 2
        Me.StatusBar.Text = "StatusStrip1"
        '
        'HScrollBarMax
        '
        Me.HScrollBarMax.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HScrollBarMax.Location = New System.Drawing.Point(191, 517)
        Me.HScrollBarMax.Name = "HScrollBarMax"
        Me.HScrollBarMax.Size = New System.Drawing.Size(839, 17)
        Me.HScrollBarMax.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pic_Display)
        Me.Panel1.Controls.Add(Me.HScrollBarMax)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 534)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(191, 534)
        Me.Panel2.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ToolStrip1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(0, 235)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(191, 128)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspYbtn_f, Me.tspYbtn_s, Me.tspXbtn_f, Me.tspXbtn_s})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 22)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(185, 53)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tspYbtn_f
        '
        Me.tspYbtn_f.Image = CType(resources.GetObject("tspYbtn_f.Image"), System.Drawing.Image)
        Me.tspYbtn_f.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspYbtn_f.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspYbtn_f.Name = "tspYbtn_f"
        Me.tspYbtn_f.Size = New System.Drawing.Size(41, 50)
        Me.tspYbtn_f.Text = "Y放大"
        Me.tspYbtn_f.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspYbtn_s
        '
        Me.tspYbtn_s.Image = CType(resources.GetObject("tspYbtn_s.Image"), System.Drawing.Image)
        Me.tspYbtn_s.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspYbtn_s.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspYbtn_s.Name = "tspYbtn_s"
        Me.tspYbtn_s.Size = New System.Drawing.Size(41, 50)
        Me.tspYbtn_s.Text = "Y压缩"
        Me.tspYbtn_s.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspXbtn_f
        '
        Me.tspXbtn_f.Image = CType(resources.GetObject("tspXbtn_f.Image"), System.Drawing.Image)
        Me.tspXbtn_f.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspXbtn_f.Name = "tspXbtn_f"
        Me.tspXbtn_f.Size = New System.Drawing.Size(41, 50)
        Me.tspXbtn_f.Text = "X放大"
        Me.tspXbtn_f.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tspXbtn_s
        '
        Me.tspXbtn_s.Image = CType(resources.GetObject("tspXbtn_s.Image"), System.Drawing.Image)
        Me.tspXbtn_s.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspXbtn_s.Name = "tspXbtn_s"
        Me.tspXbtn_s.Size = New System.Drawing.Size(41, 50)
        Me.tspXbtn_s.Text = "X压缩"
        Me.tspXbtn_s.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TrackBar1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.btnMarkClr)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.btnBiaoClr)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnClr2)
        Me.GroupBox1.Controls.Add(Me.btnClr1)
        Me.GroupBox1.Controls.Add(Me.btnBackColor)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(191, 235)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "颜色设置"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(97, 188)
        Me.TrackBar1.Maximum = 255
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(87, 42)
        Me.TrackBar1.SmallChange = 5
        Me.TrackBar1.TabIndex = 12
        Me.TrackBar1.TickFrequency = 10
        Me.TrackBar1.Value = 125
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 195)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 16)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "标记透明度："
        '
        'btnMarkClr
        '
        Me.btnMarkClr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMarkClr.Location = New System.Drawing.Point(82, 159)
        Me.btnMarkClr.Name = "btnMarkClr"
        Me.btnMarkClr.Size = New System.Drawing.Size(102, 23)
        Me.btnMarkClr.TabIndex = 9
        Me.btnMarkClr.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 159)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "标记颜色："
        '
        'btnBiaoClr
        '
        Me.btnBiaoClr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBiaoClr.Location = New System.Drawing.Point(82, 121)
        Me.btnBiaoClr.Name = "btnBiaoClr"
        Me.btnBiaoClr.Size = New System.Drawing.Size(102, 23)
        Me.btnBiaoClr.TabIndex = 7
        Me.btnBiaoClr.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "标尺颜色："
        '
        'btnClr2
        '
        Me.btnClr2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClr2.Location = New System.Drawing.Point(83, 85)
        Me.btnClr2.Name = "btnClr2"
        Me.btnClr2.Size = New System.Drawing.Size(102, 23)
        Me.btnClr2.TabIndex = 5
        Me.btnClr2.UseVisualStyleBackColor = True
        '
        'btnClr1
        '
        Me.btnClr1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClr1.Location = New System.Drawing.Point(83, 52)
        Me.btnClr1.Name = "btnClr1"
        Me.btnClr1.Size = New System.Drawing.Size(102, 23)
        Me.btnClr1.TabIndex = 4
        Me.btnClr1.UseVisualStyleBackColor = True
        '
        'btnBackColor
        '
        Me.btnBackColor.BackColor = System.Drawing.Color.Black
        Me.btnBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackColor.Location = New System.Drawing.Point(83, 19)
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.Size = New System.Drawing.Size(101, 23)
        Me.btnBackColor.TabIndex = 3
        Me.btnBackColor.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "通道2颜色："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "通道1颜色："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "背景颜色："
        '
        'Timer1
        '
        '
        'frmDisplayVirtualBio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 554)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusBar)
        Me.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmDisplayVirtualBio"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生物反馈浏览"
        CType(Me.pic_Display, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pic_Display As System.Windows.Forms.PictureBox
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents HScrollBarMax As System.Windows.Forms.HScrollBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClr2 As System.Windows.Forms.Button
    Friend WithEvents btnClr1 As System.Windows.Forms.Button
    Friend WithEvents btnBackColor As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ClrDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents btnBiaoClr As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tspYbtn_f As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspYbtn_s As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspXbtn_f As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspXbtn_s As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnMarkClr As System.Windows.Forms.Button
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBioCatheterSetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBioCatheterSetup))
        Me.GP8 = New System.Windows.Forms.GroupBox
        Me.RB82 = New System.Windows.Forms.RadioButton
        Me.RB81 = New System.Windows.Forms.RadioButton
        Me.GP6 = New System.Windows.Forms.GroupBox
        Me.RB62 = New System.Windows.Forms.RadioButton
        Me.RB61 = New System.Windows.Forms.RadioButton
        Me.GP7 = New System.Windows.Forms.GroupBox
        Me.RB72 = New System.Windows.Forms.RadioButton
        Me.RB71 = New System.Windows.Forms.RadioButton
        Me.GP5 = New System.Windows.Forms.GroupBox
        Me.RB52 = New System.Windows.Forms.RadioButton
        Me.RB51 = New System.Windows.Forms.RadioButton
        Me.GP4 = New System.Windows.Forms.GroupBox
        Me.RB42 = New System.Windows.Forms.RadioButton
        Me.RB41 = New System.Windows.Forms.RadioButton
        Me.GP3 = New System.Windows.Forms.GroupBox
        Me.RB32 = New System.Windows.Forms.RadioButton
        Me.RB31 = New System.Windows.Forms.RadioButton
        Me.GP2 = New System.Windows.Forms.GroupBox
        Me.RB22 = New System.Windows.Forms.RadioButton
        Me.RB21 = New System.Windows.Forms.RadioButton
        Me.GP1 = New System.Windows.Forms.GroupBox
        Me.RB12 = New System.Windows.Forms.RadioButton
        Me.RB11 = New System.Windows.Forms.RadioButton
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.btn_Catheter_Close = New System.Windows.Forms.Button
        Me.btn_Catheter_OK = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GP8.SuspendLayout()
        Me.GP6.SuspendLayout()
        Me.GP7.SuspendLayout()
        Me.GP5.SuspendLayout()
        Me.GP4.SuspendLayout()
        Me.GP3.SuspendLayout()
        Me.GP2.SuspendLayout()
        Me.GP1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GP8
        '
        Me.GP8.Controls.Add(Me.RB82)
        Me.GP8.Controls.Add(Me.RB81)
        Me.GP8.Location = New System.Drawing.Point(14, 24)
        Me.GP8.Name = "GP8"
        Me.GP8.Size = New System.Drawing.Size(224, 32)
        Me.GP8.TabIndex = 70
        Me.GP8.TabStop = False
        Me.GP8.Text = "通道#1"
        '
        'RB82
        '
        Me.RB82.AutoSize = True
        Me.RB82.Enabled = False
        Me.RB82.Location = New System.Drawing.Point(112, 11)
        Me.RB82.Name = "RB82"
        Me.RB82.Size = New System.Drawing.Size(59, 16)
        Me.RB82.TabIndex = 3
        Me.RB82.Text = "括约肌"
        Me.RB82.UseVisualStyleBackColor = True
        '
        'RB81
        '
        Me.RB81.AutoSize = True
        Me.RB81.Checked = True
        Me.RB81.Location = New System.Drawing.Point(10, 12)
        Me.RB81.Name = "RB81"
        Me.RB81.Size = New System.Drawing.Size(47, 16)
        Me.RB81.TabIndex = 2
        Me.RB81.TabStop = True
        Me.RB81.Text = "腹部"
        Me.RB81.UseVisualStyleBackColor = True
        '
        'GP6
        '
        Me.GP6.Controls.Add(Me.RB62)
        Me.GP6.Controls.Add(Me.RB61)
        Me.GP6.Location = New System.Drawing.Point(14, 99)
        Me.GP6.Name = "GP6"
        Me.GP6.Size = New System.Drawing.Size(224, 32)
        Me.GP6.TabIndex = 68
        Me.GP6.TabStop = False
        Me.GP6.Text = "通道#3"
        '
        'RB62
        '
        Me.RB62.AutoSize = True
        Me.RB62.Location = New System.Drawing.Point(112, 11)
        Me.RB62.Name = "RB62"
        Me.RB62.Size = New System.Drawing.Size(59, 16)
        Me.RB62.TabIndex = 3
        Me.RB62.TabStop = True
        Me.RB62.Text = "括约肌"
        Me.RB62.UseVisualStyleBackColor = True
        '
        'RB61
        '
        Me.RB61.AutoSize = True
        Me.RB61.Location = New System.Drawing.Point(10, 12)
        Me.RB61.Name = "RB61"
        Me.RB61.Size = New System.Drawing.Size(47, 16)
        Me.RB61.TabIndex = 2
        Me.RB61.TabStop = True
        Me.RB61.Text = "腹部"
        Me.RB61.UseVisualStyleBackColor = True
        '
        'GP7
        '
        Me.GP7.Controls.Add(Me.RB72)
        Me.GP7.Controls.Add(Me.RB71)
        Me.GP7.Location = New System.Drawing.Point(14, 61)
        Me.GP7.Name = "GP7"
        Me.GP7.Size = New System.Drawing.Size(224, 32)
        Me.GP7.TabIndex = 69
        Me.GP7.TabStop = False
        Me.GP7.Text = "通道#2"
        '
        'RB72
        '
        Me.RB72.AutoSize = True
        Me.RB72.Location = New System.Drawing.Point(112, 12)
        Me.RB72.Name = "RB72"
        Me.RB72.Size = New System.Drawing.Size(59, 16)
        Me.RB72.TabIndex = 3
        Me.RB72.TabStop = True
        Me.RB72.Text = "括约肌"
        Me.RB72.UseVisualStyleBackColor = True
        '
        'RB71
        '
        Me.RB71.AutoSize = True
        Me.RB71.Location = New System.Drawing.Point(10, 13)
        Me.RB71.Name = "RB71"
        Me.RB71.Size = New System.Drawing.Size(47, 16)
        Me.RB71.TabIndex = 2
        Me.RB71.TabStop = True
        Me.RB71.Text = "腹部"
        Me.RB71.UseVisualStyleBackColor = True
        '
        'GP5
        '
        Me.GP5.Controls.Add(Me.RB52)
        Me.GP5.Controls.Add(Me.RB51)
        Me.GP5.Location = New System.Drawing.Point(14, 134)
        Me.GP5.Name = "GP5"
        Me.GP5.Size = New System.Drawing.Size(224, 32)
        Me.GP5.TabIndex = 67
        Me.GP5.TabStop = False
        Me.GP5.Text = "通道#4"
        '
        'RB52
        '
        Me.RB52.AutoSize = True
        Me.RB52.Location = New System.Drawing.Point(112, 11)
        Me.RB52.Name = "RB52"
        Me.RB52.Size = New System.Drawing.Size(59, 16)
        Me.RB52.TabIndex = 3
        Me.RB52.TabStop = True
        Me.RB52.Text = "括约肌"
        Me.RB52.UseVisualStyleBackColor = True
        '
        'RB51
        '
        Me.RB51.AutoSize = True
        Me.RB51.Location = New System.Drawing.Point(10, 12)
        Me.RB51.Name = "RB51"
        Me.RB51.Size = New System.Drawing.Size(47, 16)
        Me.RB51.TabIndex = 2
        Me.RB51.TabStop = True
        Me.RB51.Text = "腹部"
        Me.RB51.UseVisualStyleBackColor = True
        '
        'GP4
        '
        Me.GP4.Controls.Add(Me.RB42)
        Me.GP4.Controls.Add(Me.RB41)
        Me.GP4.Location = New System.Drawing.Point(14, 172)
        Me.GP4.Name = "GP4"
        Me.GP4.Size = New System.Drawing.Size(224, 32)
        Me.GP4.TabIndex = 66
        Me.GP4.TabStop = False
        Me.GP4.Text = "通道#5"
        '
        'RB42
        '
        Me.RB42.AutoSize = True
        Me.RB42.Location = New System.Drawing.Point(112, 11)
        Me.RB42.Name = "RB42"
        Me.RB42.Size = New System.Drawing.Size(59, 16)
        Me.RB42.TabIndex = 3
        Me.RB42.TabStop = True
        Me.RB42.Text = "括约肌"
        Me.RB42.UseVisualStyleBackColor = True
        '
        'RB41
        '
        Me.RB41.AutoSize = True
        Me.RB41.Location = New System.Drawing.Point(10, 12)
        Me.RB41.Name = "RB41"
        Me.RB41.Size = New System.Drawing.Size(47, 16)
        Me.RB41.TabIndex = 2
        Me.RB41.TabStop = True
        Me.RB41.Text = "腹部"
        Me.RB41.UseVisualStyleBackColor = True
        '
        'GP3
        '
        Me.GP3.Controls.Add(Me.RB32)
        Me.GP3.Controls.Add(Me.RB31)
        Me.GP3.Location = New System.Drawing.Point(14, 210)
        Me.GP3.Name = "GP3"
        Me.GP3.Size = New System.Drawing.Size(224, 32)
        Me.GP3.TabIndex = 65
        Me.GP3.TabStop = False
        Me.GP3.Text = "通道#6"
        '
        'RB32
        '
        Me.RB32.AutoSize = True
        Me.RB32.Location = New System.Drawing.Point(112, 11)
        Me.RB32.Name = "RB32"
        Me.RB32.Size = New System.Drawing.Size(59, 16)
        Me.RB32.TabIndex = 3
        Me.RB32.TabStop = True
        Me.RB32.Text = "括约肌"
        Me.RB32.UseVisualStyleBackColor = True
        '
        'RB31
        '
        Me.RB31.AutoSize = True
        Me.RB31.Location = New System.Drawing.Point(10, 12)
        Me.RB31.Name = "RB31"
        Me.RB31.Size = New System.Drawing.Size(47, 16)
        Me.RB31.TabIndex = 2
        Me.RB31.TabStop = True
        Me.RB31.Text = "腹部"
        Me.RB31.UseVisualStyleBackColor = True
        '
        'GP2
        '
        Me.GP2.Controls.Add(Me.RB22)
        Me.GP2.Controls.Add(Me.RB21)
        Me.GP2.Location = New System.Drawing.Point(14, 248)
        Me.GP2.Name = "GP2"
        Me.GP2.Size = New System.Drawing.Size(224, 32)
        Me.GP2.TabIndex = 64
        Me.GP2.TabStop = False
        Me.GP2.Text = "通道#7"
        '
        'RB22
        '
        Me.RB22.AutoSize = True
        Me.RB22.Location = New System.Drawing.Point(112, 11)
        Me.RB22.Name = "RB22"
        Me.RB22.Size = New System.Drawing.Size(59, 16)
        Me.RB22.TabIndex = 3
        Me.RB22.TabStop = True
        Me.RB22.Text = "括约肌"
        Me.RB22.UseVisualStyleBackColor = True
        '
        'RB21
        '
        Me.RB21.AutoSize = True
        Me.RB21.Location = New System.Drawing.Point(10, 12)
        Me.RB21.Name = "RB21"
        Me.RB21.Size = New System.Drawing.Size(47, 16)
        Me.RB21.TabIndex = 2
        Me.RB21.TabStop = True
        Me.RB21.Text = "腹部"
        Me.RB21.UseVisualStyleBackColor = True
        '
        'GP1
        '
        Me.GP1.Controls.Add(Me.RB12)
        Me.GP1.Controls.Add(Me.RB11)
        Me.GP1.Location = New System.Drawing.Point(14, 282)
        Me.GP1.Name = "GP1"
        Me.GP1.Size = New System.Drawing.Size(224, 32)
        Me.GP1.TabIndex = 63
        Me.GP1.TabStop = False
        Me.GP1.Text = "通道#8"
        '
        'RB12
        '
        Me.RB12.AutoSize = True
        Me.RB12.Checked = True
        Me.RB12.Location = New System.Drawing.Point(112, 12)
        Me.RB12.Name = "RB12"
        Me.RB12.Size = New System.Drawing.Size(59, 16)
        Me.RB12.TabIndex = 1
        Me.RB12.TabStop = True
        Me.RB12.Text = "括约肌"
        Me.RB12.UseVisualStyleBackColor = True
        '
        'RB11
        '
        Me.RB11.AutoSize = True
        Me.RB11.Enabled = False
        Me.RB11.Location = New System.Drawing.Point(10, 12)
        Me.RB11.Name = "RB11"
        Me.RB11.Size = New System.Drawing.Size(47, 16)
        Me.RB11.TabIndex = 0
        Me.RB11.Text = "腹部"
        Me.RB11.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(137, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(89, 12)
        Me.Label21.TabIndex = 62
        Me.Label21.Text = "括约肌通道序号"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 12)
        Me.Label20.TabIndex = 61
        Me.Label20.Text = "腹部通道序号"
        '
        'btn_Catheter_Close
        '
        Me.btn_Catheter_Close.BackColor = System.Drawing.Color.Transparent
        Me.btn_Catheter_Close.Font = New System.Drawing.Font("宋体-PUA", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_Catheter_Close.Image = CType(resources.GetObject("btn_Catheter_Close.Image"), System.Drawing.Image)
        Me.btn_Catheter_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Catheter_Close.Location = New System.Drawing.Point(130, 320)
        Me.btn_Catheter_Close.Name = "btn_Catheter_Close"
        Me.btn_Catheter_Close.Size = New System.Drawing.Size(71, 35)
        Me.btn_Catheter_Close.TabIndex = 60
        Me.btn_Catheter_Close.Text = "取  消"
        Me.btn_Catheter_Close.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Catheter_Close.UseVisualStyleBackColor = False
        '
        'btn_Catheter_OK
        '
        Me.btn_Catheter_OK.BackColor = System.Drawing.Color.Transparent
        Me.btn_Catheter_OK.Font = New System.Drawing.Font("宋体-PUA", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_Catheter_OK.Image = CType(resources.GetObject("btn_Catheter_OK.Image"), System.Drawing.Image)
        Me.btn_Catheter_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Catheter_OK.Location = New System.Drawing.Point(24, 320)
        Me.btn_Catheter_OK.Name = "btn_Catheter_OK"
        Me.btn_Catheter_OK.Size = New System.Drawing.Size(77, 35)
        Me.btn_Catheter_OK.TabIndex = 59
        Me.btn_Catheter_OK.Text = "确  认"
        Me.btn_Catheter_OK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Catheter_OK.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(249, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(159, 330)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 71
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(242, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "导管示意图"
        '
        'frmBioCatheterSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 359)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GP8)
        Me.Controls.Add(Me.GP6)
        Me.Controls.Add(Me.GP7)
        Me.Controls.Add(Me.GP5)
        Me.Controls.Add(Me.GP4)
        Me.Controls.Add(Me.GP3)
        Me.Controls.Add(Me.GP2)
        Me.Controls.Add(Me.GP1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.btn_Catheter_Close)
        Me.Controls.Add(Me.btn_Catheter_OK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBioCatheterSetup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生物反馈导管配置"
        Me.GP8.ResumeLayout(False)
        Me.GP8.PerformLayout()
        Me.GP6.ResumeLayout(False)
        Me.GP6.PerformLayout()
        Me.GP7.ResumeLayout(False)
        Me.GP7.PerformLayout()
        Me.GP5.ResumeLayout(False)
        Me.GP5.PerformLayout()
        Me.GP4.ResumeLayout(False)
        Me.GP4.PerformLayout()
        Me.GP3.ResumeLayout(False)
        Me.GP3.PerformLayout()
        Me.GP2.ResumeLayout(False)
        Me.GP2.PerformLayout()
        Me.GP1.ResumeLayout(False)
        Me.GP1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GP8 As System.Windows.Forms.GroupBox
    Friend WithEvents RB82 As System.Windows.Forms.RadioButton
    Friend WithEvents RB81 As System.Windows.Forms.RadioButton
    Friend WithEvents GP6 As System.Windows.Forms.GroupBox
    Friend WithEvents RB62 As System.Windows.Forms.RadioButton
    Friend WithEvents RB61 As System.Windows.Forms.RadioButton
    Friend WithEvents GP7 As System.Windows.Forms.GroupBox
    Friend WithEvents RB72 As System.Windows.Forms.RadioButton
    Friend WithEvents RB71 As System.Windows.Forms.RadioButton
    Friend WithEvents GP5 As System.Windows.Forms.GroupBox
    Friend WithEvents RB52 As System.Windows.Forms.RadioButton
    Friend WithEvents RB51 As System.Windows.Forms.RadioButton
    Friend WithEvents GP4 As System.Windows.Forms.GroupBox
    Friend WithEvents RB42 As System.Windows.Forms.RadioButton
    Friend WithEvents RB41 As System.Windows.Forms.RadioButton
    Friend WithEvents GP3 As System.Windows.Forms.GroupBox
    Friend WithEvents RB32 As System.Windows.Forms.RadioButton
    Friend WithEvents RB31 As System.Windows.Forms.RadioButton
    Friend WithEvents GP2 As System.Windows.Forms.GroupBox
    Friend WithEvents RB22 As System.Windows.Forms.RadioButton
    Friend WithEvents RB21 As System.Windows.Forms.RadioButton
    Friend WithEvents GP1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB12 As System.Windows.Forms.RadioButton
    Friend WithEvents RB11 As System.Windows.Forms.RadioButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btn_Catheter_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Catheter_OK As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

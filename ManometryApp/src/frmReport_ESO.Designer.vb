<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport_ESO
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
    '不要使用代码编缉器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport_ESO))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tspBtnOK = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnPrint = New System.Windows.Forms.ToolStripButton()
        Me.tspBtnClose = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_jl = New System.Windows.Forms.TextBox()
        Me.txt_LESlength = New System.Windows.Forms.TextBox()
        Me.txt_LESPressure = New System.Windows.Forms.TextBox()
        Me.txt_SGsudu = New System.Windows.Forms.TextBox()
        Me.txt_SGPressure = New System.Windows.Forms.TextBox()
        Me.txt_jin = New System.Windows.Forms.TextBox()
        Me.txt_zhong = New System.Windows.Forms.TextBox()
        Me.txt_yuan = New System.Windows.Forms.TextBox()
        Me.txt_success = New System.Windows.Forms.TextBox()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.txt_Suggest = New System.Windows.Forms.TextBox()
        Me.txt_Result = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 43)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(594, 706)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspBtnOK, Me.tspBtnPrint, Me.tspBtnClose})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(594, 43)
        Me.ToolStrip1.TabIndex = 32
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tspBtnOK
        '
        Me.tspBtnOK.Image = CType(resources.GetObject("tspBtnOK.Image"), System.Drawing.Image)
        Me.tspBtnOK.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnOK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnOK.Name = "tspBtnOK"
        Me.tspBtnOK.Size = New System.Drawing.Size(64, 40)
        Me.tspBtnOK.Text = "保  存"
        '
        'tspBtnPrint
        '
        Me.tspBtnPrint.Image = CType(resources.GetObject("tspBtnPrint.Image"), System.Drawing.Image)
        Me.tspBtnPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnPrint.Name = "tspBtnPrint"
        Me.tspBtnPrint.Size = New System.Drawing.Size(60, 40)
        Me.tspBtnPrint.Text = "打  印"
        '
        'tspBtnClose
        '
        Me.tspBtnClose.Image = CType(resources.GetObject("tspBtnClose.Image"), System.Drawing.Image)
        Me.tspBtnClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tspBtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspBtnClose.Name = "tspBtnClose"
        Me.tspBtnClose.Size = New System.Drawing.Size(62, 40)
        Me.tspBtnClose.Text = "关  闭"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 749)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(594, 22)
        Me.StatusStrip1.TabIndex = 33
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(95, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(285, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Label2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(425, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Label3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(95, 143)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Label4"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(285, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(425, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(95, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Label7"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(285, 176)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Label8"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(425, 176)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 12)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "Label9"
        '
        'txt_jl
        '
        Me.txt_jl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_jl.Location = New System.Drawing.Point(209, 245)
        Me.txt_jl.Name = "txt_jl"
        Me.txt_jl.Size = New System.Drawing.Size(96, 21)
        Me.txt_jl.TabIndex = 43
        '
        'txt_LESlength
        '
        Me.txt_LESlength.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_LESlength.Location = New System.Drawing.Point(209, 279)
        Me.txt_LESlength.Name = "txt_LESlength"
        Me.txt_LESlength.Size = New System.Drawing.Size(60, 21)
        Me.txt_LESlength.TabIndex = 44
        '
        'txt_LESPressure
        '
        Me.txt_LESPressure.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_LESPressure.Location = New System.Drawing.Point(209, 314)
        Me.txt_LESPressure.Name = "txt_LESPressure"
        Me.txt_LESPressure.Size = New System.Drawing.Size(100, 21)
        Me.txt_LESPressure.TabIndex = 45
        '
        'txt_SGsudu
        '
        Me.txt_SGsudu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_SGsudu.Location = New System.Drawing.Point(209, 350)
        Me.txt_SGsudu.Name = "txt_SGsudu"
        Me.txt_SGsudu.Size = New System.Drawing.Size(100, 21)
        Me.txt_SGsudu.TabIndex = 46
        '
        'txt_SGPressure
        '
        Me.txt_SGPressure.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_SGPressure.Location = New System.Drawing.Point(209, 382)
        Me.txt_SGPressure.Name = "txt_SGPressure"
        Me.txt_SGPressure.Size = New System.Drawing.Size(100, 21)
        Me.txt_SGPressure.TabIndex = 47
        '
        'txt_jin
        '
        Me.txt_jin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_jin.Location = New System.Drawing.Point(209, 415)
        Me.txt_jin.Name = "txt_jin"
        Me.txt_jin.Size = New System.Drawing.Size(100, 21)
        Me.txt_jin.TabIndex = 48
        '
        'txt_zhong
        '
        Me.txt_zhong.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_zhong.Location = New System.Drawing.Point(209, 450)
        Me.txt_zhong.Name = "txt_zhong"
        Me.txt_zhong.Size = New System.Drawing.Size(100, 21)
        Me.txt_zhong.TabIndex = 49
        '
        'txt_yuan
        '
        Me.txt_yuan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_yuan.Location = New System.Drawing.Point(209, 486)
        Me.txt_yuan.Name = "txt_yuan"
        Me.txt_yuan.Size = New System.Drawing.Size(100, 21)
        Me.txt_yuan.TabIndex = 50
        '
        'txt_success
        '
        Me.txt_success.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_success.Location = New System.Drawing.Point(209, 518)
        Me.txt_success.Name = "txt_success"
        Me.txt_success.Size = New System.Drawing.Size(100, 21)
        Me.txt_success.TabIndex = 51
        '
        'txt_Status
        '
        Me.txt_Status.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Status.Location = New System.Drawing.Point(227, 551)
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(82, 21)
        Me.txt_Status.TabIndex = 52
        '
        'txt_Suggest
        '
        Me.txt_Suggest.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Suggest.Location = New System.Drawing.Point(97, 588)
        Me.txt_Suggest.Multiline = True
        Me.txt_Suggest.Name = "txt_Suggest"
        Me.txt_Suggest.Size = New System.Drawing.Size(430, 40)
        Me.txt_Suggest.TabIndex = 53
        '
        'txt_Result
        '
        Me.txt_Result.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Result.Location = New System.Drawing.Point(97, 634)
        Me.txt_Result.Multiline = True
        Me.txt_Result.Name = "txt_Result"
        Me.txt_Result.Size = New System.Drawing.Size(430, 54)
        Me.txt_Result.TabIndex = 54
        '
        'frmReport_ESO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(611, 690)
        Me.Controls.Add(Me.txt_Result)
        Me.Controls.Add(Me.txt_Suggest)
        Me.Controls.Add(Me.txt_Status)
        Me.Controls.Add(Me.txt_success)
        Me.Controls.Add(Me.txt_yuan)
        Me.Controls.Add(Me.txt_zhong)
        Me.Controls.Add(Me.txt_jin)
        Me.Controls.Add(Me.txt_SGPressure)
        Me.Controls.Add(Me.txt_SGsudu)
        Me.Controls.Add(Me.txt_LESPressure)
        Me.Controls.Add(Me.txt_LESlength)
        Me.Controls.Add(Me.txt_jl)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.MaximizeBox = False
        Me.Name = "frmReport_ESO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "上消化道报告"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tspBtnOK As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_jl As System.Windows.Forms.TextBox
    Friend WithEvents txt_LESlength As System.Windows.Forms.TextBox
    Friend WithEvents txt_LESPressure As System.Windows.Forms.TextBox
    Friend WithEvents txt_SGsudu As System.Windows.Forms.TextBox
    Friend WithEvents txt_SGPressure As System.Windows.Forms.TextBox
    Friend WithEvents txt_jin As System.Windows.Forms.TextBox
    Friend WithEvents txt_zhong As System.Windows.Forms.TextBox
    Friend WithEvents txt_yuan As System.Windows.Forms.TextBox
    Friend WithEvents txt_success As System.Windows.Forms.TextBox
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents txt_Suggest As System.Windows.Forms.TextBox
    Friend WithEvents txt_Result As System.Windows.Forms.TextBox
End Class

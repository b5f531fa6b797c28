<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWaveColor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWaveColor))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Wave_Page = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BtnColor1 = New System.Windows.Forms.Button
        Me.btnBackColor = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.BtnColor8 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.BtnColor7 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.BtnColor6 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.BtnColor5 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.BtnColor4 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.BtnColor3 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.BtnColor2 = New System.Windows.Forms.Button
        Me.ColorDlg = New System.Windows.Forms.ColorDialog
        Me.btnFontColor = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Wave_Page.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 453)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(318, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 416)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(318, 37)
        Me.Panel1.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(207, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 30)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "取  消"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(84, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 31)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "确  定"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Wave_Page)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(318, 416)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 2
        '
        'Wave_Page
        '
        Me.Wave_Page.Controls.Add(Me.GroupBox1)
        Me.Wave_Page.Location = New System.Drawing.Point(4, 23)
        Me.Wave_Page.Name = "Wave_Page"
        Me.Wave_Page.Padding = New System.Windows.Forms.Padding(3)
        Me.Wave_Page.Size = New System.Drawing.Size(310, 389)
        Me.Wave_Page.TabIndex = 0
        Me.Wave_Page.Text = "测压系统"
        Me.Wave_Page.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnFontColor)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.BtnColor1)
        Me.GroupBox1.Controls.Add(Me.btnBackColor)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.BtnColor8)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.BtnColor7)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.BtnColor6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.BtnColor5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.BtnColor4)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.BtnColor3)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.BtnColor2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(297, 383)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "颜色设置"
        '
        'BtnColor1
        '
        Me.BtnColor1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnColor1.Location = New System.Drawing.Point(98, 22)
        Me.BtnColor1.Name = "BtnColor1"
        Me.BtnColor1.Size = New System.Drawing.Size(168, 34)
        Me.BtnColor1.TabIndex = 8
        Me.BtnColor1.UseVisualStyleBackColor = True
        '
        'btnBackColor
        '
        Me.btnBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBackColor.Location = New System.Drawing.Point(98, 288)
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.Size = New System.Drawing.Size(168, 34)
        Me.btnBackColor.TabIndex = 17
        Me.btnBackColor.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "通道颜色1："
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 290)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 14)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "背景颜色："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "通道颜色2："
        '
        'BtnColor8
        '
        Me.BtnColor8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnColor8.Location = New System.Drawing.Point(98, 253)
        Me.BtnColor8.Name = "BtnColor8"
        Me.BtnColor8.Size = New System.Drawing.Size(168, 34)
        Me.BtnColor8.TabIndex = 15
        Me.BtnColor8.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "通道颜色3："
        '
        'BtnColor7
        '
        Me.BtnColor7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnColor7.Location = New System.Drawing.Point(98, 220)
        Me.BtnColor7.Name = "BtnColor7"
        Me.BtnColor7.Size = New System.Drawing.Size(168, 34)
        Me.BtnColor7.TabIndex = 14
        Me.BtnColor7.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 131)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 14)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "通道颜色4："
        '
        'BtnColor6
        '
        Me.BtnColor6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnColor6.Location = New System.Drawing.Point(98, 187)
        Me.BtnColor6.Name = "BtnColor6"
        Me.BtnColor6.Size = New System.Drawing.Size(168, 34)
        Me.BtnColor6.TabIndex = 13
        Me.BtnColor6.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 14)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "通道颜色5："
        '
        'BtnColor5
        '
        Me.BtnColor5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnColor5.Location = New System.Drawing.Point(98, 154)
        Me.BtnColor5.Name = "BtnColor5"
        Me.BtnColor5.Size = New System.Drawing.Size(168, 34)
        Me.BtnColor5.TabIndex = 12
        Me.BtnColor5.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 197)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 14)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "通道颜色6："
        '
        'BtnColor4
        '
        Me.BtnColor4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnColor4.Location = New System.Drawing.Point(98, 121)
        Me.BtnColor4.Name = "BtnColor4"
        Me.BtnColor4.Size = New System.Drawing.Size(168, 34)
        Me.BtnColor4.TabIndex = 11
        Me.BtnColor4.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 230)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 14)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "通道颜色7："
        '
        'BtnColor3
        '
        Me.BtnColor3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnColor3.Location = New System.Drawing.Point(98, 88)
        Me.BtnColor3.Name = "BtnColor3"
        Me.BtnColor3.Size = New System.Drawing.Size(168, 34)
        Me.BtnColor3.TabIndex = 10
        Me.BtnColor3.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 263)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 14)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "通道颜色8："
        '
        'BtnColor2
        '
        Me.BtnColor2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnColor2.Location = New System.Drawing.Point(98, 55)
        Me.BtnColor2.Name = "BtnColor2"
        Me.BtnColor2.Size = New System.Drawing.Size(168, 34)
        Me.BtnColor2.TabIndex = 9
        Me.BtnColor2.UseVisualStyleBackColor = True
        '
        'btnFontColor
        '
        Me.btnFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFontColor.Location = New System.Drawing.Point(134, 323)
        Me.btnFontColor.Name = "btnFontColor"
        Me.btnFontColor.Size = New System.Drawing.Size(132, 34)
        Me.btnFontColor.TabIndex = 19
        Me.btnFontColor.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 324)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(133, 14)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "导管位置字体颜色："
        '
        'frmWaveColor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(318, 475)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWaveColor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "波形颜色配置"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.Wave_Page.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Wave_Page As System.Windows.Forms.TabPage
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents BtnColor2 As System.Windows.Forms.Button
    Friend WithEvents BtnColor1 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColorDlg As System.Windows.Forms.ColorDialog
    Friend WithEvents BtnColor8 As System.Windows.Forms.Button
    Friend WithEvents BtnColor7 As System.Windows.Forms.Button
    Friend WithEvents BtnColor6 As System.Windows.Forms.Button
    Friend WithEvents BtnColor5 As System.Windows.Forms.Button
    Friend WithEvents BtnColor4 As System.Windows.Forms.Button
    Friend WithEvents BtnColor3 As System.Windows.Forms.Button
    Friend WithEvents btnBackColor As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFontColor As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class

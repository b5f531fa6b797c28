Partial Class frmSystemSetup
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListBox_Color = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CmbFontType = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbFontSize = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_Example = New System.Windows.Forms.TextBox
        Me.btnDefault = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComBo_pen = New System.Windows.Forms.ComboBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.ckbAutoNo = New System.Windows.Forms.CheckBox
        Me.btnGeneral_OK = New System.Windows.Forms.Button
        Me.btnGeneral_App = New System.Windows.Forms.Button
        Me.btnGeneral_Cancel = New System.Windows.Forms.Button
        Me.ch_LES = New System.Windows.Forms.CheckBox
        Me.cmbLES_OK = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.ch11 = New System.Windows.Forms.CheckBox
        Me.cmbLES11 = New System.Windows.Forms.ComboBox
        Me.ch12 = New System.Windows.Forms.CheckBox
        Me.cmbLES12 = New System.Windows.Forms.ComboBox
        Me.ch13 = New System.Windows.Forms.CheckBox
        Me.cmbLES13 = New System.Windows.Forms.ComboBox
        Me.ch14 = New System.Windows.Forms.CheckBox
        Me.cmbLES14 = New System.Windows.Forms.ComboBox
        Me.ch15 = New System.Windows.Forms.CheckBox
        Me.cmbLES15 = New System.Windows.Forms.ComboBox
        Me.ch16 = New System.Windows.Forms.CheckBox
        Me.cmbLES16 = New System.Windows.Forms.ComboBox
        Me.ch17 = New System.Windows.Forms.CheckBox
        Me.cmbLES17 = New System.Windows.Forms.ComboBox
        Me.ch18 = New System.Windows.Forms.CheckBox
        Me.cmbLES18 = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.rb31 = New System.Windows.Forms.RadioButton
        Me.cmbLES21 = New System.Windows.Forms.ComboBox
        Me.rb32 = New System.Windows.Forms.RadioButton
        Me.cmbLES22 = New System.Windows.Forms.ComboBox
        Me.rb33 = New System.Windows.Forms.RadioButton
        Me.cmbLES23 = New System.Windows.Forms.ComboBox
        Me.rb34 = New System.Windows.Forms.RadioButton
        Me.cmbLES24 = New System.Windows.Forms.ComboBox
        Me.rb35 = New System.Windows.Forms.RadioButton
        Me.cmbLES25 = New System.Windows.Forms.ComboBox
        Me.rb36 = New System.Windows.Forms.RadioButton
        Me.cmbLES26 = New System.Windows.Forms.ComboBox
        Me.rb37 = New System.Windows.Forms.RadioButton
        Me.cmbLES27 = New System.Windows.Forms.ComboBox
        Me.rb38 = New System.Windows.Forms.RadioButton
        Me.cmbLES28 = New System.Windows.Forms.ComboBox
        Me.ch_Wet = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.cmbWet_num = New System.Windows.Forms.ComboBox
        Me.ch_UES = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label24 = New System.Windows.Forms.Label
        Me.ch21 = New System.Windows.Forms.CheckBox
        Me.cmbUES11 = New System.Windows.Forms.ComboBox
        Me.ch22 = New System.Windows.Forms.CheckBox
        Me.cmbUES12 = New System.Windows.Forms.ComboBox
        Me.ch23 = New System.Windows.Forms.CheckBox
        Me.cmbUES13 = New System.Windows.Forms.ComboBox
        Me.ch24 = New System.Windows.Forms.CheckBox
        Me.cmbUES14 = New System.Windows.Forms.ComboBox
        Me.ch25 = New System.Windows.Forms.CheckBox
        Me.cmbUES15 = New System.Windows.Forms.ComboBox
        Me.ch26 = New System.Windows.Forms.CheckBox
        Me.cmbUES16 = New System.Windows.Forms.ComboBox
        Me.ch27 = New System.Windows.Forms.CheckBox
        Me.cmbUES17 = New System.Windows.Forms.ComboBox
        Me.ch28 = New System.Windows.Forms.CheckBox
        Me.cmbUES18 = New System.Windows.Forms.ComboBox
        Me.btneso_default = New System.Windows.Forms.Button
        Me.btnEso_ok = New System.Windows.Forms.Button
        Me.btnEso_App = New System.Windows.Forms.Button
        Me.btnEso_Cancel = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.chStrain = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbStrain = New System.Windows.Forms.ComboBox
        Me.chSqueeze = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbSqueeze = New System.Windows.Forms.ComboBox
        Me.chRAIR = New System.Windows.Forms.CheckBox
        Me.ChSession = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbRelax = New System.Windows.Forms.ComboBox
        Me.btnDefault_ano = New System.Windows.Forms.Button
        Me.btn_anoOK = New System.Windows.Forms.Button
        Me.btn_anoApp = New System.Windows.Forms.Button
        Me.btn_anoCancel = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.rbtn_male = New System.Windows.Forms.RadioButton
        Me.rbtn_female = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbf_min = New System.Windows.Forms.ComboBox
        Me.cmbf_max = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbk_min = New System.Windows.Forms.ComboBox
        Me.cmbk_max = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmbt_min = New System.Windows.Forms.ComboBox
        Me.cmbt_max = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.cmbTrain_count = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.btnbio_default1 = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.chf = New System.Windows.Forms.CheckBox
        Me.cmbtrain1 = New System.Windows.Forms.ComboBox
        Me.chk = New System.Windows.Forms.CheckBox
        Me.cmbtrain2 = New System.Windows.Forms.ComboBox
        Me.chfk = New System.Windows.Forms.CheckBox
        Me.cmbtrain3 = New System.Windows.Forms.ComboBox
        Me.btnbio_default2 = New System.Windows.Forms.Button
        Me.btnOK_bio = New System.Windows.Forms.Button
        Me.btnApp_bio = New System.Windows.Forms.Button
        Me.btnCancel_bio = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(624, 432)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.ckbAutoNo)
        Me.TabPage1.Controls.Add(Me.btnGeneral_OK)
        Me.TabPage1.Controls.Add(Me.btnGeneral_App)
        Me.TabPage1.Controls.Add(Me.btnGeneral_Cancel)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(616, 406)
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.TabPage1.Text = "常规设置"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ch_LES)
        Me.TabPage2.Controls.Add(Me.cmbLES_OK)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Controls.Add(Me.ch_Wet)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.cmbWet_num)
        Me.TabPage2.Controls.Add(Me.ch_UES)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.btneso_default)
        Me.TabPage2.Controls.Add(Me.btnEso_ok)
        Me.TabPage2.Controls.Add(Me.btnEso_App)
        Me.TabPage2.Controls.Add(Me.btnEso_Cancel)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(616, 406)
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.TabPage2.Text = "食管测压"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Controls.Add(Me.btn_anoOK)
        Me.TabPage3.Controls.Add(Me.btn_anoApp)
        Me.TabPage3.Controls.Add(Me.btn_anoCancel)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(616, 406)
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.TabPage3.Text = "肛直肠测压导航"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Controls.Add(Me.GroupBox6)
        Me.TabPage4.Controls.Add(Me.btnOK_bio)
        Me.TabPage4.Controls.Add(Me.btnApp_bio)
        Me.TabPage4.Controls.Add(Me.btnCancel_bio)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(616, 406)
        Me.TabPage4.UseVisualStyleBackColor = True
        Me.TabPage4.Text = "生物反馈"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ListBox_Color)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CmbFontType)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmbFontSize)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_Example)
        Me.GroupBox1.Controls.Add(Me.btnDefault)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(600, 262)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "颜色与字体"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.AutoSize = True
        Me.Label1.Text = "显示项目："
        '
        'ListBox_Color
        '
        Me.ListBox_Color.Items.AddRange(New Object() {"通道1", "通道2", "通道3", "通道4", "通道5", "通道6", "通道7", "通道8", "通道号", "动态压力值", "导管位置", "时间", "标记号", "网格线", "背景线", "时间刻度"})
        Me.ListBox_Color.FormattingEnabled = True
        Me.ListBox_Color.Location = New System.Drawing.Point(12, 40)
        Me.ListBox_Color.Name = "ListBox_Color"
        Me.ListBox_Color.Size = New System.Drawing.Size(140, 208)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(168, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.AutoSize = True
        Me.Label2.Text = "颜色："
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(168, 40)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(170, 21)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(168, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.AutoSize = True
        Me.Label4.Text = "背景颜色："
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(168, 90)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(170, 21)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(168, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.AutoSize = True
        Me.Label5.Text = "字体："
        '
        'CmbFontType
        '
        Me.CmbFontType.FormattingEnabled = True
        Me.CmbFontType.Location = New System.Drawing.Point(168, 140)
        Me.CmbFontType.Name = "CmbFontType"
        Me.CmbFontType.Size = New System.Drawing.Size(170, 21)
        Me.CmbFontType.Enabled = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(168, 172)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.AutoSize = True
        Me.Label6.Text = "字号："
        '
        'cmbFontSize
        '
        Me.cmbFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "15", "16", "18", "20", "22", "24"})
        Me.cmbFontSize.FormattingEnabled = True
        Me.cmbFontSize.Location = New System.Drawing.Point(168, 190)
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.Size = New System.Drawing.Size(170, 20)
        Me.cmbFontSize.Enabled = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(356, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.AutoSize = True
        Me.Label3.Text = "示例："
        '
        'txt_Example
        '
        Me.txt_Example.Location = New System.Drawing.Point(356, 40)
        Me.txt_Example.Name = "txt_Example"
        Me.txt_Example.Size = New System.Drawing.Size(230, 170)
        Me.txt_Example.Multiline = True
        Me.txt_Example.ReadOnly = True
        Me.txt_Example.Text = "0123456789 mmHg"
        '
        'btnDefault
        '
        Me.btnDefault.Location = New System.Drawing.Point(356, 222)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(110, 25)
        Me.btnDefault.Text = "恢复默认颜色"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.ComBo_pen)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 278)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 56)
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "波形线宽"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.AutoSize = True
        Me.Label7.Text = "线宽："
        '
        'ComBo_pen
        '
        Me.ComBo_pen.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ComBo_pen.FormattingEnabled = True
        Me.ComBo_pen.Location = New System.Drawing.Point(60, 22)
        Me.ComBo_pen.Name = "ComBo_pen"
        Me.ComBo_pen.Size = New System.Drawing.Size(100, 20)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(176, 20)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 25)
        Me.Button2.Text = "默认线宽"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ckbAutoNo
        '
        Me.ckbAutoNo.Location = New System.Drawing.Point(328, 300)
        Me.ckbAutoNo.Name = "ckbAutoNo"
        Me.ckbAutoNo.Size = New System.Drawing.Size(150, 16)
        Me.ckbAutoNo.AutoSize = True
        Me.ckbAutoNo.Text = "自动生成病人编号"
        Me.ckbAutoNo.UseVisualStyleBackColor = True
        '
        'btnGeneral_OK
        '
        Me.btnGeneral_OK.Location = New System.Drawing.Point(338, 372)
        Me.btnGeneral_OK.Name = "btnGeneral_OK"
        Me.btnGeneral_OK.Size = New System.Drawing.Size(80, 25)
        Me.btnGeneral_OK.Text = "确  定"
        Me.btnGeneral_OK.UseVisualStyleBackColor = True
        '
        'btnGeneral_App
        '
        Me.btnGeneral_App.Location = New System.Drawing.Point(430, 372)
        Me.btnGeneral_App.Name = "btnGeneral_App"
        Me.btnGeneral_App.Size = New System.Drawing.Size(80, 25)
        Me.btnGeneral_App.Text = "应  用"
        Me.btnGeneral_App.UseVisualStyleBackColor = True
        '
        'btnGeneral_Cancel
        '
        Me.btnGeneral_Cancel.Location = New System.Drawing.Point(522, 372)
        Me.btnGeneral_Cancel.Name = "btnGeneral_Cancel"
        Me.btnGeneral_Cancel.Size = New System.Drawing.Size(80, 25)
        Me.btnGeneral_Cancel.Text = "取  消"
        Me.btnGeneral_Cancel.UseVisualStyleBackColor = True
        '
        'ch_LES
        '
        Me.ch_LES.Location = New System.Drawing.Point(12, 14)
        Me.ch_LES.Name = "ch_LES"
        Me.ch_LES.Size = New System.Drawing.Size(90, 16)
        Me.ch_LES.AutoSize = True
        Me.ch_LES.Text = "LES测定"
        Me.ch_LES.UseVisualStyleBackColor = True
        '
        'cmbLES_OK
        '
        Me.cmbLES_OK.Items.AddRange(New Object() {"单通道测定", "多通道测定"})
        Me.cmbLES_OK.FormattingEnabled = True
        Me.cmbLES_OK.Location = New System.Drawing.Point(110, 10)
        Me.cmbLES_OK.Name = "cmbLES_OK"
        Me.cmbLES_OK.Size = New System.Drawing.Size(120, 20)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.ch11)
        Me.Panel1.Controls.Add(Me.cmbLES11)
        Me.Panel1.Controls.Add(Me.ch12)
        Me.Panel1.Controls.Add(Me.cmbLES12)
        Me.Panel1.Controls.Add(Me.ch13)
        Me.Panel1.Controls.Add(Me.cmbLES13)
        Me.Panel1.Controls.Add(Me.ch14)
        Me.Panel1.Controls.Add(Me.cmbLES14)
        Me.Panel1.Controls.Add(Me.ch15)
        Me.Panel1.Controls.Add(Me.cmbLES15)
        Me.Panel1.Controls.Add(Me.ch16)
        Me.Panel1.Controls.Add(Me.cmbLES16)
        Me.Panel1.Controls.Add(Me.ch17)
        Me.Panel1.Controls.Add(Me.cmbLES17)
        Me.Panel1.Controls.Add(Me.ch18)
        Me.Panel1.Controls.Add(Me.cmbLES18)
        Me.Panel1.Location = New System.Drawing.Point(12, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(592, 76)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 8)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(300, 12)
        Me.Label23.AutoSize = True
        Me.Label23.Text = "多通道测定：选择通道及各通道湿咽次数"
        '
        'ch11
        '
        Me.ch11.Location = New System.Drawing.Point(8, 28)
        Me.ch11.Name = "ch11"
        Me.ch11.Size = New System.Drawing.Size(66, 16)
        Me.ch11.AutoSize = True
        Me.ch11.Text = "通道1"
        Me.ch11.UseVisualStyleBackColor = True
        '
        'cmbLES11
        '
        Me.cmbLES11.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES11.FormattingEnabled = True
        Me.cmbLES11.Location = New System.Drawing.Point(8, 50)
        Me.cmbLES11.Name = "cmbLES11"
        Me.cmbLES11.Size = New System.Drawing.Size(56, 20)
        '
        'ch12
        '
        Me.ch12.Location = New System.Drawing.Point(80, 28)
        Me.ch12.Name = "ch12"
        Me.ch12.Size = New System.Drawing.Size(66, 16)
        Me.ch12.AutoSize = True
        Me.ch12.Text = "通道2"
        Me.ch12.UseVisualStyleBackColor = True
        '
        'cmbLES12
        '
        Me.cmbLES12.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES12.FormattingEnabled = True
        Me.cmbLES12.Location = New System.Drawing.Point(80, 50)
        Me.cmbLES12.Name = "cmbLES12"
        Me.cmbLES12.Size = New System.Drawing.Size(56, 20)
        '
        'ch13
        '
        Me.ch13.Location = New System.Drawing.Point(152, 28)
        Me.ch13.Name = "ch13"
        Me.ch13.Size = New System.Drawing.Size(66, 16)
        Me.ch13.AutoSize = True
        Me.ch13.Text = "通道3"
        Me.ch13.UseVisualStyleBackColor = True
        '
        'cmbLES13
        '
        Me.cmbLES13.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES13.FormattingEnabled = True
        Me.cmbLES13.Location = New System.Drawing.Point(152, 50)
        Me.cmbLES13.Name = "cmbLES13"
        Me.cmbLES13.Size = New System.Drawing.Size(56, 20)
        '
        'ch14
        '
        Me.ch14.Location = New System.Drawing.Point(224, 28)
        Me.ch14.Name = "ch14"
        Me.ch14.Size = New System.Drawing.Size(66, 16)
        Me.ch14.AutoSize = True
        Me.ch14.Text = "通道4"
        Me.ch14.UseVisualStyleBackColor = True
        '
        'cmbLES14
        '
        Me.cmbLES14.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES14.FormattingEnabled = True
        Me.cmbLES14.Location = New System.Drawing.Point(224, 50)
        Me.cmbLES14.Name = "cmbLES14"
        Me.cmbLES14.Size = New System.Drawing.Size(56, 20)
        '
        'ch15
        '
        Me.ch15.Location = New System.Drawing.Point(296, 28)
        Me.ch15.Name = "ch15"
        Me.ch15.Size = New System.Drawing.Size(66, 16)
        Me.ch15.AutoSize = True
        Me.ch15.Text = "通道5"
        Me.ch15.UseVisualStyleBackColor = True
        '
        'cmbLES15
        '
        Me.cmbLES15.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES15.FormattingEnabled = True
        Me.cmbLES15.Location = New System.Drawing.Point(296, 50)
        Me.cmbLES15.Name = "cmbLES15"
        Me.cmbLES15.Size = New System.Drawing.Size(56, 20)
        '
        'ch16
        '
        Me.ch16.Location = New System.Drawing.Point(368, 28)
        Me.ch16.Name = "ch16"
        Me.ch16.Size = New System.Drawing.Size(66, 16)
        Me.ch16.AutoSize = True
        Me.ch16.Text = "通道6"
        Me.ch16.UseVisualStyleBackColor = True
        '
        'cmbLES16
        '
        Me.cmbLES16.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES16.FormattingEnabled = True
        Me.cmbLES16.Location = New System.Drawing.Point(368, 50)
        Me.cmbLES16.Name = "cmbLES16"
        Me.cmbLES16.Size = New System.Drawing.Size(56, 20)
        '
        'ch17
        '
        Me.ch17.Location = New System.Drawing.Point(440, 28)
        Me.ch17.Name = "ch17"
        Me.ch17.Size = New System.Drawing.Size(66, 16)
        Me.ch17.AutoSize = True
        Me.ch17.Text = "通道7"
        Me.ch17.UseVisualStyleBackColor = True
        '
        'cmbLES17
        '
        Me.cmbLES17.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES17.FormattingEnabled = True
        Me.cmbLES17.Location = New System.Drawing.Point(440, 50)
        Me.cmbLES17.Name = "cmbLES17"
        Me.cmbLES17.Size = New System.Drawing.Size(56, 20)
        '
        'ch18
        '
        Me.ch18.Location = New System.Drawing.Point(512, 28)
        Me.ch18.Name = "ch18"
        Me.ch18.Size = New System.Drawing.Size(66, 16)
        Me.ch18.AutoSize = True
        Me.ch18.Text = "通道8"
        Me.ch18.UseVisualStyleBackColor = True
        '
        'cmbLES18
        '
        Me.cmbLES18.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES18.FormattingEnabled = True
        Me.cmbLES18.Location = New System.Drawing.Point(512, 50)
        Me.cmbLES18.Name = "cmbLES18"
        Me.cmbLES18.Size = New System.Drawing.Size(56, 20)
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label25)
        Me.Panel3.Controls.Add(Me.rb31)
        Me.Panel3.Controls.Add(Me.cmbLES21)
        Me.Panel3.Controls.Add(Me.rb32)
        Me.Panel3.Controls.Add(Me.cmbLES22)
        Me.Panel3.Controls.Add(Me.rb33)
        Me.Panel3.Controls.Add(Me.cmbLES23)
        Me.Panel3.Controls.Add(Me.rb34)
        Me.Panel3.Controls.Add(Me.cmbLES24)
        Me.Panel3.Controls.Add(Me.rb35)
        Me.Panel3.Controls.Add(Me.cmbLES25)
        Me.Panel3.Controls.Add(Me.rb36)
        Me.Panel3.Controls.Add(Me.cmbLES26)
        Me.Panel3.Controls.Add(Me.rb37)
        Me.Panel3.Controls.Add(Me.cmbLES27)
        Me.Panel3.Controls.Add(Me.rb38)
        Me.Panel3.Controls.Add(Me.cmbLES28)
        Me.Panel3.Location = New System.Drawing.Point(12, 38)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(592, 76)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Visible = False
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 8)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(300, 12)
        Me.Label25.AutoSize = True
        Me.Label25.Text = "单通道测定：选择一个通道及其湿咽次数"
        '
        'rb31
        '
        Me.rb31.Location = New System.Drawing.Point(8, 28)
        Me.rb31.Name = "rb31"
        Me.rb31.Size = New System.Drawing.Size(66, 16)
        Me.rb31.AutoSize = True
        Me.rb31.Text = "通道1"
        Me.rb31.UseVisualStyleBackColor = True
        '
        'cmbLES21
        '
        Me.cmbLES21.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES21.FormattingEnabled = True
        Me.cmbLES21.Location = New System.Drawing.Point(8, 50)
        Me.cmbLES21.Name = "cmbLES21"
        Me.cmbLES21.Size = New System.Drawing.Size(56, 20)
        '
        'rb32
        '
        Me.rb32.Location = New System.Drawing.Point(80, 28)
        Me.rb32.Name = "rb32"
        Me.rb32.Size = New System.Drawing.Size(66, 16)
        Me.rb32.AutoSize = True
        Me.rb32.Text = "通道2"
        Me.rb32.UseVisualStyleBackColor = True
        '
        'cmbLES22
        '
        Me.cmbLES22.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES22.FormattingEnabled = True
        Me.cmbLES22.Location = New System.Drawing.Point(80, 50)
        Me.cmbLES22.Name = "cmbLES22"
        Me.cmbLES22.Size = New System.Drawing.Size(56, 20)
        '
        'rb33
        '
        Me.rb33.Location = New System.Drawing.Point(152, 28)
        Me.rb33.Name = "rb33"
        Me.rb33.Size = New System.Drawing.Size(66, 16)
        Me.rb33.AutoSize = True
        Me.rb33.Text = "通道3"
        Me.rb33.UseVisualStyleBackColor = True
        '
        'cmbLES23
        '
        Me.cmbLES23.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES23.FormattingEnabled = True
        Me.cmbLES23.Location = New System.Drawing.Point(152, 50)
        Me.cmbLES23.Name = "cmbLES23"
        Me.cmbLES23.Size = New System.Drawing.Size(56, 20)
        '
        'rb34
        '
        Me.rb34.Location = New System.Drawing.Point(224, 28)
        Me.rb34.Name = "rb34"
        Me.rb34.Size = New System.Drawing.Size(66, 16)
        Me.rb34.AutoSize = True
        Me.rb34.Text = "通道4"
        Me.rb34.UseVisualStyleBackColor = True
        '
        'cmbLES24
        '
        Me.cmbLES24.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES24.FormattingEnabled = True
        Me.cmbLES24.Location = New System.Drawing.Point(224, 50)
        Me.cmbLES24.Name = "cmbLES24"
        Me.cmbLES24.Size = New System.Drawing.Size(56, 20)
        '
        'rb35
        '
        Me.rb35.Location = New System.Drawing.Point(296, 28)
        Me.rb35.Name = "rb35"
        Me.rb35.Size = New System.Drawing.Size(66, 16)
        Me.rb35.AutoSize = True
        Me.rb35.Text = "通道5"
        Me.rb35.UseVisualStyleBackColor = True
        '
        'cmbLES25
        '
        Me.cmbLES25.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES25.FormattingEnabled = True
        Me.cmbLES25.Location = New System.Drawing.Point(296, 50)
        Me.cmbLES25.Name = "cmbLES25"
        Me.cmbLES25.Size = New System.Drawing.Size(56, 20)
        '
        'rb36
        '
        Me.rb36.Location = New System.Drawing.Point(368, 28)
        Me.rb36.Name = "rb36"
        Me.rb36.Size = New System.Drawing.Size(66, 16)
        Me.rb36.AutoSize = True
        Me.rb36.Text = "通道6"
        Me.rb36.UseVisualStyleBackColor = True
        '
        'cmbLES26
        '
        Me.cmbLES26.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES26.FormattingEnabled = True
        Me.cmbLES26.Location = New System.Drawing.Point(368, 50)
        Me.cmbLES26.Name = "cmbLES26"
        Me.cmbLES26.Size = New System.Drawing.Size(56, 20)
        '
        'rb37
        '
        Me.rb37.Location = New System.Drawing.Point(440, 28)
        Me.rb37.Name = "rb37"
        Me.rb37.Size = New System.Drawing.Size(66, 16)
        Me.rb37.AutoSize = True
        Me.rb37.Text = "通道7"
        Me.rb37.UseVisualStyleBackColor = True
        '
        'cmbLES27
        '
        Me.cmbLES27.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES27.FormattingEnabled = True
        Me.cmbLES27.Location = New System.Drawing.Point(440, 50)
        Me.cmbLES27.Name = "cmbLES27"
        Me.cmbLES27.Size = New System.Drawing.Size(56, 20)
        '
        'rb38
        '
        Me.rb38.Location = New System.Drawing.Point(512, 28)
        Me.rb38.Name = "rb38"
        Me.rb38.Size = New System.Drawing.Size(66, 16)
        Me.rb38.AutoSize = True
        Me.rb38.Text = "通道8"
        Me.rb38.UseVisualStyleBackColor = True
        '
        'cmbLES28
        '
        Me.cmbLES28.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbLES28.FormattingEnabled = True
        Me.cmbLES28.Location = New System.Drawing.Point(512, 50)
        Me.cmbLES28.Name = "cmbLES28"
        Me.cmbLES28.Size = New System.Drawing.Size(56, 20)
        '
        'ch_Wet
        '
        Me.ch_Wet.Location = New System.Drawing.Point(12, 128)
        Me.ch_Wet.Name = "ch_Wet"
        Me.ch_Wet.Size = New System.Drawing.Size(96, 16)
        Me.ch_Wet.AutoSize = True
        Me.ch_Wet.Text = "食管体部湿咽"
        Me.ch_Wet.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(130, 130)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 12)
        Me.Label20.AutoSize = True
        Me.Label20.Text = "湿咽次数："
        '
        'cmbWet_num
        '
        Me.cmbWet_num.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbWet_num.FormattingEnabled = True
        Me.cmbWet_num.Location = New System.Drawing.Point(200, 126)
        Me.cmbWet_num.Name = "cmbWet_num"
        Me.cmbWet_num.Size = New System.Drawing.Size(60, 20)
        '
        'ch_UES
        '
        Me.ch_UES.Location = New System.Drawing.Point(12, 162)
        Me.ch_UES.Name = "ch_UES"
        Me.ch_UES.Size = New System.Drawing.Size(90, 16)
        Me.ch_UES.AutoSize = True
        Me.ch_UES.Text = "UES测定"
        Me.ch_UES.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.ch21)
        Me.Panel2.Controls.Add(Me.cmbUES11)
        Me.Panel2.Controls.Add(Me.ch22)
        Me.Panel2.Controls.Add(Me.cmbUES12)
        Me.Panel2.Controls.Add(Me.ch23)
        Me.Panel2.Controls.Add(Me.cmbUES13)
        Me.Panel2.Controls.Add(Me.ch24)
        Me.Panel2.Controls.Add(Me.cmbUES14)
        Me.Panel2.Controls.Add(Me.ch25)
        Me.Panel2.Controls.Add(Me.cmbUES15)
        Me.Panel2.Controls.Add(Me.ch26)
        Me.Panel2.Controls.Add(Me.cmbUES16)
        Me.Panel2.Controls.Add(Me.ch27)
        Me.Panel2.Controls.Add(Me.cmbUES17)
        Me.Panel2.Controls.Add(Me.ch28)
        Me.Panel2.Controls.Add(Me.cmbUES18)
        Me.Panel2.Location = New System.Drawing.Point(12, 184)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(592, 76)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(300, 12)
        Me.Label24.AutoSize = True
        Me.Label24.Text = "选择通道及各通道干咽次数"
        '
        'ch21
        '
        Me.ch21.Location = New System.Drawing.Point(8, 28)
        Me.ch21.Name = "ch21"
        Me.ch21.Size = New System.Drawing.Size(66, 16)
        Me.ch21.AutoSize = True
        Me.ch21.Text = "通道1"
        Me.ch21.UseVisualStyleBackColor = True
        '
        'cmbUES11
        '
        Me.cmbUES11.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbUES11.FormattingEnabled = True
        Me.cmbUES11.Location = New System.Drawing.Point(8, 50)
        Me.cmbUES11.Name = "cmbUES11"
        Me.cmbUES11.Size = New System.Drawing.Size(56, 20)
        '
        'ch22
        '
        Me.ch22.Location = New System.Drawing.Point(80, 28)
        Me.ch22.Name = "ch22"
        Me.ch22.Size = New System.Drawing.Size(66, 16)
        Me.ch22.AutoSize = True
        Me.ch22.Text = "通道2"
        Me.ch22.UseVisualStyleBackColor = True
        '
        'cmbUES12
        '
        Me.cmbUES12.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbUES12.FormattingEnabled = True
        Me.cmbUES12.Location = New System.Drawing.Point(80, 50)
        Me.cmbUES12.Name = "cmbUES12"
        Me.cmbUES12.Size = New System.Drawing.Size(56, 20)
        '
        'ch23
        '
        Me.ch23.Location = New System.Drawing.Point(152, 28)
        Me.ch23.Name = "ch23"
        Me.ch23.Size = New System.Drawing.Size(66, 16)
        Me.ch23.AutoSize = True
        Me.ch23.Text = "通道3"
        Me.ch23.UseVisualStyleBackColor = True
        '
        'cmbUES13
        '
        Me.cmbUES13.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbUES13.FormattingEnabled = True
        Me.cmbUES13.Location = New System.Drawing.Point(152, 50)
        Me.cmbUES13.Name = "cmbUES13"
        Me.cmbUES13.Size = New System.Drawing.Size(56, 20)
        '
        'ch24
        '
        Me.ch24.Location = New System.Drawing.Point(224, 28)
        Me.ch24.Name = "ch24"
        Me.ch24.Size = New System.Drawing.Size(66, 16)
        Me.ch24.AutoSize = True
        Me.ch24.Text = "通道4"
        Me.ch24.UseVisualStyleBackColor = True
        '
        'cmbUES14
        '
        Me.cmbUES14.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbUES14.FormattingEnabled = True
        Me.cmbUES14.Location = New System.Drawing.Point(224, 50)
        Me.cmbUES14.Name = "cmbUES14"
        Me.cmbUES14.Size = New System.Drawing.Size(56, 20)
        '
        'ch25
        '
        Me.ch25.Location = New System.Drawing.Point(296, 28)
        Me.ch25.Name = "ch25"
        Me.ch25.Size = New System.Drawing.Size(66, 16)
        Me.ch25.AutoSize = True
        Me.ch25.Text = "通道5"
        Me.ch25.UseVisualStyleBackColor = True
        '
        'cmbUES15
        '
        Me.cmbUES15.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbUES15.FormattingEnabled = True
        Me.cmbUES15.Location = New System.Drawing.Point(296, 50)
        Me.cmbUES15.Name = "cmbUES15"
        Me.cmbUES15.Size = New System.Drawing.Size(56, 20)
        '
        'ch26
        '
        Me.ch26.Location = New System.Drawing.Point(368, 28)
        Me.ch26.Name = "ch26"
        Me.ch26.Size = New System.Drawing.Size(66, 16)
        Me.ch26.AutoSize = True
        Me.ch26.Text = "通道6"
        Me.ch26.UseVisualStyleBackColor = True
        '
        'cmbUES16
        '
        Me.cmbUES16.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbUES16.FormattingEnabled = True
        Me.cmbUES16.Location = New System.Drawing.Point(368, 50)
        Me.cmbUES16.Name = "cmbUES16"
        Me.cmbUES16.Size = New System.Drawing.Size(56, 20)
        '
        'ch27
        '
        Me.ch27.Location = New System.Drawing.Point(440, 28)
        Me.ch27.Name = "ch27"
        Me.ch27.Size = New System.Drawing.Size(66, 16)
        Me.ch27.AutoSize = True
        Me.ch27.Text = "通道7"
        Me.ch27.UseVisualStyleBackColor = True
        '
        'cmbUES17
        '
        Me.cmbUES17.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbUES17.FormattingEnabled = True
        Me.cmbUES17.Location = New System.Drawing.Point(440, 50)
        Me.cmbUES17.Name = "cmbUES17"
        Me.cmbUES17.Size = New System.Drawing.Size(56, 20)
        '
        'ch28
        '
        Me.ch28.Location = New System.Drawing.Point(512, 28)
        Me.ch28.Name = "ch28"
        Me.ch28.Size = New System.Drawing.Size(66, 16)
        Me.ch28.AutoSize = True
        Me.ch28.Text = "通道8"
        Me.ch28.UseVisualStyleBackColor = True
        '
        'cmbUES18
        '
        Me.cmbUES18.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbUES18.FormattingEnabled = True
        Me.cmbUES18.Location = New System.Drawing.Point(512, 50)
        Me.cmbUES18.Name = "cmbUES18"
        Me.cmbUES18.Size = New System.Drawing.Size(56, 20)
        '
        'btneso_default
        '
        Me.btneso_default.Location = New System.Drawing.Point(12, 372)
        Me.btneso_default.Name = "btneso_default"
        Me.btneso_default.Size = New System.Drawing.Size(80, 25)
        Me.btneso_default.Text = "默认值"
        Me.btneso_default.UseVisualStyleBackColor = True
        '
        'btnEso_ok
        '
        Me.btnEso_ok.Location = New System.Drawing.Point(338, 372)
        Me.btnEso_ok.Name = "btnEso_ok"
        Me.btnEso_ok.Size = New System.Drawing.Size(80, 25)
        Me.btnEso_ok.Text = "确  定"
        Me.btnEso_ok.UseVisualStyleBackColor = True
        '
        'btnEso_App
        '
        Me.btnEso_App.Location = New System.Drawing.Point(430, 372)
        Me.btnEso_App.Name = "btnEso_App"
        Me.btnEso_App.Size = New System.Drawing.Size(80, 25)
        Me.btnEso_App.Text = "应  用"
        Me.btnEso_App.UseVisualStyleBackColor = True
        '
        'btnEso_Cancel
        '
        Me.btnEso_Cancel.Location = New System.Drawing.Point(522, 372)
        Me.btnEso_Cancel.Name = "btnEso_Cancel"
        Me.btnEso_Cancel.Size = New System.Drawing.Size(80, 25)
        Me.btnEso_Cancel.Text = "取  消"
        Me.btnEso_Cancel.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Controls.Add(Me.chStrain)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.cmbStrain)
        Me.GroupBox3.Controls.Add(Me.chSqueeze)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.cmbSqueeze)
        Me.GroupBox3.Controls.Add(Me.chRAIR)
        Me.GroupBox3.Controls.Add(Me.ChSession)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.cmbRelax)
        Me.GroupBox3.Controls.Add(Me.btnDefault_ano)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(600, 250)
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "导航测试项目"
        '
        'ListBox1
        '
        Me.ListBox1.Items.AddRange(New Object() {"便秘", "大便失禁", "其他"})
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(12, 24)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(140, 112)
        '
        'chStrain
        '
        Me.chStrain.Location = New System.Drawing.Point(176, 26)
        Me.chStrain.Name = "chStrain"
        Me.chStrain.Size = New System.Drawing.Size(100, 16)
        Me.chStrain.AutoSize = True
        Me.chStrain.Text = "排便动作"
        Me.chStrain.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(300, 28)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.AutoSize = True
        Me.Label8.Text = "排便次数："
        '
        'cmbStrain
        '
        Me.cmbStrain.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbStrain.FormattingEnabled = True
        Me.cmbStrain.Location = New System.Drawing.Point(380, 24)
        Me.cmbStrain.Name = "cmbStrain"
        Me.cmbStrain.Size = New System.Drawing.Size(70, 20)
        '
        'chSqueeze
        '
        Me.chSqueeze.Location = New System.Drawing.Point(176, 62)
        Me.chSqueeze.Name = "chSqueeze"
        Me.chSqueeze.Size = New System.Drawing.Size(100, 16)
        Me.chSqueeze.AutoSize = True
        Me.chSqueeze.Text = "提肛动作"
        Me.chSqueeze.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(300, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.AutoSize = True
        Me.Label9.Text = "提肛次数："
        '
        'cmbSqueeze
        '
        Me.cmbSqueeze.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbSqueeze.FormattingEnabled = True
        Me.cmbSqueeze.Location = New System.Drawing.Point(380, 60)
        Me.cmbSqueeze.Name = "cmbSqueeze"
        Me.cmbSqueeze.Size = New System.Drawing.Size(70, 20)
        '
        'chRAIR
        '
        Me.chRAIR.Location = New System.Drawing.Point(176, 98)
        Me.chRAIR.Name = "chRAIR"
        Me.chRAIR.Size = New System.Drawing.Size(100, 16)
        Me.chRAIR.AutoSize = True
        Me.chRAIR.Text = "RAIR测试"
        Me.chRAIR.UseVisualStyleBackColor = True
        '
        'ChSession
        '
        Me.ChSession.Location = New System.Drawing.Point(176, 134)
        Me.ChSession.Name = "ChSession"
        Me.ChSession.Size = New System.Drawing.Size(100, 16)
        Me.ChSession.AutoSize = True
        Me.ChSession.Text = "感觉测试"
        Me.ChSession.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(176, 172)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 12)
        Me.Label10.AutoSize = True
        Me.Label10.Text = "放松时间(秒)："
        '
        'cmbRelax
        '
        Me.cmbRelax.Items.AddRange(New Object() {"5", "10", "15", "20", "25", "30", "40", "50", "60"})
        Me.cmbRelax.FormattingEnabled = True
        Me.cmbRelax.Location = New System.Drawing.Point(300, 168)
        Me.cmbRelax.Name = "cmbRelax"
        Me.cmbRelax.Size = New System.Drawing.Size(70, 20)
        '
        'btnDefault_ano
        '
        Me.btnDefault_ano.Location = New System.Drawing.Point(12, 210)
        Me.btnDefault_ano.Name = "btnDefault_ano"
        Me.btnDefault_ano.Size = New System.Drawing.Size(80, 25)
        Me.btnDefault_ano.Text = "默认值"
        Me.btnDefault_ano.UseVisualStyleBackColor = True
        '
        'btn_anoOK
        '
        Me.btn_anoOK.Location = New System.Drawing.Point(338, 372)
        Me.btn_anoOK.Name = "btn_anoOK"
        Me.btn_anoOK.Size = New System.Drawing.Size(80, 25)
        Me.btn_anoOK.Text = "确  定"
        Me.btn_anoOK.UseVisualStyleBackColor = True
        '
        'btn_anoApp
        '
        Me.btn_anoApp.Location = New System.Drawing.Point(430, 372)
        Me.btn_anoApp.Name = "btn_anoApp"
        Me.btn_anoApp.Size = New System.Drawing.Size(80, 25)
        Me.btn_anoApp.Text = "应  用"
        Me.btn_anoApp.UseVisualStyleBackColor = True
        '
        'btn_anoCancel
        '
        Me.btn_anoCancel.Location = New System.Drawing.Point(522, 372)
        Me.btn_anoCancel.Name = "btn_anoCancel"
        Me.btn_anoCancel.Size = New System.Drawing.Size(80, 25)
        Me.btn_anoCancel.Text = "取  消"
        Me.btn_anoCancel.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.ListBox2)
        Me.GroupBox5.Controls.Add(Me.rbtn_male)
        Me.GroupBox5.Controls.Add(Me.rbtn_female)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.cmbf_min)
        Me.GroupBox5.Controls.Add(Me.cmbf_max)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.cmbk_min)
        Me.GroupBox5.Controls.Add(Me.cmbk_max)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.cmbt_min)
        Me.GroupBox5.Controls.Add(Me.cmbt_max)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.cmbTrain_count)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.TextBox1)
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.TextBox2)
        Me.GroupBox5.Controls.Add(Me.btnbio_default1)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(600, 246)
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "训练参数"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(12, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 12)
        Me.Label12.AutoSize = True
        Me.Label12.Text = "训练类型："
        '
        'ListBox2
        '
        Me.ListBox2.Items.AddRange(New Object() {"腹压训练", "括约肌训练", "排便训练", "协调训练"})
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(12, 40)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(130, 76)
        '
        'rbtn_male
        '
        Me.rbtn_male.Location = New System.Drawing.Point(12, 128)
        Me.rbtn_male.Name = "rbtn_male"
        Me.rbtn_male.Size = New System.Drawing.Size(40, 16)
        Me.rbtn_male.AutoSize = True
        Me.rbtn_male.Text = "男"
        Me.rbtn_male.UseVisualStyleBackColor = True
        '
        'rbtn_female
        '
        Me.rbtn_female.Location = New System.Drawing.Point(70, 128)
        Me.rbtn_female.Name = "rbtn_female"
        Me.rbtn_female.Size = New System.Drawing.Size(40, 16)
        Me.rbtn_female.AutoSize = True
        Me.rbtn_female.Text = "女"
        Me.rbtn_female.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(300, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 12)
        Me.Label16.AutoSize = True
        Me.Label16.Text = "最小值"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(390, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 12)
        Me.Label17.AutoSize = True
        Me.Label17.Text = "最大值"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(170, 44)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 12)
        Me.Label13.AutoSize = True
        Me.Label13.Text = "腹部阀值(mmHg)："
        '
        'cmbf_min
        '
        Me.cmbf_min.Items.AddRange(New Object() {"0", "5", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55", "60", "65", "70", "75", "80", "85", "90", "95", "100"})
        Me.cmbf_min.FormattingEnabled = True
        Me.cmbf_min.Location = New System.Drawing.Point(300, 40)
        Me.cmbf_min.Name = "cmbf_min"
        Me.cmbf_min.Size = New System.Drawing.Size(70, 20)
        '
        'cmbf_max
        '
        Me.cmbf_max.Items.AddRange(New Object() {"0", "5", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55", "60", "65", "70", "75", "80", "85", "90", "95", "100"})
        Me.cmbf_max.FormattingEnabled = True
        Me.cmbf_max.Location = New System.Drawing.Point(390, 40)
        Me.cmbf_max.Name = "cmbf_max"
        Me.cmbf_max.Size = New System.Drawing.Size(70, 20)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(170, 76)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 12)
        Me.Label14.AutoSize = True
        Me.Label14.Text = "括约肌阀值(mmHg)："
        '
        'cmbk_min
        '
        Me.cmbk_min.Items.AddRange(New Object() {"0", "5", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55", "60", "65", "70", "75", "80", "85", "90", "95", "100"})
        Me.cmbk_min.FormattingEnabled = True
        Me.cmbk_min.Location = New System.Drawing.Point(300, 72)
        Me.cmbk_min.Name = "cmbk_min"
        Me.cmbk_min.Size = New System.Drawing.Size(70, 20)
        '
        'cmbk_max
        '
        Me.cmbk_max.Items.AddRange(New Object() {"0", "5", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55", "60", "65", "70", "75", "80", "85", "90", "95", "100"})
        Me.cmbk_max.FormattingEnabled = True
        Me.cmbk_max.Location = New System.Drawing.Point(390, 72)
        Me.cmbk_max.Name = "cmbk_max"
        Me.cmbk_max.Size = New System.Drawing.Size(70, 20)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(170, 108)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 12)
        Me.Label15.AutoSize = True
        Me.Label15.Text = "训练时间(秒)："
        '
        'cmbt_min
        '
        Me.cmbt_min.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
        Me.cmbt_min.FormattingEnabled = True
        Me.cmbt_min.Location = New System.Drawing.Point(300, 104)
        Me.cmbt_min.Name = "cmbt_min"
        Me.cmbt_min.Size = New System.Drawing.Size(70, 20)
        '
        'cmbt_max
        '
        Me.cmbt_max.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
        Me.cmbt_max.FormattingEnabled = True
        Me.cmbt_max.Location = New System.Drawing.Point(390, 104)
        Me.cmbt_max.Name = "cmbt_max"
        Me.cmbt_max.Size = New System.Drawing.Size(70, 20)
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(170, 140)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(65, 12)
        Me.Label21.AutoSize = True
        Me.Label21.Text = "训练次数："
        '
        'cmbTrain_count
        '
        Me.cmbTrain_count.Items.AddRange(New Object() {"5", "10", "15", "20", "25", "30", "35", "40", "45", "50"})
        Me.cmbTrain_count.FormattingEnabled = True
        Me.cmbTrain_count.Location = New System.Drawing.Point(300, 136)
        Me.cmbTrain_count.Name = "cmbTrain_count"
        Me.cmbTrain_count.Size = New System.Drawing.Size(70, 20)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(170, 172)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(113, 12)
        Me.Label22.AutoSize = True
        Me.Label22.Text = "单次休息时间(秒)："
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(300, 168)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(70, 21)
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(170, 204)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(113, 12)
        Me.Label31.AutoSize = True
        Me.Label31.Text = "间隔休息时间(分)："
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(300, 200)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(70, 21)
        '
        'btnbio_default1
        '
        Me.btnbio_default1.Location = New System.Drawing.Point(12, 208)
        Me.btnbio_default1.Name = "btnbio_default1"
        Me.btnbio_default1.Size = New System.Drawing.Size(80, 25)
        Me.btnbio_default1.Text = "默认值"
        Me.btnbio_default1.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chf)
        Me.GroupBox6.Controls.Add(Me.cmbtrain1)
        Me.GroupBox6.Controls.Add(Me.chk)
        Me.GroupBox6.Controls.Add(Me.cmbtrain2)
        Me.GroupBox6.Controls.Add(Me.chfk)
        Me.GroupBox6.Controls.Add(Me.cmbtrain3)
        Me.GroupBox6.Controls.Add(Me.btnbio_default2)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 262)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(600, 96)
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "腹压训练流程"
        '
        'chf
        '
        Me.chf.Location = New System.Drawing.Point(12, 28)
        Me.chf.Name = "chf"
        Me.chf.Size = New System.Drawing.Size(90, 16)
        Me.chf.AutoSize = True
        Me.chf.Text = "腹部训练"
        Me.chf.UseVisualStyleBackColor = True
        '
        'cmbtrain1
        '
        Me.cmbtrain1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbtrain1.FormattingEnabled = True
        Me.cmbtrain1.Location = New System.Drawing.Point(12, 52)
        Me.cmbtrain1.Name = "cmbtrain1"
        Me.cmbtrain1.Size = New System.Drawing.Size(70, 20)
        Me.cmbtrain1.Enabled = False
        '
        'chk
        '
        Me.chk.Location = New System.Drawing.Point(162, 28)
        Me.chk.Name = "chk"
        Me.chk.Size = New System.Drawing.Size(90, 16)
        Me.chk.AutoSize = True
        Me.chk.Text = "括约肌训练"
        Me.chk.UseVisualStyleBackColor = True
        '
        'cmbtrain2
        '
        Me.cmbtrain2.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbtrain2.FormattingEnabled = True
        Me.cmbtrain2.Location = New System.Drawing.Point(162, 52)
        Me.cmbtrain2.Name = "cmbtrain2"
        Me.cmbtrain2.Size = New System.Drawing.Size(70, 20)
        Me.cmbtrain2.Enabled = False
        '
        'chfk
        '
        Me.chfk.Location = New System.Drawing.Point(312, 28)
        Me.chfk.Name = "chfk"
        Me.chfk.Size = New System.Drawing.Size(90, 16)
        Me.chfk.AutoSize = True
        Me.chfk.Text = "协调训练"
        Me.chfk.UseVisualStyleBackColor = True
        '
        'cmbtrain3
        '
        Me.cmbtrain3.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbtrain3.FormattingEnabled = True
        Me.cmbtrain3.Location = New System.Drawing.Point(312, 52)
        Me.cmbtrain3.Name = "cmbtrain3"
        Me.cmbtrain3.Size = New System.Drawing.Size(70, 20)
        Me.cmbtrain3.Enabled = False
        '
        'btnbio_default2
        '
        Me.btnbio_default2.Location = New System.Drawing.Point(470, 50)
        Me.btnbio_default2.Name = "btnbio_default2"
        Me.btnbio_default2.Size = New System.Drawing.Size(100, 25)
        Me.btnbio_default2.Text = "默认流程"
        Me.btnbio_default2.UseVisualStyleBackColor = True
        '
        'btnOK_bio
        '
        Me.btnOK_bio.Location = New System.Drawing.Point(338, 372)
        Me.btnOK_bio.Name = "btnOK_bio"
        Me.btnOK_bio.Size = New System.Drawing.Size(80, 25)
        Me.btnOK_bio.Text = "确  定"
        Me.btnOK_bio.UseVisualStyleBackColor = True
        '
        'btnApp_bio
        '
        Me.btnApp_bio.Location = New System.Drawing.Point(430, 372)
        Me.btnApp_bio.Name = "btnApp_bio"
        Me.btnApp_bio.Size = New System.Drawing.Size(80, 25)
        Me.btnApp_bio.Text = "应  用"
        Me.btnApp_bio.UseVisualStyleBackColor = True
        '
        'btnCancel_bio
        '
        Me.btnCancel_bio.Location = New System.Drawing.Point(522, 372)
        Me.btnCancel_bio.Name = "btnCancel_bio"
        Me.btnCancel_bio.Size = New System.Drawing.Size(80, 25)
        Me.btnCancel_bio.Text = "取  消"
        Me.btnCancel_bio.UseVisualStyleBackColor = True
        '
        'frmSystemSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 432)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSystemSetup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "系统选项"
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents cmbtrain2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbtrain1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chfk As System.Windows.Forms.CheckBox
    Friend WithEvents chk As System.Windows.Forms.CheckBox
    Friend WithEvents chf As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmbTrain_count As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnbio_default2 As System.Windows.Forms.Button
    Friend WithEvents rbtn_female As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_male As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel_bio As System.Windows.Forms.Button
    Friend WithEvents btnOK_bio As System.Windows.Forms.Button
    Friend WithEvents btnApp_bio As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btneso_default As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbWet_num As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES_OK As System.Windows.Forms.ComboBox
    Friend WithEvents ch_Wet As System.Windows.Forms.CheckBox
    Friend WithEvents ch_LES As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ch18 As System.Windows.Forms.CheckBox
    Friend WithEvents ch17 As System.Windows.Forms.CheckBox
    Friend WithEvents ch16 As System.Windows.Forms.CheckBox
    Friend WithEvents ch15 As System.Windows.Forms.CheckBox
    Friend WithEvents ch14 As System.Windows.Forms.CheckBox
    Friend WithEvents ch13 As System.Windows.Forms.CheckBox
    Friend WithEvents ch12 As System.Windows.Forms.CheckBox
    Friend WithEvents ch11 As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ch_UES As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rb31 As System.Windows.Forms.RadioButton
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents rb38 As System.Windows.Forms.RadioButton
    Friend WithEvents rb37 As System.Windows.Forms.RadioButton
    Friend WithEvents rb36 As System.Windows.Forms.RadioButton
    Friend WithEvents rb35 As System.Windows.Forms.RadioButton
    Friend WithEvents rb34 As System.Windows.Forms.RadioButton
    Friend WithEvents rb33 As System.Windows.Forms.RadioButton
    Friend WithEvents rb32 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ch28 As System.Windows.Forms.CheckBox
    Friend WithEvents ch27 As System.Windows.Forms.CheckBox
    Friend WithEvents ch26 As System.Windows.Forms.CheckBox
    Friend WithEvents ch25 As System.Windows.Forms.CheckBox
    Friend WithEvents ch24 As System.Windows.Forms.CheckBox
    Friend WithEvents ch23 As System.Windows.Forms.CheckBox
    Friend WithEvents ch22 As System.Windows.Forms.CheckBox
    Friend WithEvents ch21 As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetBtnKey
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetBtnKey))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmbKeys = New System.Windows.Forms.ComboBox()
        Me.txtBirth = New System.Windows.Forms.TextBox()
        Me.txtCustom = New System.Windows.Forms.TextBox()
        Me.txtFood = New System.Windows.Forms.TextBox()
        Me.txtDry = New System.Windows.Forms.TextBox()
        Me.txtWet = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.btnCancelano = New System.Windows.Forms.Button()
        Me.btnOKano = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtRairNo = New System.Windows.Forms.TextBox()
        Me.txtRairYes = New System.Windows.Forms.TextBox()
        Me.txtFeel4 = New System.Windows.Forms.TextBox()
        Me.txtFeel3 = New System.Windows.Forms.TextBox()
        Me.txtFeel2 = New System.Windows.Forms.TextBox()
        Me.txtFeel1 = New System.Windows.Forms.TextBox()
        Me.txtCustom1 = New System.Windows.Forms.TextBox()
        Me.txtQ = New System.Windows.Forms.TextBox()
        Me.txtRelax = New System.Windows.Forms.TextBox()
        Me.txtStrain = New System.Windows.Forms.TextBox()
        Me.txtKS = New System.Windows.Forms.TextBox()
        Me.txtBall = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtCancel = New System.Windows.Forms.TextBox()
        Me.txtCancel_ano = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(450, 347)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmbKeys)
        Me.TabPage1.Controls.Add(Me.txtCancel)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.txtBirth)
        Me.TabPage1.Controls.Add(Me.txtCustom)
        Me.TabPage1.Controls.Add(Me.txtFood)
        Me.TabPage1.Controls.Add(Me.txtDry)
        Me.TabPage1.Controls.Add(Me.txtWet)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.btnCancel)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(442, 318)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "ESOM功能按钮快捷键设置"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmbKeys
        '
        Me.cmbKeys.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeys.FormattingEnabled = True
        Me.cmbKeys.Location = New System.Drawing.Point(208, 51)
        Me.cmbKeys.Name = "cmbKeys"
        Me.cmbKeys.Size = New System.Drawing.Size(89, 24)
        Me.cmbKeys.TabIndex = 13
        '
        'txtBirth
        '
        Me.txtBirth.Location = New System.Drawing.Point(124, 116)
        Me.txtBirth.Name = "txtBirth"
        Me.txtBirth.Size = New System.Drawing.Size(83, 26)
        Me.txtBirth.TabIndex = 12
        '
        'txtCustom
        '
        Me.txtCustom.Location = New System.Drawing.Point(124, 156)
        Me.txtCustom.Name = "txtCustom"
        Me.txtCustom.Size = New System.Drawing.Size(83, 26)
        Me.txtCustom.TabIndex = 11
        '
        'txtFood
        '
        Me.txtFood.Location = New System.Drawing.Point(124, 80)
        Me.txtFood.Name = "txtFood"
        Me.txtFood.Size = New System.Drawing.Size(83, 26)
        Me.txtFood.TabIndex = 10
        '
        'txtDry
        '
        Me.txtDry.Location = New System.Drawing.Point(124, 43)
        Me.txtDry.Name = "txtDry"
        Me.txtDry.Size = New System.Drawing.Size(83, 26)
        Me.txtDry.TabIndex = 9
        '
        'txtWet
        '
        Me.txtWet.Location = New System.Drawing.Point(124, 7)
        Me.txtWet.Name = "txtWet"
        Me.txtWet.Size = New System.Drawing.Size(83, 26)
        Me.txtWet.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.Location = New System.Drawing.Point(22, 242)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(397, 2)
        Me.Panel1.TabIndex = 7
        '
        'btnCancel
        '
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(255, 258)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(105, 32)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "取  消(&C)"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(79, 258)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(105, 32)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "确  定(&Q)"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Location = New System.Drawing.Point(7, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 39)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "深 呼 吸："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(7, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 36)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "自 定 义："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(8, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 38)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "固体食物："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(8, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 30)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "干    咽："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(8, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 33)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "湿    咽："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ComboBox1)
        Me.TabPage2.Controls.Add(Me.txtCancel_ano)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.btnCancelano)
        Me.TabPage2.Controls.Add(Me.btnOKano)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.txtRairNo)
        Me.TabPage2.Controls.Add(Me.txtRairYes)
        Me.TabPage2.Controls.Add(Me.txtFeel4)
        Me.TabPage2.Controls.Add(Me.txtFeel3)
        Me.TabPage2.Controls.Add(Me.txtFeel2)
        Me.TabPage2.Controls.Add(Me.txtFeel1)
        Me.TabPage2.Controls.Add(Me.txtCustom1)
        Me.TabPage2.Controls.Add(Me.txtQ)
        Me.TabPage2.Controls.Add(Me.txtRelax)
        Me.TabPage2.Controls.Add(Me.txtStrain)
        Me.TabPage2.Controls.Add(Me.txtKS)
        Me.TabPage2.Controls.Add(Me.txtBall)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(442, 318)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "ANOM功能按钮快捷键设置"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(174, 277)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(89, 24)
        Me.ComboBox1.TabIndex = 32
        '
        'btnCancelano
        '
        Me.btnCancelano.Image = CType(resources.GetObject("btnCancelano.Image"), System.Drawing.Image)
        Me.btnCancelano.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelano.Location = New System.Drawing.Point(263, 269)
        Me.btnCancelano.Name = "btnCancelano"
        Me.btnCancelano.Size = New System.Drawing.Size(81, 32)
        Me.btnCancelano.TabIndex = 31
        Me.btnCancelano.Text = "取  消"
        Me.btnCancelano.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelano.UseVisualStyleBackColor = True
        '
        'btnOKano
        '
        Me.btnOKano.Image = CType(resources.GetObject("btnOKano.Image"), System.Drawing.Image)
        Me.btnOKano.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOKano.Location = New System.Drawing.Point(87, 269)
        Me.btnOKano.Name = "btnOKano"
        Me.btnOKano.Size = New System.Drawing.Size(81, 32)
        Me.btnOKano.TabIndex = 30
        Me.btnOKano.Text = "确  定"
        Me.btnOKano.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOKano.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(22, 261)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(397, 2)
        Me.Panel2.TabIndex = 29
        '
        'txtRairNo
        '
        Me.txtRairNo.Location = New System.Drawing.Point(331, 190)
        Me.txtRairNo.Name = "txtRairNo"
        Me.txtRairNo.Size = New System.Drawing.Size(87, 26)
        Me.txtRairNo.TabIndex = 28
        '
        'txtRairYes
        '
        Me.txtRairYes.Location = New System.Drawing.Point(331, 153)
        Me.txtRairYes.Name = "txtRairYes"
        Me.txtRairYes.Size = New System.Drawing.Size(87, 26)
        Me.txtRairYes.TabIndex = 27
        '
        'txtFeel4
        '
        Me.txtFeel4.Location = New System.Drawing.Point(331, 113)
        Me.txtFeel4.Name = "txtFeel4"
        Me.txtFeel4.Size = New System.Drawing.Size(87, 26)
        Me.txtFeel4.TabIndex = 26
        '
        'txtFeel3
        '
        Me.txtFeel3.Location = New System.Drawing.Point(331, 77)
        Me.txtFeel3.Name = "txtFeel3"
        Me.txtFeel3.Size = New System.Drawing.Size(87, 26)
        Me.txtFeel3.TabIndex = 25
        '
        'txtFeel2
        '
        Me.txtFeel2.Location = New System.Drawing.Point(331, 40)
        Me.txtFeel2.Name = "txtFeel2"
        Me.txtFeel2.Size = New System.Drawing.Size(87, 26)
        Me.txtFeel2.TabIndex = 24
        '
        'txtFeel1
        '
        Me.txtFeel1.Location = New System.Drawing.Point(331, 4)
        Me.txtFeel1.Name = "txtFeel1"
        Me.txtFeel1.Size = New System.Drawing.Size(87, 26)
        Me.txtFeel1.TabIndex = 23
        '
        'txtCustom1
        '
        Me.txtCustom1.Location = New System.Drawing.Point(125, 190)
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(78, 26)
        Me.txtCustom1.TabIndex = 22
        '
        'txtQ
        '
        Me.txtQ.Location = New System.Drawing.Point(125, 153)
        Me.txtQ.Name = "txtQ"
        Me.txtQ.Size = New System.Drawing.Size(78, 26)
        Me.txtQ.TabIndex = 21
        '
        'txtRelax
        '
        Me.txtRelax.Location = New System.Drawing.Point(125, 113)
        Me.txtRelax.Name = "txtRelax"
        Me.txtRelax.Size = New System.Drawing.Size(78, 26)
        Me.txtRelax.TabIndex = 20
        '
        'txtStrain
        '
        Me.txtStrain.Location = New System.Drawing.Point(125, 77)
        Me.txtStrain.Name = "txtStrain"
        Me.txtStrain.Size = New System.Drawing.Size(78, 26)
        Me.txtStrain.TabIndex = 19
        '
        'txtKS
        '
        Me.txtKS.Location = New System.Drawing.Point(125, 40)
        Me.txtKS.Name = "txtKS"
        Me.txtKS.Size = New System.Drawing.Size(78, 26)
        Me.txtKS.TabIndex = 18
        '
        'txtBall
        '
        Me.txtBall.Location = New System.Drawing.Point(125, 4)
        Me.txtBall.Name = "txtBall"
        Me.txtBall.Size = New System.Drawing.Size(78, 26)
        Me.txtBall.TabIndex = 17
        '
        'Label12
        '
        Me.Label12.Image = CType(resources.GetObject("Label12.Image"), System.Drawing.Image)
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Location = New System.Drawing.Point(209, 182)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(126, 34)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "RAIR  无："
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label13.Location = New System.Drawing.Point(209, 106)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(126, 38)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "最大承受："
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Image = CType(resources.GetObject("Label14.Image"), System.Drawing.Image)
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Location = New System.Drawing.Point(209, 144)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 36)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "RAIR  有："
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Image = CType(resources.GetObject("Label15.Image"), System.Drawing.Image)
        Me.Label15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label15.Location = New System.Drawing.Point(209, 71)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(126, 36)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "窘 迫 感："
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Image = CType(resources.GetObject("Label16.Image"), System.Drawing.Image)
        Me.Label16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label16.Location = New System.Drawing.Point(209, 39)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(126, 30)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "有 便 意："
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Image = CType(resources.GetObject("Label17.Image"), System.Drawing.Image)
        Me.Label17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Location = New System.Drawing.Point(209, 4)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(126, 33)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "有 感 觉："
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Image = CType(resources.GetObject("Label11.Image"), System.Drawing.Image)
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Location = New System.Drawing.Point(7, 180)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(126, 36)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "自 定 义："
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Image = CType(resources.GetObject("Label6.Image"), System.Drawing.Image)
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label6.Location = New System.Drawing.Point(7, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 38)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "放    松："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Location = New System.Drawing.Point(7, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(126, 36)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "提    肛："
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Location = New System.Drawing.Point(8, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 34)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "排    便："
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(8, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(126, 33)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "咳    嗽："
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Image = CType(resources.GetObject("Label10.Image"), System.Drawing.Image)
        Me.Label10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label10.Location = New System.Drawing.Point(8, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(126, 33)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "吹 气 球："
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.Image = My.Resources.Resources.gj11
        Me.Label18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label18.Location = New System.Drawing.Point(7, 185)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(125, 41)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "    取消标记："
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCancel
        '
        Me.txtCancel.Location = New System.Drawing.Point(124, 194)
        Me.txtCancel.Name = "txtCancel"
        Me.txtCancel.Size = New System.Drawing.Size(83, 26)
        Me.txtCancel.TabIndex = 15
        '
        'txtCancel_ano
        '
        Me.txtCancel_ano.Location = New System.Drawing.Point(125, 226)
        Me.txtCancel_ano.Name = "txtCancel_ano"
        Me.txtCancel_ano.Size = New System.Drawing.Size(78, 26)
        Me.txtCancel_ano.TabIndex = 34
        '
        'Label19
        '
        Me.Label19.Image = My.Resources.Resources.gj11
        Me.Label19.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label19.Location = New System.Drawing.Point(8, 217)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(125, 41)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "    取消标记："
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSetBtnKey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 347)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmSetBtnKey"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "快捷键设置"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtBirth As System.Windows.Forms.TextBox
    Friend WithEvents txtCustom As System.Windows.Forms.TextBox
    Friend WithEvents txtFood As System.Windows.Forms.TextBox
    Friend WithEvents txtDry As System.Windows.Forms.TextBox
    Friend WithEvents txtWet As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnCancelano As System.Windows.Forms.Button
    Friend WithEvents btnOKano As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtRairNo As System.Windows.Forms.TextBox
    Friend WithEvents txtRairYes As System.Windows.Forms.TextBox
    Friend WithEvents txtFeel4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFeel3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFeel2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFeel1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox
    Friend WithEvents txtQ As System.Windows.Forms.TextBox
    Friend WithEvents txtRelax As System.Windows.Forms.TextBox
    Friend WithEvents txtStrain As System.Windows.Forms.TextBox
    Friend WithEvents txtKS As System.Windows.Forms.TextBox
    Friend WithEvents txtBall As System.Windows.Forms.TextBox
    Friend WithEvents cmbKeys As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtCancel As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtCancel_ano As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class

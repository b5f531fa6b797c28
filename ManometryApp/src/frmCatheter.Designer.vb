<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCatheter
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tspAdd = New System.Windows.Forms.ToolStripButton
        Me.tspSave = New System.Windows.Forms.ToolStripButton
        Me.tspModify = New System.Windows.Forms.ToolStripButton
        Me.tspDelete = New System.Windows.Forms.ToolStripButton
        Me.tspClose = New System.Windows.Forms.ToolStripButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtID = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkCh8 = New System.Windows.Forms.CheckBox
        Me.chkCh7 = New System.Windows.Forms.CheckBox
        Me.chkCh6 = New System.Windows.Forms.CheckBox
        Me.chkCh5 = New System.Windows.Forms.CheckBox
        Me.chkCh4 = New System.Windows.Forms.CheckBox
        Me.chkCh3 = New System.Windows.Forms.CheckBox
        Me.chkCh2 = New System.Windows.Forms.CheckBox
        Me.chkCh1 = New System.Windows.Forms.CheckBox
        Me.txtPos8 = New System.Windows.Forms.TextBox
        Me.txtPos7 = New System.Windows.Forms.TextBox
        Me.txtPos6 = New System.Windows.Forms.TextBox
        Me.txtPos5 = New System.Windows.Forms.TextBox
        Me.txtPos4 = New System.Windows.Forms.TextBox
        Me.txtPos3 = New System.Windows.Forms.TextBox
        Me.txtPos2 = New System.Windows.Forms.TextBox
        Me.txtPos1 = New System.Windows.Forms.TextBox
        Me.dgCatheter = New System.Windows.Forms.DataGridView
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgCatheter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspAdd, Me.tspSave, Me.tspModify, Me.tspDelete, Me.tspClose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(704, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tspAdd
        '
        Me.tspAdd.Image = My.Resources.Resources._12
        Me.tspAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspAdd.Name = "tspAdd"
        Me.tspAdd.Size = New System.Drawing.Size(52, 22)
        Me.tspAdd.Text = "新增"
        '
        'tspSave
        '
        Me.tspSave.Image = My.Resources.Resources._11
        Me.tspSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspSave.Name = "tspSave"
        Me.tspSave.Size = New System.Drawing.Size(52, 22)
        Me.tspSave.Text = "保存"
        '
        'tspModify
        '
        Me.tspModify.Image = My.Resources.Resources._13
        Me.tspModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspModify.Name = "tspModify"
        Me.tspModify.Size = New System.Drawing.Size(52, 22)
        Me.tspModify.Text = "修改"
        '
        'tspDelete
        '
        Me.tspDelete.Image = My.Resources.Resources._14
        Me.tspDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspDelete.Name = "tspDelete"
        Me.tspDelete.Size = New System.Drawing.Size(52, 22)
        Me.tspDelete.Text = "删除"
        '
        'tspClose
        '
        Me.tspClose.Image = My.Resources.Resources._17
        Me.tspClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspClose.Name = "tspClose"
        Me.tspClose.Size = New System.Drawing.Size(52, 22)
        Me.tspClose.Text = "关闭"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtID)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtName)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmbType)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.chkCh8)
        Me.Panel1.Controls.Add(Me.chkCh7)
        Me.Panel1.Controls.Add(Me.chkCh6)
        Me.Panel1.Controls.Add(Me.chkCh5)
        Me.Panel1.Controls.Add(Me.chkCh4)
        Me.Panel1.Controls.Add(Me.chkCh3)
        Me.Panel1.Controls.Add(Me.chkCh2)
        Me.Panel1.Controls.Add(Me.chkCh1)
        Me.Panel1.Controls.Add(Me.txtPos8)
        Me.Panel1.Controls.Add(Me.txtPos7)
        Me.Panel1.Controls.Add(Me.txtPos6)
        Me.Panel1.Controls.Add(Me.txtPos5)
        Me.Panel1.Controls.Add(Me.txtPos4)
        Me.Panel1.Controls.Add(Me.txtPos3)
        Me.Panel1.Controls.Add(Me.txtPos2)
        Me.Panel1.Controls.Add(Me.txtPos1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(704, 110)
        Me.Panel1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "导管编号："
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(83, 13)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(120, 21)
        Me.txtID.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(222, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "导管名称："
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(293, 13)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(150, 21)
        Me.txtName.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(462, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "导管类型："
        '
        'cmbType
        '
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Items.AddRange(New Object() {"食管测压导管", "肛直肠测压导管", "上消化道测压导管", "下消化道测压导管", "生物反馈探头"})
        Me.cmbType.Location = New System.Drawing.Point(533, 13)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(150, 20)
        Me.cmbType.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "使用通道："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "位置(cm)："
        '
        'chkCh8
        '
        Me.chkCh8.AutoSize = True
        Me.chkCh8.Location = New System.Drawing.Point(83, 50)
        Me.chkCh8.Name = "chkCh8"
        Me.chkCh8.Size = New System.Drawing.Size(54, 16)
        Me.chkCh8.TabIndex = 8
        Me.chkCh8.Text = "通道8"
        Me.chkCh8.UseVisualStyleBackColor = True
        '
        'chkCh7
        '
        Me.chkCh7.AutoSize = True
        Me.chkCh7.Location = New System.Drawing.Point(158, 50)
        Me.chkCh7.Name = "chkCh7"
        Me.chkCh7.Size = New System.Drawing.Size(54, 16)
        Me.chkCh7.TabIndex = 9
        Me.chkCh7.Text = "通道7"
        Me.chkCh7.UseVisualStyleBackColor = True
        '
        'chkCh6
        '
        Me.chkCh6.AutoSize = True
        Me.chkCh6.Location = New System.Drawing.Point(233, 50)
        Me.chkCh6.Name = "chkCh6"
        Me.chkCh6.Size = New System.Drawing.Size(54, 16)
        Me.chkCh6.TabIndex = 10
        Me.chkCh6.Text = "通道6"
        Me.chkCh6.UseVisualStyleBackColor = True
        '
        'chkCh5
        '
        Me.chkCh5.AutoSize = True
        Me.chkCh5.Location = New System.Drawing.Point(308, 50)
        Me.chkCh5.Name = "chkCh5"
        Me.chkCh5.Size = New System.Drawing.Size(54, 16)
        Me.chkCh5.TabIndex = 11
        Me.chkCh5.Text = "通道5"
        Me.chkCh5.UseVisualStyleBackColor = True
        '
        'chkCh4
        '
        Me.chkCh4.AutoSize = True
        Me.chkCh4.Location = New System.Drawing.Point(383, 50)
        Me.chkCh4.Name = "chkCh4"
        Me.chkCh4.Size = New System.Drawing.Size(54, 16)
        Me.chkCh4.TabIndex = 12
        Me.chkCh4.Text = "通道4"
        Me.chkCh4.UseVisualStyleBackColor = True
        '
        'chkCh3
        '
        Me.chkCh3.AutoSize = True
        Me.chkCh3.Location = New System.Drawing.Point(458, 50)
        Me.chkCh3.Name = "chkCh3"
        Me.chkCh3.Size = New System.Drawing.Size(54, 16)
        Me.chkCh3.TabIndex = 13
        Me.chkCh3.Text = "通道3"
        Me.chkCh3.UseVisualStyleBackColor = True
        '
        'chkCh2
        '
        Me.chkCh2.AutoSize = True
        Me.chkCh2.Location = New System.Drawing.Point(533, 50)
        Me.chkCh2.Name = "chkCh2"
        Me.chkCh2.Size = New System.Drawing.Size(54, 16)
        Me.chkCh2.TabIndex = 14
        Me.chkCh2.Text = "通道2"
        Me.chkCh2.UseVisualStyleBackColor = True
        '
        'chkCh1
        '
        Me.chkCh1.AutoSize = True
        Me.chkCh1.Location = New System.Drawing.Point(608, 50)
        Me.chkCh1.Name = "chkCh1"
        Me.chkCh1.Size = New System.Drawing.Size(54, 16)
        Me.chkCh1.TabIndex = 15
        Me.chkCh1.Text = "通道1"
        Me.chkCh1.UseVisualStyleBackColor = True
        '
        'txtPos8
        '
        Me.txtPos8.Location = New System.Drawing.Point(83, 75)
        Me.txtPos8.Name = "txtPos8"
        Me.txtPos8.Size = New System.Drawing.Size(60, 21)
        Me.txtPos8.TabIndex = 16
        '
        'txtPos7
        '
        Me.txtPos7.Location = New System.Drawing.Point(158, 75)
        Me.txtPos7.Name = "txtPos7"
        Me.txtPos7.Size = New System.Drawing.Size(60, 21)
        Me.txtPos7.TabIndex = 17
        '
        'txtPos6
        '
        Me.txtPos6.Location = New System.Drawing.Point(233, 75)
        Me.txtPos6.Name = "txtPos6"
        Me.txtPos6.Size = New System.Drawing.Size(60, 21)
        Me.txtPos6.TabIndex = 18
        '
        'txtPos5
        '
        Me.txtPos5.Location = New System.Drawing.Point(308, 75)
        Me.txtPos5.Name = "txtPos5"
        Me.txtPos5.Size = New System.Drawing.Size(60, 21)
        Me.txtPos5.TabIndex = 19
        '
        'txtPos4
        '
        Me.txtPos4.Location = New System.Drawing.Point(383, 75)
        Me.txtPos4.Name = "txtPos4"
        Me.txtPos4.Size = New System.Drawing.Size(60, 21)
        Me.txtPos4.TabIndex = 20
        '
        'txtPos3
        '
        Me.txtPos3.Location = New System.Drawing.Point(458, 75)
        Me.txtPos3.Name = "txtPos3"
        Me.txtPos3.Size = New System.Drawing.Size(60, 21)
        Me.txtPos3.TabIndex = 21
        '
        'txtPos2
        '
        Me.txtPos2.Location = New System.Drawing.Point(533, 75)
        Me.txtPos2.Name = "txtPos2"
        Me.txtPos2.Size = New System.Drawing.Size(60, 21)
        Me.txtPos2.TabIndex = 22
        '
        'txtPos1
        '
        Me.txtPos1.Location = New System.Drawing.Point(608, 75)
        Me.txtPos1.Name = "txtPos1"
        Me.txtPos1.Size = New System.Drawing.Size(60, 21)
        Me.txtPos1.TabIndex = 23
        '
        'dgCatheter
        '
        Me.dgCatheter.AllowUserToAddRows = False
        Me.dgCatheter.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgCatheter.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgCatheter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCatheter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCatheter.Location = New System.Drawing.Point(0, 135)
        Me.dgCatheter.MultiSelect = False
        Me.dgCatheter.Name = "dgCatheter"
        Me.dgCatheter.ReadOnly = True
        Me.dgCatheter.RowTemplate.Height = 23
        Me.dgCatheter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCatheter.Size = New System.Drawing.Size(704, 306)
        Me.dgCatheter.TabIndex = 2
        '
        'frmCatheter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 441)
        Me.Controls.Add(Me.dgCatheter)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmCatheter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "测压导管管理"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgCatheter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tspAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkCh8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCh7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCh6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCh5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCh4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCh3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCh2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCh1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtPos8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPos7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPos6 As System.Windows.Forms.TextBox
    Friend WithEvents txtPos5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPos4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPos3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPos2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPos1 As System.Windows.Forms.TextBox
    Friend WithEvents dgCatheter As System.Windows.Forms.DataGridView
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmANOType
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoOther = New System.Windows.Forms.RadioButton
        Me.rdoIncontinence = New System.Windows.Forms.RadioButton
        Me.rdoConstipation = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoOther)
        Me.GroupBox1.Controls.Add(Me.rdoIncontinence)
        Me.GroupBox1.Controls.Add(Me.rdoConstipation)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(221, 98)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "患者主诉"
        '
        'rdoConstipation
        '
        Me.rdoConstipation.AutoSize = True
        Me.rdoConstipation.Location = New System.Drawing.Point(24, 22)
        Me.rdoConstipation.Name = "rdoConstipation"
        Me.rdoConstipation.Size = New System.Drawing.Size(47, 16)
        Me.rdoConstipation.TabIndex = 0
        Me.rdoConstipation.TabStop = True
        Me.rdoConstipation.Text = "便秘"
        Me.rdoConstipation.UseVisualStyleBackColor = True
        '
        'rdoIncontinence
        '
        Me.rdoIncontinence.AutoSize = True
        Me.rdoIncontinence.Location = New System.Drawing.Point(24, 46)
        Me.rdoIncontinence.Name = "rdoIncontinence"
        Me.rdoIncontinence.Size = New System.Drawing.Size(71, 16)
        Me.rdoIncontinence.TabIndex = 1
        Me.rdoIncontinence.TabStop = True
        Me.rdoIncontinence.Text = "大便失禁"
        Me.rdoIncontinence.UseVisualStyleBackColor = True
        '
        'rdoOther
        '
        Me.rdoOther.AutoSize = True
        Me.rdoOther.Location = New System.Drawing.Point(24, 70)
        Me.rdoOther.Name = "rdoOther"
        Me.rdoOther.Size = New System.Drawing.Size(47, 16)
        Me.rdoOther.TabIndex = 2
        Me.rdoOther.TabStop = True
        Me.rdoOther.Text = "其他"
        Me.rdoOther.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(139, 120)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "取　消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(40, 120)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(66, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "确　定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmANOType
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(245, 153)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmANOType"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "肛直肠测压类型"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoConstipation As System.Windows.Forms.RadioButton
    Friend WithEvents rdoIncontinence As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOther As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class

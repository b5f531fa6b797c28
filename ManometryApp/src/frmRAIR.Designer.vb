<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRAIR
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnFeelYes = New System.Windows.Forms.Button
        Me.btnFeelNo = New System.Windows.Forms.Button
        Me.txtVolume = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(170, 51)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "取　消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnFeelYes
        '
        Me.btnFeelYes.Location = New System.Drawing.Point(14, 51)
        Me.btnFeelYes.Name = "btnFeelYes"
        Me.btnFeelYes.Size = New System.Drawing.Size(70, 23)
        Me.btnFeelYes.TabIndex = 2
        Me.btnFeelYes.Text = "有感觉"
        Me.btnFeelYes.UseVisualStyleBackColor = True
        '
        'btnFeelNo
        '
        Me.btnFeelNo.Location = New System.Drawing.Point(92, 51)
        Me.btnFeelNo.Name = "btnFeelNo"
        Me.btnFeelNo.Size = New System.Drawing.Size(70, 23)
        Me.btnFeelNo.TabIndex = 3
        Me.btnFeelNo.Text = "无感觉"
        Me.btnFeelNo.UseVisualStyleBackColor = True
        '
        'txtVolume
        '
        Me.txtVolume.Location = New System.Drawing.Point(14, 24)
        Me.txtVolume.Name = "txtVolume"
        Me.txtVolume.Size = New System.Drawing.Size(221, 21)
        Me.txtVolume.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(185, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "充气容积(ml)，患者有无感觉："
        '
        'frmRAIR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(249, 82)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnFeelNo)
        Me.Controls.Add(Me.btnFeelYes)
        Me.Controls.Add(Me.txtVolume)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRAIR"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RAIR测试"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnFeelYes As System.Windows.Forms.Button
    Friend WithEvents btnFeelNo As System.Windows.Forms.Button
    Friend WithEvents txtVolume As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBiofeedbackReport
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
        Me.Panleft = New System.Windows.Forms.Panel
        Me.LabDisplay = New System.Windows.Forms.Label
        Me.Lab2 = New System.Windows.Forms.Label
        Me.Lab1 = New System.Windows.Forms.Label
        Me.PicReView = New System.Windows.Forms.PictureBox
        Me.PanBottom = New System.Windows.Forms.Panel
        Me.btn4 = New System.Windows.Forms.Button
        Me.btn3 = New System.Windows.Forms.Button
        Me.btn2 = New System.Windows.Forms.Button
        Me.btn1 = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.Panleft.SuspendLayout()
        CType(Me.PicReView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panleft
        '
        Me.Panleft.Controls.Add(Me.LabDisplay)
        Me.Panleft.Controls.Add(Me.Lab2)
        Me.Panleft.Controls.Add(Me.Lab1)
        Me.Panleft.Controls.Add(Me.PicReView)
        Me.Panleft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panleft.Location = New System.Drawing.Point(0, 0)
        Me.Panleft.Name = "Panleft"
        Me.Panleft.Size = New System.Drawing.Size(812, 470)
        Me.Panleft.TabIndex = 0
        '
        'LabDisplay
        '
        Me.LabDisplay.AutoSize = True
        Me.LabDisplay.Font = New System.Drawing.Font("宋体", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabDisplay.Location = New System.Drawing.Point(1, 0)
        Me.LabDisplay.Name = "LabDisplay"
        Me.LabDisplay.Size = New System.Drawing.Size(133, 29)
        Me.LabDisplay.TabIndex = 3
        Me.LabDisplay.Text = "总共训练"
        '
        'Lab2
        '
        Me.Lab2.AutoSize = True
        Me.Lab2.Font = New System.Drawing.Font("隶书", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lab2.ForeColor = System.Drawing.Color.Blue
        Me.Lab2.Location = New System.Drawing.Point(69, 304)
        Me.Lab2.Name = "Lab2"
        Me.Lab2.Size = New System.Drawing.Size(109, 29)
        Me.Lab2.TabIndex = 2
        Me.Lab2.Text = "Label2"
        '
        'Lab1
        '
        Me.Lab1.AutoSize = True
        Me.Lab1.Font = New System.Drawing.Font("隶书", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lab1.ForeColor = System.Drawing.Color.Blue
        Me.Lab1.Location = New System.Drawing.Point(69, 95)
        Me.Lab1.Name = "Lab1"
        Me.Lab1.Size = New System.Drawing.Size(109, 29)
        Me.Lab1.TabIndex = 1
        Me.Lab1.Text = "Label1"
        '
        'PicReView
        '
        Me.PicReView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicReView.Location = New System.Drawing.Point(0, 0)
        Me.PicReView.Name = "PicReView"
        Me.PicReView.Size = New System.Drawing.Size(812, 470)
        Me.PicReView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicReView.TabIndex = 0
        Me.PicReView.TabStop = False
        '
        'PanBottom
        '
        Me.PanBottom.Controls.Add(Me.btn4)
        Me.PanBottom.Controls.Add(Me.btn3)
        Me.PanBottom.Controls.Add(Me.btn2)
        Me.PanBottom.Controls.Add(Me.btn1)
        Me.PanBottom.Controls.Add(Me.StatusStrip1)
        Me.PanBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanBottom.Location = New System.Drawing.Point(0, 470)
        Me.PanBottom.Name = "PanBottom"
        Me.PanBottom.Size = New System.Drawing.Size(812, 64)
        Me.PanBottom.TabIndex = 2
        '
        'btn4
        '
        Me.btn4.Location = New System.Drawing.Point(574, 1)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(80, 33)
        Me.btn4.TabIndex = 4
        Me.btn4.Text = "尾  页"
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Location = New System.Drawing.Point(434, 1)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(80, 33)
        Me.btn3.TabIndex = 3
        Me.btn3.Text = "下一页"
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Location = New System.Drawing.Point(294, 1)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(80, 33)
        Me.btn2.TabIndex = 2
        Me.btn2.Text = "上一页"
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Location = New System.Drawing.Point(154, 1)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(80, 33)
        Me.btn1.TabIndex = 1
        Me.btn1.Text = "首  页"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 42)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(812, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'frmBiofeedbackReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(812, 534)
        Me.Controls.Add(Me.Panleft)
        Me.Controls.Add(Me.PanBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmBiofeedbackReport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生物反馈训练结果浏览"
        Me.Panleft.ResumeLayout(False)
        Me.Panleft.PerformLayout()
        CType(Me.PicReView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanBottom.ResumeLayout(False)
        Me.PanBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panleft As System.Windows.Forms.Panel
    Friend WithEvents PicReView As System.Windows.Forms.PictureBox
    Friend WithEvents PanBottom As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Lab2 As System.Windows.Forms.Label
    Friend WithEvents Lab1 As System.Windows.Forms.Label
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents LabDisplay As System.Windows.Forms.Label
End Class

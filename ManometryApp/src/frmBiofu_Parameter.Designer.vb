<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBiofu_Parameter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBiofu_Parameter))
        Me.Label10 = New System.Windows.Forms.Label
        Me.txt_Relaxtime = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.txtTrainCount = New System.Windows.Forms.TextBox
        Me.txtMinK = New System.Windows.Forms.TextBox
        Me.txtMaxK = New System.Windows.Forms.TextBox
        Me.txtMinF = New System.Windows.Forms.TextBox
        Me.txtMaxF = New System.Windows.Forms.TextBox
        Me.txtRelaxTime = New System.Windows.Forms.TextBox
        Me.txtTrainTime = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(406, 271)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 29)
        Me.Label10.TabIndex = 65
        Me.Label10.Text = "两次训练间隔不休息，则输入0"
        '
        'txt_Relaxtime
        '
        Me.txt_Relaxtime.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txt_Relaxtime.Location = New System.Drawing.Point(230, 268)
        Me.txt_Relaxtime.Name = "txt_Relaxtime"
        Me.txt_Relaxtime.Size = New System.Drawing.Size(170, 26)
        Me.txt_Relaxtime.TabIndex = 64
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(413, 222)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 41)
        Me.btnCancel.TabIndex = 62
        Me.btnCancel.Text = "取  消"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.Location = New System.Drawing.Point(27, 267)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(152, 16)
        Me.Label9.TabIndex = 63
        Me.Label9.Text = "间隔休息时间(分)："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(223, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "腹压训练"
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(413, 173)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 42)
        Me.btnOK.TabIndex = 61
        Me.btnOK.Text = "确  定"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtTrainCount
        '
        Me.txtTrainCount.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtTrainCount.Location = New System.Drawing.Point(230, 235)
        Me.txtTrainCount.Name = "txtTrainCount"
        Me.txtTrainCount.Size = New System.Drawing.Size(170, 26)
        Me.txtTrainCount.TabIndex = 60
        '
        'txtMinK
        '
        Me.txtMinK.Enabled = False
        Me.txtMinK.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtMinK.Location = New System.Drawing.Point(230, 204)
        Me.txtMinK.Name = "txtMinK"
        Me.txtMinK.Size = New System.Drawing.Size(170, 26)
        Me.txtMinK.TabIndex = 59
        Me.txtMinK.Text = "0"
        '
        'txtMaxK
        '
        Me.txtMaxK.Enabled = False
        Me.txtMaxK.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtMaxK.Location = New System.Drawing.Point(230, 173)
        Me.txtMaxK.Name = "txtMaxK"
        Me.txtMaxK.Size = New System.Drawing.Size(170, 26)
        Me.txtMaxK.TabIndex = 58
        '
        'txtMinF
        '
        Me.txtMinF.Enabled = False
        Me.txtMinF.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtMinF.Location = New System.Drawing.Point(230, 142)
        Me.txtMinF.Name = "txtMinF"
        Me.txtMinF.Size = New System.Drawing.Size(170, 26)
        Me.txtMinF.TabIndex = 57
        Me.txtMinF.Text = "20"
        '
        'txtMaxF
        '
        Me.txtMaxF.Enabled = False
        Me.txtMaxF.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtMaxF.Location = New System.Drawing.Point(230, 113)
        Me.txtMaxF.Name = "txtMaxF"
        Me.txtMaxF.Size = New System.Drawing.Size(170, 26)
        Me.txtMaxF.TabIndex = 56
        Me.txtMaxF.Text = "50"
        '
        'txtRelaxTime
        '
        Me.txtRelaxTime.Enabled = False
        Me.txtRelaxTime.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtRelaxTime.Location = New System.Drawing.Point(230, 81)
        Me.txtRelaxTime.Name = "txtRelaxTime"
        Me.txtRelaxTime.Size = New System.Drawing.Size(170, 26)
        Me.txtRelaxTime.TabIndex = 55
        Me.txtRelaxTime.Text = "45"
        '
        'txtTrainTime
        '
        Me.txtTrainTime.Enabled = False
        Me.txtTrainTime.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtTrainTime.Location = New System.Drawing.Point(230, 50)
        Me.txtTrainTime.Name = "txtTrainTime"
        Me.txtTrainTime.Size = New System.Drawing.Size(170, 26)
        Me.txtTrainTime.TabIndex = 54
        Me.txtTrainTime.Text = "20"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(505, 44)
        Me.Panel1.TabIndex = 53
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "请选择生物反馈训练类型:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(27, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(216, 16)
        Me.Label8.TabIndex = 52
        Me.Label8.Text = "括约肌训练最低阀值(mmHg)："
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.Location = New System.Drawing.Point(27, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(216, 16)
        Me.Label7.TabIndex = 51
        Me.Label7.Text = "括约肌训练最高阀值(mmHg)："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 16)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "腹部训练最高阀值(mmHg)："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.Location = New System.Drawing.Point(27, 238)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 16)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "设定训练数/次："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.Location = New System.Drawing.Point(27, 145)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 16)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "腹部训练最低阀值(mmHg)："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(27, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 16)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "单次休息时间(秒)："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(27, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 16)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "单次训练时间(秒)："
        '
        'frmBiofu_Parameter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(505, 302)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt_Relaxtime)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtTrainCount)
        Me.Controls.Add(Me.txtMinK)
        Me.Controls.Add(Me.txtMaxK)
        Me.Controls.Add(Me.txtMinF)
        Me.Controls.Add(Me.txtMaxF)
        Me.Controls.Add(Me.txtRelaxTime)
        Me.Controls.Add(Me.txtTrainTime)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBiofu_Parameter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "生物反馈——腹压训练"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Relaxtime As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtTrainCount As System.Windows.Forms.TextBox
    Friend WithEvents txtMinK As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxK As System.Windows.Forms.TextBox
    Friend WithEvents txtMinF As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxF As System.Windows.Forms.TextBox
    Friend WithEvents txtRelaxTime As System.Windows.Forms.TextBox
    Friend WithEvents txtTrainTime As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class

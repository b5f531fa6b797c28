<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMCatheter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMCatheter))
        Me.dgCatheter = New System.Windows.Forms.DataGridView
        Me.Panleft = New System.Windows.Forms.Panel
        Me.PicCatheter = New System.Windows.Forms.PictureBox
        Me.PanBottom = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.PanTop = New System.Windows.Forms.Panel
        CType(Me.dgCatheter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panleft.SuspendLayout()
        CType(Me.PicCatheter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgCatheter
        '
        Me.dgCatheter.AllowUserToAddRows = False
        Me.dgCatheter.AllowUserToDeleteRows = False
        Me.dgCatheter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCatheter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCatheter.Location = New System.Drawing.Point(0, 0)
        Me.dgCatheter.MultiSelect = False
        Me.dgCatheter.Name = "dgCatheter"
        Me.dgCatheter.ReadOnly = True
        Me.dgCatheter.RowTemplate.Height = 23
        Me.dgCatheter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCatheter.Size = New System.Drawing.Size(743, 294)
        Me.dgCatheter.TabIndex = 0
        '
        'Panleft
        '
        Me.Panleft.Controls.Add(Me.PicCatheter)
        Me.Panleft.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panleft.Location = New System.Drawing.Point(743, 0)
        Me.Panleft.Name = "Panleft"
        Me.Panleft.Size = New System.Drawing.Size(231, 330)
        Me.Panleft.TabIndex = 1
        '
        'PicCatheter
        '
        Me.PicCatheter.BackgroundImage = CType(resources.GetObject("PicCatheter.BackgroundImage"), System.Drawing.Image)
        Me.PicCatheter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicCatheter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicCatheter.Location = New System.Drawing.Point(0, 0)
        Me.PicCatheter.Name = "PicCatheter"
        Me.PicCatheter.Size = New System.Drawing.Size(231, 330)
        Me.PicCatheter.TabIndex = 0
        Me.PicCatheter.TabStop = False
        '
        'PanBottom
        '
        Me.PanBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanBottom.Controls.Add(Me.btnCancel)
        Me.PanBottom.Controls.Add(Me.btnOK)
        Me.PanBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanBottom.Location = New System.Drawing.Point(0, 294)
        Me.PanBottom.Name = "PanBottom"
        Me.PanBottom.Size = New System.Drawing.Size(743, 36)
        Me.PanBottom.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(447, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "取  消"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(246, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(71, 28)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "确  定"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'PanTop
        '
        Me.PanTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanTop.Location = New System.Drawing.Point(0, 0)
        Me.PanTop.Name = "PanTop"
        Me.PanTop.Size = New System.Drawing.Size(743, 294)
        Me.PanTop.TabIndex = 3
        '
        'frmMCatheter
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(974, 330)
        Me.Controls.Add(Me.dgCatheter)
        Me.Controls.Add(Me.PanTop)
        Me.Controls.Add(Me.PanBottom)
        Me.Controls.Add(Me.Panleft)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMCatheter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择测压导管信息"
        CType(Me.dgCatheter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panleft.ResumeLayout(False)
        CType(Me.PicCatheter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgCatheter As System.Windows.Forms.DataGridView
    Friend WithEvents Panleft As System.Windows.Forms.Panel
    Friend WithEvents PicCatheter As System.Windows.Forms.PictureBox
    Friend WithEvents PanBottom As System.Windows.Forms.Panel
    Friend WithEvents PanTop As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class

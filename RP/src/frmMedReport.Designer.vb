<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMedReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMedReport))
        Me.gdDisplayReport = New AxgrdesLib.AxGRDesigner()
        CType(Me.gdDisplayReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gdDisplayReport
        '
        Me.gdDisplayReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdDisplayReport.Enabled = True
        Me.gdDisplayReport.Location = New System.Drawing.Point(0, 0)
        Me.gdDisplayReport.Name = "gdDisplayReport"
        Me.gdDisplayReport.OcxState = CType(resources.GetObject("gdDisplayReport.OcxState"), System.Windows.Forms.AxHost.State)
        Me.gdDisplayReport.Size = New System.Drawing.Size(772, 547)
        Me.gdDisplayReport.TabIndex = 0
        '
        'frmMedReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 547)
        Me.Controls.Add(Me.gdDisplayReport)
        Me.Name = "frmMedReport"
        Me.Text = "frmMedReport"
        CType(Me.gdDisplayReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gdDisplayReport As AxgrdesLib.AxGRDesigner
End Class

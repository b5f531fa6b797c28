<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport_ANO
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport_ANO))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Lab_Name = New System.Windows.Forms.Label
        Me.Lab_Number = New System.Windows.Forms.Label
        Me.Lab_Gender = New System.Windows.Forms.Label
        Me.Lab_Age = New System.Windows.Forms.Label
        Me.Lab_han = New System.Windows.Forms.Label
        Me.Lab_Date = New System.Windows.Forms.Label
        Me.Lab_High = New System.Windows.Forms.Label
        Me.Lab_bar = New System.Windows.Forms.Label
        Me.Lab_Marry = New System.Windows.Forms.Label
        Me.Lab_Collage = New System.Windows.Forms.Label
        Me.txt_Result = New System.Windows.Forms.TextBox
        Me.txt_suggest = New System.Windows.Forms.TextBox
        Me.txt_fy = New System.Windows.Forms.TextBox
        Me.txt_zhijxy = New System.Windows.Forms.TextBox
        Me.txt_gangjxy = New System.Windows.Forms.TextBox
        Me.txt_gangssy = New System.Windows.Forms.TextBox
        Me.txt_gangtime = New System.Windows.Forms.TextBox
        Me.txt_feel1 = New System.Windows.Forms.TextBox
        Me.txt_feel2 = New System.Windows.Forms.TextBox
        Me.txt_feel3 = New System.Windows.Forms.TextBox
        Me.txt_feel4 = New System.Windows.Forms.TextBox
        Me.cmb_Select = New System.Windows.Forms.ComboBox
        Me.txt_zhimoni = New System.Windows.Forms.TextBox
        Me.txt_Phone = New System.Windows.Forms.TextBox
        Me.txt_Report = New System.Windows.Forms.TextBox
        Me.btnPrint = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(612, 765)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(173, 724)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(83, 41)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "确  认"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(284, 724)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(83, 41)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "取  消"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Lab_Name
        '
        Me.Lab_Name.AutoSize = True
        Me.Lab_Name.Location = New System.Drawing.Point(59, 98)
        Me.Lab_Name.Name = "Lab_Name"
        Me.Lab_Name.Size = New System.Drawing.Size(49, 14)
        Me.Lab_Name.TabIndex = 3
        Me.Lab_Name.Text = "刘德华"
        '
        'Lab_Number
        '
        Me.Lab_Number.AutoSize = True
        Me.Lab_Number.Location = New System.Drawing.Point(52, 121)
        Me.Lab_Number.Name = "Lab_Number"
        Me.Lab_Number.Size = New System.Drawing.Size(63, 14)
        Me.Lab_Number.TabIndex = 4
        Me.Lab_Number.Text = "2009-290"
        '
        'Lab_Gender
        '
        Me.Lab_Gender.AutoSize = True
        Me.Lab_Gender.Location = New System.Drawing.Point(212, 96)
        Me.Lab_Gender.Name = "Lab_Gender"
        Me.Lab_Gender.Size = New System.Drawing.Size(21, 14)
        Me.Lab_Gender.TabIndex = 5
        Me.Lab_Gender.Text = "女"
        '
        'Lab_Age
        '
        Me.Lab_Age.AutoSize = True
        Me.Lab_Age.Location = New System.Drawing.Point(299, 96)
        Me.Lab_Age.Name = "Lab_Age"
        Me.Lab_Age.Size = New System.Drawing.Size(21, 14)
        Me.Lab_Age.TabIndex = 6
        Me.Lab_Age.Text = "45"
        '
        'Lab_han
        '
        Me.Lab_han.AutoSize = True
        Me.Lab_han.Location = New System.Drawing.Point(382, 120)
        Me.Lab_han.Name = "Lab_han"
        Me.Lab_han.Size = New System.Drawing.Size(21, 14)
        Me.Lab_han.TabIndex = 7
        Me.Lab_han.Text = "汉"
        '
        'Lab_Date
        '
        Me.Lab_Date.AutoSize = True
        Me.Lab_Date.Location = New System.Drawing.Point(498, 120)
        Me.Lab_Date.Name = "Lab_Date"
        Me.Lab_Date.Size = New System.Drawing.Size(77, 14)
        Me.Lab_Date.TabIndex = 8
        Me.Lab_Date.Text = "2009-12-07"
        '
        'Lab_High
        '
        Me.Lab_High.AutoSize = True
        Me.Lab_High.Location = New System.Drawing.Point(378, 96)
        Me.Lab_High.Name = "Lab_High"
        Me.Lab_High.Size = New System.Drawing.Size(42, 14)
        Me.Lab_High.TabIndex = 9
        Me.Lab_High.Text = "175cm"
        '
        'Lab_bar
        '
        Me.Lab_bar.AutoSize = True
        Me.Lab_bar.Location = New System.Drawing.Point(498, 96)
        Me.Lab_bar.Name = "Lab_bar"
        Me.Lab_bar.Size = New System.Drawing.Size(35, 14)
        Me.Lab_bar.TabIndex = 10
        Me.Lab_bar.Text = "56Kg"
        '
        'Lab_Marry
        '
        Me.Lab_Marry.AutoSize = True
        Me.Lab_Marry.Location = New System.Drawing.Point(205, 120)
        Me.Lab_Marry.Name = "Lab_Marry"
        Me.Lab_Marry.Size = New System.Drawing.Size(35, 14)
        Me.Lab_Marry.TabIndex = 11
        Me.Lab_Marry.Text = "已婚"
        '
        'Lab_Collage
        '
        Me.Lab_Collage.AutoSize = True
        Me.Lab_Collage.Location = New System.Drawing.Point(292, 120)
        Me.Lab_Collage.Name = "Lab_Collage"
        Me.Lab_Collage.Size = New System.Drawing.Size(35, 14)
        Me.Lab_Collage.TabIndex = 12
        Me.Lab_Collage.Text = "大学"
        '
        'txt_Result
        '
        Me.txt_Result.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Result.Location = New System.Drawing.Point(81, 597)
        Me.txt_Result.Multiline = True
        Me.txt_Result.Name = "txt_Result"
        Me.txt_Result.Size = New System.Drawing.Size(522, 39)
        Me.txt_Result.TabIndex = 13
        '
        'txt_suggest
        '
        Me.txt_suggest.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_suggest.Location = New System.Drawing.Point(81, 644)
        Me.txt_suggest.Multiline = True
        Me.txt_suggest.Name = "txt_suggest"
        Me.txt_suggest.Size = New System.Drawing.Size(522, 39)
        Me.txt_suggest.TabIndex = 14
        '
        'txt_fy
        '
        Me.txt_fy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_fy.Location = New System.Drawing.Point(180, 223)
        Me.txt_fy.Name = "txt_fy"
        Me.txt_fy.Size = New System.Drawing.Size(72, 23)
        Me.txt_fy.TabIndex = 15
        '
        'txt_zhijxy
        '
        Me.txt_zhijxy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_zhijxy.Location = New System.Drawing.Point(280, 256)
        Me.txt_zhijxy.Name = "txt_zhijxy"
        Me.txt_zhijxy.Size = New System.Drawing.Size(72, 23)
        Me.txt_zhijxy.TabIndex = 16
        '
        'txt_gangjxy
        '
        Me.txt_gangjxy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_gangjxy.Location = New System.Drawing.Point(280, 291)
        Me.txt_gangjxy.Name = "txt_gangjxy"
        Me.txt_gangjxy.Size = New System.Drawing.Size(72, 23)
        Me.txt_gangjxy.TabIndex = 17
        '
        'txt_gangssy
        '
        Me.txt_gangssy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_gangssy.Location = New System.Drawing.Point(280, 325)
        Me.txt_gangssy.Name = "txt_gangssy"
        Me.txt_gangssy.Size = New System.Drawing.Size(72, 23)
        Me.txt_gangssy.TabIndex = 18
        '
        'txt_gangtime
        '
        Me.txt_gangtime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_gangtime.Location = New System.Drawing.Point(211, 359)
        Me.txt_gangtime.Name = "txt_gangtime"
        Me.txt_gangtime.Size = New System.Drawing.Size(91, 23)
        Me.txt_gangtime.TabIndex = 19
        '
        'txt_feel1
        '
        Me.txt_feel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_feel1.Location = New System.Drawing.Point(180, 394)
        Me.txt_feel1.Name = "txt_feel1"
        Me.txt_feel1.Size = New System.Drawing.Size(72, 23)
        Me.txt_feel1.TabIndex = 20
        '
        'txt_feel2
        '
        Me.txt_feel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_feel2.Location = New System.Drawing.Point(180, 428)
        Me.txt_feel2.Name = "txt_feel2"
        Me.txt_feel2.Size = New System.Drawing.Size(72, 23)
        Me.txt_feel2.TabIndex = 21
        '
        'txt_feel3
        '
        Me.txt_feel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_feel3.Location = New System.Drawing.Point(180, 462)
        Me.txt_feel3.Name = "txt_feel3"
        Me.txt_feel3.Size = New System.Drawing.Size(72, 23)
        Me.txt_feel3.TabIndex = 22
        '
        'txt_feel4
        '
        Me.txt_feel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_feel4.Location = New System.Drawing.Point(180, 497)
        Me.txt_feel4.Name = "txt_feel4"
        Me.txt_feel4.Size = New System.Drawing.Size(72, 23)
        Me.txt_feel4.TabIndex = 23
        '
        'cmb_Select
        '
        Me.cmb_Select.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Select.ForeColor = System.Drawing.Color.Black
        Me.cmb_Select.FormattingEnabled = True
        Me.cmb_Select.Items.AddRange(New Object() {"A", "B"})
        Me.cmb_Select.Location = New System.Drawing.Point(181, 526)
        Me.cmb_Select.Name = "cmb_Select"
        Me.cmb_Select.Size = New System.Drawing.Size(71, 22)
        Me.cmb_Select.TabIndex = 24
        '
        'txt_zhimoni
        '
        Me.txt_zhimoni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_zhimoni.Location = New System.Drawing.Point(180, 560)
        Me.txt_zhimoni.Name = "txt_zhimoni"
        Me.txt_zhimoni.Size = New System.Drawing.Size(172, 23)
        Me.txt_zhimoni.TabIndex = 25
        '
        'txt_Phone
        '
        Me.txt_Phone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Phone.Location = New System.Drawing.Point(442, 143)
        Me.txt_Phone.Name = "txt_Phone"
        Me.txt_Phone.Size = New System.Drawing.Size(140, 23)
        Me.txt_Phone.TabIndex = 26
        '
        'txt_Report
        '
        Me.txt_Report.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Report.Location = New System.Drawing.Point(136, 143)
        Me.txt_Report.Name = "txt_Report"
        Me.txt_Report.Size = New System.Drawing.Size(220, 23)
        Me.txt_Report.TabIndex = 27
        '
        'btnPrint
        '
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.Location = New System.Drawing.Point(391, 724)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(83, 41)
        Me.btnPrint.TabIndex = 28
        Me.btnPrint.Text = "打  印"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'frmReport_ANO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(629, 628)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.txt_Report)
        Me.Controls.Add(Me.txt_Phone)
        Me.Controls.Add(Me.txt_zhimoni)
        Me.Controls.Add(Me.cmb_Select)
        Me.Controls.Add(Me.txt_feel4)
        Me.Controls.Add(Me.txt_feel3)
        Me.Controls.Add(Me.txt_feel2)
        Me.Controls.Add(Me.txt_feel1)
        Me.Controls.Add(Me.txt_gangtime)
        Me.Controls.Add(Me.txt_gangssy)
        Me.Controls.Add(Me.txt_gangjxy)
        Me.Controls.Add(Me.txt_zhijxy)
        Me.Controls.Add(Me.txt_fy)
        Me.Controls.Add(Me.txt_suggest)
        Me.Controls.Add(Me.txt_Result)
        Me.Controls.Add(Me.Lab_Collage)
        Me.Controls.Add(Me.Lab_Marry)
        Me.Controls.Add(Me.Lab_bar)
        Me.Controls.Add(Me.Lab_High)
        Me.Controls.Add(Me.Lab_Date)
        Me.Controls.Add(Me.Lab_han)
        Me.Controls.Add(Me.Lab_Age)
        Me.Controls.Add(Me.Lab_Gender)
        Me.Controls.Add(Me.Lab_Number)
        Me.Controls.Add(Me.Lab_Name)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Name = "frmReport_ANO"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "下消化道报告"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Lab_Name As System.Windows.Forms.Label
    Friend WithEvents Lab_Number As System.Windows.Forms.Label
    Friend WithEvents Lab_Gender As System.Windows.Forms.Label
    Friend WithEvents Lab_Age As System.Windows.Forms.Label
    Friend WithEvents Lab_han As System.Windows.Forms.Label
    Friend WithEvents Lab_Date As System.Windows.Forms.Label
    Friend WithEvents Lab_High As System.Windows.Forms.Label
    Friend WithEvents Lab_bar As System.Windows.Forms.Label
    Friend WithEvents Lab_Marry As System.Windows.Forms.Label
    Friend WithEvents Lab_Collage As System.Windows.Forms.Label
    Friend WithEvents txt_Result As System.Windows.Forms.TextBox
    Friend WithEvents txt_suggest As System.Windows.Forms.TextBox
    Friend WithEvents txt_fy As System.Windows.Forms.TextBox
    Friend WithEvents txt_zhijxy As System.Windows.Forms.TextBox
    Friend WithEvents txt_gangjxy As System.Windows.Forms.TextBox
    Friend WithEvents txt_gangssy As System.Windows.Forms.TextBox
    Friend WithEvents txt_gangtime As System.Windows.Forms.TextBox
    Friend WithEvents txt_feel1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_feel2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_feel3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_feel4 As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Select As System.Windows.Forms.ComboBox
    Friend WithEvents txt_zhimoni As System.Windows.Forms.TextBox
    Friend WithEvents txt_Phone As System.Windows.Forms.TextBox
    Friend WithEvents txt_Report As System.Windows.Forms.TextBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
End Class

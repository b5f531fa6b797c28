' Declares the controls of a Windows Forms settings window: a TabControl with four TabPage fields,
' each page holding group boxes with labels, combo boxes, list boxes, check boxes, text boxes and
' buttons. Because the class is Partial, the compiler merges these members with every other
' Partial declaration of frmSystemSetup into one Form type, so all parts share these fields. The
' DesignerGenerated attribute marks the class as designer output for the Visual Basic compiler and
' the Windows Form Designer, which rewrites the region of control fields when the layout is
' edited.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSystemSetup
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is Friend WithEvents. Handlers anywhere in the class can bind with a
    ''' Handles clause, and assigning a new control to a field detaches those handlers from the old
    ''' instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend access lets any code in the same assembly read or change these controls directly, not
    ''' only code inside this form.
    ''' </summary>
    Friend WithEvents ListBox_Color As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Example As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbFontType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' As with every field in this region, the control stays Nothing until an instance is assigned,
    ''' so any access before form setup throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ComBo_pen As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChSession As System.Windows.Forms.CheckBox
    Friend WithEvents chRAIR As System.Windows.Forms.CheckBox
    Friend WithEvents chStrain As System.Windows.Forms.CheckBox
    Friend WithEvents chSqueeze As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbStrain As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSqueeze As System.Windows.Forms.ComboBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnDefault_ano As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbRelax As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnbio_default1 As System.Windows.Forms.Button
    ''' <summary>
    ''' The cmbt_, cmbk_ and cmbf_ fields are declared as min and max pairs, six ComboBox fields in
    ''' total, one min and one max for each prefix.
    ''' </summary>
    Friend WithEvents cmbt_min As System.Windows.Forms.ComboBox
    Friend WithEvents cmbt_max As System.Windows.Forms.ComboBox
    Friend WithEvents cmbk_min As System.Windows.Forms.ComboBox
    Friend WithEvents cmbk_max As System.Windows.Forms.ComboBox
    Friend WithEvents cmbf_min As System.Windows.Forms.ComboBox
    Friend WithEvents cmbf_max As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmbtrain3 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The btnEso_ trio here, the btn_ano trio and the btnGeneral_ trio each pair a Cancel, an OK
    ''' and an App button under matching prefixes.
    ''' </summary>
    Friend WithEvents btnEso_Cancel As System.Windows.Forms.Button
    Friend WithEvents btnEso_ok As System.Windows.Forms.Button
    Friend WithEvents btnEso_App As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cmb_num1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_num3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_num2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' The cmbLES fields run 11 to 18 and 21 to 28, with no 19 or 20, giving sixteen ComboBox
    ''' fields. Code that builds these names from numbers must skip that gap.
    ''' </summary>
    Friend WithEvents cmbLES28 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES27 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES26 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES25 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES24 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES23 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES22 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES21 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES18 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES17 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES16 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES15 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES14 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES13 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLES12 As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cmbLES11 As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' The cmbUES fields run without gaps from 11 to 18, giving eight ComboBox fields, half the
    ''' number of the cmbLES set above.
    ''' </summary>
    Friend WithEvents cmbUES18 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUES17 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUES16 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUES15 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUES14 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUES13 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUES12 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUES11 As System.Windows.Forms.ComboBox
    Friend WithEvents btn_anoCancel As System.Windows.Forms.Button
    Friend WithEvents btn_anoOK As System.Windows.Forms.Button
    Friend WithEvents btn_anoApp As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents btnGeneral_Cancel As System.Windows.Forms.Button
    Friend WithEvents btnGeneral_OK As System.Windows.Forms.Button
    Friend WithEvents btnGeneral_App As System.Windows.Forms.Button
    ''' <summary>
    ''' TextBox2 and TextBox1 are plain text boxes and, unlike txt_Example, carry no descriptive
    ''' name, so their role is fixed only by where they are placed and what code touches them.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    ''' <summary>
    ''' ckbAutoNo is the only check box named with the ckb prefix. The others use ch, Ch or
    ''' CheckBox.
    ''' </summary>
    Friend WithEvents ckbAutoNo As System.Windows.Forms.CheckBox
#End Region

#Region " 全局变量 "
    ''' <summary>
    ''' Holds a Class1 reference that stays Nothing until code assigns it, so any member call
    ''' through it before assignment throws a NullReferenceException.
    ''' </summary>
    Private clsClass As Class1
    ''' <summary>
    ''' A Dim at class level declares a Private field, so these Integer fields are visible only
    ''' within frmSystemSetup. Each starts at 0 until code assigns it.
    ''' </summary>
    Dim Listbox1Index As Integer
    Dim BioListIndex As Integer
    Dim male_index As Integer
    ''' <summary>
    ''' All four index fields are plain Integer values, so they can hold -1 or any out-of-range
    ''' number. They are not checked against a control's item count when assigned.
    ''' </summary>
    Dim ListGeneralIndex As Integer
#End Region

End Class

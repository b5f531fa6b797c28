' Keeps the setup form's display, training and biofeedback settings in step with shared variables
' and with binary files in the ini folder under the startup path. Display colours and fonts live
' in shared channel variables, and ListGeneralIndex picks one of them: 0–7 are wave channels and
' 8–15 are labels and lines. ComboBox1 writes the chosen colour back through that same index, and
' WriteGeneralTofile saves everything in a fixed order. Three ANO_Daohang records are read from
' ano_daohang.a or filled with defaults, edited through ListBox1 and its controls, and written
' back when the form closes. Bio_Project entries are addressed by list index plus a sex offset, so
' the edit handlers depend on the matching list selection having been made first.
Imports System.IO

Partial Public Class frmSystemSetup
    Inherits System.Windows.Forms.Form

#Region "变量定义------"
#End Region

    Private Sub frmSystemSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Class1 has to exist before LoadClrSetup is called on it. The colour and font lists are
        ' filled before any Text is assigned, so the assigned text can match an item.
        clsClass = New Class1()
        filllistboxwithcolors(ComboBox1)
        filllistboxwithcolors(ComboBox2)
        GetFontNameToCombobox(CmbFontType)
        cmbFontSize.Text = "10"
        clsClass.LoadClrSetup()
        ' This runs after LoadClrSetup, so the box shows channelBack as it stands after loading. A
        ' matching item can also raise ComboBox2_SelectedIndexChanged, which copies the colour
        ' onto the preview box.
        ComboBox2.Text = channelBack.Name
        ComBo_pen.Text = pen_size.ToString
        ckbAutoNo.Checked = bAutoPatientNo
    End Sub

    ''' <summary>
    ''' Reads three training records in a fixed field order: four Booleans, then three Int32 values.
    ''' That order matches CreateAno_daohang and WriteAnoParameter exactly. If the file is absent,
    ''' defaults are built and written instead.
    ''' </summary>
    Private Sub iniAnoParameter()
        If File.Exists(Application.StartupPath & "\ini\ano_daohang.a") Then
            'Ano_daohang.a
            Dim bin As New BinaryReader(File.Open(Application.StartupPath & "\ini\ano_daohang.a", FileMode.OpenOrCreate))
            ' Each record is 4 one-byte Booleans plus 3 four-byte Int32 values, which is 16 bytes.
            ' Three records make 48 bytes, so a shorter file makes BinaryReader throw partway
            ' through.
            For i = 0 To 2
                ANO_Daohang(i).TrainStrain = bin.ReadBoolean()
                ANO_Daohang(i).TrainSquezze = bin.ReadBoolean()
                ANO_Daohang(i).TrainRAIR = bin.ReadBoolean()
                ANO_Daohang(i).TrainSession = bin.ReadBoolean()
                ANO_Daohang(i).Train_SquezzeCount = bin.ReadInt32
                ANO_Daohang(i).Train_StrainCount = bin.ReadInt32
                ANO_Daohang(i).Train_RelaxTime = bin.ReadInt32
            Next
            bin.Close()
        Else
            CreateAno_daohang()
        End If
        'NoTrain
        ChSession.Enabled = False
        chSqueeze.Enabled = False
        chStrain.Enabled = False
        chRAIR.Enabled = False
        cmbStrain.Enabled = False
        cmbSqueeze.Enabled = False
        cmbRelax.Enabled = False
    End Sub

    ''' <summary>
    ''' Restores the built-in colours and fonts in memory only. Nothing is saved until
    ''' WriteGeneralTofile runs.
    ''' </summary>
    Private Sub ReCreateSystemColorSet()
        channelClr(0) = Drawing.Color.Blue
        channelClr(1) = Drawing.Color.Maroon
        channelClr(2) = Drawing.Color.Green
        channelClr(3) = Drawing.Color.Indigo
        channelClr(4) = Drawing.Color.Magenta
        channelClr(5) = Drawing.Color.MidnightBlue
        channelClr(6) = Drawing.Color.DarkOrange
        channelClr(7) = Drawing.Color.BlueViolet

        channelNumber.fColor = Drawing.Color.Black
        channelNumber.fFont = New Drawing.Font("Times New Roman", 15, FontStyle.Bold)
        channelDynamic.fColor = Drawing.Color.Crimson
        channelDynamic.fFont = New Drawing.Font("Times New Roman", 12, FontStyle.Regular)
        channelCatheter.fColor = Drawing.Color.SeaGreen
        channelCatheter.fFont = New Drawing.Font("Times New Roman", 12, FontStyle.Regular)
        channelTime.fColor = Drawing.Color.Blue
        channelTime.fFont = New Drawing.Font("Times New Roman", 20, FontStyle.Regular)
        channelMarkNum.fColor = Drawing.Color.Blue
        channelMarkNum.fFont = New Drawing.Font("Times New Roman", 8, FontStyle.Regular)

        channelLine = Drawing.Color.SkyBlue
        channel20line = Drawing.Color.SkyBlue
        channelTimeK.fColor = Drawing.Color.Black
        channelTimeK.fFont = New Drawing.Font("Times New Roman", 8, FontStyle.Regular)

        channelBack = Drawing.Color.White

        ' With an item selected, the selection handler is re-run so ComboBox1 and the font boxes
        ' show the restored values for that item. With nothing selected, only the colour box text
        ' is reset.
        If ListBox_Color.SelectedIndex >= 0 Then
            ListBox_Color_SelectedIndexChanged(ListBox_Color, EventArgs.Empty)
        Else
            ComboBox1.Text = "Blue"
        End If
        ' Setting White goes through ComboBox2_SelectedIndexChanged, which also repaints the
        ' preview background.
        ComboBox2.Text = "White"
    End Sub

    Private Sub WriteGeneralTofile()
        Dim bin As New BinaryWriter(File.Open(Application.StartupPath & "\ini\SystemClrSetup.clr", FileMode.OpenOrCreate))
        ' The two header strings come before any value. A reader has to consume them in the same
        ' order before it reaches the channel colours.
        bin.Write("General version 1.0.0")
        bin.Write("wave color information")

        ' The sequence of writes below is the file layout. Each string carries a length prefix
        ' from BinaryWriter, and the label strings sit between the groups of values. Font sizes
        ' are whole Int32 values, as Class1.LoadClrSetup reads them.
        For i = 0 To 7
            ' Colours are stored by name so they can be rebuilt with Color.FromName. The order is
            ' channel 0 through 7.
            bin.Write(channelClr(i).Name)
        Next
        bin.Write("background color information")
        bin.Write(channelBack.Name)

        bin.Write("font information")
        bin.Write(channelNumber.fColor.Name)
        bin.Write(channelNumber.fFont.Name)
        ' CInt rounds the Single size to the nearest whole number. For example, 8.25 becomes 8 and
        ' 10.75 becomes 11, so fractional sizes do not survive a save.
        bin.Write(CInt(channelNumber.fFont.Size))

        bin.Write(channelDynamic.fColor.Name)
        bin.Write(channelDynamic.fFont.Name)
        bin.Write(CInt(channelDynamic.fFont.Size))

        bin.Write(channelCatheter.fColor.Name)
        bin.Write(channelCatheter.fFont.Name)
        bin.Write(CInt(channelCatheter.fFont.Size))

        bin.Write(channelTime.fColor.Name)
        bin.Write(channelTime.fFont.Name)
        bin.Write(CInt(channelTime.fFont.Size))

        bin.Write(channelMarkNum.fColor.Name)
        bin.Write(channelMarkNum.fFont.Name)
        bin.Write(CInt(channelMarkNum.fFont.Size))

        bin.Write("color line information")
        bin.Write(channelLine.Name)
        bin.Write(channel20line.Name)

        ' The same label text used at the earlier font group appears again here. Only position in
        ' the stream tells the two groups apart.
        bin.Write("font information")
        bin.Write(channelTimeK.fColor.Name)
        bin.Write(channelTimeK.fFont.Name)
        bin.Write(CInt(channelTimeK.fFont.Size))

        bin.Write("pen width")
        bin.Write(pen_size)

        bin.Write("auto patient no")
        ' The check box state is written rather than bAutoPatientNo, so an unsaved tick on the
        ' form is what goes to disk.
        bin.Write(ckbAutoNo.Checked)

        bin.Close()
    End Sub

    ''' <summary>
    ''' Applies the picked colour name to the preview text and to the setting that ListGeneralIndex
    ''' selects. The mapping is the same as in ListBox_Color_SelectedIndexChanged. An index of -1 or
    ''' above 15 matches no case, so only the preview changes.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim str As String
        str = ComboBox1.Text
        txt_Example.ForeColor = Drawing.Color.FromName(str)
        Select Case ListGeneralIndex
            Case 0 To 7
                channelClr(ListGeneralIndex) = Drawing.Color.FromName(str)
            Case 8
                channelNumber.fColor = Drawing.Color.FromName(str)
            Case 9
                channelDynamic.fColor = Drawing.Color.FromName(str)
            Case 10
                channelCatheter.fColor = Drawing.Color.FromName(str)
            Case 11
                channelTime.fColor = Drawing.Color.FromName(str)
            Case 12
                channelMarkNum.fColor = Drawing.Color.FromName(str)
            Case 13
                channelLine = Drawing.Color.FromName(str)
            Case 14
                channel20line = Drawing.Color.FromName(str)
            Case 15
                channelTimeK.fColor = Drawing.Color.FromName(str)
        End Select

    End Sub

    ''' <summary>
    ''' Owner-draws each colour name on a swatch of its own colour. The text colour is chosen from
    ''' the swatch's brightness so the name stays readable.
    ''' </summary>
    Private Sub ComboBox2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox2.DrawItem

        ' A negative index means there is no item to draw, so nothing is painted.
        If e.Index < 0 Then Exit Sub
        Dim ComboBoxRectangle As Rectangle
        ComboBoxRectangle = e.Bounds
        If (e.State And DrawItemState.Selected) <> 0 Then
            e.Graphics.FillRectangle(SystemBrushes.Highlight, ComboBoxRectangle) '如果选中，则画一个与SYSTEM当前的颜色（蓝色）相同的颜色

        Else
            e.Graphics.FillRectangle(SystemBrushes.Window, ComboBoxRectangle)
        End If

        Dim item As String = ComboBox2.Items.Item(e.Index)
        Dim brush As New SolidBrush(Drawing.Color.FromName(item))

        e.Graphics.FillRectangle(brush, ComboBoxRectangle) '画一个与该项颜色相同的颜色
        Dim textBrush As Brush
        ' CInt widens the first term so the sum is done in Integer rather than Byte arithmetic.
        ' The threshold 384 is about half of the 765 maximum. For example, White gives 765 and
        ' gets black text, Yellow gives 510 and gets black text, and Navy gives 128 and gets white
        ' text.
        If CInt(brush.Color.R) + brush.Color.G + brush.Color.B > 384 Then
            textBrush = Brushes.Black
        Else
            textBrush = Brushes.White
        End If
        e.Graphics.DrawString(item, ComboBox2.Font, textBrush, ComboBoxRectangle.X, ComboBoxRectangle.Y)
        ' Only the brush created here is disposed. The brushes taken from Brushes and
        ' SystemBrushes are shared and left alone.
        brush.Dispose()

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim str As String

        Try
            str = ComboBox2.Text
            ' Transparent is turned away before any assignment, so channelBack and the preview
            ' keep their previous colour while the box still shows the rejected name.
            If str = "Transparent" Then
                MsgBox("背景不能为Transparent值，请重新选择！")
                Exit Sub
            End If
            txt_Example.BackColor = Drawing.Color.FromName(str)
            channelBack = Drawing.Color.FromName(str)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Combobox2_error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
        ReCreateSystemColorSet()
    End Sub

    ''' <summary>
    ''' ListGeneralIndex is set before ComboBox1.Text changes. Any SelectedIndexChanged that the
    ''' text change raises then writes the same colour back into the newly selected slot, not the
    ''' old one.
    ''' </summary>
    Private Sub ListBox_Color_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_Color.SelectedIndexChanged
        Dim Index As Integer
        Index = ListBox_Color.SelectedIndex
        ListGeneralIndex = Index
        Select Case ListGeneralIndex
            Case 0 To 7
                ' Items 0–7, 13 and 14 are plain colours with no font, so the font controls are
                ' disabled for them.
                ComboBox1.Text = channelClr(ListGeneralIndex).Name
                CmbFontType.Enabled = False
                cmbFontSize.Enabled = False
            Case 8
                CmbFontType.Text = channelNumber.fFont.Name
                ' Size comes from Font.Size, a Single. For example, a size of 12 shows as "12".
                cmbFontSize.Text = channelNumber.fFont.Size.ToString()
                ComboBox1.Text = channelNumber.fColor.Name
                CmbFontType.Enabled = True
                cmbFontSize.Enabled = True
            Case 9
                CmbFontType.Text = channelDynamic.fFont.Name
                cmbFontSize.Text = channelDynamic.fFont.Size.ToString()
                ComboBox1.Text = channelDynamic.fColor.Name
                CmbFontType.Enabled = True
                cmbFontSize.Enabled = True
            Case 10
                CmbFontType.Text = channelCatheter.fFont.Name
                cmbFontSize.Text = channelCatheter.fFont.Size.ToString()
                ComboBox1.Text = channelCatheter.fColor.Name
                CmbFontType.Enabled = True
                cmbFontSize.Enabled = True
            Case 11
                CmbFontType.Text = channelTime.fFont.Name
                cmbFontSize.Text = channelTime.fFont.Size.ToString()
                ComboBox1.Text = channelTime.fColor.Name
                CmbFontType.Enabled = True
                cmbFontSize.Enabled = True
            Case 12
                CmbFontType.Text = channelMarkNum.fFont.Name
                cmbFontSize.Text = channelMarkNum.fFont.Size.ToString()
                ComboBox1.Text = channelMarkNum.fColor.Name
                CmbFontType.Enabled = True
                cmbFontSize.Enabled = True
            Case 13
                ComboBox1.Text = channelLine.Name
                CmbFontType.Enabled = False
                cmbFontSize.Enabled = False
            Case 14
                ComboBox1.Text = channel20line.Name
                CmbFontType.Enabled = False
                cmbFontSize.Enabled = False
            Case 15
                CmbFontType.Text = channelTimeK.fFont.Name
                cmbFontSize.Text = channelTimeK.fFont.Size.ToString()
                ComboBox1.Text = channelTimeK.fColor.Name
                CmbFontType.Enabled = True
                cmbFontSize.Enabled = True
        End Select
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Only the pen combo text is reset here. pen_size is not assigned in this handler.
        ComBo_pen.Text = "2"
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim index As Integer
        index = ListBox1.SelectedIndex
        ' Listbox1Index is stored before setAno_daohang runs. The CheckedChanged handlers that
        ' fire while the boxes are being filled then write into the record just selected.
        Listbox1Index = index
        ChSession.Enabled = True
        chSqueeze.Enabled = True
        chStrain.Enabled = True
        chRAIR.Enabled = True
        cmbStrain.Enabled = True
        cmbSqueeze.Enabled = True
        cmbRelax.Enabled = True
        setAno_daohang(index)
    End Sub

    ''' <summary>
    ''' Copies record i into the controls. A count is put into its combo only when the matching flag
    ''' is on. When the flag is off, that combo keeps whatever text it already had. Relax time is
    ''' always shown.
    ''' </summary>
    Private Sub setAno_daohang(ByVal i As Integer)
        If ANO_Daohang(i).TrainStrain Then
            chStrain.Checked = True
            cmbStrain.Text = ANO_Daohang(i).Train_StrainCount.ToString
        Else
            chStrain.Checked = False
        End If
        If ANO_Daohang(i).TrainSquezze Then
            chSqueeze.Checked = True
            cmbSqueeze.Text = ANO_Daohang(i).Train_SquezzeCount.ToString
        Else
            chSqueeze.Checked = False
        End If
        If ANO_Daohang(i).TrainRAIR Then
            chRAIR.Checked = True
        Else
            chRAIR.Checked = False
        End If
        If ANO_Daohang(i).TrainSession Then
            ChSession.Checked = True
        Else
            ChSession.Checked = False
        End If
        cmbRelax.Text = ANO_Daohang(i).Train_RelaxTime.ToString
    End Sub

    Private Sub btnDefault_ano_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault_ano.Click
        If MessageBox.Show("您确定要恢复默认值吗?", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            ' This rewrites both the file and the in-memory records with defaults, then refreshes
            ' the controls for the record currently selected.
            CreateAno_daohang()
            setAno_daohang(Listbox1Index)
        End If
    End Sub

    ''' <summary>
    ''' Defaults are all four flags on and relax time 20 for each record. Squeeze and strain counts
    ''' are 5 and 10 for record 0, 10 and 5 for record 1, and 10 and 10 for record 2.
    ''' </summary>
    Private Sub CreateAno_daohang()
        Try
            ' File.Open comes first. If it fails, for example because the ini folder is missing,
            ' the records keep their old values and the error is shown in a message box instead of
            ' being raised.
            Dim bin As New BinaryWriter(File.Open(Application.StartupPath & "\ini\ano_daohang.a", FileMode.OpenOrCreate))
            ANO_Daohang(0).TrainStrain = True
            ANO_Daohang(0).TrainSquezze = True
            ANO_Daohang(0).TrainRAIR = True
            ANO_Daohang(0).TrainSession = True
            ANO_Daohang(0).Train_SquezzeCount = 5
            ANO_Daohang(0).Train_StrainCount = 10
            ANO_Daohang(0).Train_RelaxTime = 20

            ANO_Daohang(1).TrainStrain = True
            ANO_Daohang(1).TrainSquezze = True
            ANO_Daohang(1).TrainRAIR = True
            ANO_Daohang(1).TrainSession = True
            ANO_Daohang(1).Train_SquezzeCount = 10
            ANO_Daohang(1).Train_StrainCount = 5
            ANO_Daohang(1).Train_RelaxTime = 20

            ANO_Daohang(2).TrainStrain = True
            ANO_Daohang(2).TrainSquezze = True
            ANO_Daohang(2).TrainRAIR = True
            ANO_Daohang(2).TrainSession = True
            ANO_Daohang(2).Train_SquezzeCount = 10
            ANO_Daohang(2).Train_StrainCount = 10
            ANO_Daohang(2).Train_RelaxTime = 20

            ' The write order must match iniAnoParameter's read order field for field.
            For i = 0 To 2
                bin.Write(ANO_Daohang(i).TrainStrain)
                bin.Write(ANO_Daohang(i).TrainSquezze)
                bin.Write(ANO_Daohang(i).TrainRAIR)
                bin.Write(ANO_Daohang(i).TrainSession)
                bin.Write(ANO_Daohang(i).Train_SquezzeCount)
                bin.Write(ANO_Daohang(i).Train_StrainCount)
                bin.Write(ANO_Daohang(i).Train_RelaxTime)
            Next
            bin.Close()
        Catch ex As Exception
            MsgBox("默认初始化失败!" & ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the three records in the same 48-byte layout that iniAnoParameter reads. This method
    ''' has no Try, so a failure to open the file propagates to the caller.
    ''' </summary>
    Private Sub WriteAnoParameter()
        Dim bin As New BinaryWriter(File.Open(Application.StartupPath & "\ini\ano_daohang.a", FileMode.OpenOrCreate))
        For i = 0 To 2
            bin.Write(ANO_Daohang(i).TrainStrain)
            bin.Write(ANO_Daohang(i).TrainSquezze)
            bin.Write(ANO_Daohang(i).TrainRAIR)
            bin.Write(ANO_Daohang(i).TrainSession)
            bin.Write(ANO_Daohang(i).Train_SquezzeCount)
            bin.Write(ANO_Daohang(i).Train_StrainCount)
            bin.Write(ANO_Daohang(i).Train_RelaxTime)
        Next
        bin.Close()
    End Sub


    ''' <summary>
    ''' Each check box handler mirrors its state into the record at Listbox1Index. The stored flag
    ''' therefore always equals the box state for the selected record.
    ''' </summary>
    Private Sub chSqueeze_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chSqueeze.CheckedChanged
        If chSqueeze.Checked Then
            ANO_Daohang(Listbox1Index).TrainSquezze = True
        Else
            ANO_Daohang(Listbox1Index).TrainSquezze = False
        End If
    End Sub

    Private Sub chStrain_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chStrain.CheckedChanged
        If chStrain.Checked Then
            ANO_Daohang(Listbox1Index).TrainStrain = True
        Else
            ANO_Daohang(Listbox1Index).TrainStrain = False
        End If
    End Sub

    Private Sub chRAIR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chRAIR.CheckedChanged
        If chRAIR.Checked Then
            ANO_Daohang(Listbox1Index).TrainRAIR = True
        Else
            ANO_Daohang(Listbox1Index).TrainRAIR = False
        End If
    End Sub

    Private Sub ChSession_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChSession.CheckedChanged
        If ChSession.Checked Then
            ANO_Daohang(Listbox1Index).TrainSession = True
        Else
            ANO_Daohang(Listbox1Index).TrainSession = False
        End If
    End Sub

    Private Sub frmSystemSetup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Training records are saved on every close, changed or not. The display settings are not
        ' written here.
        WriteAnoParameter()
    End Sub

    ''' <summary>
    ''' The count is stored only when an item is picked from the list, not while text is typed. CInt
    ''' converts the text, and text that is not numeric raises an exception here.
    ''' </summary>
    Private Sub cmbSqueeze_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSqueeze.SelectedIndexChanged
        ANO_Daohang(Listbox1Index).Train_SquezzeCount = CInt(cmbSqueeze.Text)
    End Sub

    Private Sub cmbStrain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStrain.SelectedIndexChanged
        ANO_Daohang(Listbox1Index).Train_StrainCount = CInt(cmbStrain.Text)
    End Sub

    Private Sub cmbRelax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRelax.SelectedIndexChanged
        ANO_Daohang(Listbox1Index).Train_RelaxTime = CInt(cmbRelax.Text)

    End Sub

    Private Sub GroupBox5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox5.Enter

    End Sub

    ''' <summary>
    ''' Loads each tab's data when that tab is selected. Tab 0 loads nothing, tab 1 loads the
    ''' esophageal settings, tab 2 loads the ano settings through clsClass, and tab 3 only shows a
    ''' message.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0

            Case 1 'Eo-Project
                ' ReDim Preserve with upper bound 7 gives eight elements, indices 0–7, for the
                ' loops below. It keeps any values already in the arrays.
                ReDim Preserve EsoProject_Flow.LES_channels(7)  '各通道是否要进行食道测试检查
                ReDim Preserve EsoProject_Flow.LES_wetNum(7)
                ReDim Preserve EsoProject_Flow.UES_channels(7)  '各通道是否要进行食道测试检查
                ReDim Preserve EsoProject_Flow.UES_wetNum(7)

                ReDim Preserve EsoProject_Flow.LES_Onlychannels(7)    '测试数值 各通道的管路程度干湿程度
                ReDim Preserve EsoProject_Flow.LES_OnlyNum(7)
                If File.Exists(Application.StartupPath & "\ini\EsoProject001.e") Then
                    Dim bin As BinaryReader
                    ' The read order is: Boolean, Int32, 8 Booleans, 8 Int32, 8 Booleans, 8 Int32,
                    ' Boolean, Int32, Boolean, Int32, 8 Booleans, 8 Int32. That totals 135 bytes,
                    ' so a shorter file makes BinaryReader throw partway through.
                    bin = New BinaryReader(File.Open(Application.StartupPath & "\ini\EsoProject001.e", FileMode.OpenOrCreate))
                    EsoProject_Flow.bLES = bin.ReadBoolean           '是/否进行食道测试
                    EsoProject_Flow.LES_type = bin.ReadInt32

                    For i = 0 To 7
                        EsoProject_Flow.LES_channels(i) = bin.ReadBoolean
                    Next
                    For i = 0 To 7
                        EsoProject_Flow.LES_wetNum(i) = bin.ReadInt32
                    Next

                    For i = 0 To 7
                        EsoProject_Flow.LES_Onlychannels(i) = bin.ReadBoolean
                    Next
                    For i = 0 To 7
                        EsoProject_Flow.LES_OnlyNum(i) = bin.ReadInt32
                    Next

                    EsoProject_Flow.bMano = bin.ReadBoolean
                    EsoProject_Flow.Mano_wetNum = bin.ReadInt32

                    EsoProject_Flow.bUES = bin.ReadBoolean           '是/否进行食道测试
                    EsoProject_Flow.UES_type = bin.ReadInt32

                    For i = 0 To 7
                        EsoProject_Flow.UES_channels(i) = bin.ReadBoolean
                    Next
                    For i = 0 To 7
                        EsoProject_Flow.UES_wetNum(i) = bin.ReadInt32
                    Next
                    bin.Close()
                Else
                    SetEso_DefaultParameter()
                End If
                ' This runs whether the file was read or the defaults were set, so it always sees
                ' filled arrays.
                IniEsoParameter("eso")
            Case 2 'Ano-Project
                ' When LoadAnoParameter returns False, the ano settings are initialised instead.
                If Not clsClass.LoadAnoParameter() Then
                    clsClass.InitializationAnoParameter()
                End If
            Case 3 'BioFeedback
                MsgBox("该项目还在建设中...", MsgBoxStyle.Information)
        End Select
    End Sub

    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        Dim index As Integer
        Dim male As Integer = 0
        index = ListBox2.SelectedIndex

        ' Female adds 4 and male adds 0, so each sex has its own block of four Bio_Project
        ' entries. For example, female with item 2 uses Bio_Project(6). If neither button is
        ' checked, male_index keeps its previous value.
        If rbtn_female.Checked Then
            male_index = 4
        End If
        If rbtn_male.Checked Then
            male_index = 0
        End If
        ' BioListIndex is stored before the combos are filled. The combo handlers add male_index
        ' to it to find the entry they update.
        BioListIndex = index
        Select Case index
            Case 0 'tension
                cmbk_min.Enabled = False
                cmbf_max.Enabled = True
                cmbf_min.Enabled = True
                cmbk_max.Enabled = True
                cmbTrain_count.Enabled = True
                ' Only item 0 shows GroupBox6. The other cases hide it and enable a different pair
                ' of the f and k limit combos.
                GroupBox6.Visible = True
            Case 1
                cmbf_min.Enabled = False
                cmbf_max.Enabled = False
                cmbk_min.Enabled = True
                cmbk_max.Enabled = True
                cmbTrain_count.Enabled = True
                GroupBox6.Visible = False
            Case 2
                cmbk_max.Enabled = False
                cmbk_min.Enabled = False
                cmbf_max.Enabled = True
                cmbf_min.Enabled = True
                cmbTrain_count.Enabled = True
                GroupBox6.Visible = False
            Case 3
                cmbf_max.Enabled = False
                cmbf_min.Enabled = False
                cmbk_max.Enabled = True
                cmbk_min.Enabled = True
                cmbTrain_count.Enabled = True
                GroupBox6.Visible = False
        End Select

        ' Every field is loaded even when its control is disabled, so disabled boxes still show
        ' the stored value.
        cmbf_max.Text = Bio_Project(index + male_index).fu_Max.ToString
        cmbf_min.Text = Bio_Project(index + male_index).fu_Min.ToString
        cmbk_max.Text = Bio_Project(index + male_index).k_Max.ToString
        cmbk_min.Text = Bio_Project(index + male_index).k_Min.ToString
        cmbt_max.Text = Bio_Project(index + male_index).Time_Max.ToString
        cmbt_min.Text = Bio_Project(index + male_index).Time_Min.ToString
        cmbTrain_count.Text = Bio_Project(index + male_index).Trains_Total.ToString
        TextBox1.Text = Bio_Project(index + male_index).Time_Relax.ToString
        TextBox2.Text = Bio_Project(index + male_index).Time_Pause.ToString
    End Sub

    Private Sub cmbf_max_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbf_max.SelectedIndexChanged
        ' male_index is refreshed only when ListBox2's selection changes in this form. Switching
        ' the sex buttons alone leaves these writes aimed at the entry from the last list
        ' selection.
        Bio_Project(BioListIndex + male_index).fu_Max = CInt(cmbf_max.Text)
    End Sub

    Private Sub cmbf_min_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbf_min.SelectedIndexChanged
        Bio_Project(BioListIndex + male_index).fu_Min = CInt(cmbf_min.Text)
    End Sub

    Private Sub cmbk_max_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbk_max.SelectedIndexChanged
        Bio_Project(BioListIndex + male_index).k_Max = CInt(cmbk_max.Text)
    End Sub

    Private Sub cmbk_min_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbk_min.SelectedIndexChanged
        Bio_Project(BioListIndex + male_index).k_Min = CInt(cmbk_min.Text)
    End Sub

    Private Sub cmbt_max_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbt_max.SelectedIndexChanged
        Bio_Project(BioListIndex + male_index).Time_Max = CInt(cmbt_max.Text)
    End Sub

    Private Sub cmbt_min_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbt_min.SelectedIndexChanged
        Bio_Project(BioListIndex + male_index).Time_Min = CInt(cmbt_min.Text)
    End Sub

    Private Sub cmbTrain_count_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTrain_count.SelectedIndexChanged
        Bio_Project(BioListIndex + male_index).Trains_Total = CInt(cmbTrain_count.Text)
    End Sub

    Private Sub btnbio_default1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbio_default1.Click
        ' This re-initialises the biofeedback values after confirmation, then reloads the controls
        ' for the current item.
        If MessageBox.Show("您要恢复默认值吗?", "Information", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
            iniBioParameterTrain()
            iniControl_Bio()
        End If
    End Sub

    Private Sub iniControl_Bio()
        Dim index As Integer
        Dim male As Integer
        index = BioListIndex
        male = male_index

        ' No item is selected, so there is no entry to show and the controls are left as they are.
        If index < 0 Then

        Else
            ' This uses the same index-plus-offset addressing as ListBox2_SelectedIndexChanged, so
            ' it refreshes the entry the edit handlers write to.
            cmbf_max.Text = Bio_Project(BioListIndex + male_index).fu_Max.ToString
            cmbf_min.Text = Bio_Project(BioListIndex + male_index).fu_Min.ToString
            cmbk_max.Text = Bio_Project(BioListIndex + male_index).k_Max.ToString
            cmbk_min.Text = Bio_Project(BioListIndex + male_index).k_Min.ToString
            cmbt_max.Text = Bio_Project(BioListIndex + male_index).Time_Max.ToString
            cmbt_min.Text = Bio_Project(BioListIndex + male_index).Time_Min.ToString
            cmbTrain_count.Text = Bio_Project(BioListIndex + male_index).Trains_Total.ToString
            TextBox1.Text = Bio_Project(BioListIndex + male_index).Time_Relax.ToString
            TextBox2.Text = Bio_Project(BioListIndex + male_index).Time_Pause.ToString
        End If

    End Sub

End Class

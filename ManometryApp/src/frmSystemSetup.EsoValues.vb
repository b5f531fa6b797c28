' Binds the Eso parameter page of this setup form to the shared EsoProject_Flow settings in both
' directions, and also handles the General font and pen page and the sex-specific Bio_Project
' page. The loaders (IniEsoParameter, SetMul, SetOnly, SetUES, SetMano) copy arrays indexed 0 to 7
' into controls whose names end in 1 to 8. The SelectedIndexChanged handlers copy each combo's
' text back into the same slot. Assigning ch_LES.Checked from code re-enters
' ch_LES_CheckedChanged, so the mode text in cmbLES_OK must already be set when a particular panel
' should appear. Settings are saved only by AnoParameterToBinary, which the OK and Apply buttons
' call with "eso" or "general".
Partial Public Class frmSystemSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When checked, the mode combo picks the panel: the single-channel text shows Panel3 and
    ''' reloads it through SetOnly, and the multi-channel text shows Panel1 and reloads it through
    ''' SetMul. Any other text only enables the combo and leaves both panels as they were. When
    ''' unchecked, the combo is disabled and both panels are shown but disabled, so their values
    ''' stay visible and cannot be edited.
    ''' </summary>
    Private Sub ch_LES_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_LES.CheckedChanged
        ' Assigning ch_LES.Checked elsewhere (IniEsoParameter, SetMul) runs this handler whenever
        ' the value actually changes. LES_type is set only by ch_LES_Click, which such an
        ' assignment does not raise, so a type the caller set just before is kept.
        If ch_LES.Checked = True Then
            cmbLES_OK.Enabled = True
            Select Case cmbLES_OK.Text
                Case "单通道测定"
                    Panel3.Enabled = True
                    Panel3.Visible = True
                    Panel1.Enabled = False
                    Panel1.Visible = False
                    Call SetOnly()
                Case "多通道测定"
                    Panel1.Enabled = True
                    Panel1.Visible = True
                    Panel3.Enabled = False
                    Panel3.Visible = False
                    Call SetMul()
            End Select
        Else
            cmbLES_OK.Enabled = False
            Panel1.Enabled = False
            Panel3.Enabled = False
            Panel3.Visible = True
            Panel1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Pushes the multi-channel LES settings into the form: slot i of LES_wetNum and LES_channels
    ''' goes to the controls with suffix i+1, so slot 0 fills cmbLES11 and ch11. The combo text
    ''' relies on implicit conversion to String, since no ToString is applied here.
    ''' </summary>
    Private Sub SetMul()
        ' If bLES differs from the box, this assignment re-enters ch_LES_CheckedChanged, which
        ' keeps LES_type. If the box becomes checked while the multi-channel text is selected,
        ' that handler calls SetMul again. The nested call finds Checked already equal and does
        ' not recurse further.
        ch_LES.Checked = EsoProject_Flow.bLES
        ' ch_LES is enabled whatever bLES holds, so LES can be switched on even when the stored
        ' flag is False.
        ch_LES.Enabled = True
        cmbLES11.Text = EsoProject_Flow.LES_wetNum(0)
        cmbLES12.Text = EsoProject_Flow.LES_wetNum(1)
        cmbLES13.Text = EsoProject_Flow.LES_wetNum(2)
        cmbLES14.Text = EsoProject_Flow.LES_wetNum(3)
        cmbLES15.Text = EsoProject_Flow.LES_wetNum(4)
        cmbLES16.Text = EsoProject_Flow.LES_wetNum(5)
        cmbLES17.Text = EsoProject_Flow.LES_wetNum(6)
        cmbLES18.Text = EsoProject_Flow.LES_wetNum(7)

        ch11.Checked = EsoProject_Flow.LES_channels(0)
        ch12.Checked = EsoProject_Flow.LES_channels(1)
        ch13.Checked = EsoProject_Flow.LES_channels(2)
        ch14.Checked = EsoProject_Flow.LES_channels(3)
        ch15.Checked = EsoProject_Flow.LES_channels(4)
        ch16.Checked = EsoProject_Flow.LES_channels(5)
        ch17.Checked = EsoProject_Flow.LES_channels(6)
        ch18.Checked = EsoProject_Flow.LES_channels(7)
    End Sub

    ''' <summary>
    ''' Single-channel counterpart of SetMul: LES_OnlyNum feeds cmbLES21 to cmbLES28, and
    ''' LES_Onlychannels feeds the radio buttons rb31 to rb38, slot i to suffix i+1. It does not
    ''' touch ch_LES, so it never re-enters ch_LES_CheckedChanged.
    ''' </summary>
    Private Sub SetOnly()
        cmbLES21.Text = EsoProject_Flow.LES_OnlyNum(0)
        cmbLES22.Text = EsoProject_Flow.LES_OnlyNum(1)
        cmbLES23.Text = EsoProject_Flow.LES_OnlyNum(2)
        cmbLES24.Text = EsoProject_Flow.LES_OnlyNum(3)
        cmbLES25.Text = EsoProject_Flow.LES_OnlyNum(4)
        cmbLES26.Text = EsoProject_Flow.LES_OnlyNum(5)
        cmbLES27.Text = EsoProject_Flow.LES_OnlyNum(6)
        cmbLES28.Text = EsoProject_Flow.LES_OnlyNum(7)

        rb31.Checked = EsoProject_Flow.LES_Onlychannels(0)
        rb32.Checked = EsoProject_Flow.LES_Onlychannels(1)
        rb33.Checked = EsoProject_Flow.LES_Onlychannels(2)
        rb34.Checked = EsoProject_Flow.LES_Onlychannels(3)
        rb35.Checked = EsoProject_Flow.LES_Onlychannels(4)
        rb36.Checked = EsoProject_Flow.LES_Onlychannels(5)
        rb37.Checked = EsoProject_Flow.LES_Onlychannels(6)
        rb38.Checked = EsoProject_Flow.LES_Onlychannels(7)
    End Sub

    ''' <summary>
    ''' Copies bUES, the eight UES_channels flags and the eight UES_wetNum values into ch_UES, ch21
    ''' to ch28 and cmbUES11 to cmbUES18, slot i to suffix i+1. UES_type is not read, so the UES
    ''' controls have no single or multi split like the LES ones.
    ''' </summary>
    Private Sub SetUES()
        ch_UES.Checked = EsoProject_Flow.bUES
        ch21.Checked = EsoProject_Flow.UES_channels(0)
        ch22.Checked = EsoProject_Flow.UES_channels(1)
        ch23.Checked = EsoProject_Flow.UES_channels(2)
        ch24.Checked = EsoProject_Flow.UES_channels(3)
        ch25.Checked = EsoProject_Flow.UES_channels(4)
        ch26.Checked = EsoProject_Flow.UES_channels(5)
        ch27.Checked = EsoProject_Flow.UES_channels(6)
        ch28.Checked = EsoProject_Flow.UES_channels(7)

        cmbUES11.Text = EsoProject_Flow.UES_wetNum(0).ToString()
        cmbUES12.Text = EsoProject_Flow.UES_wetNum(1).ToString()
        cmbUES13.Text = EsoProject_Flow.UES_wetNum(2).ToString()
        cmbUES14.Text = EsoProject_Flow.UES_wetNum(3).ToString()
        cmbUES15.Text = EsoProject_Flow.UES_wetNum(4).ToString()
        cmbUES16.Text = EsoProject_Flow.UES_wetNum(5).ToString()
        cmbUES17.Text = EsoProject_Flow.UES_wetNum(6).ToString()
        cmbUES18.Text = EsoProject_Flow.UES_wetNum(7).ToString()
    End Sub

    ''' <summary>
    ''' cmbWet_num is enabled regardless of bMano, so the count stays editable while ch_Wet is
    ''' unchecked.
    ''' </summary>
    Private Sub SetMano()
        ch_Wet.Checked = EsoProject_Flow.bMano
        cmbWet_num.Text = EsoProject_Flow.Mano_wetNum.ToString()
        cmbWet_num.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the Eso page from EsoProject_Flow only when str_name is "eso"; "ano", "bio", "other"
    ''' and any other string leave the controls untouched. It writes the controls inline instead of
    ''' calling SetMul or SetOnly. It loads only the LES branch that LES_type selects, so the other
    ''' branch's controls keep whatever they showed before.
    ''' </summary>
    Private Sub IniEsoParameter(ByVal str_name As String)
        Select Case str_name
            Case "ano"
            Case "eso"
                ' This can fire ch_LES_CheckedChanged, which keeps LES_type, so the test below
                ' reads the stored type.
                ch_LES.Checked = EsoProject_Flow.bLES
                ' LES_type 1 selects single-channel and 2 selects multi-channel; any other value
                ' sets neither the mode text nor any LES channel control. If the ch_LES assignment
                ' above changed panels, that choice came from the mode text the combo held before
                ' this branch sets it.
                If EsoProject_Flow.LES_type = 1 Then
                    cmbLES_OK.Text = "单通道测定"

                    rb31.Checked = EsoProject_Flow.LES_Onlychannels(0)
                    rb32.Checked = EsoProject_Flow.LES_Onlychannels(1)
                    rb33.Checked = EsoProject_Flow.LES_Onlychannels(2)
                    rb34.Checked = EsoProject_Flow.LES_Onlychannels(3)
                    rb35.Checked = EsoProject_Flow.LES_Onlychannels(4)
                    rb36.Checked = EsoProject_Flow.LES_Onlychannels(5)
                    rb37.Checked = EsoProject_Flow.LES_Onlychannels(6)
                    rb38.Checked = EsoProject_Flow.LES_Onlychannels(7)

                    cmbLES21.Text = EsoProject_Flow.LES_OnlyNum(0).ToString()
                    cmbLES22.Text = EsoProject_Flow.LES_OnlyNum(1).ToString()
                    cmbLES23.Text = EsoProject_Flow.LES_OnlyNum(2).ToString()
                    cmbLES24.Text = EsoProject_Flow.LES_OnlyNum(3).ToString()
                    cmbLES25.Text = EsoProject_Flow.LES_OnlyNum(4).ToString()
                    cmbLES26.Text = EsoProject_Flow.LES_OnlyNum(5).ToString()
                    cmbLES27.Text = EsoProject_Flow.LES_OnlyNum(6).ToString()
                    cmbLES28.Text = EsoProject_Flow.LES_OnlyNum(7).ToString()

                ElseIf EsoProject_Flow.LES_type = 2 Then
                    cmbLES_OK.Text = "多通道测定"

                    ch11.Checked = EsoProject_Flow.LES_channels(0)
                    ch12.Checked = EsoProject_Flow.LES_channels(1)
                    ch13.Checked = EsoProject_Flow.LES_channels(2)
                    ch14.Checked = EsoProject_Flow.LES_channels(3)
                    ch15.Checked = EsoProject_Flow.LES_channels(4)
                    ch16.Checked = EsoProject_Flow.LES_channels(5)
                    ch17.Checked = EsoProject_Flow.LES_channels(6)
                    ch18.Checked = EsoProject_Flow.LES_channels(7)

                    cmbLES11.Text = EsoProject_Flow.LES_wetNum(0).ToString()
                    cmbLES12.Text = EsoProject_Flow.LES_wetNum(1).ToString()
                    cmbLES13.Text = EsoProject_Flow.LES_wetNum(2).ToString()
                    cmbLES14.Text = EsoProject_Flow.LES_wetNum(3).ToString()
                    cmbLES15.Text = EsoProject_Flow.LES_wetNum(4).ToString()
                    cmbLES16.Text = EsoProject_Flow.LES_wetNum(5).ToString()
                    cmbLES17.Text = EsoProject_Flow.LES_wetNum(6).ToString()
                    cmbLES18.Text = EsoProject_Flow.LES_wetNum(7).ToString()
                End If

                ' The Mano and UES parts load whatever LES_type holds; unlike SetMano, this path
                ' does not enable cmbWet_num.
                ch_Wet.Checked = EsoProject_Flow.bMano
                cmbWet_num.Text = EsoProject_Flow.Mano_wetNum.ToString()

                ch_UES.Checked = EsoProject_Flow.bUES
                ch21.Checked = EsoProject_Flow.UES_channels(0)
                ch22.Checked = EsoProject_Flow.UES_channels(1)
                ch23.Checked = EsoProject_Flow.UES_channels(2)
                ch24.Checked = EsoProject_Flow.UES_channels(3)
                ch25.Checked = EsoProject_Flow.UES_channels(4)
                ch26.Checked = EsoProject_Flow.UES_channels(5)
                ch27.Checked = EsoProject_Flow.UES_channels(6)
                ch28.Checked = EsoProject_Flow.UES_channels(7)

                cmbUES11.Text = EsoProject_Flow.UES_wetNum(0).ToString()
                cmbUES12.Text = EsoProject_Flow.UES_wetNum(1).ToString()
                cmbUES13.Text = EsoProject_Flow.UES_wetNum(2).ToString()
                cmbUES14.Text = EsoProject_Flow.UES_wetNum(3).ToString()
                cmbUES15.Text = EsoProject_Flow.UES_wetNum(4).ToString()
                cmbUES16.Text = EsoProject_Flow.UES_wetNum(5).ToString()
                cmbUES17.Text = EsoProject_Flow.UES_wetNum(6).ToString()
                cmbUES18.Text = EsoProject_Flow.UES_wetNum(7).ToString()
            Case "bio"
            Case "other"
        End Select
    End Sub
    ''' <summary>
    ''' Each handler in this run copies one combo's text into the matching slot, suffix n to index
    ''' n-1, and converts it implicitly to the array's element type. They run on
    ''' SelectedIndexChanged, so the array is updated when the chosen list item changes.
    ''' </summary>
    Private Sub cmbLES11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES11.SelectedIndexChanged
        EsoProject_Flow.LES_wetNum(0) = cmbLES11.Text
    End Sub

    Private Sub cmbLES12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES12.SelectedIndexChanged
        EsoProject_Flow.LES_wetNum(1) = cmbLES12.Text
    End Sub

    Private Sub cmbLES13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES13.SelectedIndexChanged
        EsoProject_Flow.LES_wetNum(2) = cmbLES13.Text
    End Sub

    Private Sub cmbLES14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES14.SelectedIndexChanged
        EsoProject_Flow.LES_wetNum(3) = cmbLES14.Text
    End Sub

    Private Sub cmbLES15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES15.SelectedIndexChanged
        EsoProject_Flow.LES_wetNum(4) = cmbLES15.Text
    End Sub

    Private Sub cmbLES16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES16.SelectedIndexChanged
        EsoProject_Flow.LES_wetNum(5) = cmbLES16.Text
    End Sub

    Private Sub cmbLES17_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES17.SelectedIndexChanged
        EsoProject_Flow.LES_wetNum(6) = cmbLES17.Text
    End Sub

    Private Sub cmbLES18_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES18.SelectedIndexChanged
        EsoProject_Flow.LES_wetNum(7) = cmbLES18.Text
    End Sub

    ''' <summary>
    ''' Same pattern for the UES combos: cmbUES1n writes UES_wetNum(n-1), so cmbUES11 writes slot 0
    ''' and cmbUES18 writes slot 7.
    ''' </summary>
    Private Sub cmbUES11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUES11.SelectedIndexChanged
        EsoProject_Flow.UES_wetNum(0) = cmbUES11.Text
    End Sub


    Private Sub cmbUES12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUES12.SelectedIndexChanged
        EsoProject_Flow.UES_wetNum(1) = cmbUES12.Text
    End Sub


    Private Sub cmbUES13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUES13.SelectedIndexChanged
        EsoProject_Flow.UES_wetNum(2) = cmbUES13.Text
    End Sub


    Private Sub cmbUES14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUES14.SelectedIndexChanged
        EsoProject_Flow.UES_wetNum(3) = cmbUES14.Text
    End Sub


    Private Sub cmbUES15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUES15.SelectedIndexChanged
        EsoProject_Flow.UES_wetNum(4) = cmbUES15.Text
    End Sub


    Private Sub cmbUES16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUES16.SelectedIndexChanged
        EsoProject_Flow.UES_wetNum(5) = cmbUES16.Text
    End Sub


    Private Sub cmbUES17_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUES17.SelectedIndexChanged
        EsoProject_Flow.UES_wetNum(6) = cmbUES17.Text
    End Sub

    Private Sub cmbUES18_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUES18.SelectedIndexChanged
        EsoProject_Flow.UES_wetNum(7) = cmbUES18.Text
    End Sub

    ''' <summary>
    ''' Same pattern for the single-channel combos: cmbLES2n writes LES_OnlyNum(n-1), matching the
    ''' slots SetOnly reads.
    ''' </summary>
    Private Sub cmbLES21_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES21.SelectedIndexChanged
        EsoProject_Flow.LES_OnlyNum(0) = cmbLES21.Text
    End Sub

    Private Sub cmbLES22_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES22.SelectedIndexChanged
        EsoProject_Flow.LES_OnlyNum(1) = cmbLES22.Text
    End Sub


    Private Sub cmbLES23_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES23.SelectedIndexChanged
        EsoProject_Flow.LES_OnlyNum(2) = cmbLES23.Text
    End Sub

    Private Sub cmbLES24_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES24.SelectedIndexChanged
        EsoProject_Flow.LES_OnlyNum(3) = cmbLES24.Text
    End Sub

    Private Sub cmbLES25_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES25.SelectedIndexChanged
        EsoProject_Flow.LES_OnlyNum(4) = cmbLES25.Text
    End Sub

    Private Sub cmbLES26_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES26.SelectedIndexChanged
        EsoProject_Flow.LES_OnlyNum(5) = cmbLES26.Text
    End Sub

    Private Sub cmbLES27_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES27.SelectedIndexChanged
        EsoProject_Flow.LES_OnlyNum(6) = cmbLES27.Text
    End Sub

    Private Sub cmbLES28_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES28.SelectedIndexChanged
        EsoProject_Flow.LES_OnlyNum(7) = cmbLES28.Text
    End Sub

    ''' <summary>
    ''' Resets only the in-memory settings and the controls; nothing is saved until btnEso_ok calls
    ''' AnoParameterToBinary.
    ''' </summary>
    Private Sub btneso_default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btneso_default.Click
        Call SetEso_DefaultParameter()
    End Sub

    ''' <summary>
    ''' Writes a fixed default layout into EsoProject_Flow, then pushes it to the controls through
    ''' SetMul, SetUES and SetMano. Only the slots named below change. LES_wetNum at even indexes,
    ''' LES_OnlyNum other than index 5 and UES_wetNum other than indexes 2 and 5 keep their previous
    ''' values. The single-channel controls are not refreshed, because SetOnly is not called.
    ''' </summary>
    Private Sub SetEso_DefaultParameter()
        '设置默认 的LES
        EsoProject_Flow.bLES = True
        EsoProject_Flow.LES_type = 2
        '设置默认 的LES 多通道
        EsoProject_Flow.LES_channels(1) = True
        EsoProject_Flow.LES_channels(3) = True
        EsoProject_Flow.LES_channels(5) = True
        EsoProject_Flow.LES_channels(7) = True

        EsoProject_Flow.LES_channels(0) = False
        EsoProject_Flow.LES_channels(2) = False
        EsoProject_Flow.LES_channels(4) = False
        EsoProject_Flow.LES_channels(6) = False

        EsoProject_Flow.LES_wetNum(1) = 2
        EsoProject_Flow.LES_wetNum(3) = 2
        EsoProject_Flow.LES_wetNum(5) = 2
        EsoProject_Flow.LES_wetNum(7) = 2

        ' The single-channel default keeps exactly one flag True, index 5, which corresponds to
        ' rb36 and cmbLES26, with a count of 3.
        EsoProject_Flow.LES_Onlychannels(5) = True

        EsoProject_Flow.LES_Onlychannels(0) = False
        EsoProject_Flow.LES_Onlychannels(1) = False
        EsoProject_Flow.LES_Onlychannels(2) = False
        EsoProject_Flow.LES_Onlychannels(3) = False
        EsoProject_Flow.LES_Onlychannels(4) = False
        EsoProject_Flow.LES_Onlychannels(6) = False
        EsoProject_Flow.LES_Onlychannels(7) = False

        EsoProject_Flow.LES_OnlyNum(5) = 3

        '设置测压导管    Catheter
        EsoProject_Flow.bMano = True
        EsoProject_Flow.Mano_wetNum = 10
        '设置默认    UES
        EsoProject_Flow.bUES = True
        EsoProject_Flow.UES_type = 2
        ' UES default: channels at indexes 2 and 5 (ch23 and ch26) are on, each with a count of 5,
        ' and the other six are off.
        EsoProject_Flow.UES_channels(2) = True
        EsoProject_Flow.UES_channels(5) = True

        EsoProject_Flow.UES_channels(0) = False
        EsoProject_Flow.UES_channels(1) = False
        EsoProject_Flow.UES_channels(3) = False
        EsoProject_Flow.UES_channels(4) = False
        EsoProject_Flow.UES_channels(6) = False
        EsoProject_Flow.UES_channels(7) = False

        EsoProject_Flow.UES_wetNum(2) = 5
        EsoProject_Flow.UES_wetNum(5) = 5

        ' The panels are switched here directly because SetMul's ch_LES assignment re-runs
        ' ch_LES_CheckedChanged only when bLES differs from the box. If the box was already
        ' checked, no handler would switch the panels.
        Panel1.Visible = True
        Panel3.Visible = False
        ' Set before SetMul, so if SetMul's Checked assignment fires ch_LES_CheckedChanged, that
        ' handler sees the multi-channel text. It then shows Panel1 and keeps the LES_type of 2
        ' set above.
        cmbLES_OK.Text = "多通道测定"

        Call SetMul()
        Call SetUES()
        Call SetMano()
    End Sub

    ''' <summary>
    ''' Saves the Eso settings. The form closes only if AnoParameterToBinary returns without
    ''' throwing; otherwise the message is shown and the form stays open with the edits intact.
    ''' </summary>
    Private Sub btnEso_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEso_ok.Click
        Try
            Call AnoParameterToBinary("eso")
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "General设置的事件"
    ''' <summary>
    ''' Gives the chosen font family to the channel display font that ListGeneralIndex selects,
    ''' keeping its size and style. Only indexes 8 to 12 and 15 map to a channel object; any other
    ''' index changes only the preview. txt_Example takes the family in every case, so the preview
    ''' tracks the selection.
    ''' </summary>
    Private Sub CmbFontType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFontType.SelectedIndexChanged
        Dim str_font As String = CmbFontType.Text
        Select Case ListGeneralIndex
            Case 8
                channelNumber.fFont = New Font(str_font, channelNumber.fFont.Size, channelNumber.fFont.Style)
            Case 9
                channelDynamic.fFont = New Font(str_font, channelDynamic.fFont.Size, channelDynamic.fFont.Style)
            Case 10
                channelCatheter.fFont = New Font(str_font, channelCatheter.fFont.Size, channelCatheter.fFont.Style)
            Case 11
                channelTime.fFont = New Font(str_font, channelTime.fFont.Size, channelTime.fFont.Style)
            Case 12
                channelMarkNum.fFont = New Font(str_font, channelMarkNum.fFont.Size, channelMarkNum.fFont.Style)
            Case 15
                channelTimeK.fFont = New Font(str_font, channelTimeK.fFont.Size, channelTimeK.fFont.Style)
        End Select
        txt_Example.Font = New Font(str_font, txt_Example.Font.Size, txt_Example.Font.Style)
    End Sub

    ''' <summary>
    ''' cmbFontSize.Text is converted implicitly to Integer, which rounds half to even: "10.5"
    ''' becomes 10 and "11.5" becomes 12. Fractional sizes are therefore lost before
    ''' Convert.ToSingle builds the font, and the channel mapping matches the font-family handler
    ''' above.
    ''' </summary>
    Private Sub cmbFontSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontSize.SelectedIndexChanged
        Dim i_font_size As Integer = cmbFontSize.Text
        Select Case ListGeneralIndex
            Case 8
                channelNumber.fFont = New Font(channelNumber.fFont.Name, Convert.ToSingle(i_font_size), channelNumber.fFont.Style)
            Case 9
                channelDynamic.fFont = New Font(channelDynamic.fFont.Name, Convert.ToSingle(i_font_size), channelDynamic.fFont.Style)
            Case 10
                channelCatheter.fFont = New Font(channelCatheter.fFont.Name, Convert.ToSingle(i_font_size), channelCatheter.fFont.Style)
            Case 11
                channelTime.fFont = New Font(channelTime.fFont.Name, Convert.ToSingle(i_font_size), channelTime.fFont.Style)
            Case 12
                channelMarkNum.fFont = New Font(channelMarkNum.fFont.Name, Convert.ToSingle(i_font_size), channelMarkNum.fFont.Style)
            Case 15
                channelTimeK.fFont = New Font(channelTimeK.fFont.Name, Convert.ToSingle(i_font_size), channelTimeK.fFont.Style)
        End Select
        txt_Example.Font = New Font(txt_Example.Font.Name, Convert.ToSingle(i_font_size), txt_Example.Font.Style)
    End Sub

    ''' <summary>
    ''' Apply saves the General settings and leaves the form open; OK below does the same and then
    ''' closes.
    ''' </summary>
    Private Sub btnGeneral_App_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneral_App.Click
        Call AnoParameterToBinary("general")
    End Sub

    Private Sub btnGeneral_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneral_OK.Click
        Call AnoParameterToBinary("general")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without calling AnoParameterToBinary. Font and pen changes were already written to
    ''' the channel objects and pen_size when they were chosen, so they stay in effect in memory.
    ''' </summary>
    Private Sub btnGeneral_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneral_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' pen_size takes the new width as soon as it is selected, before Apply or OK is pressed.
    ''' </summary>
    Private Sub ComBo_pen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComBo_pen.SelectedIndexChanged
        pen_size = CInt(ComBo_pen.Text)
    End Sub
#End Region

#Region "男女生理值设置事件"
    ''' <summary>
    ''' Loads the fields from Bio_Project(BioListIndex) and sets male_index to 0, so later edits in
    ''' TextBox1 and TextBox2 write back to the same entry. CheckedChanged also fires when the
    ''' button is unchecked, and the Checked test stops a switch to female from reloading the male
    ''' values.
    ''' </summary>
    Private Sub rbtn_male_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_male.CheckedChanged
        If rbtn_male.Checked = True Then
            male_index = 0
            cmbf_max.Text = Bio_Project(BioListIndex).fu_Max.ToString
            cmbf_min.Text = Bio_Project(BioListIndex).fu_Min.ToString
            cmbk_max.Text = Bio_Project(BioListIndex).k_Max.ToString
            cmbk_min.Text = Bio_Project(BioListIndex).k_Min.ToString
            cmbt_max.Text = Bio_Project(BioListIndex).Time_Max.ToString
            cmbt_min.Text = Bio_Project(BioListIndex).Time_Min.ToString
            cmbTrain_count.Text = Bio_Project(BioListIndex).Trains_Total.ToString
            TextBox1.Text = Bio_Project(BioListIndex).Time_Relax.ToString
            TextBox2.Text = Bio_Project(BioListIndex).Time_Pause.ToString
        End If
    End Sub

    ''' <summary>
    ''' Female values sit four entries after the male ones. With BioListIndex 2, the fields load
    ''' from Bio_Project(6), and male_index 4 makes the TextBox handlers write to entry 6 as well.
    ''' </summary>
    Private Sub rbtn_female_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_female.CheckedChanged
        If rbtn_female.Checked = True Then
            male_index = 4
            cmbf_max.Text = Bio_Project(BioListIndex + 4).fu_Max.ToString
            cmbf_min.Text = Bio_Project(BioListIndex + 4).fu_Min.ToString
            cmbk_max.Text = Bio_Project(BioListIndex + 4).k_Max.ToString
            cmbk_min.Text = Bio_Project(BioListIndex + 4).k_Min.ToString
            cmbt_max.Text = Bio_Project(BioListIndex + 4).Time_Max.ToString
            cmbt_min.Text = Bio_Project(BioListIndex + 4).Time_Min.ToString
            cmbTrain_count.Text = Bio_Project(BioListIndex + 4).Trains_Total.ToString
            TextBox1.Text = Bio_Project(BioListIndex + 4).Time_Relax.ToString
            TextBox2.Text = Bio_Project(BioListIndex + 4).Time_Pause.ToString
        End If
    End Sub

    ''' <summary>
    ''' Only numeric text is stored; other text stays in the box and Bio_Project is not touched.
    ''' CInt rounds half to even, so "7.5" becomes 8 and "6.5" becomes 6. The rounded text is shown
    ''' again before it goes into Time_Relax of entry BioListIndex + male_index.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        If IsNumeric(TextBox1.Text) Then
            TextBox1.Text = CInt(TextBox1.Text).ToString  ' 休息 的时间
            Bio_Project(BioListIndex + male_index).Time_Relax = CInt(TextBox1.Text)
        End If
    End Sub

    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        ' Same rounding and range rule as TextBox1, but it writes Time_Pause, which the
        ' radio-button handlers load into TextBox2.
        If IsNumeric(TextBox2.Text) Then
            TextBox2.Text = CInt(TextBox2.Text).ToString ' 暂停的时间
            Bio_Project(BioListIndex + male_index).Time_Pause = CInt(TextBox2.Text)
        End If
    End Sub
#End Region


End Class

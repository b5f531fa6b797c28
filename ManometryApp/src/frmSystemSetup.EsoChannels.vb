' Handles the setup form's biofeedback, esophageal-channel and navigation pages, and saves their
' settings as binary files in the ini folder under the application's startup path. Most control
' events write straight into the shared structures EsoProject_Flow and BioProject_Flow as the user
' edits. The Apply and OK buttons then pass a key to AnoParameterToBinary, which serializes one
' structure (EsoProject_Flow, Bio_Project or ANO_Daohang) field by field. A save writes only what
' is already in memory, so values must be stored before the save runs. iniBioParameterTrain fills
' Bio_Project, and the "bio" save writes those values.
Imports System.IO
Imports System.IO.Ports
Imports System.Web.HttpUtility
Partial Public Class frmSystemSetup

    'biofeedback set
    Private Sub iniBioParameterTrain()
        'fu train
        Bio_Project(0).fu_Max = 30
        ' Each of the eight Bio_Project entries gets fixed defaults. Under each heading the
        ' entries come in pairs: 0 and 4, 1 and 5, 2 and 6, 3 and 7. Within a pair only the
        ' maximum fields differ. Every entry shares Time_Min 5, Trains_Total 20, Time_Relax 45 and
        ' Time_Pause 3. Nothing reaches disk here; the "bio" branch of AnoParameterToBinary writes
        ' all eight entries later.
        Bio_Project(0).fu_Min = 10
        Bio_Project(0).k_Max = 10
        Bio_Project(0).k_Min = 0
        Bio_Project(0).Time_Max = 12
        Bio_Project(0).Time_Min = 5
        Bio_Project(0).Trains_Total = 20
        Bio_Project(0).Time_Relax = 45
        Bio_Project(0).Time_Pause = 3

        ' Entry 4 differs from entry 0 only in fu_Max (25 against 30) and Time_Max (10 against
        ' 12).
        Bio_Project(4).fu_Max = 25
        Bio_Project(4).fu_Min = 10
        Bio_Project(4).k_Max = 10
        Bio_Project(4).k_Min = 0
        Bio_Project(4).Time_Max = 10
        Bio_Project(4).Time_Min = 5
        Bio_Project(4).Trains_Total = 20
        Bio_Project(4).Time_Relax = 45
        Bio_Project(4).Time_Pause = 3

        'k train
        Bio_Project(1).fu_Max = 30
        Bio_Project(1).fu_Min = 10
        Bio_Project(1).k_Max = 50
        Bio_Project(1).k_Min = 10
        Bio_Project(1).Time_Max = 20
        Bio_Project(1).Time_Min = 5
        Bio_Project(1).Trains_Total = 20
        Bio_Project(1).Time_Relax = 45
        Bio_Project(1).Time_Pause = 3


        ' Entry 5 differs from entry 1 only in k_Max (40 against 50) and Time_Max (18 against 20).
        Bio_Project(5).fu_Max = 30
        Bio_Project(5).fu_Min = 10
        Bio_Project(5).k_Max = 40
        Bio_Project(5).k_Min = 10
        Bio_Project(5).Time_Max = 18
        Bio_Project(5).Time_Min = 5
        Bio_Project(5).Trains_Total = 20
        Bio_Project(5).Time_Relax = 45
        Bio_Project(5).Time_Pause = 3

        'strain

        Bio_Project(2).fu_Max = 50
        Bio_Project(2).fu_Min = 10
        ' Both k bounds are 0 for this pair, so only the fu range and the times are non-zero.
        Bio_Project(2).k_Max = 0
        Bio_Project(2).k_Min = 0
        Bio_Project(2).Time_Max = 20
        Bio_Project(2).Time_Min = 5
        Bio_Project(2).Trains_Total = 20
        Bio_Project(2).Time_Relax = 45
        Bio_Project(2).Time_Pause = 3


        ' Entry 6 differs from entry 2 only in fu_Max (40 against 50) and Time_Max (18 against
        ' 20).
        Bio_Project(6).fu_Max = 40
        Bio_Project(6).fu_Min = 10
        Bio_Project(6).k_Max = 0
        Bio_Project(6).k_Min = 0
        Bio_Project(6).Time_Max = 18
        Bio_Project(6).Time_Min = 5
        Bio_Project(6).Trains_Total = 20
        Bio_Project(6).Time_Relax = 45
        Bio_Project(6).Time_Pause = 3


        'Strain co-train
        Bio_Project(3).fu_Max = 0
        ' This pair is the reverse of the strain pair: the fu bounds are 0 and only the k range is
        ' set.
        Bio_Project(3).fu_Min = 0
        Bio_Project(3).k_Max = 10
        Bio_Project(3).k_Min = 0
        Bio_Project(3).Time_Max = 15
        Bio_Project(3).Time_Min = 5
        Bio_Project(3).Trains_Total = 20
        Bio_Project(3).Time_Relax = 45
        Bio_Project(3).Time_Pause = 3



        Bio_Project(7).fu_Max = 0
        Bio_Project(7).fu_Min = 0
        Bio_Project(7).k_Max = 10
        Bio_Project(7).k_Min = 0
        Bio_Project(7).Time_Max = 12
        Bio_Project(7).Time_Min = 5
        Bio_Project(7).Trains_Total = 20
        Bio_Project(7).Time_Relax = 45
        Bio_Project(7).Time_Pause = 3
    End Sub
    ''' <summary>
    ''' Writes the Bio_Project values to the biofeedback file. Any exception, such as a missing ini
    ''' folder, is shown in a message box and the form stays open.
    ''' </summary>
    Private Sub btnApp_bio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApp_bio.Click
        Try
            AnoParameterToBinary("bio")
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "BtnApp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_bio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel_bio.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Me.Close sits inside the Try after the save, so the form closes only when the write finished
    ''' without throwing.
    ''' </summary>
    Private Sub btnOK_bio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK_bio.Click
        Try
            AnoParameterToBinary("bio")
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "BtnApp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the flow to strain training only, with counts 4, 4 and 16. Only the BioProject_Flow
    ''' fields change; chf, chk, chfk and the cmbtrain boxes keep showing their previous state.
    ''' </summary>
    Private Sub btnbio_default2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbio_default2.Click
        BioProject_Flow.Train_fu = False
        BioProject_Flow.Train_k = False
        BioProject_Flow.Train_Strain = True
        BioProject_Flow.fu_count = 4
        BioProject_Flow.k_count = 4
        BioProject_Flow.Train_count = 16
    End Sub

    Private Sub chf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chf.Click
        ' Enabling the combo does not change fu_count; the count changes only when the user picks
        ' an entry in cmbtrain1.
        If chf.Checked = True Then
            cmbtrain1.Enabled = True
        Else
            cmbtrain1.Enabled = False
        End If
    End Sub

    Private Sub chk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk.Click
        If chk.Checked = True Then
            cmbtrain2.Enabled = True
        Else
            cmbtrain2.Enabled = False
        End If
    End Sub

    Private Sub chfk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chfk.Click
        If chfk.Checked = True Then
            cmbtrain3.Enabled = True
        Else
            cmbtrain3.Enabled = False
        End If
    End Sub

    Private Sub cmbtrain1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbtrain1.SelectedIndexChanged
        ' CInt parses the displayed text. Non-numeric text throws InvalidCastException, which this
        ' handler does not catch. Decimal text is rounded to even, so "2.5" stores 2.
        BioProject_Flow.fu_count = CInt(cmbtrain1.Text)

    End Sub

    Private Sub cmbtrain2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbtrain2.SelectedIndexChanged
        BioProject_Flow.k_count = CInt(cmbtrain2.Text)

    End Sub

    Private Sub cmbtrain3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbtrain3.SelectedIndexChanged
        BioProject_Flow.Train_count = CInt(cmbtrain3.Text)

    End Sub

    Private Sub cmbLES_OK_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLES_OK.SelectedIndexChanged
        ' The text selects the lower-sphincter measurement mode and is matched exactly. Any other
        ' text falls to Case Else, which leaves the panels and LES_type unchanged.
        Select Case cmbLES_OK.Text
            Case "单通道测定"
                ' Shows the single-choice panel (Panel3) and hides the multi-channel panel, sets
                ' LES_type to 1, then calls SetOnly.
                Panel1.Visible = False
                Me.Panel3.Visible = True
                Me.Panel3.Enabled = True
                EsoProject_Flow.LES_type = 1
                SetOnly()
            Case "多通道测定"
                ' Shows the multi-channel panel, hides Panel3, sets LES_type to 2, then calls
                ' SetMul.
                Panel1.Visible = True
                Panel1.Enabled = True
                Me.Panel3.Visible = False
                EsoProject_Flow.LES_type = 2
                SetMul()
            Case Else
        End Select

    End Sub

    Private Sub ch_LES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_LES.Click
        ' Click is raised only by the user, after CheckedChanged, so code that sets Checked keeps LES_type.
        If ch_LES.Checked Then
            ' LES_type is shared with cmbLES_OK, so the last write wins. For example, choosing the
            ' multi-channel text stores 2; a later click that clears ch_LES stores 0, and the
            ' "eso" save writes that 0.
            EsoProject_Flow.LES_type = -1
        Else
            EsoProject_Flow.LES_type = 0
        End If
    End Sub


    Private Sub ch_Wet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_Wet.Click
        ' Enables the wet-swallow count combo together with bMano. Like ch_LES this uses Click, so
        ' setting Checked from code changes neither.
        If Me.ch_Wet.Checked Then
            Me.cmbWet_num.Enabled = True
            EsoProject_Flow.bMano = True

        Else
            Me.cmbWet_num.Enabled = False
            EsoProject_Flow.bMano = False
        End If
    End Sub

    Private Sub ch_UES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_UES.Click
        ' A user click raises ch_UES_CheckedChanged first, which sets UES_type and Panel2, and
        ' then this handler sets bUES. Setting Checked from code raises only the CheckedChanged
        ' part, so bUES keeps its old value.
        If Me.ch_UES.Checked = True Then
            EsoProject_Flow.bUES = True

        Else
            EsoProject_Flow.bUES = False
        End If
    End Sub

    Private Sub btnEso_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEso_Cancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reads every channel checkbox and count combo back into EsoProject_Flow in one pass, rather
    ''' than relying on the per-control handlers. Any CInt failure jumps to the Catch, so every
    ''' field after the failing one keeps its earlier value.
    ''' </summary>
    Private Sub SetEso_parameter()
        Try
            Dim i As Integer
            ' The single-channel branch is empty, so in that mode LES_channels and LES_wetNum keep
            ' whatever the ch11–ch18 handlers last stored.
            If cmbLES_OK.Text = "单通道测定" Then
            ElseIf cmbLES_OK.Text = "多通道测定" Then
                If Me.ch11.Checked = True Then
                    EsoProject_Flow.LES_channels(0) = True
                Else
                    EsoProject_Flow.LES_channels(0) = False
                End If
                If Me.ch12.Checked = True Then
                    EsoProject_Flow.LES_channels(1) = True
                Else
                    EsoProject_Flow.LES_channels(1) = False
                End If
                If Me.ch13.Checked = True Then
                    EsoProject_Flow.LES_channels(2) = True
                Else
                    EsoProject_Flow.LES_channels(2) = False
                End If
                If Me.ch14.Checked = True Then
                    EsoProject_Flow.LES_channels(3) = True
                Else
                    EsoProject_Flow.LES_channels(3) = False
                End If
                If Me.ch15.Checked = True Then
                    EsoProject_Flow.LES_channels(4) = True
                Else
                    EsoProject_Flow.LES_channels(4) = False
                End If
                If Me.ch16.Checked = True Then
                    EsoProject_Flow.LES_channels(5) = True
                Else
                    EsoProject_Flow.LES_channels(5) = False
                End If
                If Me.ch17.Checked = True Then
                    EsoProject_Flow.LES_channels(6) = True
                Else
                    EsoProject_Flow.LES_channels(6) = False
                End If
                If Me.ch18.Checked = True Then
                    EsoProject_Flow.LES_channels(7) = True
                Else
                    EsoProject_Flow.LES_channels(7) = False
                End If
                ' Each combo's text must be an integer. Text that is empty or not a number makes
                ' CInt throw here, and the UES fields below are then never read.
                EsoProject_Flow.LES_wetNum(0) = CInt(cmbLES11.Text)
                EsoProject_Flow.LES_wetNum(1) = CInt(cmbLES12.Text)
                EsoProject_Flow.LES_wetNum(2) = CInt(cmbLES13.Text)
                EsoProject_Flow.LES_wetNum(3) = CInt(cmbLES14.Text)
                EsoProject_Flow.LES_wetNum(4) = CInt(cmbLES15.Text)
                EsoProject_Flow.LES_wetNum(5) = CInt(cmbLES16.Text)
                EsoProject_Flow.LES_wetNum(6) = CInt(cmbLES17.Text)
                EsoProject_Flow.LES_wetNum(7) = CInt(cmbLES18.Text)
            End If

            If Me.ch_Wet.Checked Then
                EsoProject_Flow.bMano = True
                ' Mano_wetNum is parsed in both branches. An unparsable cmbWet_num therefore
                ' aborts the method even when wet swallows are switched off.
                EsoProject_Flow.Mano_wetNum = CInt(cmbWet_num.Text)
            Else
                EsoProject_Flow.bMano = False
                EsoProject_Flow.Mano_wetNum = CInt(cmbWet_num.Text)
            End If

            If Me.ch_UES.Checked = True Then
                EsoProject_Flow.bUES = True

            Else
                EsoProject_Flow.bUES = False
            End If
            ' The UES checkboxes and counts are copied even when ch_UES is off. The loop further
            ' down then overwrites them.
            If Me.ch21.Checked = True Then
                EsoProject_Flow.UES_channels(0) = True
            Else
                EsoProject_Flow.UES_channels(0) = False
            End If
            If Me.ch22.Checked = True Then
                EsoProject_Flow.UES_channels(1) = True
            Else
                EsoProject_Flow.UES_channels(1) = False
            End If
            If Me.ch23.Checked = True Then
                EsoProject_Flow.UES_channels(2) = True
            Else
                EsoProject_Flow.UES_channels(2) = False
            End If
            If Me.ch24.Checked = True Then
                EsoProject_Flow.UES_channels(3) = True
            Else
                EsoProject_Flow.UES_channels(3) = False
            End If
            If Me.ch25.Checked = True Then
                EsoProject_Flow.UES_channels(4) = True
            Else
                EsoProject_Flow.UES_channels(4) = False
            End If
            If Me.ch26.Checked = True Then
                EsoProject_Flow.UES_channels(5) = True
            Else
                EsoProject_Flow.UES_channels(5) = False
            End If
            If Me.ch27.Checked = True Then
                EsoProject_Flow.UES_channels(6) = True
            Else
                EsoProject_Flow.UES_channels(6) = False
            End If
            If Me.ch28.Checked = True Then
                EsoProject_Flow.UES_channels(7) = True
            Else
                EsoProject_Flow.UES_channels(7) = False
            End If
            ' These conversions also run when UES is off, so a bad cmbUES text still raises the
            ' error before the zeroing loop is reached.
            EsoProject_Flow.UES_wetNum(0) = CInt(cmbUES11.Text)
            EsoProject_Flow.UES_wetNum(1) = CInt(cmbUES12.Text)
            EsoProject_Flow.UES_wetNum(2) = CInt(cmbUES13.Text)
            EsoProject_Flow.UES_wetNum(3) = CInt(cmbUES14.Text)
            EsoProject_Flow.UES_wetNum(4) = CInt(cmbUES15.Text)
            EsoProject_Flow.UES_wetNum(5) = CInt(cmbUES16.Text)
            EsoProject_Flow.UES_wetNum(6) = CInt(cmbUES17.Text)
            EsoProject_Flow.UES_wetNum(7) = CInt(cmbUES18.Text)
            ' With UES off, the stored state is forced to all False and 0. For example, ch21
            ' checked with cmbUES11 showing "3" still stores False and 0 at index 0.
            If Not Me.ch_UES.Checked Then
                For i = 0 To 7
                    EsoProject_Flow.UES_channels(i) = False
                    EsoProject_Flow.UES_wetNum(i) = 0
                Next
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "SetEso_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return
    End Sub

    Private Sub btnEso_App_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEso_App.Click
        Try
            ' Saves EsoProject_Flow exactly as the control handlers left it. SetEso_parameter is
            ' not called on this path.
            AnoParameterToBinary("eso")

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmbWet_num_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWet_num.SelectedIndexChanged
        ' Stores the count even while ch_Wet is unchecked. bMano, not this value, tells whether
        ' wet swallows are used.
        EsoProject_Flow.Mano_wetNum = CInt(cmbWet_num.Text)


    End Sub


    Private Sub ch11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch11.Click
        ' ch11 to ch18 map to LES_channels indexes 0 to 7, so ch1n sets index n-1. Each checkbox
        ' also enables its matching cmbLES1n. These handlers use Click, so they react only to user
        ' clicks.
        If Me.ch11.Checked = True Then
            cmbLES11.Enabled = True
            EsoProject_Flow.LES_channels(0) = True
        Else
            cmbLES11.Enabled = False
            EsoProject_Flow.LES_channels(0) = False
        End If
    End Sub
    Private Sub ch12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch12.Click
        If Me.ch12.Checked = True Then
            cmbLES12.Enabled = True
            EsoProject_Flow.LES_channels(1) = True
        Else
            cmbLES12.Enabled = False
            EsoProject_Flow.LES_channels(1) = False
        End If
    End Sub
    Private Sub ch13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch13.Click
        If Me.ch13.Checked = True Then
            cmbLES13.Enabled = True
            EsoProject_Flow.LES_channels(2) = True
        Else
            cmbLES13.Enabled = False
            EsoProject_Flow.LES_channels(2) = False
        End If
    End Sub
    Private Sub ch14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch14.Click
        If Me.ch14.Checked = True Then
            cmbLES14.Enabled = True
            EsoProject_Flow.LES_channels(3) = True
        Else
            cmbLES14.Enabled = False
            EsoProject_Flow.LES_channels(3) = False
        End If
    End Sub
    Private Sub ch15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch15.Click
        If Me.ch15.Checked = True Then
            cmbLES15.Enabled = True
            EsoProject_Flow.LES_channels(4) = True
        Else
            cmbLES15.Enabled = False
            EsoProject_Flow.LES_channels(4) = False
        End If
    End Sub
    Private Sub ch16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch16.Click
        If Me.ch16.Checked = True Then
            cmbLES16.Enabled = True
            EsoProject_Flow.LES_channels(5) = True
        Else
            cmbLES16.Enabled = False
            EsoProject_Flow.LES_channels(5) = False
        End If
    End Sub
    Private Sub ch17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch17.Click
        If Me.ch17.Checked = True Then
            cmbLES17.Enabled = True
            EsoProject_Flow.LES_channels(6) = True
        Else
            cmbLES17.Enabled = False
            EsoProject_Flow.LES_channels(6) = False
        End If
    End Sub
    Private Sub ch18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch18.Click
        If Me.ch18.Checked = True Then
            cmbLES18.Enabled = True
            EsoProject_Flow.LES_channels(7) = True
        Else
            cmbLES18.Enabled = False
            EsoProject_Flow.LES_channels(7) = False
        End If
    End Sub
    Private Sub ch21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch21.CheckedChanged
        ' ch21 to ch28 map to UES_channels indexes 0 to 7 and enable cmbUES11 to cmbUES18. Because
        ' these use CheckedChanged, setting Checked from code updates the array too.
        If Me.ch21.Checked = True Then
            cmbUES11.Enabled = True
            EsoProject_Flow.UES_channels(0) = True
        Else
            cmbUES11.Enabled = False
            EsoProject_Flow.UES_channels(0) = False
        End If
    End Sub

    Private Sub ch22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch22.CheckedChanged
        If Me.ch22.Checked = True Then
            cmbUES12.Enabled = True
            EsoProject_Flow.UES_channels(1) = True
        Else
            cmbUES12.Enabled = False
            EsoProject_Flow.UES_channels(1) = False
        End If
    End Sub

    Private Sub ch23_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch23.CheckedChanged
        If Me.ch23.Checked = True Then
            cmbUES13.Enabled = True
            EsoProject_Flow.UES_channels(2) = True
        Else
            cmbUES13.Enabled = False
            EsoProject_Flow.UES_channels(2) = False
        End If
    End Sub

    Private Sub ch24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch24.CheckedChanged
        If Me.ch24.Checked = True Then
            cmbUES14.Enabled = True
            EsoProject_Flow.UES_channels(3) = True
        Else
            cmbUES14.Enabled = False
            EsoProject_Flow.UES_channels(3) = False
        End If
    End Sub

    Private Sub ch25_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch25.CheckedChanged
        If Me.ch25.Checked = True Then
            cmbUES15.Enabled = True
            EsoProject_Flow.UES_channels(4) = True
        Else
            cmbUES15.Enabled = False
            EsoProject_Flow.UES_channels(4) = False
        End If
    End Sub

    Private Sub ch26_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch26.CheckedChanged
        If Me.ch26.Checked = True Then
            cmbUES16.Enabled = True
            EsoProject_Flow.UES_channels(5) = True
        Else
            cmbUES16.Enabled = False
            EsoProject_Flow.UES_channels(5) = False
        End If
    End Sub

    Private Sub ch27_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch27.CheckedChanged
        If Me.ch27.Checked = True Then
            cmbUES17.Enabled = True
            EsoProject_Flow.UES_channels(6) = True
        Else
            cmbUES17.Enabled = False
            EsoProject_Flow.UES_channels(6) = False
        End If
    End Sub

    Private Sub ch28_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch28.CheckedChanged
        If Me.ch28.Checked = True Then
            cmbUES18.Enabled = True
            EsoProject_Flow.UES_channels(7) = True
        Else
            cmbUES18.Enabled = False
            EsoProject_Flow.UES_channels(7) = False
        End If
    End Sub

    Private Sub rb31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb31.CheckedChanged
        Dim i As Integer
        ' Each rb3n handler rewrites all eight LES_Onlychannels entries, making index n-1 the only
        ' True one. For example, picking rb33 and then rb31 leaves True at index 0 and False
        ' elsewhere.
        If rb31.Checked Then
            cmbLES21.Enabled = True
            For i = 0 To 7
                If i = 0 Then
                    EsoProject_Flow.LES_Onlychannels(i) = True
                Else
                    EsoProject_Flow.LES_Onlychannels(i) = False
                End If
            Next
        Else
            ' The unchecked branch only disables the combo and leaves LES_Onlychannels alone.
            ' Whichever order the sibling events run in, the newly checked button's rewrite is the
            ' one that stays.
            cmbLES21.Enabled = False
        End If
    End Sub

    Private Sub rb32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb32.CheckedChanged
        Dim i As Integer
        If rb32.Checked Then
            cmbLES22.Enabled = True
            For i = 0 To 7
                If i = 1 Then
                    EsoProject_Flow.LES_Onlychannels(i) = True
                Else
                    EsoProject_Flow.LES_Onlychannels(i) = False
                End If
            Next

        Else
            cmbLES22.Enabled = False
        End If
    End Sub

    Private Sub rb33_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb33.CheckedChanged
        Dim i As Integer
        If rb33.Checked Then
            cmbLES23.Enabled = True
            For i = 0 To 7
                If i = 2 Then
                    EsoProject_Flow.LES_Onlychannels(i) = True
                Else
                    EsoProject_Flow.LES_Onlychannels(i) = False
                End If
            Next

        Else
            cmbLES23.Enabled = False
        End If
    End Sub

    Private Sub rb34_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb34.CheckedChanged
        Dim i As Integer
        If rb34.Checked Then
            cmbLES24.Enabled = True
            For i = 0 To 7
                If i = 3 Then
                    EsoProject_Flow.LES_Onlychannels(i) = True
                Else
                    EsoProject_Flow.LES_Onlychannels(i) = False
                End If
            Next

        Else
            cmbLES24.Enabled = False
        End If
    End Sub

    Private Sub rb35_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb35.CheckedChanged
        Dim i As Integer
        If rb35.Checked Then
            cmbLES25.Enabled = True
            For i = 0 To 7
                If i = 4 Then
                    EsoProject_Flow.LES_Onlychannels(i) = True
                Else
                    EsoProject_Flow.LES_Onlychannels(i) = False
                End If
            Next

        Else
            cmbLES25.Enabled = False
        End If
    End Sub

    Private Sub rb36_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb36.CheckedChanged
        Dim i As Integer
        If rb36.Checked Then
            cmbLES26.Enabled = True
            For i = 0 To 7
                If i = 5 Then
                    EsoProject_Flow.LES_Onlychannels(i) = True
                Else
                    EsoProject_Flow.LES_Onlychannels(i) = False
                End If
            Next

        Else
            cmbLES26.Enabled = False
        End If
    End Sub

    Private Sub rb37_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb37.CheckedChanged
        Dim i As Integer
        If rb37.Checked Then
            cmbLES27.Enabled = True
            For i = 0 To 7
                If i = 6 Then
                    EsoProject_Flow.LES_Onlychannels(i) = True
                Else
                    EsoProject_Flow.LES_Onlychannels(i) = False
                End If
            Next

        Else
            cmbLES27.Enabled = False
        End If
    End Sub

    Private Sub rb38_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb38.CheckedChanged
        Dim i As Integer
        If rb38.Checked Then
            cmbLES28.Enabled = True
            For i = 0 To 7
                If i = 7 Then
                    EsoProject_Flow.LES_Onlychannels(i) = True
                Else
                    EsoProject_Flow.LES_Onlychannels(i) = False
                End If
            Next

        Else
            cmbLES28.Enabled = False
        End If
    End Sub

    Private Sub btn_anoCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_anoCancel.Click
        ' Closing does not undo anything. Values the handlers already wrote into the shared
        ' structures stay in memory; they just are not saved.
        Me.Close()
    End Sub

    Private Sub btn_anoApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_anoApp.Click
        ' There is no Try here, so an I/O exception from the save propagates out of the click
        ' handler.
        AnoParameterToBinary("ano")
    End Sub


    ''' <summary>
    ''' The key picks which structure is written: "ano", "eso", "bio" or "general". Any other key
    ''' writes nothing. BinaryWriter chooses each Write overload from the field's declared type, so
    ''' any reader must read the same types in the same order.
    ''' </summary>
    Private Sub AnoParameterToBinary(ByVal str_App As String)
        Dim i As Integer
        Dim binaryWriter As BinaryWriter

        Select Case str_App
            Case "ano"
                ' Deleting first means the navigation file holds only the bytes written by this
                ' call.
                If File.Exists(Application.StartupPath & "\ini\ano_daohang.a") Then File.Delete(Application.StartupPath & "\ini\ano_daohang.a")
                binaryWriter = New BinaryWriter(File.Open(Application.StartupPath & "\ini\ano_daohang.a", FileMode.OpenOrCreate))
                ' Three ANO_Daohang records of seven fields each are written back to back, 21
                ' values in total.
                For i = 0 To 2
                    binaryWriter.Write(ANO_Daohang(i).TrainStrain)
                    binaryWriter.Write(ANO_Daohang(i).TrainSquezze)
                    binaryWriter.Write(ANO_Daohang(i).TrainRAIR)
                    binaryWriter.Write(ANO_Daohang(i).TrainSession)
                    binaryWriter.Write(ANO_Daohang(i).Train_SquezzeCount)
                    binaryWriter.Write(ANO_Daohang(i).Train_StrainCount)
                    binaryWriter.Write(ANO_Daohang(i).Train_RelaxTime)
                Next
                binaryWriter.Close()
                Exit Sub
            Case "eso"
                ' The layout is bLES, LES_type, four blocks of eight (LES channels, LES counts,
                ' single-choice flags, single-choice counts), then bMano, Mano_wetNum, bUES,
                ' UES_type and two blocks of eight for UES. That is 2 + 32 + 4 + 16 = 54 values.
                binaryWriter = New BinaryWriter(File.Open(Application.StartupPath & "\ini\EsoProject001.e", FileMode.OpenOrCreate))
                binaryWriter.Write(EsoProject_Flow.bLES)
                binaryWriter.Write(EsoProject_Flow.LES_type)
                For i = 0 To 7
                    binaryWriter.Write(EsoProject_Flow.LES_channels(i))
                Next
                For i = 0 To 7
                    binaryWriter.Write(EsoProject_Flow.LES_wetNum(i))
                Next
                For i = 0 To 7
                    binaryWriter.Write(EsoProject_Flow.LES_Onlychannels(i))
                Next
                For i = 0 To 7
                    binaryWriter.Write(EsoProject_Flow.LES_OnlyNum(i))
                Next
                binaryWriter.Write(EsoProject_Flow.bMano)
                binaryWriter.Write(EsoProject_Flow.Mano_wetNum)
                binaryWriter.Write(EsoProject_Flow.bUES)
                binaryWriter.Write(EsoProject_Flow.UES_type)
                For i = 0 To 7
                    binaryWriter.Write(EsoProject_Flow.UES_channels(i))
                Next
                For i = 0 To 7
                    binaryWriter.Write(EsoProject_Flow.UES_wetNum(i))
                Next
                binaryWriter.Close()
                Exit Sub
            Case "bio"
                binaryWriter = New BinaryWriter(File.Open(Application.StartupPath & "\ini\Bioproject001.b", FileMode.OpenOrCreate))
                ' Write(String) stores a length prefix before the text, so a reader can use
                ' ReadString to get this header before the records.
                binaryWriter.Write("Biofeedback version 1.0.0")
                ' Eight records of nine fields each follow the header, 72 values in all, in the
                ' order the fields are listed.
                For i = 0 To 7
                    binaryWriter.Write(Bio_Project(i).fu_Max)
                    binaryWriter.Write(Bio_Project(i).fu_Min)
                    binaryWriter.Write(Bio_Project(i).k_Max)
                    binaryWriter.Write(Bio_Project(i).k_Min)
                    binaryWriter.Write(Bio_Project(i).Time_Max)
                    binaryWriter.Write(Bio_Project(i).Time_Min)
                    binaryWriter.Write(Bio_Project(i).Trains_Total)
                    binaryWriter.Write(Bio_Project(i).Time_Relax)
                    binaryWriter.Write(Bio_Project(i).Time_Pause)
                Next
                binaryWriter.Close()
                Exit Sub
            Case "general"
                ' This key hands off to WriteGeneralTofile instead of writing anything here.
                WriteGeneralTofile()

        End Select

    End Sub

    Private Sub btn_anoOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_anoOK.Click
        ' The form closes only if the save returns normally; an exception skips Me.Close.
        AnoParameterToBinary("ano")
        Me.Close()
    End Sub

    Private Sub ch_UES_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_UES.CheckedChanged
        ' UES_type is -1 when UES is on and 0 when off, mirroring the LES_type values set by
        ' ch_LES. Panel2 holds the UES channel controls and is enabled to match. This runs on
        ' changes made from code as well.
        If Me.ch_UES.Checked Then
            EsoProject_Flow.UES_type = -1
            Me.Panel2.Enabled = True
        Else
            EsoProject_Flow.UES_type = 0
            Me.Panel2.Enabled = False
        End If
    End Sub


End Class

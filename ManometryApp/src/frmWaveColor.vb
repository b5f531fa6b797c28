''' <summary>
''' Lets the user choose colours for the eight channel traces, the background and the text, kept
''' both in the shared WaveClr array and in a ten-line ini file under the application folder. On
''' load, iniWaveColor refreshes WaveClr from the file when the file exists, then copies each entry
''' onto its button's BackColor. The buttons then hold the pending choices, and each colour button
''' edits only itself through WaveColor. OK runs SetWaveColor, which writes the buttons back to the
''' file and to WaveClr in the same order, while Cancel leaves both unchanged.
''' </summary>
Public Class frmWaveColor

    Private Sub frmWaveColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniWaveColor()
    End Sub

    ''' <summary>
    ''' Reads one ARGB integer per line into WaveClr(0) through WaveClr(9). A missing line or a
    ''' non-numeric line raises an exception that is shown in a message box; entries read before it
    ''' stay in WaveClr, and the buttons are not assigned.
    ''' </summary>
    Private Sub iniWaveColor()
        Try
            If IO.File.Exists(Application.StartupPath + "\ini\iniWaveColor.ini") = True Then
                Dim objlinerd As IO.StreamReader
                objlinerd = IO.File.OpenText(Application.StartupPath + "\ini\iniWaveColor.ini")
                Try

                ' Do...Loop While runs the body before testing, so starting at 0 and stopping
                ' after 9 reads exactly ten lines; for example, a line holding -16777216 yields
                ' opaque black through FromArgb.
                Dim positionValue As Integer = 0
                positionValue = 0
                Do
                    WaveClr(positionValue) = System.Drawing.Color.FromArgb(CInt(objlinerd.ReadLine.ToString()))
                    positionValue += 1
                Loop While positionValue <= 9

                Finally
                    ' Runs even when a line fails to parse, so the reader is closed before the
                    ' outer Catch reports the error.
                    objlinerd.Close()
                End Try
            End If

            ' Indices 0 to 7 are the channel traces, 8 the background and 9 the
            ' catheter-position text. SetWaveColor uses the same order. Without the file the
            ' buttons show the colours in use.
            BtnColor1.BackColor = WaveClr(0)
            BtnColor2.BackColor = WaveClr(1)
            BtnColor3.BackColor = WaveClr(2)
            BtnColor4.BackColor = WaveClr(3)
            BtnColor5.BackColor = WaveClr(4)
            BtnColor6.BackColor = WaveClr(5)
            BtnColor7.BackColor = WaveClr(6)
            BtnColor8.BackColor = WaveClr(7)
            btnBackColor.BackColor = WaveClr(WaveColorIndex.Background)
            btnFontColor.BackColor = WaveClr(9)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "iniWaveColor_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BtnColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColor1.Click
        WaveColor(BtnColor1)
    End Sub
    ''' <summary>
    ''' Shared by all ten colour buttons: the dialog opens on the button's current colour, and the
    ''' colour it returns is stored only in that button's BackColor, where SetWaveColor later reads
    ''' it.
    ''' </summary>
    Private Sub WaveColor(ByVal btn As Button)
        Try
            ColorDlg.Color = btn.BackColor
            ColorDlg.ShowDialog()
            btn.BackColor = ColorDlg.Color
        Catch ex As Exception
            MessageBox.Show(ex.Message, "WaveColor_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BtnColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColor2.Click
        WaveColor(BtnColor2)
    End Sub

    Private Sub BtnColor3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColor3.Click
        WaveColor(BtnColor3)
    End Sub

    Private Sub BtnColor4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColor4.Click
        WaveColor(BtnColor4)
    End Sub

    Private Sub BtnColor5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColor5.Click
        WaveColor(BtnColor5)
    End Sub

    Private Sub BtnColor6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColor6.Click
        WaveColor(BtnColor6)
    End Sub

    Private Sub BtnColor7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColor7.Click
        WaveColor(BtnColor7)
    End Sub

    Private Sub BtnColor8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColor8.Click
        WaveColor(BtnColor8)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing without SetWaveColor discards the button edits, because the next load rebuilds
        ' the buttons from WaveClr or the file.
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SetWaveColor()
    End Sub
    Private Sub SetWaveColor()
        Try
            ' Deleting and recreating the file ensures it holds only the ten lines written below.
            If IO.File.Exists(Application.StartupPath + "\ini\iniWaveColor.ini") = True Then
                IO.File.Delete(Application.StartupPath + "\ini\iniWaveColor.ini")
            End If

            Dim objLineW As IO.StreamWriter
            objLineW = IO.File.CreateText(Application.StartupPath + "\ini\iniWaveColor.ini")

            ' The write order must match the read order in iniWaveColor, one colour per line.
            ' ToArgb writes a signed integer, so opaque white is stored as -1.
            objLineW.WriteLine(BtnColor1.BackColor.ToArgb)
            objLineW.WriteLine(BtnColor2.BackColor.ToArgb)
            objLineW.WriteLine(BtnColor3.BackColor.ToArgb)
            objLineW.WriteLine(BtnColor4.BackColor.ToArgb)
            objLineW.WriteLine(BtnColor5.BackColor.ToArgb)
            objLineW.WriteLine(BtnColor6.BackColor.ToArgb)
            objLineW.WriteLine(BtnColor7.BackColor.ToArgb)
            objLineW.WriteLine(BtnColor8.BackColor.ToArgb)
            objLineW.WriteLine(btnBackColor.BackColor.ToArgb)
            objLineW.WriteLine(btnFontColor.BackColor.ToArgb)

            objLineW.Close()

            ' WaveClr is updated only after every line is written and the file is closed, so a
            ' write that throws leaves the in-memory colours unchanged.
            WaveClr(0) = BtnColor1.BackColor
            WaveClr(1) = BtnColor2.BackColor
            WaveClr(2) = BtnColor3.BackColor
            WaveClr(3) = BtnColor4.BackColor
            WaveClr(4) = BtnColor5.BackColor
            WaveClr(5) = BtnColor6.BackColor
            WaveClr(6) = BtnColor7.BackColor
            WaveClr(7) = BtnColor8.BackColor
            WaveClr(WaveColorIndex.Background) = btnBackColor.BackColor
            WaveClr(9) = btnFontColor.BackColor

            ' The form closes only after a successful save; on an error the Catch keeps it open
            ' with the edits still on the buttons.
            MessageBox.Show("配置成功！")
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SetWaveColor_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackColor.Click
        WaveColor(btnBackColor)
    End Sub

    Private Sub btnFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontColor.Click
        WaveColor(btnFontColor)
    End Sub
End Class

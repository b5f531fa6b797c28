' Lets the user give each of eight catheter channels one of two roles, and saves the choice to a
' per-catheter ini file. On load, Veriable reads the saved file into the shared BioCatheter and
' GetCatheterStatus arrays and the fmark/gmark flags. iniGBVariable then restores the radio
' buttons and disables the groups of channels that ChannelsStatus marks off, and DrawCatheter
' paints one dot per channel. Most radio clicks update the flags, cascade checks to neighbouring
' channels and redraw. The OK button reads the buttons back into BioCatheter through GetRB and
' rewrites the file in the line order Veriable expects.
Imports System.IO
Public Class frmBioCatheterSetup
    ''' <summary>
    ''' Number of nonzero channel entries read by Veriable, and also the next free index in
    ''' BioCatheterChild. iniGBVariable compares it with CurrentRunChannels. It starts at 0 for each
    ''' form instance, so a missing file leaves it at 0.
    ''' </summary>
    Dim GetChannels As Integer = 0
    ''' <summary>
    ''' Per-channel flags, index 0..7, set when a channel holds value 2, the role chosen with the
    ''' RBn1 buttons. DrawCatheter does not read them.
    ''' </summary>
    Dim fmark(7) As Boolean
    ''' <summary>
    ''' Per-channel flags set when a channel holds value 1, the role chosen with the RBn2 buttons.
    ''' DrawCatheter paints an enabled channel green when its flag is set and red otherwise.
    ''' </summary>
    Dim gmark(7) As Boolean
    ''' <summary>
    ''' Drawing target for DrawCatheter. It is created from PictureBox1 on load and swapped for the
    ''' paint event's Graphics inside PictureBox1_Paint.
    ''' </summary>
    Dim gg As Graphics

    ''' <summary>
    ''' GetRB first copies the checked buttons into BioCatheter. The file is then recreated with a
    ''' header line, eight BioCatheter lines from channel 7 down to 0, and eight ChannelsStatus
    ''' lines from channel 0 up to 7. Veriable reads exactly this order, so changing one side means
    ''' changing the other. Any exception shows its message and the form stays open.
    ''' </summary>
    Private Sub btn_Catheter_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Catheter_OK.Click
        Try
            GetRB()
            ' The path is StartupPath\ini\ followed by strCatheterName and "Set.ini", the same
            ' path Veriable reads.
            If File.Exists(Application.StartupPath + "\ini\" & strCatheterName + "Set.ini") Then
                File.Delete(Application.StartupPath + "\ini\" & strCatheterName + "Set.ini")
            End If
            Dim iniCatheter As StreamWriter = File.CreateText(Application.StartupPath + "\ini\" & strCatheterName + "Set.ini")
            ' Header line only; Veriable reads it into strCatheter to step past it and ignores its
            ' content.
            iniCatheter.WriteLine("生物反馈腹部、括约肌导管配置")
            Dim i As Integer
            ' Reverse order, so the first data line is channel 7. Example: channels 0..7 holding
            ' 1,1,1,0,0,0,2,2 are written as 2,2,0,0,0,1,1,1.
            For i = 7 To 0 Step -1
                iniCatheter.WriteLine(BioCatheter(i).ToString)
            Next
            ' ToString on ChannelsStatus gives "True" or "False", the only two strings Veriable
            ' recognises when it reads them back into GetCatheterStatus.
            For i = 0 To 7
                iniCatheter.WriteLine(ChannelsStatus(i).ToString)
            Next

            iniCatheter.Close()
            MessageBox.Show("导管配置成功！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "导管通道设置_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Maps each enabled group's buttons into BioCatheter for channel n-1: RBn1 gives 2 and RBn2
    ''' gives 1. A disabled group, or one with neither button checked, leaves its entry unchanged. A
    ''' channel zeroed by iniGBVariable therefore stays 0 in the saved file.
    ''' </summary>
    Private Sub GetRB()
        Try
            If GP1.Enabled = True Then
                If RB11.Checked = True Then
                    BioCatheter(0) = 2
                End If
                If RB12.Checked = True Then
                    BioCatheter(0) = 1
                End If
            End If
            If GP2.Enabled = True Then
                If RB21.Checked = True Then
                    BioCatheter(1) = 2
                End If
                If RB22.Checked = True Then
                    BioCatheter(1) = 1
                End If
            End If
            If GP3.Enabled = True Then
                If RB31.Checked = True Then
                    BioCatheter(2) = 2
                End If
                If RB32.Checked = True Then
                    BioCatheter(2) = 1
                End If
            End If
            If GP4.Enabled = True Then
                If RB41.Checked = True Then
                    BioCatheter(3) = 2
                End If
                If RB42.Checked = True Then
                    BioCatheter(3) = 1
                End If
            End If
            If GP5.Enabled = True Then
                If RB51.Checked = True Then
                    BioCatheter(4) = 2
                End If
                If RB52.Checked = True Then
                    BioCatheter(4) = 1
                End If
            End If
            If GP6.Enabled = True Then
                If RB61.Checked = True Then
                    BioCatheter(5) = 2
                End If
                If RB62.Checked = True Then
                    BioCatheter(5) = 1
                End If
            End If
            If GP7.Enabled = True Then
                If RB71.Checked = True Then
                    BioCatheter(6) = 2
                End If
                If RB72.Checked = True Then
                    BioCatheter(6) = 1
                End If
            End If
            If GP8.Enabled = True Then
                If RB81.Checked = True Then
                    BioCatheter(7) = 2
                End If
                If RB82.Checked = True Then
                    BioCatheter(7) = 1
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "iniRB_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Veriable must fill BioCatheter and GetChannels before iniGBVariable
    ''' checks buttons from them, and gg must exist before DrawCatheter runs.
    ''' </summary>
    Private Sub frmBioCatheterSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Veriable()
        iniGBVariable()
        ' Anything drawn through a CreateGraphics object outside a paint event is lost on the next
        ' repaint, which is why both Paint handlers redraw.
        gg = PictureBox1.CreateGraphics()
        If ChannelsStatus(0) = True Then
            GP1.Enabled = True
        Else
            GP1.Enabled = False
        End If
        If ChannelsStatus(1) = True Then
            GP2.Enabled = True
        Else
            GP2.Enabled = False
        End If
        If ChannelsStatus(2) = True Then
            GP3.Enabled = True
        Else
            GP3.Enabled = False
        End If
        If ChannelsStatus(3) = True Then
            GP4.Enabled = True
        Else
            GP4.Enabled = False
        End If
        If ChannelsStatus(4) = True Then
            GP5.Enabled = True
        Else
            GP5.Enabled = False
        End If
        If ChannelsStatus(5) = True Then
            GP6.Enabled = True
        Else
            GP6.Enabled = False
        End If
        If ChannelsStatus(6) = True Then
            GP7.Enabled = True
        Else
            GP7.Enabled = False
        End If
        If ChannelsStatus(7) = True Then
            GP8.Enabled = True
        Else
            GP8.Enabled = False
        End If
        ' Clears RB12 when channel 0's group is disabled and RB81 when channel 7's is. These are
        ' the end buttons that the second-role and first-role cascades check.
        If GP1.Enabled = False Then RB12.Checked = False
        If GP8.Enabled = False Then RB81.Checked = False
        DrawCatheter()
    End Sub

    Private Sub Veriable()
        Try
            Dim i As Integer = 0

            If File.Exists(Application.StartupPath + "\ini\" & strCatheterName + "Set.ini") Then
                Using Sr As StreamReader = File.OpenText(Application.StartupPath + "\ini\" & strCatheterName + "Set.ini")
                Dim strCatheter As String = Sr.ReadLine.ToString
                For i = 7 To 0 Step -1
                    ' ReadLine returns Nothing at end of file, so a file with too few lines makes
                    ' ToString throw. The catch then shows the message, and the remaining entries
                    ' keep their previous values.
                    BioCatheter(i) = Sr.ReadLine.ToString
                    If BioCatheter(i) <> "0" Then
                        ' ReDim Preserve grows the array by one each time and keeps earlier
                        ' entries in read order, highest channel first.
                        ReDim Preserve BioCatheterChild(GetChannels)
                        BioCatheterChild(GetChannels) = BioCatheter(i)
                        GetChannels += 1
                        ' A nonzero value other than 1 or 2 is still counted, but leaves both
                        ' flags as they were.
                        If BioCatheter(i) = 1 Then
                            gmark(i) = True
                            fmark(i) = False
                        ElseIf BioCatheter(i) = 2 Then
                            gmark(i) = False
                            fmark(i) = True
                        End If
                    Else
                        gmark(i) = False
                        fmark(i) = False
                    End If
                Next
                For i = 0 To 7
                    Dim strstatus As String = Sr.ReadLine.ToString
                    ' Any line other than exactly "True" or "False" leaves that GetCatheterStatus
                    ' entry unchanged.
                    If strstatus = "True" Then
                        GetCatheterStatus(i) = True
                    ElseIf strstatus = "False" Then
                        GetCatheterStatus(i) = False
                    End If
                Next
                Sr.Close()
                End Using
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Variable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub iniGBVariable()
        Try
            ' Buttons are restored only when the saved count of configured channels equals
            ' CurrentRunChannels; otherwise they keep their designer state. Example: 5 nonzero
            ' lines with CurrentRunChannels = 5 restores them, while CurrentRunChannels = 4 skips
            ' this block.
            If CurrentRunChannels = GetChannels Then
                ' Value 1 checks the second button of the pair and value 2 the first, the inverse
                ' of GetRB's mapping.
                If BioCatheter(0) = 1 Then
                    RB12.Checked = True

                ElseIf BioCatheter(0) = 2 Then
                    RB11.Checked = True

                End If
                If BioCatheter(1) = 1 Then
                    RB22.Checked = True

                ElseIf BioCatheter(1) = 2 Then
                    RB21.Checked = True

                End If
                If BioCatheter(2) = 1 Then
                    RB32.Checked = True

                ElseIf BioCatheter(2) = 2 Then
                    RB31.Checked = True

                End If
                If BioCatheter(3) = 1 Then
                    RB42.Checked = True

                ElseIf BioCatheter(3) = 2 Then
                    RB41.Checked = True

                End If
                If BioCatheter(4) = 1 Then
                    RB52.Checked = True

                ElseIf BioCatheter(4) = 2 Then
                    RB51.Checked = True

                End If
                If BioCatheter(5) = 1 Then
                    RB62.Checked = True

                ElseIf BioCatheter(5) = 2 Then
                    RB61.Checked = True

                End If
                If BioCatheter(6) = 1 Then
                    RB72.Checked = True

                ElseIf BioCatheter(6) = 2 Then
                    RB71.Checked = True

                End If
                If BioCatheter(7) = 1 Then
                    RB82.Checked = True

                ElseIf BioCatheter(7) = 2 Then
                    RB81.Checked = True

                End If
            End If
            ' Runs whether or not the counts matched. Disabled channels get BioCatheter 0, and
            ' GetRB then leaves that 0 in place, so the saved file records them as unused.
            If ChannelsStatus(0) = True Then
                GP1.Enabled = True
            Else
                GP1.Enabled = False
                BioCatheter(0) = 0
            End If
            If ChannelsStatus(1) = True Then
                GP2.Enabled = True
            Else
                GP2.Enabled = False
                BioCatheter(1) = 0
            End If
            If ChannelsStatus(2) = True Then
                GP3.Enabled = True
            Else
                GP3.Enabled = False
                BioCatheter(2) = 0
            End If
            If ChannelsStatus(3) = True Then
                GP4.Enabled = True
            Else
                GP4.Enabled = False
                BioCatheter(3) = 0
            End If
            If ChannelsStatus(4) = True Then
                GP5.Enabled = True
            Else
                GP5.Enabled = False
                BioCatheter(4) = 0
            End If
            If ChannelsStatus(5) = True Then
                GP6.Enabled = True
            Else
                GP6.Enabled = False
                BioCatheter(5) = 0
            End If
            If ChannelsStatus(6) = True Then
                GP7.Enabled = True
            Else
                GP7.Enabled = False
                BioCatheter(6) = 0
            End If
            If ChannelsStatus(7) = True Then
                GP8.Enabled = True
            Else
                GP8.Enabled = False
                BioCatheter(7) = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "iniVariable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btn_Catheter_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Catheter_Close.Click
        Me.Close()
    End Sub

    Private Sub RB81_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB81.Click
        ' Channel 7's first-role button affects only channel 7 and does not cascade.
        If RB81.Checked = True Then
            fmark(7) = True
            gmark(7) = False
        Else
            fmark(7) = False
        End If
        DrawCatheter()
    End Sub

    Private Sub RB71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB71.Click
        ' Checking a first-role button at channel n also checks every first-role button above it,
        ' up to RB81. It sets fmark and clears gmark over the same range, so first-role channels
        ' form a block ending at channel 7. The flags of the cascaded channels are set here
        ' directly because assigning Checked in code does not raise Click, so their handlers never
        ' run.
        If RB71.Checked = True Then
            RB81.Checked = True
            fmark(6) = True
            gmark(6) = False
            fmark(7) = True
            gmark(7) = False
        Else
            fmark(6) = False
            gmark(6) = True
        End If
        DrawCatheter()
    End Sub

    Private Sub RB61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB61.Click
        If RB61.Checked = True Then
            RB71.Checked = True
            RB81.Checked = True
            Dim i As Integer
            For i = 5 To 7
                fmark(i) = True
                gmark(i) = False
            Next
        Else
            fmark(5) = False
            gmark(5) = True
        End If
        DrawCatheter()
    End Sub

    Private Sub RB51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB51.Click
        If RB51.Checked = True Then
            RB71.Checked = True
            RB81.Checked = True
            RB61.Checked = True
            Dim i As Integer
            For i = 4 To 7
                fmark(i) = True
                gmark(i) = False
            Next
        Else
            fmark(4) = False
            gmark(4) = True
        End If
        DrawCatheter()
    End Sub

    Private Sub RB41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB41.Click
        If RB41.Checked = True Then
            RB71.Checked = True
            RB81.Checked = True
            RB61.Checked = True
            RB51.Checked = True
            Dim i As Integer
            For i = 3 To 7
                fmark(i) = True
                gmark(i) = False
            Next
        Else
            fmark(3) = False
            gmark(3) = True
        End If
        DrawCatheter()
    End Sub

    Private Sub RB31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB31.Click
        If RB31.Checked = True Then
            RB71.Checked = True
            RB81.Checked = True
            RB61.Checked = True
            RB51.Checked = True
            RB41.Checked = True
            Dim i As Integer
            For i = 2 To 7
                fmark(i) = True
                gmark(i) = False
            Next
        Else
            fmark(2) = False
            gmark(2) = True
        End If
        DrawCatheter()
    End Sub

    Private Sub RB21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB21.Click
        If RB21.Checked = True Then
            RB71.Checked = True
            RB81.Checked = True
            RB61.Checked = True
            RB51.Checked = True
            RB41.Checked = True
            RB31.Checked = True
            Dim i As Integer
            For i = 1 To 7
                fmark(i) = True
                gmark(i) = False
            Next
        Else
            fmark(1) = False
            gmark(1) = True
        End If
        DrawCatheter()
    End Sub

    Private Sub RB11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB11.Click
        ' Starting from channel 0, the cascade covers all eight channels.
        If RB11.Checked = True Then
            RB71.Checked = True
            RB81.Checked = True
            RB61.Checked = True
            RB51.Checked = True
            RB41.Checked = True
            RB31.Checked = True
            RB21.Checked = True
            Dim i As Integer
            For i = 0 To 7
                fmark(i) = True
                gmark(i) = False
            Next
        Else
            fmark(0) = False
            gmark(0) = True
        End If
        DrawCatheter()
    End Sub
    '分割线
    Private Sub RB82_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB82.Click
        ' Channel 7's second-role button sets only gmark(7) and does not cascade.
        If RB82.Checked = True Then
            gmark(7) = True
        Else
            gmark(7) = False
        End If
        DrawCatheter()
    End Sub

    Private Sub RB72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB72.Click
        ' The second-role cascade runs downward: checking at channel n checks RB12 up to RBn2 and
        ' sets gmark 0..n, so these channels form a block starting at channel 0. fmark is not
        ' cleared for the cascaded channels. Example: clicking RB42 (channel 3) sets gmark 0..3
        ' and checks RB12, RB22 and RB32.
        If RB72.Checked = True Then
            RB72.Checked = True
            RB62.Checked = True
            RB52.Checked = True
            RB42.Checked = True
            RB32.Checked = True
            RB22.Checked = True
            RB12.Checked = True
            Dim i As Integer
            For i = 0 To 6
                gmark(i) = True
            Next
        Else
            gmark(6) = False
        End If
        DrawCatheter()
    End Sub

    Private Sub RB62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB62.Click
        If RB62.Checked = True Then
            RB62.Checked = True
            RB52.Checked = True
            RB42.Checked = True
            RB32.Checked = True
            RB22.Checked = True
            RB12.Checked = True
            Dim i As Integer
            For i = 0 To 5
                gmark(i) = True
            Next
        Else
            gmark(5) = False
        End If
        DrawCatheter()
    End Sub

    Private Sub RB52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB52.Click
        If RB52.Checked = True Then
            RB52.Checked = True
            RB42.Checked = True
            RB32.Checked = True
            RB22.Checked = True
            RB12.Checked = True
            Dim i As Integer
            For i = 0 To 4
                gmark(i) = True
            Next
        Else
            gmark(4) = False
        End If
        DrawCatheter()
    End Sub

    Private Sub RB42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB42.Click
        If RB42.Checked = True Then
            RB42.Checked = True
            RB32.Checked = True
            RB22.Checked = True
            RB12.Checked = True
            Dim i As Integer
            For i = 0 To 3
                gmark(i) = True
            Next
        Else
            gmark(3) = False
        End If
        DrawCatheter()
    End Sub

    Private Sub RB32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB32.Click
        If RB32.Checked = True Then
            RB32.Checked = True
            RB22.Checked = True
            RB12.Checked = True
            Dim i As Integer
            For i = 0 To 2
                gmark(i) = True
            Next
        Else
            gmark(2) = False
        End If
        DrawCatheter()
    End Sub

    Private Sub RB22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB22.Click
        If RB22.Checked = True Then
            RB22.Checked = True
            RB12.Checked = True
            Dim i As Integer
            For i = 0 To 1
                gmark(i) = True
            Next
        Else
            gmark(1) = False
        End If
        DrawCatheter()
    End Sub

    Private Sub RB12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB12.Click
        ' Channel 0 has nothing below it, so only gmark(0) changes.
        If RB12.Checked = True Then
            RB12.Checked = True

            gmark(0) = True
        Else

            gmark(0) = False
        End If
        DrawCatheter()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' Points gg at the paint event's Graphics so DrawCatheter draws on the surface being
        ' painted. It then restores the CreateGraphics object for later draws triggered by clicks.
        Dim savedGraphics As Graphics = gg
        gg = e.Graphics
        DrawCatheter()
        gg = savedGraphics
    End Sub
    Private Sub frmBioCatheterSetup_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' A form repaint redraws through gg, which still targets PictureBox1.
        DrawCatheter()
    End Sub

    ''' <summary>
    ''' Draws one 10x10 dot per channel at x=22 in PictureBox1 coordinates. A dot is black when
    ''' ChannelsStatus marks the channel off, green when gmark is set, and red otherwise, which
    ''' covers fmark channels and channels with no role.
    ''' </summary>
    Private Sub DrawCatheter()
        Dim myRedBrush As New SolidBrush(Color.Red)
        Dim myGreenBrush As New SolidBrush(Color.Green)
        Dim myBlackBrush As New SolidBrush(Color.Black)
        Dim i As Integer
        Dim x(0 To 7) As Integer
        ' Vertical slots 20 pixels apart starting at 155: 155, 175, up to 295.
        For i = 0 To 7
            x(i) = 155 + i * 20
        Next
        ' Channel i uses slot 7-i, so channel 0 sits lowest at y=295 and channel 7 highest at
        ' y=155. Example: channel 2 uses slot 5, y=255.
        For i = 0 To 7
            If ChannelsStatus(i) = False Then
                gg.FillEllipse(Brushes.Black, New Rectangle(22, x(7 - i), 10, 10))
            Else
                If gmark(i) = True Then
                    gg.FillEllipse(Brushes.Green, New Rectangle(22, x(7 - i), 10, 10))
                Else
                    gg.FillEllipse(Brushes.Red, New Rectangle(22, x(7 - i), 10, 10))
                End If
            End If
        Next

    End Sub

End Class

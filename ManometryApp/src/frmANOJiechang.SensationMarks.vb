' Adds to frmANOJiechang the toolbar handlers that put sensation markers into the recording, the
' 8-byte device commands for balloons and tank pressure, and the timer that redraws balloon status
' and polls tank pressure. Each marker click first calls ChangeCurrentStatues, which resets
' Event_Index and Default_Index to -1 and opens the save dialog if nothing is being saved. It then
' requires a nonzero catheterLength and shows a modal dialog that sets a shared volume field. The
' result is written as an offset code into eventArray and DefaultEventArray, and tspCancel can
' zero that pair again. Every device command goes through FT_Write and then FT_Read on FT_Handle,
' and only when LinkDeviceOK is set.
Imports System.Data.OleDb
Imports ADODB
Partial Public Class frmANOJiechang
    Inherits System.Windows.Forms.Form

#Region "声明排气用到的变量"
#End Region

    ''' <summary>
    ''' Sends action byte 2 for the given balloon selection. If SendWaterBall throws, the error is
    ''' logged and shown, and the function returns its default False.
    ''' </summary>
    Public Function OpenWaterBall(ByVal ch As Integer) As Boolean
        Try
            OpenWaterBall = SendWaterBall(2, ch)
        Catch ex As Exception
            clsClass1.WriteEventlog("OpenWaterBall", ex.Message)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same as OpenWaterBall but with action byte 3. Any exception is logged and shown, and the
    ''' function returns False.
    ''' </summary>
    Public Function CloseWaterBall(ByVal ch As Integer) As Boolean
        Try
            CloseWaterBall = SendWaterBall(3, ch)
        Catch ex As Exception
            clsClass1.WriteEventlog("CloseWaterBall", ex.Message)
            MessageBox.Show(ex.Message, "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ' Balloon 0 is all eight (mask 255), 1 to 8 one bit each, anything else a raw mask. True once the
    ' device took the frame and answered.
    Private Function SendWaterBall(ByVal bAction As Byte, ByVal ch As Integer) As Boolean
        ' Stays False (the default) when the device is not linked or the write fails. The reply is
        ' read into rData2 but only the read status decides the result.
        Dim txtWtr As Byte
        Select Case ch
            Case 0
                txtWtr = 255
            Case 1 To 8
                ' The result of ^ is a Double and is narrowed into the Byte. For example, ch 3
                ' gives 2^2 = 4, so Open sends 55 55 02 00 00 04 AA AA.
                txtWtr = 2 ^ (ch - 1)
            Case Else
                ' CByte throws an OverflowException for values outside 0 to 255. The exception
                ' reaches the catch in OpenWaterBall or CloseWaterBall.
                txtWtr = CByte(ch)
        End Select
        ' Every frame here has the same layout: two &H55 bytes, the action byte, two zero bytes, a
        ' one-byte argument, and two &HAA bytes.
        Dim buffer2() As Byte = {&H55, &H55, bAction, 0, 0, txtWtr, &HAA, &HAA}
        Dim rData2(7) As Byte, rdReturned2 As Integer
        If LinkDeviceOK Then
            If FT_Write(FT_Handle, buffer2, 8, 8) = FT_STATUS.FT_OK Then
                SendWaterBall = (FT_Read(FT_Handle, rData2, 8, rdReturned2) = FT_STATUS.FT_OK)
            End If
        End If
    End Function

    ''' <summary>
    ''' Sends action byte 1 with the pressure as the single argument byte. The reply is read to
    ''' drain it but is not inspected.
    ''' </summary>
    Private Sub TankPressure(ByVal txtPressure As Integer)
        Try
            ' CByte throws for a pressure below 0 or above 255. The catch below logs and shows
            ' that error, and nothing is sent.
            Dim bufferSend() As Byte = {&H55, &H55, 1, 0, 0, CByte(txtPressure), &HAA, &HAA}
            Dim rData(7) As Byte, rdReturned As Integer
            If LinkDeviceOK Then
                If FT_Write(FT_Handle, bufferSend, 8, 8) = FT_STATUS.FT_OK Then FT_Read(FT_Handle, rData, 8, rdReturned)
            Else
                ' Only this command warns the user when the device is not linked. The balloon
                ' commands just return False.
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "硬件连接信息", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("TankPressure", ex.Message)
            MessageBox.Show(ex.Message, "TankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' All marker handlers share this order: reset the undo indexes and make sure saving has
    ''' started, then check the catheter position, then record.
    ''' </summary>
    Private Sub tspFeel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspFeel.Click
        ChangeCurrentStatues()
        FirstSensationbtn()
    End Sub

    Private Sub FirstSensationbtn()
        ' A catheterLength of 0 means the catheter position has not been set. The position dialog
        ' opens instead, and no event is recorded on this click.
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
        Else
            ' tspCancel is enabled only after a marker has actually been attempted. Because of
            ' that, a Cancel click always refers to the slot pair from this click.
            FirstSensation()
            tspCancel.Enabled = True
        End If
    End Sub

    Private Sub FirstSensation()
        Try
            ' The modal dialog sets the shared firstSensationVolume field. A negative value skips
            ' the marker entirely.
            instfrmfirstSensationVolume = New frmfirstSensationVolume()
            instfrmfirstSensationVolume.ShowDialog()
            If firstSensationVolume >= 0 Then
                If dataSaving Then
                    If bPause = False Then
                        ' The \ operator truncates. With 8 channels, 17, 20 and 23 give 2.
                        Event_Index = SaveDataIndex \ (CurrentRunChannels)
                        ' For example, a volume of 50 stores 1050. Only the saved stream is gated
                        ' by dataSaving and bPause.
                        eventArray(Event_Index) = 1000 + firstSensationVolume    'the 1st sensation vol
                    End If
                End If
                ' DefaultEventArray is written even while paused or not saving, so on-screen
                ' markers appear regardless. It is indexed by the display counter, not the save
                ' counter.
                Default_Index = DisplayDataIndex \ (CurrentRunChannels)
                DefaultEventArray(Default_Index) = 1000 + firstSensationVolume   'the 1st sensation vol
            End If
        Catch ex As Exception
            ' The date and the exception text are concatenated into the SQL. Single quotes in the
            ' message are doubled so that the message stays inside its string literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                "values('" & Format(Date.Now, "Short Date") & "','FirstSensation','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "FirstSensation_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspBY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBY.Click
        ChangeCurrentStatues()
        Defecationbtn()
    End Sub
    Private Sub Defecationbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
            Exit Sub
        Else
            Defecation()
            tspCancel.Enabled = True
        End If
    End Sub

    Private Sub Defecation()
        Try
            ' Follows the same path as FirstSensation, but it reads urgeDefecationVolume and adds
            ' 1300. For example, a volume of 80 stores 1380.
            instfrmurgeDefecationVolume = New frmurgeDefecationVolume()
            instfrmurgeDefecationVolume.ShowDialog()
            If urgeDefecationVolume >= 0 Then
                If dataSaving Then
                    If bPause = False Then
                        Event_Index = SaveDataIndex \ (CurrentRunChannels)
                        eventArray(Event_Index) = 1300 + urgeDefecationVolume
                    End If
                End If
                Default_Index = DisplayDataIndex \ (CurrentRunChannels)
                DefaultEventArray(Default_Index) = 1300 + urgeDefecationVolume
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                "values('" & Format(Date.Now, "Short Date") & "','Defecation','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "Defecation_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspJP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspJP.Click
        ChangeCurrentStatues()
        distressbtn()
    End Sub
    Private Sub distressbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
            Exit Sub
        Else
            Distress()
            tspCancel.Enabled = True
        End If
    End Sub

    Private Sub Distress()
        Try
            ' Follows the same path as FirstSensation, but it reads DistressVolume and adds 1600.
            ' For example, a volume of 120 stores 1720.
            instfrmDistressVolume = New frmDistressVolume()
            instfrmDistressVolume.ShowDialog()
            If DistressVolume >= 0 Then
                If dataSaving Then
                    If bPause = False Then
                        Event_Index = SaveDataIndex \ (CurrentRunChannels)
                        eventArray(Event_Index) = 1600 + DistressVolume    'the Distress vol
                    End If
                End If
                Default_Index = DisplayDataIndex \ (CurrentRunChannels)
                DefaultEventArray(Default_Index) = 1600 + DistressVolume   'the Distress vol
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                "values('" & Format(Date.Now, "Short Date") & "','Distress','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "Distress_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tspCS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspCS.Click
        ChangeCurrentStatues()
        MaximTolerancebtn()
    End Sub
    Private Sub MaximTolerancebtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
            Exit Sub
        Else
            MaximTolerance()
            tspCancel.Enabled = True
        End If
    End Sub

    Private Sub MaximTolerance()
        Try
            ' Follows the same path as FirstSensation, but it reads maximumToleranceVolume and
            ' adds 1900. For example, a volume of 150 stores 2050.
            instfrmMaximumTolerance = New frmMaximumTolerance()
            instfrmMaximumTolerance.ShowDialog()
            If maximumToleranceVolume >= 0 Then
                If dataSaving Then
                    If bPause = False Then
                        Event_Index = SaveDataIndex \ (CurrentRunChannels)
                        eventArray(Event_Index) = 1900 + maximumToleranceVolume    'the MaximumTole vol
                    End If
                End If
                Default_Index = DisplayDataIndex \ (CurrentRunChannels)
                DefaultEventArray(Default_Index) = 1900 + maximumToleranceVolume   'the MaximumTole vol
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                "values('" & Format(Date.Now, "Short Date") & "','MaximTolerance','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "MaximTolerance_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Has no dialog and no volume. It writes the fixed code 224 into the same two slots the other
    ''' markers use.
    ''' </summary>
    Private Sub PartyBalloon()
        Try
            If dataSaving Then
                If bPause = False Then
                    Event_Index = SaveDataIndex \ (CurrentRunChannels)
                    eventArray(Event_Index) = 224    'the PartyBall 
                End If
            End If
            Default_Index = DisplayDataIndex \ (CurrentRunChannels)
            DefaultEventArray(Default_Index) = 224   'the PartyBall 

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                "values('" & Format(Date.Now, "Short Date") & "','PartyBalloon','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "PartyBalloon_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' The catheter check is inline here rather than in a separate helper. It behaves the same as
    ''' the others: with no position set, the dialog opens and nothing is recorded.
    ''' </summary>
    Private Sub tspCQQ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspCQQ.Click
        ChangeCurrentStatues()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
            Exit Sub
        Else
            PartyBalloon()
            tspCancel.Enabled = True
        End If
    End Sub

    Private Sub tspRY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspRY.Click
        ChangeCurrentStatues()
        Rampbtn()
    End Sub
    Private Sub Rampbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
            Exit Sub
        Else
            Ramp()
            tspCancel.Enabled = True
        End If
    End Sub
    Private Sub Ramp()
        Try
            ' Ramp and Phasic share frmsensationVolume and the sensationVolume field, so only the
            ' offset tells them apart. Ramp adds 600, so 40 stores 640.
            instfrmsensationVolume = New frmsensationVolume()
            instfrmsensationVolume.ShowDialog()
            If sensationVolume >= 0 Then
                If dataSaving Then
                    If bPause = False Then
                        Event_Index = SaveDataIndex \ (CurrentRunChannels)
                        eventArray(Event_Index) = 600 + sensationVolume    'Ramp
                    End If
                End If
                Default_Index = DisplayDataIndex \ (CurrentRunChannels)
                DefaultEventArray(Default_Index) = 600 + sensationVolume   'Ramp
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                "values('" & Format(Date.Now, "Short Date") & "','Ramp','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "Ramp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub tspRW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspRW.Click
        ChangeCurrentStatues()
        PhasicBtn()
    End Sub
    Private Sub PhasicBtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
            Exit Sub
        Else
            Phasic()
            tspCancel.Enabled = True
        End If
    End Sub
    Private Sub Phasic()
        Try
            ' Phasic adds 300 to the same sensationVolume, so 40 stores 340.
            instfrmsensationVolume = New frmsensationVolume()
            instfrmsensationVolume.ShowDialog()
            If sensationVolume >= 0 Then
                If dataSaving Then
                    If bPause = False Then
                        Event_Index = SaveDataIndex \ (CurrentRunChannels)
                        eventArray(Event_Index) = 300 + sensationVolume    'Phasic
                    End If
                End If
                Default_Index = DisplayDataIndex \ (CurrentRunChannels)
                DefaultEventArray(Default_Index) = 300 + sensationVolume   'Phasic
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                "values('" & Format(Date.Now, "Short Date") & "','Phasic','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "Phasic_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

#Region "导管长度设置"
    ''' <summary>
    ''' Reachable from both the toolbar button and the mtspCather menu item.
    ''' </summary>
    Private Sub tspBtnEquControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnEquControl.Click, mtspCather.Click
        Catheter_length()
    End Sub
    Private Sub Catheter_length()
        Try
            ' Confirms before replacing a position that is already set. Choosing Cancel leaves
            ' catheterLength and the event arrays untouched.
            If catheterLength <> 0 Then
                If MessageBox.Show("您需要重新确定导管在体内的位置吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                Else
                    Exit Sub
                End If
            End If
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
            ' The dialog is expected to update catheterLength. The value is stored doubled, so 15
            ' becomes 30. This path divides by RunChannels, not CurrentRunChannels, and it does
            ' not set Event_Index, so tspCancel cannot undo it.
            If catheterLength > 0 Then
                If dataSaving Then
                    eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
                End If
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                "values('" & Format(Date.Now, "Short Date") & "','" & Replace(tspBtnEquControl.Text, "'", "''") & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "tspBtnEqu_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
#End Region

 
    ''' <summary>
    ''' Order matters on each tick. RtTankPressure writes tspTankRealtime.Text just before CInt
    ''' parses it, and that parse is not inside a Try.
    ''' </summary>
    Private Sub RealTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimer.Tick
        MainDraw()
        RtTankPressure()
        ' Resumes saving once the displayed pressure is at least 10 above CurrentPressure. For
        ' example, with CurrentPressure 40, a display of 50 clears bPause.
        If CInt(tspTankRealtime.Text) - 10 >= CurrentPressure And bPause = True Then
            bPause = False
        End If

        ' btn_count cycles from 0 to 100. Ticks where it is a multiple of 5 tint the enabled
        ' buttons and the others clear them, which makes the buttons blink. After 100 it goes to
        ' 101, is reset to 0, and 0 Mod 5 = 0 also tints.
        btn_count += 1
        If btn_count > 100 Then btn_count = 0
        If btn_count Mod 5 = 0 Then
            If bMarkEvent = False Then
                If btnOperation.Enabled = True Then btnOperation.BackColor = Color.SkyBlue
                If btnRelax.Enabled = True Then btnRelax.BackColor = Color.SkyBlue
                If btnAdjust.Enabled = True Then btnAdjust.BackColor = Color.SkyBlue
            Else 'bMarkEvent = true
                ' While bMarkEvent is set, the buttons stay transparent on every tick, so the
                ' blinking stops.
                btnOperation.BackColor = Color.Transparent
                btnRelax.BackColor = Color.Transparent
                btnAdjust.BackColor = Color.Transparent
            End If
        Else
            btnOperation.BackColor = Color.Transparent
            btnRelax.BackColor = Color.Transparent
            btnAdjust.BackColor = Color.Transparent
        End If


    End Sub
    ''' <summary>
    ''' Draws into the offscreen bmpBtn and then copies the whole bitmap to PictureBox1 in one
    ''' DrawImage call. The background is filled with sdBrushes first, so the previous frame is
    ''' erased.
    ''' </summary>
    Private Sub MainDraw()
        Try
            Dim index As Integer = 0
            Dim lblFont As New Font("隶书", 10, FontStyle.Bold)
            ' gg is a form field but is created and disposed on every call. It must not be used
            ' outside this method.
            gg = System.Drawing.Graphics.FromImage(bmpBtn)
            gg.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            gg.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            gg.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            gg.FillRectangle(sdBrushes, New Rectangle(0, 0, PictureBox1.Width, PictureBox1.Height))

            ' Paused and online uses tmpBit(1) in the tmpRectYellow rectangles. Running and online
            ' uses tmpBit(2). Offline uses tmpBit(0) in tmpRectRed in both states. Each number is
            ' drawn under its icon, a quarter of the icon's width in from the left.
            If bPause = True Then     'paused
                For index = 0 To 7
                    ' WaterBallStatus must have at least eight entries, one per balloon 0 to 7.
                    If WaterBallStatus(index) = True Then 'online
                        gg.DrawImage(tmpBit(1), tmpRectYellow(index))
                        gg.DrawString(CStr(index + 1), lblFont, Brushes.Yellow, tmpRectYellow(index).Left + tmpRectYellow(index).Width \ 4, tmpRectYellow(index).Top + tmpRectYellow(index).Height)
                    Else ' not online
                        gg.DrawImage(tmpBit(0), tmpRectRed(index))
                        gg.DrawString(CStr(index + 1), lblFont, Brushes.DarkRed, tmpRectRed(index).Left + tmpRectRed(index).Width \ 4, tmpRectRed(index).Top + tmpRectRed(index).Height)
                    End If
                Next
            Else   'bPause = False
                For index = 0 To 7
                    If WaterBallStatus(index) = True Then
                        gg.DrawImage(tmpBit(2), tmpRectRed(index))
                        gg.DrawString(CStr(index + 1), lblFont, Brushes.Green, tmpRectRed(index).Left + tmpRectRed(index).Width \ 4, tmpRectRed(index).Top + tmpRectRed(index).Height)
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(index))
                        gg.DrawString(CStr(index + 1), lblFont, Brushes.DarkRed, tmpRectRed(index).Left + tmpRectRed(index).Width \ 4, tmpRectRed(index).Top + tmpRectRed(index).Height)
                    End If
                Next
            End If
            gg.Dispose()
            lblFont.Dispose()
            ' CreateGraphics gives a temporary surface that Using disposes. The picture is
            ' repainted only by this timer path.
            Using pg As Graphics = PictureBox1.CreateGraphics
                pg.DrawImage(bmpBtn, 0, 0)
            End Using
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                               "values('" & Format(Date.Now, "Short Date") & "','MainDraw','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "MainDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Action byte 6 with a zero argument asks for the tank reading. The reply is read back into an
    ''' 8-byte buffer.
    ''' </summary>
    Private Sub RtTankPressure()
        Dim myFTReturnSize As Integer
        Try
            Dim myFTWriteBuffer() As Byte = {&H55, &H55, 6, &H0, &H0, &H0, &HAA, &HAA}
            Dim myFTBytes2Read As Integer = 8
            Dim myFTReadBuffer(myFTBytes2Read - 1) As Byte

            If LinkDeviceOK = True Then
                Dim myFTStatus As FT_STATUS
                myFTStatus = FT_Write(FT_Handle, myFTWriteBuffer, 8, 8)
                If myFTStatus = FT_STATUS.FT_OK Then
                    myFTStatus = FT_Read(FT_Handle, myFTReadBuffer, myFTBytes2Read, myFTReturnSize)

                    If myFTStatus = FT_STATUS.FT_OK Then
                        ' Bytes 4 and 5 are taken high byte first. For example, 01 2C gives 256 +
                        ' 44 = 300.
                        RealTimeTankPressure = myFTReadBuffer(4) * 256 + myFTReadBuffer(5)
                        'real_time 12bits A/D value

                        If RealTimeTankPressure <= CurrentPressure + 2 And RealTimeTankPressure >= CurrentPressure - 2 Then
                            tspTankRealtime.Text = CurrentPressure.ToString
                        Else
                            tspTankRealtime.Text = (RealTimeTankPressure \ 1).ToString
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                "values('" & Format(Date.Now, "Short Date") & "','RtTankPressure','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)

            MessageBox.Show(ex.Message, "RtTankPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Reachable from the toolbar and from the mtspSet menu. The caption reload always runs after
    ''' the key dialog closes, whether or not anything was changed.
    ''' </summary>
    Private Sub tspbtnQuick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspbtnQuick.Click, mtspSet.Click
        instfrmSetBtnKey = New frmSetBtnKey()
        instfrmSetBtnKey.ShowDialog()
        ReadAnoToFile()
    End Sub
    ''' <summary>
    ''' Reads the first 13 lines of ini\AnoParameter in a fixed order, from the balloon item through
    ''' Cancel. It strips "Alt+" from each and puts the rest after &amp; so that it becomes the menu
    ''' item's access key. For example, "Alt+B" becomes "(&amp;B)".
    ''' </summary>
    Private Sub ReadAnoToFile()
        Dim sr As IO.StreamReader = Nothing
        Dim i As Integer
        Dim NewStr(12) As String
        Try
            ' If the file is missing, every caption keeps its current text.
            If IO.File.Exists((Application.StartupPath & "\ini\AnoParameter")) Then  '判断文件是否存在 
                sr = IO.File.OpenText((Application.StartupPath & "\ini\AnoParameter"))

                For i = 0 To 12
                    ' If the file has fewer than 13 lines, ReadLine returns Nothing and .ToString
                    ' throws. The catch then closes the reader and no caption is changed.
                    NewStr(i) = Trim(Replace(sr.ReadLine.ToString, "Alt+", ""))

                Next
                sr.Close()
                tspCQQ.Text = "吹 气 球(&" & NewStr(0).ToString & ")"
                tspDeepBreath.Text = "咳    嗽(&" & NewStr(1).ToString & ")"
                tspWSwallow.Text = "排　　便(&" & NewStr(2).ToString & ")"
                tspDSwallow.Text = "放    松(&" & NewStr(3).ToString & ")"
                tspSolidFood.Text = "提    肛(&" & NewStr(4).ToString & ")"
                tspCustomeInput.Text = "自 定 义(&" & NewStr(5).ToString & ")"
                tspFeel.Text = "有 感 觉(&" & NewStr(6).ToString & ")"
                tspBY.Text = "有 便 意(&" & NewStr(7).ToString & ")"
                tspJP.Text = "窘 迫 感(&" & NewStr(8).ToString & ")"
                tspCS.Text = "最大承受(&" & NewStr(9).ToString & ")"
                tspRY.Text = "RAIR 有(&" & NewStr(10).ToString & ")"
                tspRW.Text = "RAIR 无(&" & NewStr(11).ToString & ")"
                tspCancel.Text = "取消标记(&" & NewStr(12).ToString & ")"

            End If

        Catch ex As Exception
            ' The reader is closed here as well, because an exception skips the Close call in the
            ' Try block.
            If sr IsNot Nothing Then sr.Close()
            MessageBox.Show(ex.Message, "ReadAnoToFile_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspBtnBaseline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnBaseline.Click, mtspLine.Click
        adjust_Baseline()
    End Sub
    ''' <summary>
    ''' ReDim without Preserve gives fresh zeroed arrays: 50 entries per channel for AdjustBaseline
    ''' and one per channel for baseline. For example, with RunChannels 8, AdjustBaseline holds
    ''' indices 0 to 399.
    ''' </summary>
    Private Sub adjust_Baseline()
        Try
            ' bAdjustBaseline and the reset AdjustBaselineIndex are set together, so filling
            ' starts at the first entry of the new buffer.
            bAdjustBaseline = True      'add 2008-3-23
            ReDim AdjustBaseline(50 * RunChannels - 1)
            AdjustBaselineIndex = 0   'add 2008-1-14
            ReDim baseline(RunChannels - 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "基线调整_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    
    ''' <summary>
    ''' An index of -1 means that slot was never written on this click. For example, while paused
    ''' only Default_Index is set, so only DefaultEventArray is cleared.
    ''' </summary>
    Private Sub tspCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspCancel.Click

        ' Clears the slots written by the last marker, then disables itself. A second click can
        ' clear nothing until another marker enables it again.
        If Event_Index >= 0 Then eventArray(Event_Index) = 0
        If Default_Index >= 0 Then DefaultEventArray(Default_Index) = 0
        tspCancel.Enabled = False
    End Sub

    Private Sub ChangeCurrentStatues()
        ' Resets both indexes before every marker, so that Cancel cannot clear a slot left over
        ' from an earlier marker.
        Event_Index = -1 : Default_Index = -1
        If dataSaving = False Then
            ' If the user cancels the save dialog, dataSaving stays False. The marker then reaches
            ' only DefaultEventArray.
            btnSaveClick()
        End If
    End Sub

    Private Sub btnSaveClick()
        ' SaveDataF returns True only when a file was chosen; the disabled Save button then marks
        ' an open recording for Stoptspbtn.
        If clsclsSavedata.SaveDataF(OperationType) Then '弹出保存文件对话框
            tspBtnSave.Enabled = False
            dataSaving = True
        End If
    End Sub

End Class

' Drives the manometry hardware and marks events during a recording. OpenWaterBall, CloseWaterBall
' and TankPressure each send an 8-byte frame through FT_Write and read a reply with FT_Read. The
' toolbar handlers for sensation, catheter and balloon events ask for a volume or position in a
' modal dialog. They then write a coded value into eventArray, the saved data, only while
' dataSaving is on and bPause is off, and always into DefaultEventArray, the display data, at the
' slot for the current sample index. Every marking path needs catheterLength to be nonzero first.
' RealTimer_Tick either polls tank pressure or redraws the eight water-ball indicators, clears the
' pause once the tank reading recovers, and blinks the operation buttons.
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D

Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only when LinkDeviceOK is set, the write and the read both return FT_OK, and
    ''' the 8 bytes read back equal the 8 bytes sent. Any other outcome returns False, including a
    ''' caught exception, because the function's return value is then never assigned.
    ''' </summary>
    Public Function OpenWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim PortOpen As Boolean = False
            Dim txtWtr As Byte
            ' Turns a channel number into a one-byte mask. 0 selects every bit (255), and 1 to 8
            ' select a single bit, so ch 3 gives 4 and ch 8 gives 128. Any other value is used as
            ' the mask itself, so 9 gives 9. A value above 255 or below 0 makes CByte throw, and
            ' the Catch logs it and returns False.
            Select Case ch
                Case 0
                    txtWtr = 255
                Case 1
                    txtWtr = 1
                Case 2
                    txtWtr = 2
                Case 3
                    txtWtr = 4
                Case 4
                    txtWtr = 8
                Case 5
                    txtWtr = 16
                Case 6
                    txtWtr = 32
                Case 7
                    txtWtr = 64
                Case 8
                    txtWtr = 128
                Case Else
                    txtWtr = CByte(ch)
            End Select

            ' The frame is two &H55 header bytes, the action byte (2 here), two zero bytes, the
            ' mask byte, and two &HAA trailer bytes. CloseWaterBall and TankPressure build the
            ' same layout with a different action byte and payload.
            Dim buffer2(7) As Byte
            Dim Action As Byte = 2
            buffer2(0) = &H55
            buffer2(1) = &H55
            buffer2(2) = Action
            buffer2(3) = &H0
            buffer2(4) = &H0
            buffer2(5) = txtWtr
            buffer2(6) = &HAA
            buffer2(7) = &HAA

            Dim rdReturned2 As Integer = 0
            Dim nBytes2 As Integer = 8
            Dim rData2(nBytes2 - 1) As Byte

            ' When the device link is not marked OK, nothing is sent and PortOpen stays False,
            ' with no message to the user.
            If LinkDeviceOK = True Then
                Dim ftStatus As FT_STATUS
                ftStatus = FT_Write(FT_Handle, buffer2, 8, 8)
                If (ftStatus = FT_STATUS.FT_OK) Then
                    ftStatus = FT_Read(FT_Handle, rData2, nBytes2, rdReturned2)
                    If (ftStatus = FT_STATUS.FT_OK) Then
                        PortOpen = True
                        ' The reply is accepted only as an exact echo of the frame. The first
                        ' differing byte ends the loop with False. A short read leaves the
                        ' trailing rData2 bytes at zero, which cannot match the &HAA trailer.
                        For j As Integer = 0 To buffer2.Length - 1
                            If (buffer2(j) <> rData2(j)) Then
                                PortOpen = False
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            OpenWaterBall = PortOpen
        Catch ex As Exception
            ' Quotes in the exception text are doubled so they stay inside the SQL string literal.
            ' The row stores only the short date, the method name and the message.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','OpenWaterBall','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Mirrors OpenWaterBall with action byte 3 and the same channel-to-mask mapping. It returns
    ''' True only for an exact 8-byte echo with FT_OK on both the write and the read.
    ''' </summary>
    Public Function CloseWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim PortClose As Boolean = False
            Dim txtWtr As Byte

            Select Case ch
                Case 0
                    txtWtr = 255
                Case 1
                    txtWtr = 1
                Case 2
                    txtWtr = 2
                Case 3
                    txtWtr = 4
                Case 4
                    txtWtr = 8
                Case 5
                    txtWtr = 16
                Case 6
                    txtWtr = 32
                Case 7
                    txtWtr = 64
                Case 8
                    txtWtr = 128
                Case Else
                    txtWtr = CByte(ch)
            End Select

            Dim buffer2(7) As Byte
            Dim Action As Byte = 3
            buffer2(0) = &H55
            buffer2(1) = &H55
            buffer2(2) = Action
            buffer2(3) = &H0
            buffer2(4) = &H0
            buffer2(5) = txtWtr
            buffer2(6) = &HAA
            buffer2(7) = &HAA

            Dim rdReturned2 As Integer = 0
            Dim rData2(7) As Byte

            ' Without a device link the command is skipped and False is returned. The pause
            ' handler ignores this result.
            If LinkDeviceOK = True Then
                Dim ftStatus As FT_STATUS
                ftStatus = FT_Write(FT_Handle, buffer2, 8, 8)
                If (ftStatus = FT_STATUS.FT_OK) Then
                    ftStatus = FT_Read(FT_Handle, rData2, 8, rdReturned2)
                    If (ftStatus = FT_STATUS.FT_OK) Then
                        PortClose = True
                        For j As Integer = 0 To buffer2.Length - 1
                            If (buffer2(j) <> rData2(j)) Then
                                PortClose = False
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            CloseWaterBall = PortClose
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','CloseWaterBall','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Sends action byte 1 with the pressure in the payload byte. The reply is read, but its
    ''' content does not affect anything, and no result is returned. Unlike the water-ball methods,
    ''' a missing device link shows a message box.
    ''' </summary>
    Private Sub TankPressure(ByVal txtPressure As Integer)
        Try
            ' Only values from 0 to 255 survive these conversions. A negative value overflows the
            ' UInteger conversion, and anything above 255 overflows CByte; both cases land in the
            ' Catch. TMenuTank_Click clamps its value to 100 before calling.
            Dim value As UInteger = txtPressure
            Dim LowB As Byte = CByte(value)
            Dim bufferSend(7) As Byte

            bufferSend(0) = &H55
            bufferSend(1) = &H55
            bufferSend(2) = 1
            bufferSend(3) = 0
            bufferSend(4) = 0
            bufferSend(5) = LowB
            bufferSend(6) = &HAA
            bufferSend(7) = &HAA

            Dim rdReturned As Integer = 0
            Dim nBytes As Integer = 8
            Dim rData(nBytes - 1) As Byte

            If LinkDeviceOK = True Then
                Dim ftStatus As FT_STATUS
                ftStatus = FT_Write(FT_Handle, bufferSend, 8, 8)
                If (ftStatus = FT_STATUS.FT_OK) Then
                    Dim test As String = ""
                    For j As Integer = 0 To bufferSend.Length - 1
                        test = test & ", " & bufferSend(j).ToString
                    Next
                    ftStatus = FT_Read(FT_Handle, rData, nBytes, rdReturned)
                    If (ftStatus = FT_STATUS.FT_OK) Then
                    End If
                End If
            Else
                MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "硬件连接信息", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','TankPressure','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Pausing works only while data is being saved. Each click flips bPause and closes (pause) or
    ''' reopens (resume) the water balls selected by OpenWaterByte. The Boolean those calls return
    ''' is not checked, so the label changes even if the device does not echo.
    ''' </summary>
    Private Sub tspBtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnPause.Click
        Try
            If dataSaving Then
                bPause = Not bPause
                If bPause Then
                    tspBtnPause.Text = "取消暂停"
                    CloseWaterBall(OpenWaterByte)
                Else
                    tspBtnPause.Text = "暂停"
                    OpenWaterBall(OpenWaterByte)
                End If
            Else
                MessageBox.Show("数据还没有保存，不执行暂停功能！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("tspBtnPause_Click", ex.Message)
            MessageBox.Show(ex.Message, "暂停_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles between zeroing the tank and restoring it, keyed on bPause. A pause already set by
    ''' the pause button therefore also leads to the restore prompt.
    ''' </summary>
    Private Sub TMenuTank_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TMenuTank.Click
        Try
            If bPause = False Then
                If MessageBox.Show("正在测压操作过程中，如果您要设置水箱压力，数据保存需要暂停，您真的要设置水箱压力吗？", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.OK Then
                    bPause = True
                    tspBtnPause.Text = "取消暂停"
                    TMenuTank.Text = "水箱压力恢复"
                    ' Zeroing sets bPause itself. As a result, event marks stop reaching
                    ' eventArray until the pause is cleared.
                    TankPressure(0)
                End If
            Else
                ' The restore branch does not clear bPause or reset the pause button text.
                ' RealTimer_Tick clears bPause later, once the displayed tank reading minus 10 is
                ' at least CurrentPressure.
                If MessageBox.Show("水箱操作完毕，您现在可以恢复水箱压力", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.OK Then
                    TMenuTank.Text = "水箱压力调零"
                    ' The clamp overwrites the shared CurrentPressure field, not just the sent
                    ' value. For example, 130 becomes 100, and 100 is what RealTimer_Tick compares
                    ' against afterwards.
                    If CurrentPressure > 100 Then
                        CurrentPressure = 100
                    End If
                    TankPressure(CurrentPressure)
                End If
            End If
        Catch ex As Exception
            clsClass1.WriteEventlog("TMenuTank_Click", ex.Message)
            MessageBox.Show(ex.Message, "水箱压力设置_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Like the other event buttons, this does nothing while tspBtnStart is enabled. Otherwise it
    ''' calls ChangeCurrentStatues before marking.
    ''' </summary>
    Private Sub tspFeel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspFeel.Click
        If tspBtnStart.Enabled = True Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        FirstSensationbtn()
    End Sub

    ''' <summary>
    ''' Without a catheter position, the click only opens the catheter-length dialog, and no event
    ''' is marked. The user has to click again after setting the length.
    ''' </summary>
    Private Sub FirstSensationbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
        Else
            FirstSensation()
            tspCancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The dialog is expected to set firstSensationVolume. A negative value ends the method with no
    ''' mark in either array.
    ''' </summary>
    Private Sub FirstSensation()
        Try
            instfrmfirstSensationVolume = New frmfirstSensationVolume()
            instfrmfirstSensationVolume.ShowDialog()

            If firstSensationVolume < 0 Then
                Exit Sub
            End If

            ' The saved array is marked only while recording and not paused. The display array
            ' below is marked regardless, so the two can differ.
            If dataSaving = True Then
                If bPause = False Then
                    ' The sample index is divided by the channel count to get a per-sample slot.
                    ' For example, 250 \ 8 and 252 \ 8 both give 31.
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    ' The stored code is a fixed offset plus the volume, so a volume of 45 gives
                    ' 1045. Codes of different event kinds stay apart only while volumes are below
                    ' 300, because the offsets are 300 apart.
                    eventArray(Event_Index) = 1000 + firstSensationVolume
                End If
            End If

            ' Uses DisplayDataIndex rather than SaveDataIndex, with the same division by
            ' CurrentRunChannels.
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 1000 + firstSensationVolume


        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','FirstSensation','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "FirstSensation_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Follows the same guard-then-mark path as tspFeel_Click, but for urge-to-defecate marks.
    ''' </summary>
    Private Sub tspBY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBY.Click
        If tspBtnStart.Enabled = True Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        Defecationbtn()
    End Sub

    ''' <summary>
    ''' Asks for the catheter position when none is set; otherwise it marks the event and enables
    ''' tspCancel.
    ''' </summary>
    Private Sub Defecationbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
        Else
            Defecation()
            tspCancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as FirstSensation, but reads urgeDefecationVolume and uses offset 1300, so a
    ''' volume of 80 is stored as 1380.
    ''' </summary>
    Private Sub Defecation()
        Try
            instfrmurgeDefecationVolume = New frmurgeDefecationVolume()
            instfrmurgeDefecationVolume.ShowDialog()

            If urgeDefecationVolume < 0 Then
                Exit Sub
            End If

            If dataSaving = True Then
                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 1300 + urgeDefecationVolume
                End If
            End If

            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 1300 + urgeDefecationVolume


        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','Defecation','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "Defecation_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Guards on tspBtnStart, then runs ChangeCurrentStatues, then the distress marking path.
    ''' </summary>
    Private Sub tspJP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspJP.Click
        If tspBtnStart.Enabled = True Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        distressbtn()
    End Sub

    ''' <summary>
    ''' A zero catheterLength diverts to the length dialog, and nothing is marked on that click.
    ''' </summary>
    Private Sub distressbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
        Else
            Distress()
            tspCancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as FirstSensation with DistressVolume and offset 1600, so 120 is stored as 1720. A
    ''' negative volume cancels the mark.
    ''' </summary>
    Private Sub Distress()
        Try
            instfrmDistressVolume = New frmDistressVolume()
            instfrmDistressVolume.ShowDialog()

            If DistressVolume < 0 Then
                Exit Sub
            End If

            If dataSaving = True Then
                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 1600 + DistressVolume
                End If
            End If

            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 1600 + DistressVolume

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','Distress','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "Distress_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Guards on tspBtnStart, then runs ChangeCurrentStatues, then the maximum-tolerance marking
    ''' path.
    ''' </summary>
    Private Sub tspCS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspCS.Click
        If tspBtnStart.Enabled = True Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        MaximTolerancebtn()
    End Sub


    ''' <summary>
    ''' A zero catheterLength diverts to the length dialog instead of marking.
    ''' </summary>
    Private Sub MaximTolerancebtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
        Else
            MaximTolerance()
            tspCancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow with maximumToleranceVolume and offset 1900, so 250 is stored as 2150.
    ''' </summary>
    Private Sub MaximTolerance()
        Try
            instfrmMaximumTolerance = New frmMaximumTolerance()
            instfrmMaximumTolerance.ShowDialog()

            If maximumToleranceVolume < 0 Then
                Exit Sub
            End If

            If dataSaving = True Then
                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 1900 + maximumToleranceVolume
                End If
            End If

            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 1900 + maximumToleranceVolume
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','MaximTolerance','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "MaximTolerance_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Marks a fixed code of 224 with no dialog and no volume. The same rules decide whether the
    ''' saved array receives it.
    ''' </summary>
    Private Sub PartyBalloon()
        Try
            If dataSaving = True Then
                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 224
                End If
            End If
            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 224
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','PartyBalloon','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "PartyBalloon_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other event buttons, this one performs the catheter check inline before calling
    ''' PartyBalloon.
    ''' </summary>
    Private Sub tspCQQ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspCQQ.Click
        If tspBtnStart.Enabled = True Then
            Exit Sub
        End If
        ChangeCurrentStatues()

        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
        Else
            PartyBalloon()
            tspCancel.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Guards on tspBtnStart, then runs ChangeCurrentStatues, then the ramp marking path.
    ''' </summary>
    Private Sub tspRY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspRY.Click

        If tspBtnStart.Enabled = True Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        Rampbtn()

    End Sub

    ''' <summary>
    ''' Requires a catheter position before marking, as the other event buttons do.
    ''' </summary>
    Private Sub Rampbtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
        Else
            Ramp()
            tspCancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shares frmsensationVolume and sensationVolume with Phasic. Only the offset differs: here it
    ''' is 600, so a volume of 30 is stored as 630.
    ''' </summary>
    Private Sub Ramp()
        Try
            instfrmsensationVolume = New frmsensationVolume()
            instfrmsensationVolume.ShowDialog()

            If sensationVolume < 0 Then
                Exit Sub
            End If

            If dataSaving = True Then
                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 600 + sensationVolume
                End If
            End If

            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 600 + sensationVolume
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','Ramp','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "Ramp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Guards on tspBtnStart, then runs ChangeCurrentStatues, then the phasic marking path.
    ''' </summary>
    Private Sub tspRW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspRW.Click

        If tspBtnStart.Enabled = True Then
            Exit Sub
        End If
        ChangeCurrentStatues()
        PhasicBtn()

    End Sub

    ''' <summary>
    ''' Requires a catheter position before marking.
    ''' </summary>
    Private Sub PhasicBtn()
        If catheterLength = 0 Then
            MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()
        Else
            Phasic()
            tspCancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same dialog and field as Ramp, but with offset 300, so a volume of 30 is stored as 330.
    ''' </summary>
    Private Sub Phasic()
        Try
            instfrmsensationVolume = New frmsensationVolume()
            instfrmsensationVolume.ShowDialog()

            If sensationVolume < 0 Then
                Exit Sub
            End If

            If dataSaving = True Then
                If bPause = False Then
                    Event_Index = SaveDataIndex \ CurrentRunChannels
                    eventArray(Event_Index) = 300 + sensationVolume
                End If
            End If

            Default_Index = DisplayDataIndex \ CurrentRunChannels
            DefaultEventArray(Default_Index) = 300 + sensationVolume
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','Phasic','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "Phasic_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Pulling out uses the negated step with direction flag 1. Pushing in, below, uses the
    ''' positive step with flag 2.
    ''' </summary>
    Private Sub tspBtnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnUp.Click
        CatheterMove(-anoDropCatheterValue, 1)
    End Sub

    Private Sub tspBtnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnDown.Click
        CatheterMove(anoDropCatheterValue, 2)
    End Sub

    ''' <summary>
    ''' Moves the catheter by sStep (out is negative, in positive). The position is stored as twice
    ''' its length, with UpDownDropEvent 1 for out and 2 for in.
    ''' </summary>
    Private Sub CatheterMove(ByVal sStep As Single, ByVal iUpDown As Integer)
        Try
            ChangeCurrentStatues()
            ' When no position is set, the dialog supplies one, and the step is not applied on
            ' this click. Whatever length the dialog leaves is still recorded below.
            If catheterLength = 0 Then
                MessageBox.Show("还没有确定导管在体内的位置！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                instfrmCatheterLength = New frmCatheterLength
                instfrmCatheterLength.ShowDialog()
            Else
                catheterLength += sStep
            End If
            ' Indexes by RunChannels, not CurrentRunChannels as the sensation marks do. For
            ' example, a length of 12.5 with a step of -0.5 gives 12.0, which is stored as 24.
            If dataSaving = True Then
                If bPause = False Then
                    eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
                End If
            End If
            DefaultEventArray(DisplayDataIndex \ RunChannels) = catheterLength * 2
            ' The direction flag is written only at the display index. eventArray keeps no
            ' direction.
            UpDownDropEvent(DisplayDataIndex \ RunChannels) = iUpDown
        Catch ex As Exception
            clsClass1.WriteEventlog("CatheterMove", ex.Message)
            MessageBox.Show(ex.Message, "CatheterMove_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tspBtnEquControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspBtnEquControl.Click
        Catheter_length()
    End Sub

    ''' <summary>
    ''' A length that is already set is re-entered only after OK. Cancel leaves it and the arrays
    ''' untouched.
    ''' </summary>
    Private Sub Catheter_length()
        Try
            If catheterLength <> 0 Then
                If MessageBox.Show("您需要重新确定导管在体内的位置吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                Else
                    Exit Sub
                End If
            End If
            instfrmCatheterLength = New frmCatheterLength()
            instfrmCatheterLength.ShowDialog()

            ' The new position is written only to eventArray, only while saving, and regardless of
            ' bPause. DefaultEventArray is not updated here.
            If catheterLength > 0 Then
                If dataSaving = True Then
                    eventArray(SaveDataIndex \ RunChannels) = catheterLength * 2
                End If
            End If

        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','" & tspBtnEquControl.Text & "','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "tspBtnEqu_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RealTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimer.Tick

        ' This check runs first, so a GAP-24A with the MDCON description takes this branch and
        ' never reaches the GAP-24A block below.
        If (FT_MDCONDescription = "MDCON") And ((FT_Description = "GAP-24A") Or (FT_Description = "USB <-> Serial") Or (FT_Description = "GAP-08A")) Then
            Rt24TankPressure()
            Exit Sub
        End If

        If FT_Description = "GAP-24A" Then
            ' An 11-byte frame with action byte 5 and six zero bytes between the header and
            ' trailer pairs. It is written without reading any reply.
            Dim bufferSend(10) As Byte
            bufferSend(00) = &H55
            bufferSend(01) = &H55
            bufferSend(02) = &H5
            bufferSend(03) = &H0
            bufferSend(04) = &H0
            bufferSend(05) = &H0
            bufferSend(06) = &H0
            bufferSend(07) = &H0
            bufferSend(08) = &H0
            bufferSend(09) = &HAA
            bufferSend(10) = &HAA

            Dim rdReturned As Integer = 0

            If LinkDeviceOK = True Then
                Dim ftStatus As FT_STATUS
                ftStatus = FT_Write(FT_Handle, bufferSend, 11, rdReturned)
                If (ftStatus = FT_STATUS.FT_OK) Then
                End If
            End If
            ' Shows the stored CurrentPressure rather than a value read on this tick.
            tspTankRealtime.Text = CurrentPressure.ToString

            Exit Sub
        End If

        If FT_DescriptionSolid = STRDescriptionName Then
            '默认或者无效设置，则只需要采集水箱压力
            Rt24TankPressure()
            Exit Sub
        End If

        ' Only ticks that match none of the branches above redraw the indicators, clear the pause
        ' and blink the buttons.
        MainDraw()

        ' CInt throws on label text that is not numeric. When the reading is at least
        ' CurrentPressure + 10, for example 110 against 100, the pause is lifted.
        If (CInt(tspTankRealtime.Text) - 10) >= CurrentPressure Then
            If bPause = True Then
                bPause = False
            End If
        End If

        ' Counts 0 to 100, then wraps to 0.
        btn_count += 1
        If btn_count > 100 Then
            btn_count = 0
        End If

        ' Lights the enabled buttons SkyBlue on one tick in five, and only while bMarkEvent is
        ' False. Since 100 and 0 are both multiples of 5, the ticks around the wrap light twice in
        ' a row.
        If btn_count Mod 5 = 0 Then
            If bMarkEvent = False Then
                If btnOperation.Enabled = True Then
                    btnOperation.BackColor = Color.SkyBlue
                End If
                If btnRelax.Enabled = True Then
                    btnRelax.BackColor = Color.SkyBlue
                End If
                If btnAdjust.Enabled = True Then
                    btnAdjust.BackColor = Color.SkyBlue
                End If
            Else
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
    ''' Draws into the off-screen bmpBtn first and then copies it to PictureBox1 in one DrawImage.
    ''' The form-level gg is recreated and disposed on each call.
    ''' </summary>
    Private Sub MainDraw()
        Try
            Dim i As Integer = 0
            Dim lblFont As New Font("隶书", 10, FontStyle.Bold)
            gg = Graphics.FromImage(bmpBtn)
            gg.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.Half
            gg.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighSpeed
            gg.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            ' Clears the whole picture-box area with sdBrushes before redrawing all eight
            ' indicators.
            gg.FillRectangle(sdBrushes, New Rectangle(0, 0, PictureBox1.Width, PictureBox1.Height))

            ' While paused, active balls use tmpBit(1) in the tmpRectYellow rectangles with a
            ' yellow number. Inactive balls always use tmpBit(0) with a dark-red number.
            If bPause = True Then
                For i = 0 To 7
                    If WaterBallStatus(i) = True Then
                        gg.DrawImage(tmpBit(1), tmpRectYellow(i))
                        ' The number is drawn below its image, a quarter of the width in from the
                        ' left. A rectangle at left 10 with width 40 puts the text at x 20.
                        gg.DrawString(CStr(i + 1), lblFont, Brushes.Yellow, tmpRectYellow(i).Left + tmpRectYellow(i).Width \ 4, tmpRectYellow(i).Top + tmpRectYellow(i).Height)
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(i))
                        gg.DrawString(CStr(i + 1), lblFont, Brushes.DarkRed, tmpRectRed(i).Left + tmpRectRed(i).Width \ 4, tmpRectRed(i).Top + tmpRectRed(i).Height)
                    End If
                Next
            Else
                ' When not paused, active balls use tmpBit(2) in the tmpRectRed rectangles with a
                ' green number.
                For i = 0 To 7
                    If WaterBallStatus(i) = True Then
                        gg.DrawImage(tmpBit(2), tmpRectRed(i))
                        gg.DrawString(CStr(i + 1), lblFont, Brushes.Green, tmpRectRed(i).Left + tmpRectRed(i).Width \ 4, tmpRectRed(i).Top + tmpRectRed(i).Height)
                    Else
                        gg.DrawImage(tmpBit(0), tmpRectRed(i))
                        gg.DrawString(CStr(i + 1), lblFont, Brushes.DarkRed, tmpRectRed(i).Left + tmpRectRed(i).Width \ 4, tmpRectRed(i).Top + tmpRectRed(i).Height)
                    End If
                Next
            End If

            gg.Dispose()
            lblFont.Dispose()
            ' Drawing through CreateGraphics shows the bitmap immediately, outside a Paint event.
            Using pbGraphics As Graphics = Me.PictureBox1.CreateGraphics()
                pbGraphics.DrawImage(bmpBtn, 0, 0)
            End Using
        Catch ex As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                        "values('" & Format(DateTime.Now, "Short Date") & "','MainDraw','" & Replace(ex.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "MainDraw_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Forces a full garbage collection on every redraw, whether or not drawing succeeded.
            GC.Collect()
        End Try
    End Sub

End Class

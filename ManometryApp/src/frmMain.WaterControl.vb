' Drives the perfusion hardware from the main form. Eight toggle buttons open and close water
' channels by bit mask through importClsProtocol. The tank pressure box sends a pressure either as
' an 11-byte frame over the MDCON USB handle or as protocol command 1, and form closing shuts the
' hardware down. WaterBallStatus holds each channel's open state, and the button colours mirror
' it: green is open, red is closed. FT_Description and FT_MDCONDescription choose the hardware
' path in each method, and operator settings are kept as one-line files in the ini folder beside
' the executable.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.Office.Interop
Imports LoginDLL
Imports ManoRpt
Imports System.Threading
Imports YZ_PACS


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "窗体设计器生成的代码"
#End Region

    ''' <summary>
    ''' Sends protocol command 3 with ch as a channel bit mask; zero becomes &amp;HFF so every
    ''' channel closes. The returned Boolean is the protocol result, and any exception yields False
    ''' after logging. ch must fit in a byte for the frame, or CByte throws into the catch.
    ''' </summary>
    Public Function CloseWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim bEx As Boolean = False
            If ch = 0 Then
                ch = &HFF
            End If
            bEx = importClsProtocol.HardwareProtocolStatus(3, 0, 0, ch)
            ' Keeps the same request as a raw frame: two &H55 header bytes, command byte, two zero
            ' bytes, mask, two &HAA trailer bytes.
            WriteCloseWaterball = New Byte() {&H55, &H55, &H3, &H0, &H0, CByte(ch), &HAA, &HAA}
            Return bEx
        Catch exp As Exception
            ' Single quotes in the message are doubled so they cannot end the SQL string literal
            ' early; the date is stored as a short-date string.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & "CloseWaterBall" & "','" & Replace(exp.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(exp.Message, "CloseWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The counterpart of CloseWaterBall with command 2: ch is a raw channel bit mask, and zero
    ''' means all eight channels.
    ''' </summary>
    Public Function OpenWaterBall(ByVal ch As Integer) As Boolean
        Try
            Dim bEx As Boolean = False
            If ch = 0 Then
                ch = &HFF
            End If
            bEx = importClsProtocol.HardwareProtocolStatus(2, 0, 0, ch)
            ' Same 8-byte layout as WriteCloseWaterball; only the command byte differs (2 here, 3
            ' there).
            WriteOpenWaterball = New Byte() {&H55, &H55, &H2, &H0, &H0, CByte(ch), &HAA, &HAA}
            Return bEx
        Catch exp As Exception
            clsClass1.WriteEventlog("OpenWaterBall", exp.Message)
            MessageBox.Show(exp.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#Region "控制十六路冲水"
    ''' <summary>
    ''' Each channel button flips its own WaterBallStatus slot and sends the matching one-bit mask.
    ''' The mask is 2 raised to (button number − 1): btn1 sends 1 and btn5 sends 16. When no device
    ''' is linked, nothing is toggled and only an error box appears.
    ''' </summary>
    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        If LinkDeviceOK = True Then
            Dim ch As Integer = 1
            ' The state is flipped before the call, so the new value chooses between open and
            ' close and sets the colour.
            WaterBallStatus(ch - 1) = Not WaterBallStatus(ch - 1)
            If WaterBallStatus(ch - 1) = True Then
                OpenWaterBall(1)
                btn1.BackColor = Color.Green
            Else
                CloseWaterBall(1)
                btn1.BackColor = Color.Red
            End If
        Else
            MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "btn1_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        If LinkDeviceOK = True Then
            Dim ch As Integer = 2
            WaterBallStatus(ch - 1) = Not WaterBallStatus(ch - 1)
            If WaterBallStatus(ch - 1) = True Then
                OpenWaterBall(ch)
                btn2.BackColor = Color.Green
            Else
                CloseWaterBall(ch)
                btn2.BackColor = Color.Red
            End If
        Else
            MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "btn2_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        If LinkDeviceOK = True Then
            Dim ch As Integer = 3
            WaterBallStatus(ch - 1) = Not WaterBallStatus(ch - 1)
            If WaterBallStatus(ch - 1) = True Then
                ' Button 3 is bit 2, so the mask is 4, not the channel number.
                OpenWaterBall(4)
                btn3.BackColor = Color.Green
            Else
                CloseWaterBall(4)
                btn3.BackColor = Color.Red
            End If
        Else
            MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "btn3_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        If LinkDeviceOK = True Then
            Dim ch As Integer = 4
            WaterBallStatus(ch - 1) = Not WaterBallStatus(ch - 1)
            If WaterBallStatus(ch - 1) = True Then
                OpenWaterBall(8)
                btn4.BackColor = Color.Green
            Else
                CloseWaterBall(8)
                btn4.BackColor = Color.Red
            End If
        Else
            MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "btn4_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        If LinkDeviceOK = True Then
            Dim ch As Integer = 5
            WaterBallStatus(ch - 1) = Not WaterBallStatus(ch - 1)
            If WaterBallStatus(ch - 1) = True Then
                OpenWaterBall(16)
                btn5.BackColor = Color.Green
            Else
                CloseWaterBall(16)
                btn5.BackColor = Color.Red
            End If
        Else
            MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "btn5_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        If LinkDeviceOK = True Then
            Dim ch As Integer = 6
            WaterBallStatus(ch - 1) = Not WaterBallStatus(ch - 1)
            If WaterBallStatus(ch - 1) = True Then
                OpenWaterBall(32)
                btn6.BackColor = Color.Green
            Else
                CloseWaterBall(32)
                btn6.BackColor = Color.Red
            End If
        Else
            MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "btn6_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub btn7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn7.Click
        If LinkDeviceOK = True Then
            Dim ch As Integer = 7
            WaterBallStatus(ch - 1) = Not WaterBallStatus(ch - 1)
            If WaterBallStatus(ch - 1) = True Then
                OpenWaterBall(64)
                btn7.BackColor = Color.Green
            Else
                CloseWaterBall(64)
                btn7.BackColor = Color.Red
            End If
        Else
            MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "btn7_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub btn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8.Click
        If LinkDeviceOK = True Then
            Dim ch As Integer = 8
            WaterBallStatus(ch - 1) = Not WaterBallStatus(ch - 1)
            If WaterBallStatus(ch - 1) = True Then
                ' Button 8 is the top bit of the byte, mask 128; together the eight buttons cover
                ' &HFF.
                OpenWaterBall(128)
                btn8.BackColor = Color.Green
            Else
                CloseWaterBall(128)
                btn8.BackColor = Color.Red
            End If
        Else
            MessageBox.Show("设备打开失败，请检查硬件设备是否连接完好！", "btn8_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Sets channel i (zero-based, 0–7) to waterStatus and recolours its button without sending any
    ''' hardware command, so it only mirrors a state already reached elsewhere. Any i outside 0–7
    ''' still writes WaterBallStatus(i) but recolours no button.
    ''' </summary>
    Private Sub btnWaterChannels(ByVal i As Integer, ByVal waterStatus As Boolean)
        If waterStatus = True Then
            WaterBallStatus(i) = True
        Else
            WaterBallStatus(i) = False
        End If
        Select Case i
            Case 0
                If WaterBallStatus(0) = True Then
                    btn1.BackColor = Color.Green
                Else
                    btn1.BackColor = Color.Red
                End If
            Case 1
                If WaterBallStatus(1) = True Then
                    btn2.BackColor = Color.Green
                Else
                    btn2.BackColor = Color.Red
                End If
            Case 2
                If WaterBallStatus(2) = True Then
                    btn3.BackColor = Color.Green
                Else
                    btn3.BackColor = Color.Red
                End If
            Case 3
                If WaterBallStatus(3) = True Then
                    btn4.BackColor = Color.Green
                Else
                    btn4.BackColor = Color.Red
                End If
            Case 4
                If WaterBallStatus(4) = True Then
                    btn5.BackColor = Color.Green
                Else
                    btn5.BackColor = Color.Red
                End If
            Case 5
                If WaterBallStatus(5) = True Then
                    btn6.BackColor = Color.Green
                Else
                    btn6.BackColor = Color.Red
                End If
            Case 6
                If WaterBallStatus(6) = True Then
                    btn7.BackColor = Color.Green
                Else
                    btn7.BackColor = Color.Red
                End If
            Case 7
                If WaterBallStatus(7) = True Then
                    btn8.BackColor = Color.Green
                Else
                    btn8.BackColor = Color.Red
                End If
        End Select
    End Sub
#End Region

#Region "控制水箱压力"
    Private Sub btnTankPressure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTankPressure.Click
        Try
            ' CInt throws on empty or non-numeric text, which ends in the catch with nothing sent
            ' and the ini file left untouched.
            CurrentPressure = CInt(txtTankPressure.Text)
            ' With an MDCON controller beside one of the three listed amplifier types, the
            ' pressure goes through the MDCON handle. Otherwise it goes as protocol command 1 via
            ' TankPressure.
            If FT_MDCONDescription = "MDCON" And (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") Then
                Dim tmpstr2 As String = ""
                If GetMDCONTankPressure(tmpstr2, CurrentPressure) = False Then
                    MessageBox.Show(tmpstr2, "修改水箱压力_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' On an MDCON failure the method leaves before the ini file is rewritten, so
                    ' the saved value keeps the last pressure that was sent.
                    Exit Sub
                End If
            Else
                TankPressure(CInt(txtTankPressure.Text))
            End If
            If File.Exists(Application.StartupPath & "\ini\iniTankPressure.ini") Then
                File.Delete(Application.StartupPath & "\ini\iniTankPressure.ini")
            End If
            ' The file ends up holding exactly one line, the textbox text as typed. CreateText
            ' throws if the ini folder is missing, which lands in the catch.
            Dim sw As StreamWriter = File.CreateText(Application.StartupPath & "\ini\iniTankPressure.ini")
            sw.WriteLine(txtTankPressure.Text)
            sw.Close()
        Catch exp As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & btnTankPressure.Text & "','" & Replace(exp.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(exp.Message, "修改水箱压力_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and sends one pressure over the MDCON USB handle, first reconnecting if
    ''' LinkDeviceMDCONOK is False. Pressures outside 0–220 are rejected before anything is written.
    ''' msgError always carries either the reason for failure or the success text.
    ''' </summary>
    Private Function SetTankPressueMDCON(ByVal iPressure As Integer, ByRef msgError As String) As Boolean
        Dim ft_SetTanksPress(10) As Byte
        Dim LibResult As Boolean
        Try

            LibResult = CheckMDCONStatus(msgError, 2)
            If LibResult = False Then
                Return False
            End If
            ' 11-byte frame: &H55 &H55 header, command 1, six data bytes, &HAA &HAA trailer; the
            ' pressure goes in index 8.
            ft_SetTanksPress = New Byte() {&H55, &H55, &H1, &H0, &H0, &H0, &H0, &H0, &H0, &HAA, &HAA}
            If iPressure < 0 Or iPressure > 220 Then
                msgError = "设置水箱压力不符合系统门限值"
                Return False
            Else

                ft_SetTanksPress(8) = CByte(iPressure)
                Dim BytesWritten As Integer = 0
                ftstatus = FT_Write(ft_MDCONHandle, ft_SetTanksPress, ft_SetTanksPress.Length, BytesWritten)
                If ftstatus <> FT_STATUS.FT_OK Then
                    msgError = "MDCON-USB访问设置水箱压力失败代码：" & ftstatus.ToString
                    Return False
                End If
                ' A 20 ms pause comes before reading the 11-byte reply back into the same array.
                ' Success is reported once the write has returned FT_OK.
                Thread.Sleep(20)
                ftstatus = FT_Read(ft_MDCONHandle, ft_SetTanksPress, 11, BytesWritten)

                msgError = "水箱压力设置成功"
                Return True
            End If
        Catch exp As Exception
            msgError = exp.Message.ToString
            Return False
        End Try
    End Function
    ''' <summary>
    ''' iNum chooses the link to check: 1 is the amplifier via Linkdevice_FT245R(hardstr), 2 is the
    ''' MDCON controller. A link already up, or any other iNum, returns True at once. msgError is
    ''' set to the failure text before reconnecting, so a successful reconnect returns True with
    ''' that text still in msgError.
    ''' </summary>
    Private Function CheckMDCONStatus(ByRef msgError As String, ByVal iNum As Integer) As Boolean
        Dim ReUseLinkDeviceOK As Boolean
        Try
            Select Case iNum
                Case 1
                    If LinkDeviceOK = False Then
                        msgError = "电子放大器访问失败"
                        ReUseLinkDeviceOK = Linkdevice_FT245R(hardstr)
                        If ReUseLinkDeviceOK = True Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                Case 2
                    If LinkDeviceMDCONOK = False Then
                        msgError = "恒压控制器访问失败"
                        ' The old MDCON handle is closed before relinking, so the new link does
                        ' not open over a stale handle.
                        ftstatus = FT_Close(ft_MDCONHandle)
                        If LinkMDCON_FT245R(msgError) = True Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
            End Select
            Return True
        Catch exp As Exception
            msgError = exp.Message.ToString
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same frame as SetTankPressueMDCON but without the 0–220 limit. A pressure outside 0–255
    ''' makes CByte throw and returns False. If the MDCON description check fails, nothing is
    ''' written and True is still returned.
    ''' </summary>
    Public Function GetMDCONTankPressure(ByRef msgError As String, ByVal pressure As Integer) As Boolean
        Try
            Dim LibResult As Boolean
            LibResult = CheckMDCONStatus(msgError, 2)
            If LibResult = False Then
                Return False
            End If
            Dim writtedata(10) As Byte
            writtedata = New Byte() {&H55, &H55, &H1, &H0, &H0, &H0, &H0, &H0, &H0, &HAA, &HAA}
            writtedata(8) = CByte(pressure)
            Dim BytesWritten As Integer = 0
            If FT_MDCONDescription = "MDCON" And (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") Then
                ftstatus = FT_Write(ft_MDCONHandle, writtedata, 11, BytesWritten)
                If ftstatus <> FT_STATUS.FT_OK Then
                    msgError = "MDCON访问失败代码" & ftstatus.ToString
                    ' Marking the description as "Error" sends later tank-pressure clicks and form
                    ' closing down the non-MDCON branches until the description is set again.
                    FT_MDCONDescription = "Error"
                    Return False
                End If
            End If
            Return True
        Catch exp As Exception
            msgError = exp.Message.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Non-MDCON path: all three listed amplifier types send protocol command 1 with the pressure
    ''' as the last argument, and any other FT_Description sends nothing. A negative pressure makes
    ''' CUInt throw, so the error is logged and shown.
    ''' </summary>
    Private Sub TankPressure(ByVal pressure As Integer)
        Try
            Dim iTankPressure As UInt32 = CUInt(pressure)
            If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                '-------进行串口通讯时------
                importClsProtocol.HardwareProtocolStatus(1, 0, 0, CInt(iTankPressure))
            ElseIf FT_Description = "GAP-24A" Then
                importClsProtocol.HardwareProtocolStatus(1, 0, 0, CInt(iTankPressure))
            End If
        Catch exp As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & "TankPressure" & "','" & Replace(exp.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(exp.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub txtTankPressure_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTankPressure.Leave
        ' Empty text is not numeric either, so leaving the box blank also shows this warning and
        ' returns focus to the box.
        If IsNumeric(txtTankPressure.Text) = False Then
            MessageBox.Show("请将键盘切换到英文输入，然后再输入数字！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTankPressure.Text = ""
            txtTankPressure.Focus()
            Exit Sub
        End If
        ' The value is rounded by CInt before the comparison, so "150.4" becomes 150 and passes
        ' while "150.6" becomes 151 and is cleared. Negative values are not caught here.
        If CInt(txtTankPressure.Text) / 1 > 150 Then
            MessageBox.Show("正常测压操作水箱压力大于0Kpa，并且小于150Kpa", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtTankPressure.Focus()
            txtTankPressure.Text = ""
        End If
        If txtTankPressure.Text <> "" Then
            ' Normalises the text to a whole number; CInt uses banker's rounding, so "80.6"
            ' becomes "81" and "2.5" becomes "2".
            txtTankPressure.Text = CStr(CInt(txtTankPressure.Text) / 1)
        End If
    End Sub
#End Region

#Region "窗体关闭事件"
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This local hides the form-level ftstatus, so the close results here never replace the
        ' status the other methods read.
        Dim ftstatus As FT_STATUS
        Try
            ' While bupdate is True the form closes with no prompt, no hardware shutdown and no
            ' event-log entry.
            If bupdate = True Then
                Exit Sub
            End If

            If MessageBox.Show("您确定要退出消化道动力检测系统吗？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                For i As Integer = 0 To 7
                    ' WaveColor entries 0–7 are disposed as soon as the user confirms, before any
                    ' hardware branch runs.
                    WaveColor(i).Dispose()
                Next

                ' These two device descriptions need no shutdown step of their own; they only
                ' reach the common FT_Handle close below.
                If (FT_Description = "USB MDG-08A") Or (FT_Description = "MEDGT") Then
                ElseIf (FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And FT_MDCONDescription = "MDCON" Then
                    ' The MDCON shutdown (command &HA frame, 20 ms pause, OpenClose24WaterBall(2,
                    ' 3), btn1 back to red, handle closed) runs only when ft_MDCONHandle is
                    ' positive.
                    If ft_MDCONHandle > 0 Then

                        Dim WriteClosePressure() As Byte
                        WriteClosePressure = New Byte() {&H55, &H55, &HA, &H0, &H0, &H0, &H0, &H0, &H0, &HAA, &HAA}
                        Dim BytesWritten As Integer
                        ftstatus = FT_Write(ft_MDCONHandle, WriteClosePressure, WriteClosePressure.Length, BytesWritten)
                        Thread.Sleep(20)
                        OpenClose24WaterBall(2, 3)
                        btn1.BackColor = Color.Red
                        FT_Close(ft_MDCONHandle)
                    End If
                    If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                        '-----------进行串口通信时-----------
                        CloseAllWaterball()
                    End If
                ElseIf FT_Description = "GAP-24A" And FT_MDCONDescription = "" Then
                    '关闭正压
                    importClsProtocol.HardwareProtocolStatus(10, 0, 0, 0)
                    ' GAP-24A without MDCON: command 10 comes first, then a 200 ms pause before
                    ' the channel call.
                    Thread.Sleep(200)
                    OpenClose24WaterBall(2, 3)
                ElseIf (FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A") And iVersion = 1 Then
                    ' Zero is the all-channels mask, so every water channel is closed before
                    ' command 14 is sent.
                    CloseWaterBall(0)
                    Thread.Sleep(200)
                    '关闭正压
                    importClsProtocol.HardwareProtocolStatus(14, 0, 0, 0)
                Else
                    CloseWaterBall(0)
                    Thread.Sleep(200)
                    ' VersionNumber 0 sends a pressure of zero through TankPressure; 1 sends
                    ' command 14 instead. Any other value only closes the channels.
                    Select Case VersionNumber
                        Case 0  '-----------MDCON关闭-------
                            TankPressure(0)
                        Case 1 '---------进行串口通议时---------

                            Dim bissend As Boolean = False
                            bissend = importClsProtocol.HardwareProtocolStatus(14, 0, 0, 0)

                    End Select
                    Dim s3 As String = My.Application.Info.Version.ToString
                    ' The split widths are saved to ini\iniSplit only when the running assembly
                    ' version matches this one string.
                    Select Case s3
                        Case "1.2.0.4"
                            If File.Exists(Application.StartupPath & "\ini\iniSplit") Then
                                File.Delete(Application.StartupPath & "\ini\iniSplit")
                            End If
                            Dim sw As StreamWriter = File.CreateText(Application.StartupPath & "\ini\iniSplit")
                            sw.WriteLine(SplitWidth1.ToString)
                            sw.WriteLine(SplitWidth2.ToString)
                            sw.Close()
                    End Select

                End If

                ' The amplifier handle is closed on every confirmed close, whichever device branch
                ' ran.
                ftstatus = FT_Close(FT_Handle) '关闭
                RealTime.Dispose()
                TimeLoad.Dispose()
            Else
                ' Choosing No cancels the close and skips the shutdown-success log entry below.
                e.Cancel = True
                Exit Sub
            End If
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & "系统关闭" & "','" & "成功退出系统" & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
        Catch exp As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & "系统关闭" & "','" & Replace(exp.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(exp.Message, "FormClosing_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "关于菜单组"
    Private Sub tspMenuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuAbout.Click
        ' A new About form is created each time and shown modally, so the menu waits until it is
        ' closed.
        instfrmAbout = New frmAbout
        instfrmAbout.ShowDialog()
    End Sub
#End Region

#Region "Enter快捷"
    ''' <summary>
    ''' Enter in the pressure box applies the 150 limit and then always goes through TankPressure.
    ''' Unlike the button, it ignores the MDCON path and does not rewrite iniTankPressure.ini.
    ''' Non-numeric text throws in CInt and is logged in the catch.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    If txtTankPressure.Focused Then
                        If CInt(txtTankPressure.Text) / 1 > 150 Then
                            MessageBox.Show("正常测压操作水箱压力大于0Kpa，并且小于150Kpa", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            txtTankPressure.Focus()
                            Exit Sub
                        End If
                        TankPressure(CInt(txtTankPressure.Text))
                    End If
            End Select
        Catch exp As Exception
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(Date.Now, "Short Date") & "','" & Me.Name & "','" & Replace(exp.Message, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(exp.Message, "frmMain_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    Private Sub cmbDoctor_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDoctor.SelectedValueChanged

        ' Keeps the chosen doctor's name in strDoctorName each time the selection changes.
        strDoctorName = cmbDoctor.Text

    End Sub

    Private Sub cmbNurse_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNurse.SelectedValueChanged
        ' Keeps the chosen nurse's name in strOperateName each time the selection changes.
        strOperateName = cmbNurse.Text

    End Sub

    '默认医生/操作者：下次启动时由Variable读取
    Private Sub ChboxDoctor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChboxDoctor.CheckedChanged
        strDefaultDoctor = SetDefaultPerson(ChboxDoctor, cmbDoctor, "inichBoxDoctor.ini")
    End Sub

    Private Sub ChBoxNurse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChBoxNurse.CheckedChanged
        strDefaultNurse = SetDefaultPerson(ChBoxNurse, cmbNurse, "inichBoxNurse.ini")
    End Sub

    ''' <summary>
    ''' Checked: the current combo text is written as the only line of the named ini file and
    ''' returned. Unchecked: the file is deleted and "" is returned. An exception is logged and
    ''' shown, and "" is returned too.
    ''' </summary>
    Private Function SetDefaultPerson(ByVal chBox As CheckBox, ByVal cmb As ComboBox, ByVal strFile As String) As String
        Dim fileinfo As String = Application.StartupPath & "\ini\" & strFile
        Try
            If chBox.Checked Then
                Dim writer As StreamWriter = File.CreateText(fileinfo)
                writer.WriteLine(cmb.Text)
                writer.Close()
                Return cmb.Text
            End If
            If File.Exists(fileinfo) Then File.Delete(fileinfo)
        Catch ex As Exception
            clsClass1.WriteEventlog(chBox.Text, ex.Message)
            MessageBox.Show(ex.Message, "默认_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ""
    End Function

End Class

Imports ManometryApp

' The main window's device jobs against the device stand-in, with the program started as it starts.
Public Class DeviceTests

    <Fact>
    Public Sub ValveAndTankPressureReachTheDeviceAndComeBack()
        ' Starts on the non-solid style and writes no CALJIAO.ini. The first stage waits for the
        ' tank pressure label to read 80, then enters 50, sends it and clicks valve button 1. The
        ' second stage waits for 50 to come back before it reads the valve state and the pump
        ' label.
        NewStart(False)
        ' iStep is needed because the answer is called again and again for the same open frmMain.
        ' Each stage moves iStep on before it queues its action, so every action is posted only
        ' once.
        Dim iStep As Integer, strPump As String = "", bValve As Boolean
        Start(False, "GAP-08A", "",
            Function(f)
                Dim frm = TryCast(f, frmMain)
                If frm Is Nothing Then Return False
                ' Waiting for 80 first means the later check for 50 can only pass once the new
                ' tank pressure has come back from the device.
                If iStep = 0 AndAlso frm.tspLabDisplayTP.Text = "80" Then
                    iStep = 1
                    ' BeginInvoke queues the edit and the clicks on frmMain's own thread. The
                    ' answer itself returns at once.
                    frm.BeginInvoke(New Action(Sub()
                                                   frm.txtTankPressure.Text = "50"
                                                   frm.btnTankPressure.PerformClick()
                                                   frm.btn1.PerformClick()
                                               End Sub))
                ElseIf iStep = 1 AndAlso frm.tspLabDisplayTP.Text = "50" Then
                    ' The valve counts as open only if both hold: the button has turned green and
                    ' WaterBallStatus(0) is set.
                    bValve = frm.btn1.BackColor = Color.Green AndAlso Module1.WaterBallStatus(0)
                    strPump = frm.tspLabDisplayPP.Text
                    iStep = 2
                    ' Closing frmMain ends Start, and the asserts below run on the values captured
                    ' in the second stage.
                    frm.BeginInvoke(New Action(AddressOf frm.Close))
                End If
                Return True
            End Function)
        Assert.True(bValve)
        Assert.Equal("50", strPump)
        ' The sent tank pressure must also be saved in ini\iniTankPressure.ini. Trim drops
        ' surrounding whitespace such as a final line break.
        Assert.Equal("50", File.ReadAllText(Path.Combine(Application.StartupPath, "ini", "iniTankPressure.ini")).Trim())
    End Sub

    <Fact>
    Public Sub FirstStartOfMEDGTSavesTheCalibrationChamberAndReachesTheMainWindow()
        ' No chamber file is written here, and this test expects frmSystemSetParameter to appear
        ' on first start.
        NewStart(False)
        Dim bSaved As Boolean, bMain As Boolean
        Dim seen = Start(True, "MEDGT", "",
            Function(f)
                Dim frmChamber = TryCast(f, frmSystemSetParameter)
                If frmChamber IsNot Nothing Then
                    ' 确定 once the main window has decoded the device's frames behind the dialog.
                    If Not bSaved AndAlso Module1.data_index > 0 Then
                        bSaved = True
                        ' 3 and 4 are the two lines the final assert expects in CALJIAO.ini, in
                        ' the same order as the two boxes.
                        frmChamber.nudCaljiao1.Value = 3
                        frmChamber.nudCaljiao2.Value = 4
                        frmChamber.BeginInvoke(New Action(AddressOf frmChamber.btnOK.PerformClick))
                    End If
                    ' The chamber dialog gets True on every call, also after it has been
                    ' confirmed, so only the first pass sets the values.
                    Return True
                End If
                Dim frm = TryCast(f, frmMain)
                ' Returns False for any other form, which this answer does not handle.
                If frm Is Nothing Then Return False
                ' The start's last step turns BlueToothTimer on.
                If bSaved AndAlso Not bMain AndAlso frm.BlueToothTimer.Enabled Then
                    bMain = True
                    frm.BeginInvoke(New Action(AddressOf frm.Close))
                End If
                Return True
            End Function)
        ' A key ending in _Error would mean an error dialog appeared during the start.
        Assert.DoesNotContain(seen.Keys, Function(k) k.EndsWith("_Error"))
        Assert.True(bMain)
        Assert.Equal({"3", "4"}, File.ReadAllLines(Path.Combine(Application.StartupPath, "ini", "CALJIAO.ini")))
    End Sub

    <Fact>
    Public Sub StartWithUsbMDG08AShowsTheDeviceLinked()
        NewStart(True)
        Dim strLink As String = ""
        Start(True, "USB MDG-08A", "",
            Function(f)
                Dim frm = TryCast(f, frmMain)
                If frm Is Nothing Then Return False
                If strLink = "" AndAlso frm.tspLinkStatus.Text.StartsWith("固态测压") Then
                    strLink = frm.tspLinkStatus.Text
                    frm.BeginInvoke(New Action(AddressOf frm.Close))
                End If
                Return True
            End Function)
        Assert.Equal("固态测压USB MDG-08A连接成功", strLink)
    End Sub

    <Fact>
    Public Sub BluetoothSearchListsEveryMacAndPairsTheChosenOne()
        NewStart(True)
        Dim iStep As Integer, lstMacs As New List(Of String), strReply As String = ""
        Start(True, "MEDGT", "MEDB1,MEDB2,MEDB3",
            Function(f)
                Dim frm = TryCast(f, frmMain)
                If frm Is Nothing Then Return False
                ' The search is clicked only once the button is enabled and the status shows 蓝牙传输.
                If iStep = 0 AndAlso frm.tspBtnSMac.Enabled AndAlso frm.tspLabelError.Text.StartsWith("蓝牙传输") Then
                    iStep = 1
                    frm.BeginInvoke(New Action(AddressOf frm.tspBtnSMac.PerformClick))
                ElseIf iStep = 1 AndAlso frm.tspcmbTBList.Items.Count > 0 Then
                    iStep = 2
                    lstMacs.AddRange(frm.tspcmbTBList.Items.Cast(Of String)())
                    ' Count - 1 selects the last entry. For the three MACs here that is index 2,
                    ' MEDB3, which the reply assert expects.
                    frm.tspcmbTBList.SelectedIndex = frm.tspcmbTBList.Items.Count - 1
                    frm.BeginInvoke(New Action(AddressOf frm.tspBtnWMac.PerformClick))
                ElseIf iStep = 2 AndAlso frm.tspLabelError.Text.StartsWith("蓝牙MAC回写成功") Then
                    iStep = 3
                    strReply = frm.tspLabelError.Text
                    frm.BeginInvoke(New Action(AddressOf frm.Close))
                End If
                Return True
            End Function)
        Assert.Equal({"MEDB1", "MEDB2", "MEDB3"}, lstMacs)
        Assert.Equal("蓝牙MAC回写成功MEDB3", strReply)
    End Sub

    <Fact>
    Public Sub UserSamplingModeEndsTheBluetoothSetMode()
        NewStart(True)
        Dim iStep As Integer, strSetMode As String = "", strUser As String = ""
        Start(True, "MEDGT", "",
            Function(f)
                Dim frm = TryCast(f, frmMain)
                If frm Is Nothing Then Return False
                ' The stages are: enter set mode, refresh the status and capture its text, then
                ' choose user mode and refresh again.
                If iStep = 0 AndAlso frm.tspLabelError.Text.StartsWith("蓝牙传输") Then
                    iStep = 1
                    frm.BeginInvoke(New Action(AddressOf frm.tspMenuBTSetMode.PerformClick))
                ElseIf iStep = 1 AndAlso frm.tspLabelError.Text = "蓝牙设置模式" Then
                    iStep = 2
                    frm.BeginInvoke(New Action(AddressOf frm.tspMenuBTStatus.PerformClick))
                ElseIf iStep = 2 AndAlso frm.tspLabelError.Text.StartsWith("蓝牙传输") Then
                    iStep = 3
                    strSetMode = frm.tspLabelError.Text
                    frm.BeginInvoke(New Action(Sub()
                                                   frm.tspMenuBTUser.PerformClick()
                                                   frm.tspMenuBTStatus.PerformClick()
                                               End Sub))
                ElseIf iStep = 3 AndAlso frm.tspLabelError.Text <> strSetMode AndAlso frm.tspLabelError.Text.StartsWith("蓝牙传输") Then
                    iStep = 4
                    strUser = frm.tspLabelError.Text
                    frm.BeginInvoke(New Action(AddressOf frm.Close))
                End If
                Return True
            End Function)
        Assert.Contains(",蓝牙设置模式", strSetMode)
        Assert.Contains(",采样模式", strUser)
    End Sub

    ' A new install; bChamber has the calibration chamber configured (ini\CALJIAO.ini as 系统设置
    ' writes it).
    Private Sub NewStart(ByVal bChamber As Boolean)
        ' NewDatabase hands back an open OleDbConnection. It is closed at once because only the
        ' fresh database is needed.
        NewDatabase().Close()
        ' When bChamber is False nothing is written, so whatever CALJIAO.ini is present stays as
        ' it is.
        If bChamber Then File.WriteAllLines(Path.Combine(Application.StartupPath, "ini", "CALJIAO.ini"), {"1", "2"})
    End Sub

    ' Starts the program with the stand-in presenting strDevice (MAC list strMacs) and the device
    ' style bSolid chosen in frmHardSelected.
    Private Function Start(ByVal bSolid As Boolean, ByVal strDevice As String, ByVal strMacs As String, ByVal answer As Func(Of Form, Boolean)) As Dictionary(Of String, String)
        Environment.SetEnvironmentVariable("FTD2XX_DESCRIPTION", strDevice)
        Environment.SetEnvironmentVariable("FTD2XX_BT_MACS", strMacs)
        Try
            Return StartProgram(answer, bSolid)
        Finally
            ' Finally clears both variables even when StartProgram throws, so the next test does
            ' not inherit this device or MAC list.
            Environment.SetEnvironmentVariable("FTD2XX_DESCRIPTION", Nothing)
            Environment.SetEnvironmentVariable("FTD2XX_BT_MACS", Nothing)
        End Try
    End Function

End Class

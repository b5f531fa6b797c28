Imports ManometryApp

' The main window's device jobs against the device stand-in, with the program started as it starts.
Public Class DeviceTests

    <Fact>
    Public Sub ValveAndTankPressureReachTheDeviceAndComeBack()
        NewDatabase().Close()
        Dim iStep As Integer, strTank As String = "", bValve As Boolean
        WhileDialogs(Sub() GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}),
            Function(f)
                If TypeOf f Is frmHardSelected Then
                    CType(f, frmHardSelected).btnOK.PerformClick()
                    Return True
                End If
                Dim frm = TryCast(f, frmMain)
                If frm Is Nothing Then Return False
                If iStep = 0 AndAlso frm.tspLabDisplayTP.Text = "80" Then
                    frm.txtTankPressure.Text = "50"
                    frm.btnTankPressure.PerformClick()
                    frm.btn1.PerformClick()
                    bValve = frm.btn1.BackColor = Color.Green AndAlso Module1.WaterBallStatus(0)
                    iStep = 1
                ElseIf iStep = 1 AndAlso frm.tspLabDisplayTP.Text = "50" Then
                    strTank = frm.tspLabDisplayPP.Text
                    iStep = 2
                    frm.BeginInvoke(New Action(AddressOf frm.Close))
                End If
                Return True
            End Function)
        Assert.True(bValve)
        Assert.Equal("50", strTank)
        Assert.Equal("50", File.ReadAllText(Path.Combine(Application.StartupPath, "ini", "iniTankPressure.ini")).Trim())
    End Sub

    <Fact>
    Public Sub BluetoothSearchAndPairingOfTheSolidDevice()
        NewDatabase().Close()
        Environment.SetEnvironmentVariable("FTD2XX_DESCRIPTION", "MEDGT")
        Dim iStep As Integer, strMac As String = "", strReply As String = ""
        Try
            WhileDialogs(Sub() GetType(frmMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}),
                Function(f)
                    If TypeOf f Is frmHardSelected Then
                        CType(f, frmHardSelected).rdoSolid.Checked = True
                        CType(f, frmHardSelected).btnOK.PerformClick()
                        Return True
                    End If
                    Dim frm = TryCast(f, frmMain)
                    If frm Is Nothing Then Return False
                    If iStep = 0 AndAlso frm.tspBtnSMac.Enabled AndAlso frm.tspLabelError.Text.StartsWith("蓝牙传输") Then
                        frm.tspBtnSMac.PerformClick()
                        iStep = 1
                    ElseIf iStep = 1 AndAlso frm.tspcmbTBList.Items.Count > 0 Then
                        strMac = frm.tspcmbTBList.Items(0)
                        frm.tspcmbTBList.SelectedIndex = 0
                        frm.tspBtnWMac.PerformClick()
                        iStep = 2
                    ElseIf iStep = 2 AndAlso frm.tspLabelError.Text.StartsWith("蓝牙MAC回写成功") Then
                        strReply = frm.tspLabelError.Text
                        iStep = 3
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    End If
                    Return True
                End Function)
        Finally
            Environment.SetEnvironmentVariable("FTD2XX_DESCRIPTION", Nothing)
        End Try
        Assert.Equal("MDG01", strMac)
        Assert.Equal("蓝牙MAC回写成功MDG01", strReply)
    End Sub

End Class

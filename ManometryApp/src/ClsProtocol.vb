''' <summary>
''' Builds fixed-layout command frames that start with two 0x55 bytes and end with two 0xAA bytes,
''' and most methods write them over an FT_ USB handle. ListOpenDevices checks the device list and
''' then calls FT_OpenDevice, which stores the opened handle in the shared FT_Handle. PumpStatus and
''' HardwareProtocolStatus then write through that handle, but only while the shared LinkDeviceOK
''' flag is True. The shared FT_Description string decides the frame size: 8-byte frames carry the
''' command and three parameters directly, while 11-byte frames put three zero bytes before them.
''' DMCONProtocolV40 instead takes its handle as an argument and reports failures through msgError.
''' </summary>
Public Class ClsProtocol
    ''' <summary>
    ''' Passed as the first argument to FT_ListDevices together with the number-only flag; nothing
    ''' else in this class reads it.
    ''' </summary>
    Public DEVICE_NUMBER As Integer

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Only builds and returns the 8-byte frame, and the caller must write it to the device. The
    ''' command byte is 1, bytes 3 and 4 are zero and the pressure goes in byte 5, so a value of 20
    ''' gives 55 55 01 00 00 14 AA AA.
    ''' </summary>
    Public Function SetWaterTanksPressure(ByVal PressureValue As Byte) As Byte()
        Dim AddStr(7) As Byte
        AddStr(0) = &H55
        AddStr(1) = &H55
        AddStr(2) = &H1
        AddStr(3) = &H0
        AddStr(4) = &H0
        AddStr(5) = PressureValue
        AddStr(6) = &HAA
        AddStr(7) = &HAA
        SetWaterTanksPressure = AddStr
        Exit Function
    End Function
    ''' <summary>
    ''' Returns True only if listing devices returns FT_OK and FT_OpenDevice then succeeds; any
    ''' exception counts as failure.
    ''' </summary>
    Public Function ListOpenDevices() As Boolean
        '调试：确认连接 STCB Device
        '-------验证设备连接正常
        Try
            ' Only the returned status is checked here; no device count is compared before
            ' opening.
            Dim ftstt As FT_STATUS = FT_ListDevices(DEVICE_NUMBER, 1, FT_LIST_NUMBER_ONLY)
            If ftstt = FT_STATUS.FT_OK Then
                If FT_OpenDevice() = True Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    '--------------------------打开设备句柄
    Public Function FT_OpenDevice() As Boolean
        ' Tries up to four times to open device index 0 into the shared FT_Handle, sleeping 50 ms
        ' after every failed attempt including the last, so a device that never opens costs about
        ' 200 ms before False is returned.
        Try
            Dim ftStt As FT_STATUS
            Dim nIndex As Integer = 0
            For nIndex = 0 To 3
                ftStt = FT_Open(0, FT_Handle)
                If ftStt = FT_STATUS.FT_OK Then
                    Exit For
                Else
                    System.Threading.Thread.Sleep(50)
                End If
            Next

            ' ftStt holds the status of the last attempt made, so success on any of the four tries
            ' returns True.
            If ftStt = FT_STATUS.FT_OK Then
                Return True
            Else
                Select Case ftStt
                    Case FT_STATUS.FT_DEVICE_NOT_FOUND '请刷新或返回法后重启一次，可能只是间接原因
                    Case FT_STATUS.FT_DEVICE_NOT_OPENED '请刷新或返回法后重启一次，可能只是间接原因
                End Select
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    '设置排水
    Public Function PumpStatus(ByVal num4 As Integer, ByVal num5 As Integer, ByVal num6 As Integer) As Boolean
        ' Sends command 0x0B with three parameters and returns True only when an 8-byte reply
        ' echoes the command byte and all three parameters in bytes 2 to 5.
        Try
            Dim myCOMMStr(7) As Byte
            myCOMMStr(0) = &H55
            myCOMMStr(1) = &H55
            myCOMMStr(2) = &HB
            ' These Integer-to-Byte assignments raise an overflow for any value outside 0 to 255.
            ' The Catch below then shows a message box, and the function returns its default
            ' value, False.
            myCOMMStr(3) = num4
            myCOMMStr(4) = num5
            myCOMMStr(5) = num6
            myCOMMStr(6) = &HAA
            myCOMMStr(7) = &HAA
            Dim ni As Integer
            Dim LenOfWrite As Integer = 8
            Dim pbyCommTempContent(LenOfWrite - 1) As Byte
            Dim BoolSet As Boolean = False
            '/////	可以发送数据  ////////////////////////////////////////////
            If LinkDeviceOK = True Then
                'test whether have data
                Dim nReadNum As Integer = 10
                Dim nWriteNum As Integer = 10
                Dim nEventNum As Integer = 11
                Dim nIndex As Integer
                Dim bar() As Byte
                Dim TBR As FT_STATUS
                Dim ftReadStt As FT_STATUS
                ' Before sending, any bytes already waiting in the receive queue are read and
                ' thrown away, so that the reply read below belongs to this command and not to
                ' earlier traffic.
                FT_GetStatus(FT_Handle, nReadNum, nWriteNum, nEventNum)
                If nReadNum > 0 Then
                    ReDim bar(nReadNum - 1)
                    TBR = FT_Read(FT_Handle, bar, nReadNum, ni)
                End If
                Dim nLen As Integer = 8

                ' With num4=1, num5=0 and num6=2 the frame is 55 55 0B 01 00 02 AA AA, and the
                ' check below passes only if the reply's bytes 2 to 5 are 0B 01 00 02.
                ftReadStt = FT_Write(FT_Handle, myCOMMStr, 8, 8)
                If ftReadStt = FT_STATUS.FT_OK Then
                    ftReadStt = FT_Read(FT_Handle, pbyCommTempContent, LenOfWrite, ni)
                    If (ftReadStt = FT_STATUS.FT_OK) Then
                        If (pbyCommTempContent(2) = &HB And pbyCommTempContent(3) = num4 And pbyCommTempContent(4) = num5 And pbyCommTempContent(5) = num6) Then
                            BoolSet = True
                        End If
                    End If
                End If
            End If
            ' False when LinkDeviceOK is off, when the write or the read does not return FT_OK, or
            ' when the echo differs.
            Return BoolSet
        Catch ex As Exception
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function HardwareProtocolStatus(ByVal Pro_num As Integer, ByVal num4 As Integer, ByVal num5 As Integer, ByVal num6 As Integer) As Boolean
        ' Writes command Pro_num with three parameters, using the frame layout that matches
        ' FT_Description, into the shared LockPUMP buffer; each ReDim clears and resizes it.
        ' Unlike PumpStatus it reads no reply, so True means only that the write returned FT_OK.
        Try
            Dim BoolSet As Boolean = False
            If FT_Description = "GAP-24A" Then
                ' 11-byte layout: bytes 3 to 5 are zero and the parameters sit in bytes 6 to 8.
                ReDim LockPUMP(10)
                LockPUMP(0) = &H55
                LockPUMP(1) = &H55
                LockPUMP(2) = Pro_num
                LockPUMP(3) = &H0
                LockPUMP(4) = &H0
                LockPUMP(5) = &H0
                LockPUMP(6) = num4
                LockPUMP(7) = num5
                LockPUMP(8) = num6
                LockPUMP(9) = &HAA
                LockPUMP(10) = &HAA
                'test whether have data
                Dim LenOfWrite As Integer = 11
                Dim pbyCommTempContent(LenOfWrite - 1) As Byte
                ' Both outcomes return at once, so the description checks further down are never
                ' reached for this device.
                If LinkDeviceOK = True Then
                    'test whether have data
                    Dim TBR As FT_STATUS
                    TBR = FT_Write(FT_Handle, LockPUMP, 11, 11)
                    If TBR = FT_STATUS.FT_OK Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If


            If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                ' ReDim creates nine elements, but only the first eight are filled and written; in
                ' this layout the parameters sit in bytes 3 to 5.
                ReDim LockPUMP(8)
                LockPUMP(0) = &H55
                LockPUMP(1) = &H55
                LockPUMP(2) = Pro_num
                LockPUMP(3) = num4
                LockPUMP(4) = num5
                LockPUMP(5) = num6
                LockPUMP(6) = &HAA
                LockPUMP(7) = &HAA
                'test whether have data
                If LinkDeviceOK = True Then
                    'test whether have data
                    Dim nReadNum As Integer = 10
                    Dim nWriteNum As Integer = 10
                    Dim nEventNum As Integer = 11
                    Dim nIndex As Integer
                    Dim bar() As Byte
                    Dim PrgStr As FT_STATUS
                    PrgStr = FT_Write(FT_Handle, LockPUMP, 8, 8)
                    If PrgStr = FT_STATUS.FT_OK Then
                        BoolSet = True
                    End If
                End If
            ElseIf FT_Description = "USB MDG-08A" Or FT_Description = "MEDGT" Then

                ' Same 11-byte layout and the same immediate return as the first branch.
                ReDim LockPUMP(10)
                LockPUMP(0) = &H55
                LockPUMP(1) = &H55
                LockPUMP(2) = Pro_num
                LockPUMP(3) = &H0
                LockPUMP(4) = &H0
                LockPUMP(5) = &H0
                LockPUMP(6) = num4
                LockPUMP(7) = num5
                LockPUMP(8) = num6
                LockPUMP(9) = &HAA
                LockPUMP(10) = &HAA
                'test whether have data
                If LinkDeviceOK = True Then
                    'test whether have data
                    Dim TBR As FT_STATUS
                    TBR = FT_Write(FT_Handle, LockPUMP, 11, 11)
                    If TBR = FT_STATUS.FT_OK Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If

            ' Reached only from the 8-byte branch or when the description matches none of the
            ' checked strings; in the second case nothing is sent and the result is False.
            Return BoolSet
        Catch ex As Exception
            MessageBox.Show(ex.Message, "OpenWaterBall_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function DMCONProtocolV40(ByVal ftHandle As Integer, ByVal iNum As Integer, ByVal char1() As Integer, ByRef msgError As String) As Boolean
        ' Uses the handle passed in, not FT_Handle. It refuses to send unless that handle is
        ' positive and FT_MDCONDescription equals the expected controller description. msgError
        ' carries a message on every failure and the string "1" on success.
        Try
            If ftHandle <= 0 Or FT_MDCONDescription <> "MDCON" Then
                msgError = "恒压控制器接口连接失败"
                Return False
            End If
            ' 11-byte frame with command iNum in byte 2. Payload bytes 3 to 8 default to zero;
            ' byte 4 is never assigned and keeps the new array's zero.
            Dim strBuf(10) As Byte
            strBuf(0) = &H55
            strBuf(1) = &H55
            strBuf(2) = iNum
            strBuf(3) = &H0
            strBuf(5) = &H0
            strBuf(6) = &H0
            strBuf(7) = &H0
            strBuf(8) = &H0
            strBuf(9) = &HAA
            strBuf(10) = &HAA
            ' Only some commands copy values from char1, and char1 must hold at least as many
            ' elements as the chosen case reads, or the Catch reports an index error. For example,
            ' iNum 11 with {3,4,5} puts 3, 4 and 5 in bytes 6, 7 and 8; iNum 13 or 14 with {3,4}
            ' puts them in bytes 7 and 8; iNum 1, 8 or 9 puts char1(0) in byte 8. Every other iNum
            ' sends an all-zero payload.
            Select Case iNum
                Case 0
                Case 1
                    strBuf(8) = char1(0)
                Case 5

                Case 6
                Case 7
                Case 8
                    strBuf(8) = char1(0)
                Case 9
                    strBuf(8) = char1(0)
                Case 10

                Case 11
                    strBuf(8) = char1(2)
                    strBuf(7) = char1(1)
                    strBuf(6) = char1(0)
                Case 12
                Case 13
                    strBuf(7) = char1(0)
                    strBuf(8) = char1(1)
                Case 14
                    strBuf(7) = char1(0)
                    strBuf(8) = char1(1)

            End Select

            Dim ni As Integer
            Dim TBR As FT_STATUS
            ' Only the returned status decides the result; ni is not checked afterwards.
            TBR = FT_Write(ftHandle, strBuf, 11, ni)
            If TBR <> FT_STATUS.FT_OK Then
                msgError = "恒压控制器协议方式失败:" & TBR.ToString
                Return False
            Else
                msgError = "1"
                Return True
            End If
        Catch ex As Exception
            msgError = ex.Message.ToString
            Return False
        End Try
    End Function

End Class

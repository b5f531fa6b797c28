' Wraps the FTD2XX.DLL USB-serial driver in Declare entries and module-level state, and uses it to
' find and open two kinds of device by their USB description string. LinkMDCON_FT245R opens the
' device described as "MDCON" at 9600 baud and keeps its handle in ft_MDCONHandle.
' Linkdevice_FT245R skips that device and, depending on m_CatheterStyle, opens a measuring device
' at 115200 baud into FT_Handle, so both devices can be open at once. Both link routines ask the
' driver for a device count, fetch each description by index into a 32-character buffer and cut it
' at the first null before comparing it. GetFT_SerialNumber rebuilds the driver's device info list
' to read the serial number at the same index, and GetSystemMEDGT_Status writes a fixed 11-byte
' frame on FT_Handle, so it needs Linkdevice_FT245R to have opened a device first. Count,
' description, open and write results all land in the shared ftstatus field.
Imports System.Runtime.InteropServices

Module ModulFtd2XX
    ''' <summary>
    ''' Two FT_ListDevices overloads share one native entry point. The first receives a count
    ''' through the ByRef Integer, and the second passes a byte array the native side can fill.
    ''' Visual Basic picks one by the type of the second argument.
    ''' </summary>
    Public Declare Function FT_ListDevices Lib "FTD2XX.DLL" ( _
                                        ByRef pArg1 As Integer, _
                                        ByVal pArg2 As Integer, _
                                        ByVal Flags As Integer) As FT_STATUS

    Public Declare Function FT_ListDevices Lib "FTD2XX.DLL" ( _
                                        ByVal pArg1 As Integer, _
                                        ByVal pArg2() As Byte, _
                                        ByVal Flags As Integer) As FT_STATUS

    ''' <summary>
    ''' FT_Open opens a device by its enumeration index, and FT_OpenEx opens one by a key whose
    ''' meaning Flags selects (FT_OPEN_BY_SERIAL_NUMBER, FT_OPEN_BY_DESCRIPTION or
    ''' FT_OPEN_BY_LOCATION). Handles are held as 32-bit Integer throughout this module.
    ''' </summary>
    Public Declare Function FT_Open Lib "FTD2XX.DLL" ( _
                                        ByVal deviceNumber As Integer, _
                                        ByRef pHandle As Integer) As FT_STATUS

    Public Declare Function FT_OpenEx Lib "FTD2XX.DLL" ( _
                                        ByVal pArg1() As Byte, _
                                        ByVal Flags As Integer, _
                                        ByRef pHandle As Integer) As FT_STATUS

    Public Declare Function FT_Close Lib "FTD2XX.DLL" ( _
                                        ByVal pHandle As Integer) As FT_STATUS

    ''' <summary>
    ''' The String overloads marshal the buffer as VBByRefStr, so the native side reads or writes
    ''' the string's characters in place. The string must already be at least nBufferSize characters
    ''' long.
    ''' </summary>
    Public Declare Function FT_Read Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpBuffer As String, _
                                        ByVal nBufferSize As Integer, _
                                        ByRef lpBytesReturned As Integer) As FT_STATUS

    Public Declare Function FT_Write Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpBuffer As String, _
                                        ByVal nBufferSize As Integer, _
                                        ByRef lpBytesWritten As Integer) As FT_STATUS

    ''' <summary>
    ''' The Byte() overloads are chosen when a byte array is passed, as in Linkdevice_FT245R and
    ''' GetSystemMEDGT_Status.
    ''' </summary>
    Public Declare Function FT_Read Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByVal lpBuffer() As Byte, _
                                        ByVal nBufferSize As Integer, _
                                        ByRef lpBytesReturned As Integer) As FT_STATUS

    Public Declare Function FT_Write Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByVal lpBuffer() As Byte, _
                                        ByVal nBufferSize As Integer, _
                                        ByRef lpBytesWritten As Integer) As FT_STATUS

    Public Declare Function FT_SetBaudRate Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByVal BaudRate As Integer) As FT_STATUS

    ''' <summary>
    ''' The parameters are typed with the byte enums below, so FT_BITS, FT_STOP and FT_PARITY values
    ''' reach the driver as raw bytes.
    ''' </summary>
    Public Declare Function FT_SetDataCharacteristics Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByVal WordLength As FT_BITS, _
                                        ByVal StopBits As FT_STOP, _
                                        ByVal Parity As FT_PARITY) As FT_STATUS

    Public Declare Function FT_SetFlowControl Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByVal FlowControl As FT_FLOW, _
                                        ByVal XonChar As Byte, _
                                        ByVal XoffChar As Byte) As FT_STATUS

    Public Declare Function FT_ResetDevice Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_SetDtr Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_ClrDtr Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_SetRts Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_ClrRts Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_GetModemStatus Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByRef pModemStatus As Long) As FT_STATUS

    Public Declare Function FT_SetChars Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByVal EventChar As Byte, _
                                        ByVal EventCharEnabled As Byte, _
                                        ByVal ErrorChar As Byte, _
                                        ByVal ErrorCharEnabled As Byte) As FT_STATUS

    Public Declare Function FT_Purge Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByVal Mask As Integer) As FT_STATUS

    ''' <summary>
    ''' Both timeouts are in milliseconds, and the link routines pass 500 for each.
    ''' </summary>
    Public Declare Function FT_SetTimeouts Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByVal ReadTimeout As Integer, _
                                        ByVal WriteTimeout As Integer) As FT_STATUS

    Public Declare Function FT_GetQueueStatus Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByRef dwRxBytes As Integer) As FT_STATUS

    Public Declare Function FT_SetEventNotification Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByVal Mask As Integer, _
                                        ByVal Param As Long) As FT_STATUS

    Public Declare Function FT_GetEventStatus Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByRef dwEventsDWord As Integer) As FT_STATUS

    Public Declare Function FT_GetStatus Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer, _
                                        ByRef dwRxBytes As Integer, _
                                        ByRef dwTxBytes As Integer, _
                                        ByRef dwEventDWord As Integer) As FT_STATUS

    Public Declare Function FT_SetBreakOn Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer) As FT_STATUS

    Public Declare Function FT_SetBreakOff Lib "FTD2XX.DLL" ( _
                                        ByVal ftHandle As Integer) As FT_STATUS

    ''' <summary>
    ''' These aliases reuse the native FT_ListDevices, FT_Open and FT_OpenEx entry points with
    ''' String parameters and Integer results. The routines below store those results in ftstatus
    ''' and compare them with FT_STATUS.FT_OK, which works because FT_OK is 0.
    ''' </summary>
    Public Declare Function FT_GetNumberOfDevices Lib "FTD2XX.DLL" Alias "FT_ListDevices" ( _
                                        ByRef lngNumberOfDevices As Integer, _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pvArg2 As String, _
                                        ByVal lngFlags As Integer) As Integer

    ''' <summary>
    ''' With FT_LIST_BY_INDEX Or FT_OPEN_BY_DESCRIPTION, the description of device lngDeviceIndex is
    ''' written into the pre-sized string. Callers then cut the string at its first Chr(0).
    ''' </summary>
    Public Declare Function FT_GetDeviceString Lib "FTD2XX.DLL" Alias "FT_ListDevices" ( _
                                        ByVal lngDeviceIndex As Integer, _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszDeviceString As String, _
                                        ByVal lngFlags As Integer) As Integer

    Public Declare Function FT_GetDeviceInfo Lib "FTD2XX.DLL" ( _
                                        ByVal lngHandle As Integer, _
                                        ByRef lngFT_Type As Integer, _
                                        ByRef lngID As Integer, _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pucSerialNumber As String, _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pucDescription As String, _
                                        ByRef pvDummy As Byte) As Integer

    Public Declare Function FT_OpenByIndex Lib "FTD2XX.DLL" Alias "FT_Open" ( _
                                        ByVal intDeviceNumber As Integer, _
                                        ByRef lngHandle As Integer) As Integer

    ''' <summary>
    ''' The key string is marshalled in place, and lngFlags decides whether the driver matches it as
    ''' a serial number or as a description.
    ''' </summary>
    Public Declare Function FT_OpenBySerialNumber Lib "FTD2XX.DLL" Alias "FT_OpenEx" ( _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef SerialNumber As String, _
                                        ByVal lngFlags As Integer, _
                                        ByRef lngHandle As Integer) As Integer

    Public Declare Function FT_OpenByDescription Lib "FTD2XX.DLL" Alias "FT_OpenEx" ( _
                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Description As String, _
                                        ByVal lngFlags As Integer, _
                                        ByRef lngHandle As Integer) As Integer

    ''' <summary>
    ''' FT_CreateDeviceInfoList must run first: it builds the driver's list and reports its length.
    ''' FT_GetDeviceInfoList then copies the list into pDest, which is marked In and Out so that the
    ''' native writes reach the managed array.
    ''' </summary>
    Public Declare Function FT_CreateDeviceInfoList Lib "FTD2XX.DLL" (ByRef numDevs As Integer) As Integer

    Public Declare Function FT_GetDeviceInfoList Lib "FTD2XX.DLL" (<[In](), Out()> ByVal pDest() As FT_DEVICE_LIST_INFO_NODE, ByRef lpdwNumDevs As Integer) As Integer
    ''' <summary>
    ''' This stays -1 until Linkdevice_FT245R opens a device and stores that device's enumeration
    ''' index here.
    ''' </summary>
    Public FT_CurrentDevice_index As Integer = -1
    ''' <summary>
    ''' The receive buffer is 1024 * 1024 bytes, so its indexes run from 0 to 1,048,575. The
    ''' transmit buffer below has 65,536 bytes, indexes 0 to 65,535.
    ''' </summary>
    Public FT_In_Buffer(FT_In_Buffer_Size - 1) As Byte
    Public FT_Out_Buffer(FT_Out_Buffer_Size - 1) As Byte
    ''' <summary>
    ''' Holds "MDCON", the same text that LinkMDCON_FT245R matches and Linkdevice_FT245R skips,
    ''' although both compare against the literal.
    ''' </summary>
    Public STRDescriptionName As String = "MDCON"
    ''' <summary>
    ''' Allocates one unmanaged block sized for nodes.Length structures and returns it. Only the
    ''' array's length is used; its elements are not copied into the block. The caller owns the
    ''' block and must release it with Marshal.FreeHGlobal. A Nothing or empty array returns
    ''' IntPtr.Zero and allocates nothing.
    ''' </summary>
    Public Function StructArrayToIntPtr(ByVal nodes() As FT_DEVICE_LIST_INFO_NODE) As IntPtr
        If nodes Is Nothing OrElse nodes.Length = 0 Then Return IntPtr.Zero

        'First allocate size in memory of each struct 
        Dim sizeOfNode As Integer = System.Runtime.InteropServices.Marshal.SizeOf(GetType(FT_DEVICE_LIST_INFO_NODE))

        ' allocate enough memory for entire array 
        Dim sizeOfArray As Integer = (sizeOfNode * nodes.Length)
        Dim intPointer As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(sizeOfArray)
        Return intPointer
    End Function
    ''' <summary>
    ''' Reads lpdwNumDevs consecutive structures starting at ptr and replaces the caller's array
    ''' with a new array of exactly that length. nodes must not be Nothing, even though its old
    ''' contents are thrown away. A count of 0 yields an empty array.
    ''' </summary>
    Public Sub IntPtrToStructArray(ByVal ptr As IntPtr, ByVal lpdwNumDevs As Long, ByRef nodes() As FT_DEVICE_LIST_INFO_NODE)
        If ptr = IntPtr.Zero OrElse nodes Is Nothing Then Return
        ' get size of a single struct so we know how much to copy 
        Dim sizeOfNode As Integer = System.Runtime.InteropServices.Marshal.SizeOf(GetType(FT_DEVICE_LIST_INFO_NODE))

        Dim nodesTemp(lpdwNumDevs - 1) As FT_DEVICE_LIST_INFO_NODE

        For i As Integer = 0 To lpdwNumDevs - 1
            ' The address is built in 64-bit arithmetic, and node i starts i * sizeOfNode bytes
            ' past ptr. For 3 nodes, the reads start at offsets 0, sizeOfNode and 2 * sizeOfNode.
            Dim nodePtr As IntPtr = New IntPtr(ptr.ToInt64() + CLng(i) * sizeOfNode)
            nodesTemp(i) = CType(System.Runtime.InteropServices.Marshal.PtrToStructure(nodePtr, GetType(FT_DEVICE_LIST_INFO_NODE)), FT_DEVICE_LIST_INFO_NODE)
        Next
        nodes = nodesTemp
    End Sub
    ''' <summary>
    ''' These fields hold module-wide copies of device settings and status. Of this group, only
    ''' FT_Serial_Number, FT_Description and FT_Handle are assigned in this module.
    ''' </summary>
    Public FT_Device_Count As Integer
    Public FT_Serial_Number As String
    Public FT_Description As String
    Public FT_Handle As Integer
    Public FT_Type As String
    Public FT_VID_PID As String
    Public FT_Current_Baud As Integer
    Public FT_Current_DataBits As Byte
    Public FT_Current_StopBits As Byte
    Public FT_Current_Parity As Byte
    Public FT_Current_FlowControl As Integer
    Public FT_Current_XOn_Char As Byte
    Public FT_Current_XOff_Char As Byte
    Public FT_ModemStatus As Integer
    Public FT_RxQ_Bytes As Integer
    Public FT_TxQ_Bytes As Integer
    Public FT_EventStatus As Integer
    Public FT_Event_On As Boolean
    Public FT_Error_On As Boolean
    Public FT_Event_Value As Byte
    Public FT_Error_Value As Byte
    Public FT_Latency As Byte

    Public FT_EEPROM_DataBuffer As FT_PROGRAM_DATA
    Public FT_EEPROM_Manufacturer As String
    Public FT_EEPROM_ManufacturerID As String
    Public FT_EEPROM_Description As String
    Public FT_EEPROM_SerialNumber As String
    Public FT_UA_Size As Integer
    Public FT_UA_Data() As Byte

    ''' <summary>
    ''' These open flags tell FT_OpenEx how to read its key: 1 means serial number, 2 means
    ''' description and 4 means location.
    ''' </summary>
    Public Const FT_OPEN_BY_SERIAL_NUMBER As Integer = 1
    Public Const FT_OPEN_BY_DESCRIPTION As Integer = 2
    Public Const FT_OPEN_BY_LOCATION As Integer = 4
    ''' <summary>
    ''' The list flags occupy the top three bits. As an Integer literal, &amp;H80000000 is
    ''' Integer.MinValue, and FT_LIST_MASK combines the three flags into &amp;HE0000000.
    ''' </summary>
    Public Const FT_LIST_NUMBER_ONLY As Integer = &H80000000
    Public Const FT_LIST_BY_INDEX As Integer = &H40000000
    Public Const FT_LIST_ALL As Integer = &H20000000
    Public Const FT_LIST_MASK As Integer = (FT_LIST_NUMBER_ONLY Or FT_LIST_BY_INDEX Or FT_LIST_ALL)
    Public Const FT_EVENT_RXCHAR As Integer = 1
    Public Const FT_EVENT_MODEM_STATUS As Integer = 2
    ''' <summary>
    ''' These private sizes only dimension the public buffers above. Visual Basic lets a field
    ''' initializer use a constant declared later in the module.
    ''' </summary>
    Private Const FT_In_Buffer_Size As Integer = (1024 * 1024) '// Buffer to hold all RX data
    Private Const FT_In_Buffer_Index = FT_In_Buffer_Size - 1
    Private Const FT_Out_Buffer_Size As Integer = 65536 '// Buffer to hold all TX data
    Private Const FT_Out_Buffer_Index As Integer = FT_Out_Buffer_Size - 1

    ''' <summary>
    ''' Holds the status of the most recent count, description, open or write call made by the
    ''' routines below. Each such call overwrites it, so read it straight after the call of
    ''' interest.
    ''' </summary>
    Public ftstatus As FT_STATUS
    Public FT_HandleSolid As Integer
    Public ftstatus_Solid As FT_STATUS
    Public FT_DescriptionSolid As String

    ''' <summary>
    ''' The MDCON description and handle are filled only by LinkMDCON_FT245R. They are kept apart
    ''' from FT_Handle so the controller and the measuring device can be open together.
    ''' </summary>
    Public FT_MDCONDescription As String
    Public ft_MDCONHandle As Integer

    ''' <summary>
    ''' Members take consecutive values from 0, so FT_INVALID_HANDLE is 1 and FT_OTHER_ERROR is 17.
    ''' Their order must follow the driver's numeric codes; inserting a member would shift every
    ''' later value.
    ''' </summary>
    Public Enum FT_STATUS As Integer
        FT_OK = 0
        FT_INVALID_HANDLE
        FT_DEVICE_NOT_FOUND
        FT_DEVICE_NOT_OPENED
        FT_IO_ERROR
        FT_INSUFFICIENT_RESOURCES
        FT_INVALID_PARAMETER
        FT_INVALID_BAUD_RATE
        FT_DEVICE_NOT_OPENED_FOR_ERASE
        FT_DEVICE_NOT_OPENED_FOR_WRITE
        FT_FAILED_TO_WRITE_DEVICE
        FT_EEPROM_READ_FAILED
        FT_EEPROM_WRITE_FAILED
        FT_EEPROM_ERASE_FAILED
        FT_EEPROM_NOT_PRESENT
        FT_EEPROM_NOT_PROGRAMMED
        FT_INVALID_ARGS
        FT_OTHER_ERROR
    End Enum
    ''' <summary>
    ''' Each value is the literal rate handed to FT_SetBaudRate; for example, FT_BAUD_115200 is
    ''' 115200.
    ''' </summary>
    Public Enum FT_BAUD As Integer
        FT_BAUD_300 = 300
        FT_BAUD_600 = 600
        FT_BAUD_1200 = 1200
        FT_BAUD_2400 = 2400
        FT_BAUD_4800 = 4800
        FT_BAUD_9600 = 9600
        FT_BAUD_14400 = 14400
        FT_BAUD_19200 = 19200
        FT_BAUD_38400 = 38400
        FT_BAUD_57600 = 57600
        FT_BAUD_115200 = 115200
        FT_BAUD_230400 = 230400
        FT_BAUD_460800 = 460800
        FT_BAUD_921600 = 921600
    End Enum
    Public Enum FT_BITS As Byte
        FT_BITS_8 = CType(8, Byte)
        FT_BITS_7 = CType(7, Byte)
        FT_BITS_6 = CType(6, Byte)
        FT_BITS_5 = CType(5, Byte)
    End Enum
    ''' <summary>
    ''' These are codes, not bit counts: FT_STOP_BITS_2 is 2, but FT_STOP_BITS_1_5 is 1.
    ''' </summary>
    Public Enum FT_STOP As Byte
        FT_STOP_BITS_1 = 0
        FT_STOP_BITS_1_5 = 1
        FT_STOP_BITS_2 = 2
    End Enum
    Public Enum FT_PARITY As Byte
        FT_PARITY_NONE = 0
        FT_PARITY_ODD = 1
        FT_PARITY_EVEN = 2
        FT_PARITY_MARK = 3
        FT_PARITY_SPACE = 4
    End Enum
    ''' <summary>
    ''' Each flow-control mode is a single bit in the second byte (&amp;H100, &amp;H200, &amp;H400),
    ''' and FT_FLOW_NONE is 0.
    ''' </summary>
    Public Enum FT_FLOW As Short
        FT_FLOW_NONE = 0
        FT_FLOW_RTS_CTS = &H100
        FT_FLOW_DTR_DSR = &H200
        FT_FLOW_XON_XOFF = &H400
    End Enum
    ''' <summary>
    ''' The purge mask bits are 1 for receive and 2 for transmit; Or them into 3 to clear both
    ''' queues.
    ''' </summary>
    Public Enum FT_PURGE_ As Byte
        FT_PURGE_RX = 1
        FT_PURGE_TX = 2
    End Enum
    ''' <summary>
    ''' Sequential layout keeps the fields in declared order, and ByValTStr stores the strings
    ''' inline at a fixed 16 and 64 characters. Marshal.PtrToStructure and FT_GetDeviceInfoList rely
    ''' on this layout, so reordering fields or changing SizeConst breaks the mapping.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure FT_DEVICE_LIST_INFO_NODE
        Dim Flags As Integer
        Dim Type As Integer
        Dim ID As Integer
        Dim LocId As Integer
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Public SerialNumber As String
        <MarshalAsAttribute(UnmanagedType.ByValTStr, SizeConst:=64)> _
        Public Description As String
        ''' <summary>
        ''' This field is pointer-sized, so the node's marshalled size differs between 32-bit and
        ''' 64-bit processes; SizeOf accounts for this.
        ''' </summary>
        Dim ftHandle As IntPtr
    End Structure

    Public Structure FT_PROGRAM_DATA
        Public Signature1 As Integer
        Public Signature2 As Integer
        Public Version As Integer
        Public VendorID As Short
        Public ProductID As Short
        Public Manufacturer As Integer
        Public ManufacturerID As Integer
        Public Description As Integer
        Public SerialNumber As Integer
        Public MaxPower As Short
        Public PnP As Short
        Public SelfPowered As Short
        Public RemoteWakeup As Short
        'Rev4 (FT232B) extensions
        Public Rev4 As Byte
        Public IsoIn As Byte
        Public IsoOut As Byte
        Public PullDownEnable As Byte
        Public SerNumEnable As Byte
        Public USBVersionEnable As Byte
        Public USBVersion As Short
        'Rev 5 (FT2232H) extensions
        Public Rev5 As Byte
        Public IsoInA As Byte
        Public IsoInB As Byte
        Public IsoOutA As Byte
        Public IsoOutB As Byte
        Public PullDownEnable5 As Byte
        Public SerNumEnable5 As Byte
        Public USBVersionEnable5 As Byte
        Public USBVersion5 As Short
        Public AIsHighCurrent As Byte
        Public BIsHighCurrent As Byte
        Public IFAIsFifo As Byte
        Public IFAIsFifoTar As Byte
        Public IFAIsFastSer As Byte
        Public AIsVCP As Byte
        Public IFBIsFifo As Byte
        Public IFBIsFifoTar As Byte
        Public IFBIsFastSer As Byte
        Public BIsVCP As Byte
    End Structure

    ''' <summary>
    ''' Opens the first enumerated device whose description is "MDCON" and returns True. It returns
    ''' False with a message in msgError when no description matches or an exception occurs. It
    ''' returns False and leaves msgError untouched when the count query itself fails.
    ''' </summary>
    Public Function LinkMDCON_FT245R(ByRef msgError As Object) As Boolean
        Dim deviceCount As Integer
        Try

            '检测FTD2XX.DLL上所接的所有USB-<>Serial设备数时
            Dim lngIndex As Integer
            ' A one-character placeholder for the string argument; with FT_LIST_NUMBER_ONLY only
            ' the count is written back.
            Dim strTmp As String = Chr(0)
            ftstatus = FT_GetNumberOfDevices(deviceCount, strTmp, FT_LIST_NUMBER_ONLY)
            If ftstatus <> FT_STATUS.FT_OK Then
                Return False
            End If

            '如果不要获取设备描述的话，也可以直接把FT_GetDeviceString简单换成FT_ListDevices就可以了
            Dim strDescription As String
            Dim strTmpDescription As String = ""
            Dim lngHandle As Integer = 0

            ' With a deviceCount of 0 the loop body never runs, and the not-found message is set.
            For lngIndex = 0 To deviceCount - 1
                '检测所有的USB-<>Serial设备，同时保存设备描述，并没有实际打开设备。 
                strDescription = Space(32)
                ftstatus = FT_GetDeviceString(lngIndex, strDescription, (FT_OPEN_BY_DESCRIPTION Or FT_LIST_BY_INDEX))
                If ftstatus = FT_STATUS.FT_OK Then

                    ' Keeps the text before the first null. For "MDCON" followed by Chr(0), InStr
                    ' returns 6 and Left takes 5 characters. If no null is present, InStr returns
                    ' 0, Left receives -1 and throws, and the Catch turns that into False.
                    strTmpDescription = Left(strDescription, InStr(1, strDescription, Chr(0)) - 1)
                    If strTmpDescription = "MDCON" Then
                        ' The device is opened by description, not by lngIndex, so when several
                        ' devices share the description the driver chooses which one is opened.
                        ftstatus = FT_OpenByDescription(strTmpDescription, FT_OPEN_BY_DESCRIPTION, lngHandle)

                        ' Sets 500 ms read and write timeouts and 9600 baud; the results of these
                        ' two calls are not kept in ftstatus.
                        FT_SetTimeouts(lngHandle, 500, 500)
                        FT_SetBaudRate(lngHandle, FT_BAUD.FT_BAUD_9600)
                        ft_MDCONHandle = lngHandle
                        FT_MDCONDescription = strTmpDescription
                        LinkDeviceMDCONOK = True
                        Return True
                    End If
                End If

            Next
            msgError = "未找到恒压控制器设备MDCON，请连接设备！"
            Return False
        Catch myerr As Exception
            msgError = myerr.Message.ToString
            Return False
        End Try
    End Function

    Public Function GetFT_SerialNumber(ByVal i As Integer) As String
        Dim deviceCount = 0L
        Dim ftCount As Int32
        ftCount = deviceCount
        FT_CreateDeviceInfoList(ftCount)
        deviceCount = ftCount

        ' Upper bound deviceCount - 1 gives deviceCount elements, so 3 devices give indexes 0 to 2.
        Dim FT_Devices As FT_DEVICE_LIST_INFO_NODE() = New FT_DEVICE_LIST_INFO_NODE(deviceCount - 1) {}
        ftCount = deviceCount
        FT_GetDeviceInfoList(FT_Devices, ftCount)
        deviceCount = ftCount
        Return FT_Devices(i).SerialNumber

    End Function
    ''' <summary>
    ''' Enumerates devices, skips the one described as "MDCON", and opens a measuring device chosen
    ''' by m_CatheterStyle and its description into FT_Handle. hardstr and hardnum decide whether a
    ''' device is recorded on first sight or opened because it matches the description already
    ''' recorded. Returns True when a device is opened, when a USB MDG-08A is first recorded, or
    ''' when the MEDGT frame is written with FT_OK. Everything else returns False, including
    ''' exceptions.
    ''' </summary>
    Public Function Linkdevice_FT245R(ByVal hdstr As String) As Boolean
        Dim deviceCount As Integer

        Try
            '检测FTD2XX.DLL上所接的所有USB-<>Serial设备数时
            Dim lngIndex As Integer
            Dim strTmp As String = Chr(0)
            ftstatus = FT_GetNumberOfDevices(deviceCount, strTmp, FT_LIST_NUMBER_ONLY)
            If ftstatus <> FT_STATUS.FT_OK Then
                Return False
            End If

            '如果不要获取设备描述的话，也可以直接把FT_GetDeviceString简单换成FT_ListDevices就可以了
            Dim strDescription As String

            For lngIndex = 0 To deviceCount - 1
                '检测所有的USB-<>Serial设备，同时保存设备描述，并没有实际打开设备。 
                strDescription = Space(32)
                ftstatus = FT_GetDeviceString(lngIndex, strDescription, (FT_OPEN_BY_DESCRIPTION Or FT_LIST_BY_INDEX))
                If ftstatus = FT_STATUS.FT_OK Then
                    Dim devicestr As String = ""
                    devicestr = Left(strDescription, InStr(1, strDescription, Chr(0)) - 1)
                    ' The "MDCON" controller is skipped so that it is never taken as the measuring
                    ' device.
                    If devicestr = "MDCON" Then
                        Continue For
                    End If
                    ' Under "固态", only "MEDGT" or "USB MDG-08A" is copied into FT_Description;
                    ' under "液态", any other description is copied. When neither condition holds,
                    ' FT_Description keeps its earlier value, from a previous index or a previous
                    ' call, and the tests below use that value.
                    If (m_CatheterStyle = "固态" And (devicestr = "MEDGT" Or devicestr = "USB MDG-08A")) Then
                        FT_Description = devicestr
                    ElseIf (m_CatheterStyle = "液态" And (devicestr <> "MEDGT" And devicestr <> "USB MDG-08A")) Then
                        FT_Description = devicestr
                    End If
                    If (m_CatheterStyle = "液态") Then
                        ' Under "液态", "USB <-> Serial" and "GAP-08A" are handled alike, and
                        ' "GAP-24A" repeats the same steps. When hardstr is set to a different
                        ' description, the device is passed over.
                        If FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                            ' When nothing is recorded yet, the device is counted in hardnum, its
                            ' description goes into hard_water, and it is opened at once; hardstr
                            ' is not set on this path. The assignment to hdstr stays local,
                            ' because hdstr is ByVal.
                            If hardstr = "" Then
                                hardnum = hardnum + 1
                                hdstr = FT_Description
                                hard_water = FT_Description
                                ftstatus = FT_OpenByDescription(FT_Description, FT_OPEN_BY_DESCRIPTION, FT_Handle)
                                ' GetFT_SerialNumber rebuilds the driver's info list and indexes
                                ' it with the same lngIndex used for FT_GetDeviceString.
                                FT_Serial_Number = GetFT_SerialNumber(lngIndex)
                                FT_CurrentDevice_index = lngIndex
                                ' Sets 500 ms timeouts and 115200 baud; the results of these calls
                                ' are not stored.
                                FT_SetTimeouts(FT_Handle, 500, 500)
                                FT_SetBaudRate(FT_Handle, FT_BAUD.FT_BAUD_115200)
                                LinkDeviceOK = True
                                Return True

                            ElseIf hardstr = FT_Description Then
                                ftstatus = FT_OpenByDescription(FT_Description, FT_OPEN_BY_DESCRIPTION, FT_Handle)
                                FT_Serial_Number = GetFT_SerialNumber(lngIndex)
                                FT_CurrentDevice_index = lngIndex
                                FT_SetTimeouts(FT_Handle, 500, 500)
                                FT_SetBaudRate(FT_Handle, FT_BAUD.FT_BAUD_115200)
                                LinkDeviceOK = True
                                Return True

                            End If
                        ElseIf FT_Description = "GAP-24A" Then
                            If hardstr = "" Then
                                hardnum = hardnum + 1
                                hdstr = FT_Description
                                hard_water = FT_Description
                                ftstatus = FT_OpenByDescription(FT_Description, FT_OPEN_BY_DESCRIPTION, FT_Handle)
                                FT_Serial_Number = GetFT_SerialNumber(lngIndex)
                                FT_CurrentDevice_index = lngIndex
                                FT_SetTimeouts(FT_Handle, 500, 500)
                                FT_SetBaudRate(FT_Handle, FT_BAUD.FT_BAUD_115200)
                                LinkDeviceOK = True
                                Return True

                            ElseIf hardstr = FT_Description Then
                                ftstatus = FT_OpenByDescription(FT_Description, FT_OPEN_BY_DESCRIPTION, FT_Handle)
                                FT_Serial_Number = GetFT_SerialNumber(lngIndex)
                                FT_CurrentDevice_index = lngIndex
                                FT_SetTimeouts(FT_Handle, 500, 500)
                                FT_SetBaudRate(FT_Handle, FT_BAUD.FT_BAUD_115200)
                                LinkDeviceOK = True
                                Return True
                            End If
                        End If
                    End If
                    If (m_CatheterStyle = "固态") Then
                        If FT_Description = "USB MDG-08A" Then
                            ' For USB MDG-08A with no recorded device, the call counts and records it
                            ' and returns True without opening it. The device is opened by the next
                            ' call, once hardstr equals its description.
                            If hardstr = "" Then
                                hardnum = hardnum + 1
                                hardstr = "USB MDG-08A"
                                Return True
                            ElseIf hardstr = FT_Description Then
                                ' Unlike the other open paths, this one leaves FT_Serial_Number
                                ' unchanged, so it keeps its earlier value.
                                ftstatus = FT_OpenByDescription(FT_Description, FT_OPEN_BY_DESCRIPTION, FT_Handle)
                                FT_CurrentDevice_index = lngIndex
                                FT_SetTimeouts(FT_Handle, 500, 500)
                                FT_SetBaudRate(FT_Handle, FT_BAUD.FT_BAUD_115200)
                                LinkDeviceOK = True
                                Return True
                            End If
                        ElseIf FT_Description = "MEDGT" Then
                            ' MEDGT is opened on first sight without checking hardstr. The
                            ' function's result then depends only on the write below, not on
                            ' whether the open succeeded.
                            Dim iflink As Boolean = False
                            ftstatus = FT_OpenByDescription(FT_Description, FT_OPEN_BY_DESCRIPTION, FT_Handle)
                            FT_Serial_Number = GetFT_SerialNumber(lngIndex)
                            FT_CurrentDevice_index = lngIndex
                            FT_SetTimeouts(FT_Handle, 500, 500)
                            FT_SetBaudRate(FT_Handle, FT_BAUD.FT_BAUD_115200)
                            LinkDeviceOK = True

                            iflink = True
                            If iflink = True Then
                                Dim sendByteCount As Int32
                                ' Waits 50 ms after opening, then writes the fixed frame. The
                                ' Byte() overload of FT_Write is chosen by the type of senddata.
                                Threading.Thread.Sleep(50)
                                ' New Byte(10) creates 11 elements, matching the count of 11
                                ' passed to FT_Write.
                                Dim senddata() As Byte = New Byte(10) {&H55, &H55, &HFF, &H1, 0, 0, 0, 0, 0, &HAA, &HAA}
                                ftstatus = FT_Write(FT_Handle, senddata, 11, sendByteCount)
                                If ftstatus = FT_STATUS.FT_OK Then
                                    Return True
                                Else
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Every branch that assigns hdstr returns at once, so here hdstr still holds the
            ' caller's argument. hardstr takes that value only when hardnum is exactly 1.
            If hardnum = 1 Then
                hardstr = hdstr
            End If
            Return False
        Catch myerr As Exception
            ' Exceptions, including the one Left throws when a description has no null, return
            ' False without a message.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a fixed 11-byte frame on FT_Handle after a 50 ms pause, so Linkdevice_FT245R must
    ''' have opened FT_Handle first. Returns True only when FT_Write reports FT_OK. sendByteCount is
    ''' not compared with 11, so True does not show that all bytes went out.
    ''' </summary>
    Public Function GetSystemMEDGT_Status() As Boolean
        Threading.Thread.Sleep(50)
        ' This frame differs from the one Linkdevice_FT245R sends after opening MEDGT only in its
        ' third and fourth bytes.
        Dim senddata() As Byte = New Byte(10) {&H55, &H55, 0, 0, 0, 0, 0, 0, 0, &HAA, &HAA}
        Dim sendByteCount As Int32
        ftstatus = FT_Write(FT_Handle, senddata, 11, sendByteCount)
        If ftstatus = FT_STATUS.FT_OK Then
            Return True
        Else
            Return False
        End If
    End Function
End Module

' Stand-in for Managed DirectX's Microsoft.DirectX.DirectSound, with which ClsBiofeedback plays the
' training's background music. There is no sound device here: a buffer checks its wave file and keeps
' its playing state, and nothing is heard. Only the members the program calls.

Namespace Global.Microsoft.DirectX.DirectSound

    Public Enum CooperativeLevel
        Priority
    End Enum

    Public Enum BufferPlayFlags
        Looping
    End Enum

    Public Structure BufferStatus
        Public Playing As Boolean
        Public Looping As Boolean
    End Structure

    Public Class Device
        Public Sub SetCooperativeLevel(ByVal owner As IntPtr, ByVal level As CooperativeLevel)
        End Sub

        Public Sub Dispose()
        End Sub
    End Class

    Public Class SecondaryBuffer
        Private m_Status As BufferStatus

        Public Sub New(ByVal fileName As String, ByVal parent As Device)
            If Not File.Exists(fileName) Then
                Throw New FileNotFoundException("找不到声音文件：" & fileName, fileName)
            End If
        End Sub

        Public Property Volume As Integer

        Public ReadOnly Property Status As BufferStatus
            Get
                Return m_Status
            End Get
        End Property

        Public Sub Play(ByVal priority As Integer, ByVal flags As BufferPlayFlags)
            m_Status.Playing = True
            m_Status.Looping = (flags = BufferPlayFlags.Looping)
        End Sub

        Public Sub [Stop]()
            m_Status.Playing = False
            m_Status.Looping = False
        End Sub

        Public Sub Dispose()
            [Stop]()
        End Sub
    End Class

End Namespace

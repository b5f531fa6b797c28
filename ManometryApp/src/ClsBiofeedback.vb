' Computes biofeedback training figures and plays training sounds. CalculateRectangle turns a
' series of pressure samples into a whole fill percentage, and VerificationPressure clamps a
' requested target pressure and hold time. CoordinatedTrain keeps a two-entry target table in a
' Static array: a Start=0 call seeds it, and later Start values adjust it from the previous
' targets. It clamps pressures through iGenderPressure using a shared iGender value. Background
' music runs through a DirectSound device and a looping secondary buffer held in fields, while
' PlaySound plays one-off files through the winmm sndPlaySound call.
Imports Microsoft.DirectX.DirectSound

Public Class ClsBiofeedback
    ''' <summary>
    ''' One target step of a training exercise: the pressure to reach and how long to hold it.
    ''' CoordinatedTrain's rules mostly keep DuringTime between 5 and 20.
    ''' </summary>
    Public Structure Cartoon
        Public Pressure As Single
        Public DuringTime As Integer
    End Structure

    ''' <summary>
    ''' Reference pressure for the Start=1 branch of CoordinatedTrain: a Pr2 above half of this
    ''' value takes the first branch and sets iDfengDepth from Pr2. It starts at 0 and is only read
    ''' in this class.
    ''' </summary>
    Public GetAniPressureShrink As Single = 0
    ''' <summary>
    ''' Kept between CoordinatedTrain calls as a field: half of Pr2 when Pr2 is above half of
    ''' GetAniPressureShrink, otherwise kept or reset to 0.
    ''' </summary>
    Public iDfengDepth As Single = 0

    ''' <summary>
    ''' Looping background buffer held by this instance; PlayBackgroundSound disposes and replaces
    ''' it, while StopBackgroundSound only stops it.
    ''' </summary>
    Public SoundBuf As SecondaryBuffer
    Private SoundDev As Device
    ''' <summary>
    ''' Set True once PlayBackgroundSound has started the loop without an exception; nothing in this
    ''' class clears it.
    ''' </summary>
    Public PlaysoundFlags As Boolean = False
    Public BSoundPlay As Boolean = False

    '计算面积
    Public Function CalculateRectangle(ByVal ch As Integer, ByVal data() As Integer, ByVal MaxData As Integer, ByVal RectHeight As Integer) As Integer
        ' Sums the samples, clamped to MaxData, and divides by RectHeight times the number of
        ' counted samples to get a percentage rounded by CInt. Channel 1 skips non-positive
        ' samples entirely. Channel 2 shifts every sample up by 10 and widens the height by 10, so
        ' values down to -10 still count. Any other ch leaves the result 0, and an exception shows
        ' a message box and returns 0.
        Try
            Dim RectLength As Integer = 0
            Dim RectArea As Integer = 0
            Dim iPercentage As Single = 0.0
            Select Case ch
                Case 1
                    ' Example: data {50, 100, -5}, MaxData 80 and RectHeight 100 give RectLength
                    ' 50+80=130 over 2 counted samples, so 130/(100*2)*100 = 65.
                    For i = 0 To data.Length - 1
                        If data(i) >= MaxData Then
                            RectLength = RectLength + MaxData
                            RectArea = RectArea + 1
                        ElseIf data(i) <= 0 Then
                            RectLength = RectLength + 0
                        Else
                            RectLength = RectLength + data(i)
                            RectArea = RectArea + 1
                        End If
                    Next
                    ' With no counted samples (empty data or all non-positive), the divisor
                    ' becomes 1, so the result is 0 instead of a division by zero.
                    If RectArea > 0 Then
                    Else
                        RectArea = 1
                    End If
                    ' The value leaves through the Integer return type as a whole percentage; it
                    ' can exceed 100 only when MaxData is larger than RectHeight.
                    iPercentage = CInt(RectLength / (RectHeight * RectArea) * 100)
                Case 2
                    ' Example: data {50, -5}, MaxData 80 and RectHeight 100 give (50+10)+(10-5)=65
                    ' over 2 samples, and 65/(110*2)*100 rounds to 30.
                    For i = 0 To data.Length - 1
                        If data(i) >= MaxData Then
                            RectLength = RectLength + (MaxData + 10)
                            RectArea = RectArea + 1
                        ElseIf data(i) <= 0 Then
                            RectLength = RectLength + 10 + data(i)
                            RectArea = RectArea + 1
                        Else
                            RectLength = RectLength + (data(i) + 10)
                            RectArea = RectArea + 1
                        End If

                    Next
                    ' Every sample is counted in channel 2, so only empty data reaches the
                    ' fallback divisor.
                    If RectArea > 0 Then
                    Else
                        RectArea = 1
                    End If
                    iPercentage = CInt(RectLength / ((RectHeight + 10) * RectArea) * 100)
            End Select
            Return iPercentage
        Catch ex As Exception
            MessageBox.Show(ex.Message, "面积计算_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '验证用户输入的训练值
    Public Function VerificationPressure(ByVal Gender As String, ByVal pressure As Single, ByVal dtime As Integer) As Integer()
        ' Clamps the requested pressure to 20..50 for the first gender value and 20..40 for the
        ' second, and the time to 5..20, and returns {pressure, time}. A Gender string matching
        ' neither case leaves the pressure 0. Because the array holds Integers, the pressure is
        ' rounded when stored, so 35.6 becomes 36. An exception shows a message box and returns
        ' Nothing.
        Try
            Dim PressureData As Single
            Dim DtimeData As Integer
            Dim ReturnData(1) As Integer
            Select Case Gender
                Case "男"
                    If pressure > 50 Then
                        PressureData = 50
                    ElseIf pressure <= 50 And pressure >= 20 Then
                        PressureData = pressure
                    Else
                        PressureData = 20
                    End If
                Case "女"
                    If pressure > 40 Then
                        PressureData = 40
                    ElseIf pressure <= 40 And pressure >= 20 Then
                        PressureData = pressure
                    Else
                        PressureData = 20
                    End If
            End Select

            ' Example: dtime 3 becomes 5, 12 stays 12 and 30 becomes 20.
            If dtime > 20 Then
                DtimeData = 20
            ElseIf dtime >= 5 And dtime <= 20 Then
                DtimeData = dtime
            Else
                DtimeData = 5
            End If

            ReturnData(0) = PressureData
            ReturnData(1) = DtimeData

            Return ReturnData
        Catch ex As Exception
            MessageBox.Show(ex.Message, "验证训练值_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '协调运动训练
    Public Function CoordinatedTrain(ByVal Start As Integer, ByVal Pr1 As Integer, ByVal Pr2 As Integer, ByVal DrTime As Integer) As Cartoon()
        ' The Static table persists across calls on the same instance, so Start=0 has to seed it
        ' before Start 1 to 4. Those calls rescale the previous targets from the achieved
        ' pressures: Pr1 against entry 0 and Pr2 against entry 1. Integer times multiplied by
        ' factors such as 1.2 are rounded back to Integer on assignment. An exception shows a
        ' message box and returns Nothing.
        Try
            Static CartoonData(1) As Cartoon
            If Start = 0 Then
                With CartoonData(0)
                    ' Example: DrTime 10 gives 15; DrTime 18 gives 23, which is capped at 20.
                    .DuringTime = DrTime + 5
                    If .DuringTime > 20 Then
                        .DuringTime = 20
                    End If
                    .Pressure = Pr1 + 20
                    ' Example: Pr1 25 gives 45, which iGenderPressure keeps at 45 for iGender 0
                    ' but lowers to 40 for iGender 1.
                    .Pressure = iGenderPressure(iGender, CartoonData(0).Pressure)
                End With
                With CartoonData(1)
                    .DuringTime = CartoonData(0).DuringTime
                    .Pressure = 20
                End With
            ElseIf Start = 1 Then
                Dim i As Single
                Dim k As Single
                i = Pr2 / CartoonData(1).Pressure

                k = Pr1 / CartoonData(0).Pressure
                ' k is the achieved fraction of the target: above 0.75 the target grows by 20%,
                ' and below 0.5 it shrinks by 20%. Example: target 45 with Pr1 40 gives k 0.89, so
                ' the pressure becomes 54 (then clamped to 50 for iGender 0) and a time of 15
                ' becomes 18.
                If k > 0.75 Then
                    CartoonData(0).Pressure = CartoonData(0).Pressure * 1.2
                    CartoonData(0).DuringTime = CartoonData(0).DuringTime * 1.2
                ElseIf k <= 0.75 And k >= 0.5 Then
                    CartoonData(0).Pressure = CartoonData(0).Pressure
                    CartoonData(0).DuringTime = CartoonData(0).DuringTime
                Else
                    CartoonData(0).Pressure = CartoonData(0).Pressure * 0.8
                    CartoonData(0).DuringTime = CartoonData(0).DuringTime * 0.8
                End If
                If CartoonData(0).DuringTime > 20 Then
                    CartoonData(0).DuringTime = 20
                ElseIf CartoonData(0).DuringTime < 5 Then
                    CartoonData(0).DuringTime = 5
                End If
                ' The clamp runs after scaling because a 1.2 factor can push the pressure past the
                ' gender cap, and a 0.8 factor can push it below the floor of 20.
                CartoonData(0).Pressure = iGenderPressure(iGender, CartoonData(0).Pressure)

                ' A Pr2 exactly equal to half of GetAniPressureShrink, or one not above 0, takes
                ' the last branch and zeroes entry 1's pressure. The first branch updates
                ' iDfengDepth but leaves entry 1 unchanged.
                If Pr2 > 0.5 * GetAniPressureShrink Then
                    iDfengDepth = 0.5 * Pr2
                ElseIf (0 < Pr2) And (Pr2) < 0.5 * GetAniPressureShrink Then
                    iDfengDepth = iDfengDepth
                    CartoonData(1).Pressure = iDfengDepth
                Else
                    iDfengDepth = 0
                    CartoonData(1).Pressure = 0
                End If
            ElseIf Start = 2 Then
                ' Start=2 steps additively. Above 0.75 of the target it adds 3 to the time and 10
                ' to the pressure, capped at 20 and at the gender limit. Below 0.5 it subtracts 2
                ' and 5 with no lower clamp.
                Dim i As Single = Pr1 / CartoonData(0).Pressure
                If i > 0.75 Then
                    CartoonData(0).DuringTime = CartoonData(0).DuringTime + 3
                    CartoonData(0).Pressure = CartoonData(0).Pressure + 10
                    If CartoonData(0).DuringTime > 20 Then
                        CartoonData(0).DuringTime = 20
                    End If
                    If CartoonData(0).Pressure > iGenderPressure(iGender, CartoonData(0).Pressure) Then CartoonData(0).Pressure = iGenderPressure(iGender, CartoonData(0).Pressure)
                ElseIf i < 0.5 Then
                    CartoonData(0).DuringTime = CartoonData(0).DuringTime - 2
                    CartoonData(0).Pressure = CartoonData(0).Pressure - 5
                Else
                    CartoonData(0).DuringTime = CartoonData(0).DuringTime
                    CartoonData(0).Pressure = CartoonData(0).Pressure
                End If
            ElseIf Start = 3 Then
                ' Start=3 works on entry 1 the opposite way: a low ratio raises it by 20% and a
                ' high one lowers it. If an earlier Start=1 call set entry 1's pressure to 0, the
                ' Single division gives Infinity for a positive Pr2, which takes the last branch,
                ' and NaN for Pr2 0, which matches no branch.
                Dim i As Single = Pr2 / CartoonData(1).Pressure
                If i < 0.25 Then
                    CartoonData(1).DuringTime = 1.2 * CartoonData(1).DuringTime
                    CartoonData(1).Pressure = 1.2 * CartoonData(1).Pressure
                    If CartoonData(1).DuringTime < 20 Then
                        CartoonData(1).DuringTime = CartoonData(1).DuringTime
                    Else
                        CartoonData(1).DuringTime = 20
                    End If
                ElseIf i < 0.5 And i >= 0.25 Then
                    CartoonData(1).DuringTime = CartoonData(1).DuringTime
                    CartoonData(1).Pressure = CartoonData(1).Pressure
                ElseIf i < 0.75 And i >= 0.5 Then
                    CartoonData(1).Pressure = CartoonData(1).Pressure
                    CartoonData(1).DuringTime = 0.8 * CartoonData(1).DuringTime
                ElseIf i >= 0.75 Then
                    CartoonData(1).Pressure = 0.8 * CartoonData(1).Pressure
                    CartoonData(1).DuringTime = 0.8 * CartoonData(1).DuringTime
                End If
            ElseIf Start = 4 Then
                ' Start=4 grows entry 0 by 30% only when the target was fully reached (ratio 1 or
                ' more). At a ratio of 0.5 or less it shrinks the target by 20%, with floors of 20
                ' and 5. Example: target 40 and time 15 with Pr1 40 give 52 and 19.5; the time is
                ' stored as 20 and the 52 is clamped to the gender limit.
                Dim i As Single = Pr1 / CartoonData(0).Pressure
                If i >= 1 Then
                    CartoonData(0).Pressure = CartoonData(0).Pressure * 1.3
                    CartoonData(0).DuringTime = CartoonData(0).DuringTime * 1.3
                    If CartoonData(0).Pressure > iGenderPressure(iGender, CartoonData(0).Pressure) Then CartoonData(0).Pressure = iGenderPressure(iGender, CartoonData(0).Pressure)
                    If CartoonData(0).DuringTime > 20 Then
                        CartoonData(0).DuringTime = 20
                    End If
                ElseIf i > 0.5 And i < 1 Then
                    CartoonData(0).Pressure = CartoonData(0).Pressure
                    CartoonData(0).DuringTime = CartoonData(0).DuringTime
                Else
                    CartoonData(0).Pressure = 0.8 * CartoonData(0).Pressure
                    CartoonData(0).DuringTime = 0.8 * CartoonData(0).DuringTime
                    If CartoonData(0).Pressure < 20 Then CartoonData(0).Pressure = 20
                    If CartoonData(0).DuringTime < 5 Then CartoonData(0).DuringTime = 5
                End If
            End If
            Return CartoonData
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CoordinatedTrain_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '根据性别要求返回压力值
    Private Function iGenderPressure(ByVal iGd As Integer, ByVal PrPressure As Integer) As Integer
        ' Clamps a pressure to 20..50 for iGd 0 and to 20..40 for iGd 1, and returns the value
        ' unchanged for any other iGd. The Integer parameter rounds the Single pressures callers
        ' pass in, so results are whole numbers.
        Try
            Dim iLimitedPressure As Integer = 0
            iLimitedPressure = PrPressure
            Select Case iGd
                Case 0
                    If PrPressure >= 50 Then
                        iLimitedPressure = 50
                    ElseIf PrPressure <= 20 Then
                        iLimitedPressure = 20
                    End If
                Case 1
                    If PrPressure >= 40 Then
                        iLimitedPressure = 40
                    ElseIf PrPressure <= 20 Then
                        iLimitedPressure = 20
                    End If
            End Select
            Return iLimitedPressure
        Catch ex As Exception
            MessageBox.Show(ex.Message, "iGenderPressure_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    '播放背景音乐
    Public Sub PlayBackgroundSound(ByVal ptr As IntPtr, ByVal SoundPath As String)
        ' Stops and disposes any earlier buffer and device first, so repeated calls leave only the
        ' newest loop playing. The Priority cooperative level needs the window handle given in
        ' ptr. The buffer is loaded from the file at SoundPath and played looped. An error shows a
        ' message box and leaves PlaysoundFlags unchanged.
        Try
            If SoundBuf IsNot Nothing Then
                SoundBuf.Stop()
                SoundBuf.Dispose()
                SoundBuf = Nothing
            End If
            If SoundDev IsNot Nothing Then
                SoundDev.Dispose()
                SoundDev = Nothing
            End If
            Dim dev As Device = New Device
            SoundDev = dev
            dev.SetCooperativeLevel(ptr, CooperativeLevel.Priority)

            SoundBuf = New SecondaryBuffer(SoundPath, dev)
            ' DirectSound volume is in hundredths of a decibel, so -1000 plays the file 10 dB
            ' below full level.
            SoundBuf.Volume = -1000
            SoundBuf.Play(0, BufferPlayFlags.Looping)
            PlaysoundFlags = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "PlayBackgroundSound_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '停止播放震动音乐
    Public Function StopBackgroundSound() As Integer
        ' Returns 0 when there is no buffer or once it has stopped, and -1 if an exception occurs.
        ' The buffer and device are kept rather than disposed, and PlaysoundFlags is left as it
        ' is.
        Try
            If SoundBuf Is Nothing Then Return 0

            'SoundBuf.Status.Playing 如果缓冲区是活动的，则为 true，否则为 false。Name : Buffer_Status.htm
            If SoundBuf.Status.Playing = True Then
                SoundBuf.Stop()
            End If
            Return 0
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Binds the ANSI sndPlaySound entry point of winmm.dll under the name sndPlay.
    ''' </summary>
    Public Declare Function sndPlay Lib "winmm.dll" Alias "sndPlaySoundA" (ByVal SoundName As String, ByVal Flags As Integer) As Integer
    ''' <summary>
    ''' filename is resolved against the application's startup folder. Flags 3 combines SND_ASYNC
    ''' (1) and SND_NODEFAULT (2), so the call returns while the sound plays and a missing file
    ''' plays no default sound.
    ''' </summary>
    Public Sub PlaySound(ByVal filename As String)
        Try
            sndPlay(System.Windows.Forms.Application.StartupPath & "\" & filename, 3)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "PlaySound_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class

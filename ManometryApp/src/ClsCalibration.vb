' Runs a two-point pressure calibration for the catheter channels and stores the result in a
' per-catheter ini file. LowerLocationStop averages interleaved samples taken at the low position
' and must run before HeightLocationStop. HeightLocationStop averages the high-position samples
' and checks each active channel's rise against device-specific limits; on success it derives a
' per-channel scale, CalibrationIndex, and writes the file. The steps share results through
' module-level values such as AverageLow, pAverageLow and CalibrationSuccess, and through
' strinformation, which carries the message for the next step. CheckCatheterSetup reads the
' channel flags back from a file with that layout.
Imports System.IO
Imports System.Resources

Public Class ClsCalibration
    Public strinformation As String
    Dim LocRM As ResourceManager

    ''' <summary>
    ''' Per-channel sums, then means, of the low-position samples. It is sized MaxChannels+1 because
    ''' VB array bounds are upper indexes, and LowerLocationStop recreates it so the sums start at
    ''' 0.
    ''' </summary>
    Private tAverageLow(MaxChannels) As Single
    Private taveLow As Single
    Private tAverageHigh(MaxChannels) As Single
    Private taveHigh As Single

    ''' <summary>
    ''' Reset to True by LowerLocationStop and set False by HeightLocationStop when any channel
    ''' check fails, so the low step must run again before a later attempt can succeed.
    ''' </summary>
    Private calResult As Boolean = True
    ''' <summary>
    ''' Loads localized strings from the resource set named Esophegeal in this assembly.
    ''' </summary>
    Public Sub New()
        LocRM = New ResourceManager("Esophegeal", GetType(ClsCalibration).Assembly)
    End Sub
    ''' <summary>
    ''' The Try block is empty, so the function returns the Boolean default False.
    ''' </summary>
    Public Function LowerLocationStart() As Boolean
        Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "LowerLocationStart_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Stores the localized low-position prompt in strinformation as well as returning it.
    ''' </summary>
    Public Function RemindLowerInformation() As String
        strinformation = LocRM.GetString("strCalLower")

        Return strinformation
    End Function

    ''' <summary>
    ''' Expects samples interleaved frame by frame, channel 0 to MaxChannels-1, and drops any
    ''' partial frame at the end through integer division. Active channels copy their means to
    ''' AverageLow and pAverageLow at the same index. Inactive channels get 2550 in pAverageLow and
    ''' leave AverageLow untouched. Returns the high-position prompt; on error it shows a message
    ''' box and returns Nothing.
    ''' </summary>
    Public Function LowerLocationStop(ByVal iniData() As Integer) As String
        Try
            calResult = True
            tAverageLow = New Single(MaxChannels) {}
            Dim oLen As Integer
            Dim FrameData As Integer = iniData.Length
            ' The sample count is capped at 1024*9*500.
            If FrameData > NumPoints Then
                oLen = NumPoints '1024*9*500
            Else
                oLen = FrameData
            End If
            Dim j As Integer = 0
            Dim k As Integer = 0
            ' With fewer samples than one frame, oLen \ MaxChannels is 0, so this loop is skipped
            ' and the Single division below yields NaN.
            For i As Integer = 0 To oLen \ MaxChannels - 1
                For m = 0 To MaxChannels - 1
                    tAverageLow(m) += iniData(j)
                    j = j + 1
                Next
            Next
            For y As Integer = 0 To MaxChannels - 1
                ' Sum / whole frames is the per-frame mean. Example: 8 channels, oLen 800
                ' and a sum of 25000 gives 250.
                tAverageLow(y) = tAverageLow(y) / (oLen \ MaxChannels)
            Next
            j = 0
            For m = 0 To MaxChannels - 1
                If ChannelsStatus(m) = True Then
                    AverageLow(j) = tAverageLow(m)
                End If
                j = j + 1
                If ChannelsStatus(m) = True Then
                    pAverageLow(k) = tAverageLow(m)
                Else
                    pAverageLow(k) = 2550
                End If
                k = k + 1
            Next
            ' aveLow averages the first CurrentRunChannels entries of AverageLow, while pAveLow
            ' sums pAverageLow over the active channels; both divide by CurrentRunChannels.
            aveLow = 0
            pAveLow = 0
            For i = 0 To CurrentRunChannels - 1
                aveLow = aveLow + AverageLow(i)
            Next
            For m = 0 To MaxChannels - 1
                If ChannelsStatus(m) = True Then
                    pAveLow = pAveLow + pAverageLow(m)
                End If
            Next
            aveLow = aveLow / CurrentRunChannels
            pAveLow = pAveLow / CurrentRunChannels
            strinformation = "请把导管放在高位(50cm)并保持5秒钟。"
            Return strinformation
        Catch ex As Exception
            MessageBox.Show(ex.Message, "LowerLocationStop_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns whatever strinformation last held; after LowerLocationStop, that is the
    ''' high-position prompt.
    ''' </summary>
    Public Function HeightLocationStart() As String
        Return strinformation
    End Function

    ''' <summary>
    ''' Averages the high-position frames as LowerLocationStop does, but without the NumPoints cap.
    ''' It then judges each active channel by m1, its high mean minus its low mean. A failing
    ''' channel is marked in TagChannelArray with its 1-based number and sets n and one of the cc
    ''' flags, which pick a single message. Only when n stays 0 does it compute CalibrationIndex,
    ''' range-check it and write the ini file.
    ''' </summary>
    Public Function HeightLocationStop(ByVal intData() As Integer) As String
        Try
            Dim DataLength As Integer
            Dim k As Integer = 0
            Dim cc1 As Boolean = False
            Dim cc2 As Boolean = False
            Dim cc3 As Boolean = False
            Dim cc4 As Boolean = False
            DataLength = intData.Length
            ' The sums start from cleared tAverageHigh contents.
            tAverageHigh = New Single(MaxChannels) {}
            For i As Integer = 0 To DataLength \ MaxChannels - 1
                For c = 0 To MaxChannels - 1
                    tAverageHigh(c) = tAverageHigh(c) + Convert.ToSingle(intData(k))
                    k = k + 1
                Next
            Next
            Dim dLen As Integer = DataLength \ (MaxChannels)
            For i = 0 To MaxChannels - 1
                tAverageHigh(i) = tAverageHigh(i) / dLen
            Next
            k = 0
            Dim m As Integer = 0
            For i = 0 To MaxChannels - 1
                If ChannelsStatus(i) = True Then
                    AverageHigh(k) = tAverageHigh(i)
                End If
                k = k + 1
                If ChannelsStatus(i) = True Then
                    pAverageHigh(m) = tAverageHigh(i)
                End If
                m = m + 1
            Next
            aveHigh = 0
            pAveHigh = 0
            For i = 0 To CurrentRunChannels - 1
                aveHigh = aveHigh + AverageHigh(i)
            Next
            For i = 0 To MaxChannels - 1
                If ChannelsStatus(i) = True Then
                    pAveHigh = pAveHigh + pAverageHigh(i)
                End If
            Next
            aveHigh = aveHigh / CurrentRunChannels
            pAveHigh = pAveHigh / CurrentRunChannels
            Dim m1 As Single
            Dim n As Integer = 0
            Dim numberzero As Boolean = False
            For i = 0 To MaxChannels - 1
                If ChannelsStatus(i) = True Then
                    m1 = pAverageHigh(i) - pAverageLow(i)
                    ' On a USB MDG-08A with a HighPressure-LowPressure span below 40, the loop
                    ' stops at the first active channel and only the low-span message can apply.
                    If FT_Description = "USB MDG-08A" And HighPressure - LowPressure < 40 Then
                        n = 1
                        numberzero = True
                        Exit For
                    End If
                    ' The expected rise is 75% of the span, accepted from 15 below it to 20 above
                    ' it. Example: HighPressure 50 and LowPressure 0 give 37.5, so m1 must lie
                    ' between 22.5 and 57.5, and 37.5 becomes the CalibrationIndex divisor.
                    If FT_DescriptionSolid = STRDescriptionName And FT_Description = "USB MDG-08A" Then
                        If m1 < (((HighPressure - LowPressure) * 0.75) - 15) Then
                            TagChannelArray(i) = i + 1
                            n = 1
                            cc2 = True
                        End If

                        If m1 < 0 Then
                            TagChannelArray(i) = i + 1
                            n = 1
                            cc3 = True
                        End If

                        If m1 > (((HighPressure - LowPressure) * 0.75) + 20) Then
                            TagChannelArray(i) = i + 1
                            cc4 = True
                            n = n + 1
                        End If

                        calibrationParaIndex = (HighPressure - LowPressure) * 0.75
                    ElseIf FT_Description = "GAP-24A" Or FT_Description = "USB <-> Serial" Or FT_Description = "GAP-08A" Then
                        If m1 < 31.8 Then
                            TagChannelArray(i) = i + 1
                            n = 1
                            cc2 = True
                        End If

                        If m1 < 0 Then
                            TagChannelArray(i) = i + 1
                            n = 1
                            cc3 = True
                        End If

                        If m1 > 40 Then
                            TagChannelArray(i) = i + 1
                            cc4 = True
                            n = n + 1
                        End If
                        calibrationParaIndex = 36.8
                    End If
                    ' On any device, a channel whose low or high mean lies more than 200 from the
                    ' average over the active channels is marked.
                    If Math.Abs(pAverageHigh(i) - pAveHigh) > 200 Or Math.Abs(pAverageLow(i) - pAveLow) > 200 Then
                        TagChannelArray(i) = i + 1
                        n = 1
                        cc1 = True
                    End If
                End If
            Next
            Dim la1 As String = "请检查放大器第"
            Dim la2 As String = ""
            Dim la3 As String = ""
            For i = 0 To MaxChannels - 1
                If ChannelsStatus(i) = True Then
                    la2 = la2 + Convert.ToString(pAverageLow(i)) + "\\"
                End If

                If ChannelsStatus(i) = True Then
                    la3 = la3 + Convert.ToString(pAverageHigh(i)) + "\\"
                End If
            Next

            ' The message lists the TagChannelArray entry of each active channel.
            For i = 0 To MaxChannels - 1
                If ChannelsStatus(i) = True Then
                    la1 = la1 + TagChannelArray(i) + ","
                End If
            Next

            ' The order sets precedence: a rise below the window without a spread failure is
            ' reported first, then a negative rise, then spread plus low rise, then an over-range
            ' rise, then the low-span case.
            If cc2 = True And cc1 = False Then
                la1 = la1 + "通道连接是否正常，或者有存在气泡，或建议查看通道配置是否正确！"
            ElseIf (cc3 = True) Then
                la1 = la1 + "是否还有气泡！"
            ElseIf cc1 = True And cc2 = True Then
                la1 = la1 + "可能放大器系统有问题，请重新启动放大器，并且重新连接信号线！"
            ElseIf (cc4 = True) Then
                la1 = la1 + "高位高度超出50cm限定范围，请重新开始！"
            ElseIf (numberzero = True) Then
                la1 = la1 + "低压和高压压差过低！"
            End If


            If n <> 0 Then
                calResult = False
                strinformation = la1
            End If

            If calResult = False Then

            Else
                strinformation = "系统校准成功 ！！！"
                For i = 0 To MaxChannels - 1
                    If ChannelsStatus(i) = True Then
                        ' Raw rise divided by the expected rise; for an active channel the rise
                        ' equals m1. Example: a rise of 33.12 with divisor 36.8 gives 0.9.
                        CalibrationIndex(i) = ((AverageHigh(i) - AverageLow(i)) / calibrationParaIndex)
                    End If
                Next

                ' CalibrationSuccess stays False if the range check below returns early, and
                ' becomes True only after the file is closed. The check covers eight channels
                ' regardless of MaxChannels, inactive ones included.
                CalibrationSuccess = False
                For i As Integer = 0 To 7
                    If AverageLow(i) > -1000 And AverageLow(i) < 1000 Then
                        If CalibrationIndex(i) > -1000 And CalibrationIndex(i) < 1000 Then

                        Else
                            strinformation = "校准出错，请重新校准！"
                            Return strinformation
                        End If

                    Else
                        strinformation = "校准出错，请重新校准！"
                        Return strinformation
                    End If
                Next
                ' File layout read back by CheckCatheterSetup: a header line and count line, eight
                ' low means, another header line and count line, eight CalibrationIndex values,
                ' then eight true/false channel flags.
                If (File.Exists(Application.StartupPath & "\ini\" & strCatheterName & ".ini")) Then
                    File.Delete(Application.StartupPath & "\ini\" & strCatheterName & ".ini")
                End If
                Dim mysw As StreamWriter = File.CreateText(Application.StartupPath & "\ini\" & strCatheterName & ".ini")
                mysw.WriteLine("iniAverageLow")
                mysw.WriteLine("8")
                Dim jj As Integer = 0
                For jj = 0 To 7
                    mysw.WriteLine(AverageLow(jj).ToString)
                Next
                mysw.WriteLine("iniCalibrationIndex")
                mysw.WriteLine("8")
                For jj = 0 To 7
                    mysw.WriteLine(CalibrationIndex(jj).ToString)
                Next
                For jj = 0 To 7
                    If ChannelsStatus(jj) = False Then
                        mysw.WriteLine("false")
                    Else
                        mysw.WriteLine("true")
                    End If
                Next
                mysw.Close()
                CalibrationSuccess = True
            End If
            Return strinformation
        Catch ex As Exception
            MessageBox.Show(ex.Message, "HeightLocationStop_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns eight empty strings when the catheter's ini file is absent. Otherwise it skips the
    ''' first 20 lines (1+1+8+1+1+8 in the layout HeightLocationStop writes) and returns the eight
    ''' channel-flag lines as text. If the file has fewer lines, ReadLine returns Nothing and the
    ''' ToString call throws. Finally then closes the reader, and the outer handler shows a message
    ''' box and returns Nothing.
    ''' </summary>
    Public Function CheckCatheterSetup(ByVal CatheterName As String) As String()
        Try
            Dim strline As String
            Dim myread As StreamReader
            Dim a(7) As String
            Dim ab As Integer
            a(0) = ""
            a(1) = ""
            a(2) = ""
            a(3) = ""
            a(4) = ""
            a(5) = ""
            a(6) = ""
            a(7) = ""
            ab = 0

            If (File.Exists(Application.StartupPath & "\ini\" & CatheterName & ".ini")) Then
                myread = File.OpenText(Application.StartupPath & "\ini\" & CatheterName & ".ini")
                Try
                    For ab = 0 To 19
                        strline = myread.ReadLine.ToString
                    Next
                    For ab = 0 To 7
                        a(ab) = myread.ReadLine.ToString
                    Next
                Finally
                    myread.Close()
                End Try
            End If
            Return a
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CheckCatheterSetup_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class

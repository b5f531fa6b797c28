' Turns the raw byte buffer bioFeedbackData from the manometry device into pressure samples,
' tank-pressure readouts and hardware key actions, and also sets toolbar button states and
' releases resources when the form closes. DataDispose scans the buffer from the shared cursor
' data_index, looking for frames that start with 0x55 0x55 and end with 0xAA 0xAA. Data frames
' become scaled samples appended to tmpData, and also to tmpCalibrationArray while calibrating.
' Tank frames update a status label, and key frames call the same handlers as toolbar clicks.
' data_index, tmpCount and tmpCalibrationIndex keep their values between calls, so a frame that is
' only partly received is parsed again on the next call.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Methods for dispaly data"

    ''' <summary>
    ''' data_num is the number of valid bytes in bioFeedbackData. Parsing resumes at data_index, not
    ''' at zero.
    ''' </summary>
    Public Sub DataDispose(ByVal data_num As Long)
        ' GAP-24A frames are decoded entirely by clsClass1, which appends to the same tmpData and
        ' tmpCount. This is also the only branch that checks for a missing buffer.
        If FT_Description = "GAP-24A" Then
            If bioFeedbackData Is Nothing Then Exit Sub
            clsClass1.ExplainDataGAP24A(data_num, tmpData, tmpCount, baselineAdd)

            Exit Sub
        End If

        If FT_Description = "USB MDG-08A" Then Exit Sub
        ' At least 9 bytes must be available so an 8-byte frame is complete, and offset 72 must
        ' lie inside the array so indexing a full 73-byte data frame cannot overrun it.
        Do While (data_index + 8 < data_num And data_index + 72 < bioFeedbackData.Length)
            If (bioFeedbackData(data_index) = &H55 And bioFeedbackData(data_index + 1) = &H55) Then
                ' When a data frame header has arrived but its last byte has not, the loop stops
                ' without moving data_index, so the frame is re-examined once more bytes are
                ' received.
                If (bioFeedbackData(data_index + 2) = &H5 And bioFeedbackData(data_index + 3) = &H8 And data_index + 72 >= data_num) Then Exit Do
                If (bioFeedbackData(data_index + 2) = &H5 And bioFeedbackData(data_index + 3) = &H8 And bioFeedbackData(data_index + 71) = &HAA And bioFeedbackData(data_index + 72) = &HAA) Then
                    'if the signal exist
                    'the device running
                    If (bioFeedbackData(data_index + 6) >= &H10) Then
                        ' Offset 6 holds the payload length. Each 16 payload bytes form one group
                        ' of eight 2-byte readings. For example, 0x40 gives 4 groups and 32
                        ' samples.
                        For j As Integer = 0 To bioFeedbackData(data_index + 6) \ &H10 - 1
                            ' m is the hardware channel and restarts at 0 for every group.
                            Dim m As Integer = 0
                            ' In group j, i runs from frame offset 7+16j to 21+16j in steps of 2,
                            ' giving one big-endian reading per hardware channel.
                            For i As Integer = data_index + 7 + j * 16 To data_index + j * 16 + 7 + 14 Step 2
                                ReDim Preserve tmpData(tmpCount)
                                If (FT_Serial_Number = "MDM-A1-232R") Then
                                    ' For example, bytes 0x40 0x00 give 16384 − 13800 = 2584, and
                                    ' 2584 / 93.55 ≈ 27.62.
                                    Dim dataTmp As Single = bioFeedbackData(i) * 256 + bioFeedbackData(i + 1) - 13800
                                    tmpData(tmpCount) = dataTmp / 93.55
                                Else
                                    ' For example, bytes 0x50 0x00 give 20480 − 17000 = 3480, and
                                    ' 3480 / 107 ≈ 32.52.
                                    Dim dataTmp As Single = bioFeedbackData(i) * 256 + bioFeedbackData(i + 1) - 17000
                                    tmpData(tmpCount) = dataTmp / 107
                                End If
                                If bCalibration Then

                                    ReDim Preserve tmpCalibrationArray(tmpCalibrationIndex)
                                    ' The calibration value is the sample minus the baseline for
                                    ' channel m. m only increases in this branch, so it counts
                                    ' channels within the group.
                                    tmpCalibrationArray(tmpCalibrationIndex) = tmpData(tmpCount) - BaselineAddOf(baselineAdd, m)
                                    tmpCalibrationIndex += 1

                                    m += 1
                                End If
                                tmpCount += 1
                            Next
                        Next

                    End If
                    Dim nn As Object = 1
                    If FT_Serial_Number = "MDM-A1-232R" Then
                        nn = 2
                    End If
                    ' The cursor skips one 73-byte frame, or 146 bytes for the MDM-A1-232R serial,
                    ' which also skips the 73 bytes that follow.
                    data_index += 73 * nn

                ElseIf (bioFeedbackData(data_index + 2) = &H6 And bioFeedbackData(data_index + 6) = &HAA And bioFeedbackData(data_index + 7) = &HAA) Then
                    '/////////real-time tank pressure/////////
                    RealTimeTankPressure = CInt(bioFeedbackData(data_index + 4)) * 256 + CInt(bioFeedbackData(data_index + 5))
                    ' Tank frames are 8 bytes with the pressure big-endian at offsets 4–5. A
                    ' reading within ±2 of CurrentPressure is displayed as CurrentPressure itself.
                    If (RealTimeTankPressure <= CurrentPressure + 2 And RealTimeTankPressure >= CurrentPressure - 2) Then
                        tspTankRealtime.Text = CurrentPressure.ToString

                    Else
                        tspTankRealtime.Text = (RealTimeTankPressure \ 1).ToString
                    End If

                    data_index += 8

                ElseIf (bioFeedbackData(data_index + 2) = &H14 And bioFeedbackData(data_index + 6) = &HAA And bioFeedbackData(data_index + 7) = &HAA) Then
                    '/////////hardware keys/////////
                    Dim keyCodes(2) As Integer
                    ' Offsets 3–5 each carry a key code. Each byte is matched on its own, so one
                    ' frame can trigger up to three actions.
                    keyCodes(0) = bioFeedbackData(data_index + 3)
                    keyCodes(1) = bioFeedbackData(data_index + 4)
                    keyCodes(2) = bioFeedbackData(data_index + 5)
                    data_index += 8

                    ' Only the exact values listed act. A byte with several bits set, such as 5,
                    ' matches no case.
                    Select Case keyCodes(0)
                        Case 1
                            tspDeepBreath_Click(Nothing, Nothing)
                        Case 4
                            tspDSwallow_Click(Nothing, Nothing)
                        Case 8
                            tspBtnDown_Click(Nothing, Nothing)
                    End Select

                    Select Case keyCodes(1)
                        Case 1
                            tspWSwallow_Click(Nothing, Nothing)
                        Case 4
                            tspSolidFood_Click(Nothing, Nothing)
                        Case 8
                            tspBtnUp_Click(Nothing, Nothing)
                    End Select

                    Select Case keyCodes(2)
                        Case 8
                            tspCustomeInput_Click(Nothing, Nothing)
                        Case 2
                            tsp_Cancel_Click(Nothing, Nothing)
                    End Select

                Else
                    'For exceptions :-(
                    data_index += 1
                End If

            Else
                ' Without the 0x55 0x55 header the scan moves forward one byte to find the next
                ' frame start.
                data_index += 1
            End If


        Loop
    End Sub
#End Region

#Region "Form Program"

    ''' <summary>
    ''' If clsClass1 was never created, there is nothing for DisposeResource to release.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If clsClass1 Is Nothing Then Return
        DisposeResource()
    End Sub
#End Region

    ''' <summary>
    ''' True means acquisition is running: stop, pause, save and the control buttons are enabled,
    ''' while start and calibration are disabled. False reverses this. Button1 stays enabled in both
    ''' states.
    ''' </summary>
    Private Sub fToolstripbtnState(ByVal bstate As Boolean)
        If Not bstate Then
            tspBtnStop.Enabled = False
            tspBtnPause.Enabled = False
            tspBtnStart.Enabled = True
            tspbtnCalibration.Enabled = True
            tspBtnSave.Enabled = False
            tspBtnUp.Enabled = False
            tspBtnDown.Enabled = False
            tspBtnEquControl.Enabled = False
            tspbtnDMode.Enabled = False
            tspBtnBaseline.Enabled = False
            Button1.Enabled = True
            btn1.Enabled = False
            btn2.Enabled = False
            btn3.Enabled = False
        Else
            tspBtnStop.Enabled = True
            tspBtnPause.Enabled = True
            tspBtnStart.Enabled = False
            tspbtnCalibration.Enabled = False
            tspBtnSave.Enabled = True
            tspBtnUp.Enabled = True
            tspBtnDown.Enabled = True
            tspBtnEquControl.Enabled = True
            tspbtnDMode.Enabled = True
            tspBtnBaseline.Enabled = True
            Button1.Enabled = True
            btn1.Enabled = True
            btn2.Enabled = True
            btn3.Enabled = True

        End If
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

End Class

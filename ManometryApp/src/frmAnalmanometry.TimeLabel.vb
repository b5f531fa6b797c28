' Formats sample indices as minute:second labels and handles two toolbar buttons that show or hide
' the tool strip or the bottom navigation panel. Each toggle changes the room left for
' picDisplayWave, so both handlers re-read its size and replace the shared rect and off-screen bmp
' with new ones of that size. The navigation handler also recomputes BaseChannelsValue for the
' running channels.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Threading
Imports ManoControlN
Imports ManoControlN.ManoControl
Imports System.Security.Cryptography
Imports ManoRpt.DbDllClass

Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

    '*************************************************************************
    Private Function ConvertIntToTime(ByVal tIndex As Integer) As String
        Try
            Dim strTime As String = ""
            Dim strHou As String = ""
            Dim strSec As String
            Dim tMinues, tMinues2 As Integer

            ' The index counts tenths of a second, 600 per minute; e.g. 1234 gives 2 minutes, then
            ' (1234-1200)\10 = 3 seconds, so the label is "02:03".
            tMinues = tIndex \ 600   '分
            If tMinues = 0 Then
                strHou = "00"
            ElseIf tMinues > 0 And tMinues <= 9 Then
                strHou = "0" & tMinues.ToString
            ElseIf tMinues >= 10 Then
                strHou = tMinues.ToString
            End If

            tMinues2 = (tIndex - tMinues * 600) \ 10 '秒
            If tMinues2 = 0 Then
                strSec = "00"
            ElseIf tMinues2 > 0 And tMinues2 <= 9 Then
                strSec = "0" & tMinues2.ToString
            Else
                strSec = tMinues2.ToString
            End If

            strTime = strHou & ":" & strSec.ToString

            ConvertIntToTime = strTime
        Catch ex As Exception
            ' On failure the error is written to the Eventlog table and shown in a message box,
            ' and the function returns Nothing.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(DateTime.Now, "Short Date") & "','ConvertIntToTime','" & ex.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog) '记入数据库Eventlog表
            MessageBox.Show(ex.Message, "ConvertIntToTime_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '************************************************************************************************
    Private Sub tspBtnTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnTool.Click
        tspTool.Visible = Not tspTool.Visible
        If tspTool.Visible Then
            LabInformation.Visible = True
        Else
            LabInformation.Visible = False
        End If

        DisplayWaveWidth = picDisplayWave.Width
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        ' Disposing the old bitmap before replacing it releases its GDI memory on every toggle.
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)
    End Sub
    Private Sub tspBtnNavigate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnNavigate.Click
        panBottom.Visible = Not panBottom.Visible
        ' Only the height is re-read here; the width already held in DisplayWaveWidth is reused.
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)
        ' Channel baselines depend on the picture height, so they are recomputed whenever the
        ' bottom panel's visibility changes.
        For i As Integer = 0 To RunChannels - 1
            BaseChannelsValue(i) = (picDisplayWave.Height - juliHeight8) \ RunChannels * (i + 1)
        Next
    End Sub
    '*****************************************************************
End Class

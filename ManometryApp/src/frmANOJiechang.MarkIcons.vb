' Provides time-label and mark-icon helpers for the anorectal manometry form. ConvertIntToTime
' turns a sample index into an "MM:SS" string. The tool button shows or hides the tool strip and
' rebuilds the drawing bitmap. Loadbmpicon fills bmp_icon with copies of Markbmp and ImageMark
' images, partly through GetMarkBmp's code-to-slot mapping. ConvertIntToTime and GetMarkBmp log
' errors and show a message box instead of rethrowing.
Imports ManometryApp.clsCanvas
Imports ManometryApp.clsEvent
Partial Public Class frmANOJiechang
    Inherits System.Windows.Forms.Form


    Private Function ConvertIntToTime(ByVal tIndex As Integer) As String
        Try
            Dim strResult As String = ""
            Dim tempS As String
            Dim M As Integer
            Dim s As Integer

            Dim s1 As String = ""

            ' The index counts ten steps per second, so 600 per minute; e.g. 1234 gives M = 2 and
            ' s = (1234 - 1200) \ 10 = 3, producing "02:03", with leftover tenths dropped.
            M = tIndex \ 600 '10份一分钟

            ' Minutes are zero-padded to two digits; values of 10 or more are written unchanged,
            ' so 125 stays "125".
            If M = 0 Then
                s1 = "00"
            ElseIf (M > 0) And (M <= 9) Then
                s1 = "0" & M.ToString
            ElseIf M >= 10 Then
                s1 = M.ToString
            End If

            s = (tIndex - M * 600) \ 10  '10份一秒,
            If s = 0 Then
                tempS = "00"
            ElseIf (s > 0) And (s <= 9) Then
                tempS = "0" & s.ToString
            Else
                tempS = s.ToString
            End If


            strResult = s1 & ":" & tempS.ToString
            ConvertIntToTime = strResult
        Catch e As Exception
            ' Apostrophes in the message are doubled so they stay inside the SQL string literal;
            ' on this path the function returns Nothing.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)values('" & Format(System.DateTime.Now, "Short Date") & "','ConvertIntToTime','" & e.Message.Replace("'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(e.Message, "ConvertIntToTime_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#Region "工具栏按钮"

    ''' <summary>
    ''' 弹出工具按钮面板
    ''' </summary>
    Private Sub tspBtnTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnTool.Click, mtspTool.Click
        ' The information label is visible only while the tool strip is.
        tspTool.Visible = Not tspTool.Visible
        If tspTool.Visible Then
            LabInformation.Visible = True
        Else
            LabInformation.Visible = False
        End If
        ' The bitmap is rebuilt at the picture box's current size after the toggle; the old one is
        ' disposed first to release its GDI resources.
        DisplayWaveWidth = picDisplayWave.Width
        DisplayWaveHeight = picDisplayWave.Height
        rect = New Rectangle(0, 0, DisplayWaveWidth, DisplayWaveHeight)
        If bmp IsNot Nothing Then bmp.Dispose()
        bmp = New Bitmap(rect.Width, rect.Height)
    End Sub

    ''' <summary>
    ''' 取各分割条图标
    ''' </summary>
    Private Sub Loadbmpicon()
        ' Slots 0 to 4 hold the five fixed mark codes; slots 5 and 6 are built from the same
        ' source image.
        bmp_icon(0) = New Bitmap(GetMarkBmp(220))
        bmp_icon(1) = New Bitmap(GetMarkBmp(221))
        bmp_icon(2) = New Bitmap(GetMarkBmp(222))
        bmp_icon(3) = New Bitmap(GetMarkBmp(223))
        bmp_icon(4) = New Bitmap(GetMarkBmp(224))


        bmp_icon(5) = New Bitmap(Markbmp(14))
        bmp_icon(6) = New Bitmap(Markbmp(14))
        bmp_icon(7) = New Bitmap(Markbmp(10))
        bmp_icon(8) = New Bitmap(Markbmp(11))
        bmp_icon(9) = New Bitmap(Markbmp(12))
        bmp_icon(10) = New Bitmap(Markbmp(13))
        bmp_icon(11) = New Bitmap(Markbmp(4))
        bmp_icon(12) = New Bitmap(Markbmp(5))

        bmp_icon(13) = New Bitmap(ImageMark.Images(15), ImageMark.Images(15).Width, ImageMark.Images(15).Height)


    End Sub

    ''' <summary>
    ''' Icon of a fixed ANO mark. The toolbar keeps the buttons of the oesophageal form, so each
    ''' code takes the ImageMark slot of the button it sits on there: 222 排便 (tspWSwallow) 0,
    ''' 220 放松 (tspDSwallow) 1, 223 咳嗽 (tspDeepBreath) 2, 221 提肛 (tspSolidFood) 3, and
    ''' 224 吹气球 (tspCQQ, new here) the first free slot, 6. Any other code returns Nothing.
    ''' </summary>
    Private Function GetMarkBmp(ByVal bmpValue As Integer) As Image
        Try
            ' A code with no Case leaves the result Nothing, and an index error on Markbmp is
            ' caught, logged and also yields Nothing.
            Select Case bmpValue
                Case 220 '放松
                    GetMarkBmp = Markbmp(1)
                Case 221 '提肛
                    GetMarkBmp = Markbmp(3)
                Case 222 '排便
                    GetMarkBmp = Markbmp(0)
                Case 223 '咳嗽
                    GetMarkBmp = Markbmp(2)
                Case 224 '吹气球
                    GetMarkBmp = Markbmp(6)
            End Select
        Catch ex As Exception
            clsClass1.WriteEventlog("GetMarkBmp", ex.Message)
            MessageBox.Show(ex.Message, "GetMarkBmp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class

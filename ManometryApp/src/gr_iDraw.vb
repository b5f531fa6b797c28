' Draws single lines onto a caller-supplied Graphics with two pens: dashed for background lines,
' and arrowheads at both ends for arrow lines.
Option Strict Off
Option Explicit On 

Public Class gr_iDraw

    ''' <summary>
    ''' Both pens take channel20line's color when the instance is created; later changes do not
    ''' recolor them.
    ''' </summary>
    Dim bk_pen As New System.Drawing.Pen(channel20line, 1)
    Dim pen_arrow As New System.Drawing.Pen(channel20line, 1)

    ''' <summary>
    ''' Until this runs, both pens draw solid lines without arrowheads.
    ''' </summary>
    Public Sub Initialization_gr_iDraw()
        pen_arrow.StartCap = Drawing2D.LineCap.ArrowAnchor
        pen_arrow.EndCap = Drawing2D.LineCap.ArrowAnchor
        bk_pen.DashStyle = Drawing2D.DashStyle.Dash
    End Sub

#Region "draw background lines"

    Sub Drawbk_line(ByVal gr As Graphics, ByVal x_start As Integer, ByVal y_start As Integer, ByVal x_end As Integer, ByVal y_end As Integer)
        gr.DrawLine(bk_pen, x_start, y_start, x_end, y_end)
    End Sub

#End Region

#Region "draw arrow_lines"

    Sub DrawArrow_line(ByVal gr As Graphics, ByVal x_start As Integer, ByVal y_start As Integer, ByVal x_end As Integer, ByVal y_end As Integer)
        gr.DrawLine(pen_arrow, x_start, y_start, x_end, y_end)
    End Sub

#End Region

End Class

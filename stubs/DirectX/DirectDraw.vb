' Stand-in for Managed DirectX's Microsoft.DirectX.DirectDraw, used by the biofeedback training
' screen (frmBiofeedBackDirectX). A surface is a System.Drawing bitmap drawn with GDI+; the primary
' surface shows each frame on the window its clipper names. Only the members the program calls.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Namespace Global.Microsoft.DirectX.DirectDraw

    Public Enum CooperativeLevelFlags
        Normal
    End Enum

    Public Enum ColorKeyFlags
        SourceDraw
    End Enum

    Public Enum DrawFastFlags
        NoColorKey
        SourceColorKey
    End Enum

    Public Enum DrawFlags
        Wait
    End Enum

    Public Class Device
        Public Sub SetCooperativeLevel(ByVal owner As Control, ByVal level As CooperativeLevelFlags)
        End Sub
    End Class

    Public Class Clipper
        Public Sub New(ByVal dev As Device)
        End Sub

        Public Property Window As Control
    End Class

    Public Class SurfaceCaps
        Public Property PrimarySurface As Boolean
        Public Property OffScreenPlain As Boolean
        Public Property VideoMemory As Boolean
    End Class

    Public Class SurfaceDescription
        Public Sub New()
            SurfaceCaps = New SurfaceCaps
        End Sub

        Public Sub New(ByVal caps As SurfaceCaps)
            SurfaceCaps = caps
        End Sub

        Public Property SurfaceCaps As SurfaceCaps
        Public Property Width As Integer
        Public Property Height As Integer
    End Class

    ''' <summary>
    ''' Colours are Win32 COLORREF values, as VB's RGB() gives them.
    ''' </summary>
    Public Structure ColorKey
        Public ColorSpaceLowValue As Integer
        Public ColorSpaceHighValue As Integer
    End Structure

    Public Class Surface
        Implements IDisposable

        Private Shared defaultFont As Font

        ' The primary surface has no bitmap of its own.
        Private bmp As Bitmap
        Private gr As Graphics
        Private keyAttributes As ImageAttributes
        Private hFontCached As IntPtr
        Private fontCached As Font
        Private frameShown As Bitmap
        Private iFramePending As Integer

        Public Property ForeColor As Color = Color.Black
        Public Property FontHandle As IntPtr
        Public Property Clipper As Clipper

        ''' <summary>
        ''' A primary surface, or an empty surface of desc.Width × desc.Height.
        ''' </summary>
        Public Sub New(ByVal desc As SurfaceDescription, ByVal dev As Device)
            If Not desc.SurfaceCaps.PrimarySurface Then
                bmp = New Bitmap(desc.Width, desc.Height, PixelFormat.Format32bppArgb)
            End If
        End Sub

        ''' <summary>
        ''' Copies the pixels, so the caller may dispose source at once.
        ''' </summary>
        Public Sub New(ByVal source As Bitmap, ByVal desc As SurfaceDescription, ByVal dev As Device)
            bmp = source.Clone(New Rectangle(0, 0, source.Width, source.Height), PixelFormat.Format32bppArgb)
        End Sub

        Private ReadOnly Property Target As Graphics
            Get
                If gr Is Nothing Then
                    gr = Graphics.FromImage(bmp)
                    gr.InterpolationMode = InterpolationMode.NearestNeighbor
                    gr.PixelOffsetMode = PixelOffsetMode.Half
                End If
                Return gr
            End Get
        End Property

        Public Sub SetColorKey(ByVal flags As ColorKeyFlags, ByVal key As ColorKey)
            If keyAttributes IsNot Nothing Then keyAttributes.Dispose()
            keyAttributes = New ImageAttributes
            keyAttributes.SetColorKey(ColorTranslator.FromWin32(key.ColorSpaceLowValue), ColorTranslator.FromWin32(key.ColorSpaceHighValue))
        End Sub

        Public Sub DrawFast(ByVal x As Integer, ByVal y As Integer, ByVal source As Surface, ByVal flags As DrawFastFlags)
            DrawFast(x, y, source, New Rectangle(0, 0, source.bmp.Width, source.bmp.Height), flags)
        End Sub

        ''' <summary>
        ''' The part of srcRect that lies off the source bitmap is left out, as a clipper would.
        ''' </summary>
        Public Sub DrawFast(ByVal x As Integer, ByVal y As Integer, ByVal source As Surface, ByVal srcRect As Rectangle, ByVal flags As DrawFastFlags)
            Dim r As Rectangle = Rectangle.Intersect(srcRect, New Rectangle(0, 0, source.bmp.Width, source.bmp.Height))
            If r.Width <= 0 Or r.Height <= 0 Then Return
            Dim dest As New Rectangle(x + r.X - srcRect.X, y + r.Y - srcRect.Y, r.Width, r.Height)
            If flags = DrawFastFlags.SourceColorKey And source.keyAttributes IsNot Nothing Then
                Target.DrawImage(source.bmp, dest, r.X, r.Y, r.Width, r.Height, GraphicsUnit.Pixel, source.keyAttributes)
            Else
                ' Without a colour key a blit copies the pixels, alpha included.
                Target.CompositingMode = CompositingMode.SourceCopy
                Target.DrawImage(source.bmp, dest, r, GraphicsUnit.Pixel)
                Target.CompositingMode = CompositingMode.SourceOver
            End If
        End Sub

        Public Sub DrawText(ByVal x As Integer, ByVal y As Integer, ByVal text As String, ByVal useCurrentPosition As Boolean)
            Using br As New SolidBrush(ForeColor)
                Target.DrawString(text, CurrentFont(), br, x, y)
            End Using
        End Sub

        Private Function CurrentFont() As Font
            If FontHandle = IntPtr.Zero Then
                If defaultFont Is Nothing Then defaultFont = New Font(CjkFamily(), 12.0F)
                Return defaultFont
            End If
            If fontCached Is Nothing Or hFontCached <> FontHandle Then
                fontCached = Font.FromHfont(FontHandle)
                hFontCached = FontHandle
            End If
            Return fontCached
        End Function

        Private Shared Function CjkFamily() As FontFamily
            Dim names() As String = {"宋体", "SimSun", "Microsoft YaHei", "WenQuanYi Micro Hei", "WenQuanYi Zen Hei", "Noto Sans CJK SC", "Noto Sans SC", "AR PL UMing CN"}
            For Each strName As String In names
                For Each ff As FontFamily In FontFamily.Families
                    If ff.Name = strName Then Return ff
                Next
            Next
            Return FontFamily.GenericSansSerif
        End Function

        ''' <summary>
        ''' On the primary surface: shows a copy of source on the clipper's window. It may be called
        ''' from the drawing thread: the copy goes to the window's own thread with BeginInvoke, which
        ''' never waits (the window thread may be joining this one), and a frame is dropped while the
        ''' previous one is still queued.
        ''' </summary>
        Public Sub Draw(ByVal source As Surface, ByVal flags As DrawFlags)
            If bmp IsNot Nothing Then
                Target.DrawImage(source.bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                Return
            End If
            If Clipper Is Nothing Then Return
            Dim w As Control = Clipper.Window
            If w Is Nothing Then Return
            If w.IsDisposed Or Not w.IsHandleCreated Then Return
            If Threading.Interlocked.Exchange(iFramePending, 1) = 1 Then Return
            Dim frame As Bitmap = source.bmp.Clone(New Rectangle(0, 0, source.bmp.Width, source.bmp.Height), PixelFormat.Format32bppArgb)
            Try
                w.BeginInvoke(New MethodInvoker(Sub() ShowFrame(w, frame)))
            Catch ex As Exception
                ' The window is closing.
                frame.Dispose()
                iFramePending = 0
            End Try
        End Sub

        Private Sub ShowFrame(ByVal w As Control, ByVal frame As Bitmap)
            w.BackgroundImageLayout = ImageLayout.None
            w.BackgroundImage = frame
            If frameShown IsNot Nothing Then frameShown.Dispose()
            frameShown = frame
            iFramePending = 0
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If gr IsNot Nothing Then gr.Dispose()
            If keyAttributes IsNot Nothing Then keyAttributes.Dispose()
            If bmp IsNot Nothing Then bmp.Dispose()
            gr = Nothing
            keyAttributes = Nothing
            bmp = Nothing
        End Sub
    End Class

End Namespace

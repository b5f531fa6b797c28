' Stand-in for ImageEvent.dll, the picture helper of biofeedback training: screen captures of a
' session are kept as numbered .data files in the study folder and shown again in the report.
Imports System.Drawing.Imaging

Namespace Global.ImageEvent

    Public Class ImageEvent

        ''' <summary>
        ''' Copies the screen area at (x, y) of the given size into a .bmp file; an empty area writes
        ''' nothing. The fifth argument is passed as 0 and its meaning is not known; it is unused.
        ''' </summary>
        Public Sub GetScreenToImage(ByVal x As Integer, ByVal y As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal iMode As Integer, ByVal strFileName As String)
            If iWidth <= 0 OrElse iHeight <= 0 Then Exit Sub
            Using bmp As New Bitmap(iWidth, iHeight)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.CopyFromScreen(x, y, 0, 0, bmp.Size)
                End Using
                ' Through a FileStream, so the program's "\" paths are mapped as for its other files.
                Using fs As New FileStream(strFileName, FileMode.Create)
                    bmp.Save(fs, ImageFormat.Bmp)
                End Using
            End Using
        End Sub

        Public Function GetPictureData(ByVal strFileName As String) As Byte()
            Return File.ReadAllBytes(strFileName)
        End Function

        Public Sub SavePictureByte(ByVal data() As Byte, ByVal strFileName As String)
            File.WriteAllBytes(strFileName, data)
        End Sub

        Public Function ReturnPhoto(ByVal data() As Byte) As Image
            ' The stream stays open: an Image needs its stream for as long as it lives.
            Return Image.FromStream(New MemoryStream(data))
        End Function

    End Class

End Namespace

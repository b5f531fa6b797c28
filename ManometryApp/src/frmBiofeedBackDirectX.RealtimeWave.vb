' Draws a live multi-channel pressure curve for the biofeedback form onto a DirectDraw back
' surface, and also handles volume commands, image release, screensaver queries and loading of the
' cartoon and tip images. Pressure samples come from the interleaved DisplayData buffer, filled up
' to DisplayDataIndex. They are plotted with GDI+ into a temporary bitmap, which is wrapped as an
' offscreen surface and blitted onto vBackSurface at the requested position. iniCartoon fills
' bmp_Tips, bmp_Num, bmp_Spirits and the sprite surfaces. DisposeResource releases those bitmaps
' without null checks, so it expects iniCartoon to have filled the arrays first.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectDraw
Imports Microsoft.DirectX.DirectSound
Imports System.Media
Imports System.Runtime.InteropServices

Imports System.Drawing.Text

Imports RPModule
Imports KTDevice

Imports ManometryApp.AnoEvt
Partial Public Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form

#Region "Windows Direct Draw Function"


#Region "Draw Realtime Wave"

    ''' <summary>
    ''' 绘制实时压力变化曲线并且输出当前压力值
    ''' </summary>
    Private Sub DrawRealtimeWave(ByVal xStart As Integer, ByVal yStart As Integer,
                                 ByVal w As Integer, ByVal h As Integer, ByVal dataStart As Integer, ByVal dataEnd As Integer, _
                                 ByVal iRNumber As Integer, ByVal iSNumber As Integer)
        ' These are declared as Nothing outside the Try so that the Finally block can dispose only
        ' the objects that were actually created before any failure.
        Dim mybrush As SolidBrush = Nothing
        Dim bmp As Bitmap = Nothing
        Dim g As Graphics = Nothing
        Dim pth As Drawing2D.GraphicsPath = Nothing
        Dim surf As Surface = Nothing
        Try
            Dim SizeX As Integer
            Dim sizeY As Integer
            SizeX = w
            sizeY = h

            mybrush = New SolidBrush(Color.White)

            bmp = New Bitmap(SizeX, sizeY)

            g = Graphics.FromImage(bmp)

            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            g.TextRenderingHint = TextRenderingHint.AntiAlias

            g.FillRectangle(mybrush, New Rectangle(0, 0, SizeX, sizeY))
            ' The border starts 13 px down and is 15 px shorter than the bitmap, which leaves a
            ' strip above it.
            g.DrawRectangle(Pens.Red, 1, 13, SizeX - 1, sizeY - 15) '绘制边框

            Dim Channels As Integer
            Channels = CurrentRunChannels

            Dim iDH As Integer
            ' Each channel gets an equal band from one third of the background height, less 10.
            ' Example: height 600 gives 600\3 = 200, minus 10 is 190, and with 4 channels each
            ' band is 47 px.
            iDH = (PicBackground.Height \ 3 - 10) \ Channels

            Dim dH As Single
            ' dH is the number of pixels per pressure unit, so a value of 100 fills a whole band.
            ' With iDH = 47, dH is 0.47.
            dH = iDH / 100

            Dim pn As New Pen(Color.Red, 1)
            pn.DashStyle = Drawing2D.DashStyle.Dot

            Dim start As Integer
            Dim endnum As Integer
            start = dataStart
            endnum = dataEnd

            ' iH holds Channels+1 band boundaries. iH(i+1) is the bottom edge of channel i's band,
            ' which serves as its zero baseline.
            Dim iH(Channels) As Integer

            For i As Integer = 0 To Channels
                g.DrawLine(pn, 0, i * iDH + 10, SizeX - 1, i * iDH + 10)

                iH(i) = i * iDH + 10
            Next

            pn.Dispose()

            ' lastPointIndex is the number of samples that fit across the width at SpeedX px each,
            ' minus one. Example: w = 400 and SpeedX = 2 give 199.
            Dim lastPointIndex As Integer = w \ SpeedX - 1
            Dim pointY(CurrentRunChannels, lastPointIndex) As Integer
            Dim p(CurrentRunChannels, lastPointIndex) As Point
            Dim pAll(lastPointIndex) As Point
            Dim dataAllLen As Integer
            ' Samples are interleaved, so channel i of sample j sits at j*CurrentRunChannels+i.
            ' Example: DisplayDataIndex = 41 with 4 channels gives 40\4 - 1 = 9.
            dataAllLen = (DisplayDataIndex - 1) \ CurrentRunChannels - 1

            pth = New Drawing2D.GraphicsPath

            Dim pp As Integer
            pp = 0

            Dim iValue(8) As Single
            ' While there are fewer samples than point slots, plotting starts at sample 0 and x
            ' grows by SpeedX from the left edge.
            If dataAllLen < lastPointIndex Then
                For j As Integer = 0 To dataAllLen - 1
                    For i As Integer = 0 To CurrentRunChannels - 1

                        ' Larger values plot higher. Example: value 50 with dH = 0.47 lands about
                        ' 23 px above the baseline, after CInt rounding.
                        pointY(i, j) = CInt(iH(i + 1) - CInt(DisplayData(j * CurrentRunChannels + i)) * dH)

                        p(i, j) = New Point(j * SpeedX, pointY(i, j))

                        ' iValue keeps the last plotted sample of each channel for the numeric
                        ' readout. It has nine slots, indices 0 to 8.
                        If j = dataAllLen - 1 Then
                            iValue(i) = DisplayData(j * CurrentRunChannels + i)
                        End If
                    Next
                    ' pp counts the plotted samples, and it limits how many points each path joins
                    ' below.
                    pp = pp + 1
                Next
            Else
                Dim k As Integer
                k = 0
                ' Once the data outgrows the width, only the newest lastPointIndex samples are drawn.
                ' k restarts at 0, so the curve scrolls left.
                For j As Integer = dataAllLen - lastPointIndex To dataAllLen - 1
                    For i As Integer = 0 To CurrentRunChannels - 1
                        ' Example: dataAllLen = 250 and lastPointIndex = 199 give j = 51..249,
                        ' mapped to k = 0..198.
                        pointY(i, k) = CInt(iH(i + 1) - CInt(DisplayData(j * CurrentRunChannels + i)) * dH)

                        p(i, k) = New Point(k * SpeedX, pointY(i, k))

                        If j = dataAllLen - 1 Then
                            iValue(i) = DisplayData(j * CurrentRunChannels + i)
                        End If

                    Next
                    k = k + 1
                    pp = pp + 1
                Next
            End If
            ' With no plotted samples, both the curves and the readouts are skipped. With a single
            ' sample, the path gets no segments.
            If pp > 0 Then
                For i As Integer = 0 To CurrentRunChannels - 1
                    ' The path is cleared for each channel so that every channel is stroked
                    ' separately in its own color.
                    pth.Reset()

                    For j As Integer = 1 To pp - 1
                        pth.AddLine(p(i, j - 1), p(i, j))
                    Next

                    ' BioCatheterChild picks the color family: 1 draws in blue shades and 2 in red
                    ' shades. The channel matching iSNumber or iRNumber gets the stronger shade.
                    ' Any other value draws no curve, but the readout is still printed.
                    If BioCatheterChild(i) = 1 Then
                        If i = iSNumber Then
                            g.DrawPath(Pens.Blue, pth)
                        Else
                            g.DrawPath(Pens.SkyBlue, pth)
                        End If
                    ElseIf BioCatheterChild(i) = 2 Then
                        If i = iRNumber Then
                            g.DrawPath(Pens.Red, pth)
                        Else
                            g.DrawPath(Pens.LightPink, pth)
                        End If
                    End If

                    Using fnt As New Font("宋体", 8, FontStyle.Regular)
                        ' The readout is written at the left edge, 10 px above the channel's
                        ' baseline, with two decimals.
                        g.DrawString(Format(iValue(i), "0.00"), fnt, Brushes.Black, 1, iH(i + 1) - 10)
                    End Using
                Next
            End If

            Dim ddsc As New SurfaceCaps
            ddsc.OffScreenPlain = True
            ddsc.VideoMemory = True
            ' The description asks for a plain offscreen surface in video memory, created from the
            ' finished bitmap on vDev.
            Dim desc As SurfaceDescription = New SurfaceDescription(ddsc)

            surf = New Surface(bmp, desc, vDev)

            Dim ck As ColorKey
            ' Magenta is the source color key, so DrawFast skips magenta pixels. The bitmap is
            ' filled white, so only magenta drawn onto it would show through.
            ck.ColorSpaceHighValue = RGB(255, 0, 255)
            ck.ColorSpaceLowValue = RGB(255, 0, 255)
            surf.SetColorKey(ColorKeyFlags.SourceDraw, ck)

            ' A zero or negative height skips the blit to the back surface.
            If h > 0 Then
                vBackSurface.DrawFast(xStart, yStart, surf, New Rectangle(0, 0, SizeX, sizeY), DrawFastFlags.SourceColorKey)
            End If
        Catch ex As Exception

        Finally
            ' The per-frame objects are released here, whether DrawFast has copied the pixels or
            ' the frame failed.
            If g IsNot Nothing Then g.Dispose()
            If bmp IsNot Nothing Then bmp.Dispose()
            If surf IsNot Nothing Then surf.Dispose()
            If pth IsNot Nothing Then pth.Dispose()
            If mybrush IsNot Nothing Then mybrush.Dispose()
        End Try

    End Sub
#End Region

#End Region

#Region "Sound Setup"
#End Region

#Region "Voice Control"
    '使用SendMessageW函数发送 WM_APPCOMMAND 消息  
    Private Sub SoundLarge()
        ' Each volume helper sends WM_APPCOMMAND to the form's own handle, with the command value
        ' from up, down or mute in lParam.
        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, New IntPtr(up))
    End Sub

    Private Sub SoundSmall()
        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, New IntPtr(down))
    End Sub

    Private Sub SoundClose()
        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, New IntPtr(mute))
    End Sub

#End Region

    ''' <summary>
    ''' 音量减小
    ''' </summary>
    Private Sub tspbtnSound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspbtnSound.Click
        Try
            ' This button lowers the volume. Any exception is shown in a message box instead of
            ' being passed on.
            SoundSmall()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "音量调节_异常信息")
        End Try
    End Sub
    Private Sub tspMenubtnSound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tspMenubtnSound.Click
        ' The menu item reuses the toolbar button's handler, so both behave the same.
        tspbtnSound_Click(sender, e)
    End Sub


#Region "DisposeResource"

    '********************************资源释放********************************
    ''' <summary>
    ''' 资源释放
    ''' </summary>
    Private Sub DisposeResource()
        ' The loop bounds 0 to 16 and 0 to 9 match the arrays that iniCartoon fills. The elements
        ' are disposed without null checks.
        If bmpTrainLine IsNot Nothing Then bmpTrainLine.Dispose()
        For i As Integer = 0 To 16
            bmp_Tips(i).Dispose()
        Next
        For i As Integer = 0 To 9
            bmp_Num(i).Dispose()
        Next

    End Sub

#End Region

#Region "屏保"

    ''' <summary> 
    ''' System.Runtime.InteropServices无法得到windows的"屏幕保护程序"（screensaver）设置；所以需要调用win32 Api功能; 
    ''' </summary> 
    Private Shared Function IsScreenSaverRunning() As Boolean
        Dim isRunning As Boolean = False
        ' The result is whatever value SystemParametersInfo leaves in isRunning. It stays False if
        ' the call sets nothing.
        SystemParametersInfo(SPI_GETSCREENSAVERRUNNING, 0, isRunning, 0)
        Return isRunning
    End Function

    Private Shared Function IsScreenSaverStop() As Boolean
        Dim isStop As Boolean = False
        ' The value returned is whatever the call leaves in isStop, starting from False.
        SystemParametersInfo(SPI_SETSCREENSAVEACTIVE, 0, isStop, 0)
        Return isStop
    End Function
#End Region

#Region "Bmp_Cartoon"
    Structure Cartoon
        Dim Pressure As Integer
        Dim DuringTime As Integer
    End Structure

    ''' <summary>
    ''' 读取卡通图片：提示语句Picture\Tip0..16.bmp，数字Num0..9.bmp，所选卡通的三张精灵图
    ''' Spirit&lt;卡通号&gt;_0..2.bmp(各横排3帧：0站立，1用力，2第二个卡通)，并建立卡通和提示表面。
    ''' bFromParameter为True时卡通号取自刚读入的训练参数。
    ''' </summary>
    Private Sub iniCartoon(ByVal bFromParameter As Boolean)
        Try
            If bFromParameter Then CartoonIDString = BParameter.CartoonIDString
            ' An empty cartoon id falls back to "1", so the sprite files read are
            ' Spirit1_0..2.bmp.
            If CartoonIDString = "" Then CartoonIDString = "1"
            Dim strPath As String = Application.StartupPath + "\Picture\"
            ' 先全部读好再替换，绘画线程只用到读完的图片和表面
            Dim tips(16), nums(9), spirits(2) As Bitmap
            For i As Integer = 0 To 16
                tips(i) = picture_size(strPath & "Tip" & i & ".bmp")
            Next
            For i As Integer = 0 To 9
                nums(i) = picture_size(strPath & "Num" & i & ".bmp")
            Next
            For i As Integer = 0 To 2
                spirits(i) = picture_size(strPath & "Spirit" & CartoonIDString & "_" & i & ".bmp")
            Next
            ' off and off2 are both built from spirits(1), the effort frame.
            Dim person As Surface = CreateColorKeySurface(spirits(0))
            Dim off As Surface = CreateColorKeySurface(spirits(1))
            Dim person2 As Surface = CreateColorKeySurface(spirits(2))
            Dim off2 As Surface = CreateColorKeySurface(spirits(1))
            ' 居中时按bmp_Tips(1)、bmp_Tips(13)的宽度计算
            Dim remind17 As Surface = CreateColorKeySurface(tips(1))
            Dim remind19 As Surface = CreateColorKeySurface(tips(13))
            ' The fields are replaced only after every load and surface creation has succeeded. If
            ' any step throws, the previous images stay in place, and the error is logged and
            ' shown.
            bmp_Tips = tips
            bmp_Num = nums
            bmp_Spirits = spirits
            vPersonSurface = person
            vOffSurface = off
            vPersonSurface2 = person2
            vOffSurface2 = off2
            ' Only slots 17 and 19 of vRemindTrainSurface are replaced here.
            vRemindTrainSurface(17) = remind17
            vRemindTrainSurface(19) = remind19
        Catch ex As Exception
            clsClass1.WriteEventlog("iniCartoon", ex.Message)
            MessageBox.Show(ex.Message, "iniCartoon_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Spirit groups a sprite's size, horizontal range, bitmaps, point paths, two scores and two
    ''' state flags.
    ''' </summary>
    Structure Spirit
        Dim bwidth As Integer
        Dim bheight As Integer
        Dim bheight2 As Integer
        Dim xstart As Integer
        Dim xend As Integer
        Dim bmp As Bitmap
        Dim bmp2 As Bitmap
        Dim bmp_TrainLine1 As Bitmap
        Dim bmp_TrainLine2 As Bitmap
        Dim p1() As Point
        Dim p2() As Point
        Dim scores1 As Integer
        Dim scores2 As Integer
        Dim pLength As Integer
        Dim displayWidth As Integer
        Dim blife As Boolean
        Dim bwar As Boolean
    End Structure
End Class

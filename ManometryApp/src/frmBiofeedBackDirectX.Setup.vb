Imports System.IO
Imports System.Threading
Imports Microsoft.DirectX.DirectDraw

Partial Public Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The message &amp;HA3 (the Win32 non-client left double-click) is dropped when it lands on
    ''' the caption, so double-clicking the title bar does not change the window state. Every other
    ''' message goes to the base handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.WParam.ToInt32 = HTCAPTION Then
            If m.Msg = &HA3 Then
                Exit Sub
            End If
        End If
        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' The order of steps matters. iniSurface sets ScreenWidth and ScreenHeight, and the strips,
    ''' obstacle start positions and baselines below all depend on them. The draw thread is started
    ''' last, only after every image and setting is loaded. An exception anywhere is written to the
    ''' Eventlog table and shown, and then no thread is started.
    ''' </summary>
    Public Sub Initialize()
        Try
            ' iniSurface catches its own exceptions. If it fails, Initialize still goes on with
            ' whatever ScreenWidth and ScreenHeight hold at that point.
            iniSurface()
            obspath(0) = Application.StartupPath + "\Picture\obs.bmp"
            obspath(1) = Application.StartupPath + "\Picture\obsl.bmp"
            obspath(2) = Application.StartupPath + "\Picture\obsr.bmp"
            obspath(3) = Application.StartupPath + "\Picture\df.bmp"
            obspath(4) = Application.StartupPath + "\Picture\road3-1.bmp"

            ' The first missing obstacle image ends Initialize here, before Running is set and
            ' before any draw thread exists. picture_size would have replaced the image with a
            ' white pixel, but this check stops earlier.
            For iCount = 0 To 4
                If Not File.Exists(obspath(iCount)) Then
                    MessageBox.Show("创建障碍物文件丢失，请联系开发商", "生物反馈初始化失败")
                    Exit Sub
                End If
            Next
            ' Eleven entries (0 to 10) each get two fresh point buffers of 1001 elements, since
            ' the upper bound is 1000, and a stored length of 0.
            For i = 0 To 10 Step 1
                OSpirit(i).p1 = New Point(1000) {}
                OSpirit(i).p2 = New Point(1000) {}
                OSpirit(i).pLength = 0
            Next i
            For i = 0 To 4 Step 1
                bmp_Obstacles(i) = picture_size(obspath(i))
            Next i
            IniRoad(Application.StartupPath + "\Picture\road.bmp")
            IniQiang(Application.StartupPath + "\Picture\qiang.bmp")
            IniCloud(Application.StartupPath + "\Picture\Cloud.bmp")
            ' Obstacles start at the right edge of the display area, so they enter from the right.
            For iCount = 0 To 4
                obsX(iCount) = ScreenWidth
            Next

            SpeedX = 3
            Randomize()
            ' The first baseline equals the top of the wall strip (ScreenHeight \ 2). The second
            ' is 100 pixels above the bottom. For example, a 600-pixel-high area gives 300 and
            ' 500.
            ObstacleBaseLine(0) = ScreenHeight \ 2
            ObstacleBaseLine(1) = ScreenHeight - 100

            Y(0) = ObstacleBaseLine(0)
            X(0) = 0

            Y(1) = ObstacleBaseLine(1)
            X(1) = 0

            ' Pen colours are only set when the catheter ini exists. Veriable must run first
            ' because it fills BioCatheterChild. The colours from the virtualBioClr file are tried
            ' first, and the fixed defaults in iniPen_color are used only when that attempt
            ' returns False.
            If File.Exists(Application.StartupPath + "\ini\" & strCatheterName & "Set.ini") Then
                Veriable()
                If Not iniPenColor() Then
                    iniPen_color()
                End If
            End If
            ' Running is set before Start so the new thread sees it as True from its first check.
            Running = True
            ' Only operation types 1, 2, 3 and 5 create a draw thread. Each type has its own
            ' drawing routine.
            If iOperationType = 1 Then
                DrawThread = New Thread(AddressOf Draw2016)
            ElseIf iOperationType = 2 Then
                DrawThread = New Thread(AddressOf DrawFecalIncontinence)
            ElseIf iOperationType = 5 Then
                DrawThread = New Thread(AddressOf DrawKegelTrain)
            ElseIf iOperationType = 3 Then
                DrawThread = New Thread(AddressOf DrawAbdominalTrain)
            End If

            DrawThread.Start()

        Catch ex As Exception
            ' The event log insert stores the short-date time, the form name and the message.
            ' Single quotes are doubled so each value stays inside its SQL string literal.
            strEventlog = "insert into Eventlog (事件发生时间,功能模块,事件摘要)" & _
                                       "values('" & Format(Date.Now, "Short Date") & "','" & Replace(Me.Name, "'", "''") & "','" & Replace(ex.Message.ToString, "'", "''") & "')"
            clsClass1.DataExecuteNonQuery(oleDbConnection1, strEventlog)
            MessageBox.Show(ex.Message, "Initialize_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub iniPen_color()
        Try
            ' When fewer channel types are configured than channels are running, only the prompt
            ' is shown and no colour is changed. Type 1 gets sky blue and type 2 light pink. Any
            ' other type leaves pen_color(i) as it was.
            If BioCatheterChild.Length < CurrentRunChannels Then
                MsgBox("导管未配置，请配置训练导管")
            Else
                For i = 0 To CurrentRunChannels - 1 Step 1
                    If BioCatheterChild(i) = 1 Then
                        '使用的是内置气囊导管
                        pen_color(i) = Color.SkyBlue
                    ElseIf BioCatheterChild(i) = 2 Then
                        '使用的是外接传感器
                        pen_color(i) = Color.LightPink
                    End If
                Next i
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "iniPen_color")
        End Try

    End Sub

    ''' <summary>
    ''' 创建DirectDraw：主表面显示在PicBackground上，后备表面与其同大小，另有底图、训练次数图标和卡通表面。
    ''' </summary>
    Private Sub iniSurface()
        Try
            ' Math.Max keeps both sizes at least 1, so the back surface and the Bitmap below are
            ' never created with a zero dimension.
            ScreenWidth = Math.Max(1, PicBackground.Width)
            ScreenHeight = Math.Max(1, PicBackground.Height)

            vDev = New Device()
            ' The Normal cooperative level runs DirectDraw in windowed mode rather than taking
            ' over the display exclusively.
            vDev.SetCooperativeLevel(Me, CooperativeLevelFlags.Normal)

            Dim desc As New SurfaceDescription()
            ' The primary surface covers the whole display. The clipper bound to PicBackground
            ' limits blits to that control's visible area.
            desc.SurfaceCaps.PrimarySurface = True
            vPrimarySurface = New Surface(desc, vDev)
            vClipper = New Clipper(vDev)
            vClipper.Window = PicBackground
            vPrimarySurface.Clipper = vClipper

            desc = New SurfaceDescription()
            ' The back surface is a plain off-screen surface the size of PicBackground. Frames are
            ' composed on it with DrawFast.
            desc.SurfaceCaps.OffScreenPlain = True
            desc.Width = ScreenWidth
            desc.Height = ScreenHeight
            vBackSurface = New Surface(desc, vDev)

            ' 底图拉伸到整个显示区(先涂白，拉伸后的边缘不会透明)
            Dim bmp As Bitmap = picture_size(Application.StartupPath + "\Picture\Background.bmp")
            Dim bmpBack As New Bitmap(ScreenWidth, ScreenHeight)
            Using g As Graphics = Graphics.FromImage(bmpBack)
                g.Clear(Color.White)
                g.DrawImage(bmp, 0, 0, ScreenWidth, ScreenHeight)
            End Using
            ' desc is reused, so the background surface has the same off-screen caps and size as
            ' the back surface. If Background.bmp is missing, the 1×1 white fallback is stretched
            ' into a white background.
            vBackgroundSurface = New Surface(bmpBack, desc, vDev)
            bmp.Dispose()
            bmpBack.Dispose()

            ' Three training-count images, TrainCount0 to TrainCount2, become colour-keyed
            ' surfaces. The bitmaps are disposed once copied into the surfaces.
            For i As Integer = 0 To 2
                bmp = picture_size(Application.StartupPath + "\Picture\TrainCount" & i & ".bmp")
                vTrainCountSurface(i) = CreateColorKeySurface(bmp)
                bmp.Dispose()
            Next

            iniCartoon(False)
        Catch ex As Exception
            clsClass1.WriteEventlog("iniSurface", ex.Message)
            MessageBox.Show(ex.Message, "iniSurface_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 读取图片，返回与原图同样大小的位图(经FileStream读取，不占用文件)。图片丢失时返回1×1的白色位图，
    ''' 训练照常进行，状态栏提示丢失的文件。
    ''' </summary>
    Private Function picture_size(ByVal path As String) As Bitmap
        If File.Exists(path) Then
            ' The returned bitmap is copied from src, so it does not depend on the stream or the
            ' source bitmap that the Using block disposes.
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read), src As New Bitmap(fs)
                Return New Bitmap(src)
            End Using
        End If
        ' The status bar is only written on the UI thread. When called from another thread the
        ' notice is skipped, but the white bitmap is still returned.
        If Not Me.InvokeRequired Then
            tsbError.Text = "图片文件丢失：" & System.IO.Path.GetFileName(path)
        End If
        Dim bmp As New Bitmap(1, 1)
        bmp.SetPixel(0, 0, Color.White)
        Return bmp
    End Function

    ''' <summary>
    ''' 以品红为透明色的离屏表面。
    ''' </summary>
    Private Function CreateColorKeySurface(ByVal bmp As Bitmap) As Surface
        ' The surface is requested in video memory.
        Dim caps As New SurfaceCaps
        caps.OffScreenPlain = True
        caps.VideoMemory = True
        Dim surf As New Surface(bmp, New SurfaceDescription(caps), vDev)
        Dim ck As ColorKey
        ' The low and high key values are both magenta, so exactly that colour is transparent when
        ' drawn with SourceColorKey. Red and blue are equal here, so the byte order of RGB does
        ' not matter.
        ck.ColorSpaceHighValue = RGB(255, 0, 255)
        ck.ColorSpaceLowValue = RGB(255, 0, 255)
        surf.SetColorKey(ColorKeyFlags.SourceDraw, ck)
        Return surf
    End Function

    '路面：在显示区底部，第二个卡通站在rY(0)上
    Private Sub IniRoad(ByVal path As String)
        Dim bmp As Bitmap = picture_size(path)
        ' yTop = ScreenHeight - bmp.Height puts the strip's bottom on the bottom edge. For
        ' example, with a 600-pixel area and an 80-pixel road the top is at 520.
        vRoadSurface = IniStrip(bmp, ScreenHeight - bmp.Height, rX, rY, rWidth, rHeight, rMin, rMax)
        bmp.Dispose()
    End Sub

    '墙：上沿在显示区中线，第一个卡通和障碍物站在qY(0)上
    Private Sub IniQiang(ByVal path As String)
        Dim bmp As Bitmap = picture_size(path)
        ' The wall's top edge is ScreenHeight \ 2, the same value as ObstacleBaseLine(0).
        vQianSurface = IniStrip(bmp, ScreenHeight \ 2, qX, qY, qWidth, qHeight, qMin, qMax)
        bmp.Dispose()
    End Sub

    '云：在显示区顶部
    Private Sub IniCloud(ByVal path As String)
        Dim bmp As Bitmap = picture_size(path)
        vCouldSurface = IniStrip(bmp, 0, cX, cY, cWidth, cHeight, cMin, cMax)
        bmp.Dispose()
    End Sub

    ''' <summary>
    ''' 把图片横向平铺成不窄于显示区的一条，首尾相接放两段：x()/y()是两段的位置，w/h是一段的大小；
    ''' 一段移到min左边后接到max处(max - min为两段的总长)。
    ''' </summary>
    Private Function IniStrip(ByVal bmp As Bitmap, ByVal yTop As Integer, ByRef x() As Integer, ByRef y() As Integer, _
                              ByRef w As Integer, ByRef h As Integer, ByRef min As Integer, ByRef max As Integer) As Surface
        h = bmp.Height
        ' Whole tiles are used, and the strip is always strictly wider than ScreenWidth. For
        ' example, with ScreenWidth 800 and a 300-pixel tile, 800 \ 300 = 2, plus 1 gives 3 tiles,
        ' so w = 900. With a 400-pixel tile, w = 1200.
        w = (ScreenWidth \ bmp.Width + 1) * bmp.Width
        Dim strip As New Bitmap(w, h)
        Using g As Graphics = Graphics.FromImage(strip), tb As New TextureBrush(bmp)
            ' The TextureBrush repeats the image from the origin across the full width.
            g.FillRectangle(tb, 0, 0, w, h)
        End Using
        ' The second segment starts where the first ends. With w = 900 the segments sit at 0 and
        ' 900, min is -900 and max is 900. The ByRef arrays are replaced by new arrays, not filled
        ' in place.
        x = New Integer() {0, w}
        y = New Integer() {yTop, yTop}
        min = -w
        max = w
        ' Magenta pixels in the tiled image become transparent. The white 1×1 fallback tiles into
        ' an opaque white strip.
        Dim surf As Surface = CreateColorKeySurface(strip)
        strip.Dispose()
        Return surf
    End Function

    ''' <summary>
    ''' 读取导管配置ini\&lt;导管&gt;Set.ini：标题一行，通道#1到#8的类型(1括约肌，2腹部，0不用)，
    ''' 再8行通道状态。
    ''' </summary>
    Private Sub Veriable()
        Try
            If File.Exists(Application.StartupPath + "\ini\" & strCatheterName + "Set.ini") Then
                Using Sr As StreamReader = File.OpenText(Application.StartupPath + "\ini\" & strCatheterName + "Set.ini")
                ' The title line is skipped.
                Sr.ReadLine()
                Dim child(-1) As Integer
                GetChannels = 0
                ' The eight type lines are read with i running from 7 down to 0, so the first type
                ' line in the file lands in BioCatheter(7). Non-zero types are appended to child
                ' in reading order. For example, types 1, 0, 2, 0, 0, 0, 0, 0 give child = {1, 2}
                ' and GetChannels = 2. All zeros leave child empty, with length 0.
                For i As Integer = 7 To 0 Step -1
                    BioCatheter(i) = Sr.ReadLine.ToString
                    If BioCatheter(i) <> 0 Then
                        ReDim Preserve child(GetChannels)
                        child(GetChannels) = BioCatheter(i)
                        GetChannels += 1
                    End If
                Next
                ' BioCatheterChild is replaced only after all eight type lines are read. A file
                ' that ends early makes ReadLine return Nothing, so ToString throws, the Catch
                ' reports it, and the earlier child list is kept.
                BioCatheterChild = child
                For i As Integer = 0 To 7
                    ' Status text other than exactly "True" or "False" leaves GetCatheterStatus(i)
                    ' unchanged.
                    Dim strstatus As String = Sr.ReadLine.ToString
                    If strstatus = "True" Then
                        GetCatheterStatus(i) = True
                    ElseIf strstatus = "False" Then
                        GetCatheterStatus(i) = False
                    End If
                Next
                Sr.Close()
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Variable_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 通道画笔颜色取生物反馈浏览的设置ini\virtualBioClr(背景、通道1即腹部、通道2即括约肌……)。
    ''' 没有该文件或导管未配置时返回False。
    ''' </summary>
    Private Function iniPenColor() As Boolean
        Try
            ' Each of these early returns, like any exception below, reports False so that
            ' Initialize falls back to iniPen_color.
            If Not File.Exists(Application.StartupPath + "\ini\virtualBioClr") Then Return False
            If BioCatheterChild Is Nothing Then Return False
            If BioCatheterChild.Length < CurrentRunChannels Then Return False
            Using sr As StreamReader = File.OpenText(Application.StartupPath + "\ini\virtualBioClr")
            ' The first line is skipped. The second line goes to Clr_f and the third to Clr_g.
            sr.ReadLine()
            Clr_f = sr.ReadLine.ToString
            Clr_g = sr.ReadLine.ToString
            sr.Close()
            End Using
            For i As Integer = 0 To CurrentRunChannels - 1
                If BioCatheterChild(i) = 1 Then
                    ' The stored text is converted with CInt and read by FromArgb as a 32-bit ARGB
                    ' value. Type 1 uses Clr_g and type 2 uses Clr_f. A bad value throws partway
                    ' through, so channels before it keep their new colours and the function
                    ' returns False.
                    pen_color(i) = Color.FromArgb(CInt(Clr_g))
                ElseIf BioCatheterChild(i) = 2 Then
                    pen_color(i) = Color.FromArgb(CInt(Clr_f))
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#Region "漫画移动"
    ''' <summary>
    ''' rPerson is returned ByRef as the sprite frame rectangle. When ObjectStartRun is False, the
    ''' loop exits before that line, so rPerson keeps the caller's value.
    ''' </summary>
    Private Sub CalCartoonMovez2016(ByRef rPerson As Rectangle, ByVal ch1 As Integer, ByVal ch2 As Integer)
        Dim ch3 As Integer
        Dim CH4 As Integer
        For i = 0 To 1
            If Not ObjectStartRun Then
                X(i) = X(i)
                Y(i) = Y(i)
                Exit For
            Else
                ' bTurtleMove is shared by both cartoons. Once X(0) reaches half the width,
                ' neither cartoon advances any further.
                If X(i) >= (ScreenWidth \ 2) Then
                    bTurtleMove = False
                End If
                If bTurtleMove And DisplayDataIndex > 0 Then
                    X(i) += SpeedX
                Else
                    X(i) = X(i)
                End If
                ' A cartoon that runs off the right edge restarts one frame width left of the
                ' display.
                If X(i) > ScreenWidth Then
                    X(i) = (0 - bmp_Tips(15).Width) \ 3
                End If
                ' lFrame advances once per cartoon, which is twice per call. Starting from 0, the
                ' frames left after successive calls are 2, 1, 0, 2 and so on.
                lFrame += 1
                If lFrame = 3 Then
                    lFrame = 0
                End If
            End If
            ' The source rectangle picks frame lFrame out of three frames laid side by side.
            ' Because * binds tighter than \, the left edge is (lFrame * width) \ 3.
            rPerson = New Rectangle(lFrame * bmp_Spirits(0).Width \ 3, lFrameTop, bmp_Spirits(0).Width \ 3, bmp_Spirits(0).Height)
        Next
        Try
            Dim xtemp As Integer = 0
            ' xtemp adds 20 or 10 pixels of headroom for cartoons "1" and "2", and none for any
            ' other ID.
            Select Case CartoonIDString
                Case "1"
                    xtemp = 20
                Case "2"
                    xtemp = 10
            End Select
            ' For types 2 and 5 the first cartoon is driven by the second channel's value.
            If iOperationType = 2 Or iOperationType = 5 Then
                ch1 = ch2
            End If
            ch1 = ch1 * ampBeishu
            ' The cap keeps ch3 at least xtemp. For example, with qY(0) = 300, a height of 60 and
            ' xtemp = 20, ch1 is capped at 220. A value of 250 then gives ch3 = 20, while a value
            ' of 100 gives ch3 = 140.
            If ch1 >= qY(0) - bmp_Tips(15).Height - xtemp Then
                ch1 = qY(0) - bmp_Tips(15).Height - xtemp
            Else
                If PicBackground.Height - qY(0) - bmp_Tips(15).Height - ch1 <= 0 Then
                    ch1 = PicBackground.Height - qY(0)
                End If

            End If
            ch3 = qY(0) - bmp_Tips(15).Height - ch1


            ' A top at or above zero is moved down to one sprite height. A top below the display
            ' is moved to two sprite heights above its bottom.
            If ch3 <= 0 Then
                ch3 = bmp_Tips(15).Height
            ElseIf ch3 > PicBackground.Height Then
                ch3 = PicBackground.Height - 2 * bmp_Tips(15).Height
            End If

            ' Only type 1 places a second cartoon, measured up from the road top rY(0) by the same
            ' clamping scheme.
            If iOperationType = 1 Then
                ch2 = ch2 * ampBeishu

                If ch2 >= rY(0) - bmp_Tips(15).Height - xtemp Then
                    ch2 = rY(0) - bmp_Tips(15).Height - xtemp

                End If

                ' This limits how far negative ch2 can go, so rY(0) - ch2 stays within
                ' ScreenHeight.
                If (rY(0) - ch2) > ScreenHeight Then
                    ch2 = rY(0) - ScreenHeight
                End If

                CH4 = rY(0) - bmp_Tips(15).Height - ch2
                If CH4 <= 0 Then
                    CH4 = bmp_Tips(15).Height
                ElseIf CH4 > PicBackground.Height Then
                    CH4 = PicBackground.Height - 2 * bmp_Tips(15).Height
                End If
            End If

            Select Case iOperationType
                Case 2, 3, 5
                    ' A positive scaled value draws the first cartoon from vOffSurface. Zero or
                    ' below draws it from vPersonSurface.
                    If ch1 > 0 Then
                        vBackSurface.DrawFast(X(0), _
                                  ch3, _
                                  vOffSurface, _
                                  New Rectangle(rPerson.Left, rPerson.Top, bmp_Tips(15).Width \ 3, bmp_Tips(15).Height), _
                                  DrawFastFlags.SourceColorKey)
                    Else
                        vBackSurface.DrawFast(X(0), _
                                  ch3, _
                                  vPersonSurface, _
                                  New Rectangle(rPerson.Left, rPerson.Top, bmp_Tips(15).Width \ 3, bmp_Tips(15).Height), _
                                  DrawFastFlags.SourceColorKey)
                    End If

                Case 1
                    If ch1 > 0 Then
                        vBackSurface.DrawFast(X(0), _
                                   ch3, _
                                   vOffSurface, _
                                   New Rectangle(rPerson.Left, rPerson.Top, bmp_Tips(15).Width \ 3, bmp_Tips(15).Height), _
                                   DrawFastFlags.SourceColorKey)
                    Else
                        vBackSurface.DrawFast(X(0), _
                                   ch3, _
                                   vPersonSurface, _
                                   New Rectangle(rPerson.Left, rPerson.Top, bmp_Tips(15).Width \ 3, bmp_Tips(15).Height), _
                                   DrawFastFlags.SourceColorKey)
                    End If

                    ' The second cartoon switches images when its scaled value exceeds
                    ' CartoonSec.Pressure scaled by the same ampBeishu factor.
                    If ch2 > CartoonSec.Pressure * ampBeishu Then

                        vBackSurface.DrawFast(X(1), _
                                                CH4, _
                                                vOffSurface2, _
                                                New Rectangle(rPerson.Left, rPerson.Top, bmp_Tips(15).Width \ 3, bmp_Tips(15).Height), _
                                                DrawFastFlags.SourceColorKey)

                    Else
                        vBackSurface.DrawFast(X(1), _
                                                 CH4, _
                                                 vPersonSurface2, _
                                                 New Rectangle(rPerson.Left, rPerson.Top, bmp_Tips(15).Width \ 3, bmp_Tips(15).Height), _
                                                 DrawFastFlags.SourceColorKey)
                    End If

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "CalCartoonMovez2016_ERROR")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' 测试指标平移
    ''' </summary>
    Private Sub AdjustBaseLine123(ByVal data As Single())

        Try
            ' While bAdjustBaseLine123 is set, each call counts one sample toward the 50-sample
            ' baseline. Arrays with 0 or more than 8 values are neither compensated nor counted.
            If bAdjustBaseLine123 Then
                If data.Length <= 8 And data.Length > 0 Then
                    For i = 0 To data.Length - 1
                        If FT_Description = "ELDEDEX" Then
                            ' ELDEDEX readings are temperature-compensated in place. Arrays are
                            ' reference types, so the caller's array sees the new values. At
                            ' fRealtimeT = 21 the divisor is just k(i), and while fRealtimeT
                            ' equals fTbaseline the added term is zero.
                            data(i) = data(i) / (m_SolidCP.k(i) + KT * (m_SolidCP.fRealtimeT - 21)) + (m_SolidCP.fRealtimeT - m_SolidCP.fTbaseline) * m_SolidCP.t(i)
                        Else
                            data(i) = data(i)
                        End If
                    Next
                End If

                ' The first 50 accepted calls are summed into ftempBaseLine123. The next call
                ' averages them instead of adding its own data. For example, 50 readings of 12.0
                ' sum to 600, and 600 / 50 gives a baseline of 12.0.
                If AdjustBaselineIndex < 50 Then
                    If data.Length <= 8 And data.Length > 0 Then
                        For i = 0 To data.Length - 1
                            ftempBaseLine123(i) += data(i)
                        Next
                        AdjustBaselineIndex += 1
                    End If

                Else

                    For i = 0 To data.Length - 1
                        ftempBaseLine123(i) /= 50
                        baselineAdd123(i) = ftempBaseLine123(i)
                    Next
                    ' The sums, the flag and the index are reset, so a later request starts a
                    ' fresh 50-sample run.
                    Array.Clear(ftempBaseLine123, 0, 8)
                    bAdjustBaseLine123 = False
                    AdjustBaselineIndex = 0
                    ' The current temperature becomes the reference, so the additive compensation
                    ' term starts at zero after calibration.
                    If FT_Description = "ELDEDEX" Then
                        m_SolidCP.fTbaseline = m_SolidCP.fRealtimeT
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "AdjustBaseLine123_Error")
        End Try
    End Sub
End Class

' Holds the per-instance state of the form: bitmaps, brushes, rectangles, points, per-channel
' values, flags and counters, along with the constructor and Dispose. Every array size is fixed
' when the form is created, because the field initializers run in declaration order before
' InitializeComponent. Later changes to the size variables do not resize the arrays. Dispose
' releases the designer components before handing off to the base form.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports Microsoft.VisualBasic

Imports ImageEvent.ImageEventTool
Imports ImageEvent.ImageEventUnit
Imports System.Drawing.Drawing2D

Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Imports Microsoft.DirectX.DirectSound

Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的

#Region "成员变量"
    Dim hTspToolHeight As Integer = 0
    Dim ChannelRight As Integer = 50
    Dim bResize As Boolean = False
    Dim iRectMark As Integer = -1
    Dim tmpCount As Integer = 0
    ''' <summary>
    ''' VB array bounds are upper indexes, so with tmpCount at 0 this holds one element; changing
    ''' tmpCount later leaves its length unchanged.
    ''' </summary>
    Dim tmpData(tmpCount) As Single
    ''' <summary>
    ''' Captures CurrentRunChannels once, when the form is constructed. It must stay declared above
    ''' the arrays sized from it, since initializers run top to bottom.
    ''' </summary>
    Dim RunChannels As Integer = CurrentRunChannels

    Private tspToolMouseDown As Boolean = False


    Dim StrainCount(0) As Integer
    Dim SqueezeCount(0) As Integer

    Dim Markbmp(14) As Bitmap
    Dim reTime As Date = New Date
    Dim bCalibrationStarted As Boolean = False

    Dim rectBrush(7) As Brush


    Dim kd_brush(7) As Brush

    Dim mmHg_Brush(7) As Brush


    Dim ResizeScale As Single = 1.0
    Dim bResizeMark As Boolean = False
    Dim bFirstGetData As Boolean = True


    Dim bPause As Boolean = False

    Dim tmpBit(2) As Bitmap
    Dim tmpRectRed(7) As Rectangle
    Dim tmpRectGreen(7) As Rectangle
    Dim tmpRectYellow(7) As Rectangle
    Dim SetBtnNum As Integer = -1
    Dim bRelaxAno As Boolean = False

    Dim AdjustBaselineIndex As Integer = 0
    Dim AdjustBaseline(AdjustBaselineIndex) As Single
    Dim bAdjustBaseline As Boolean = False

    ''' <summary>
    ''' Nine elements, indexes 0 to 8, for both this array and baselineAdd.
    ''' </summary>
    Dim baseline(8) As Integer
    Public baselineAdd(8) As Integer
    Dim juliHeight8 As Integer = 20

    Dim bmp_icon(13) As Bitmap

    Dim bMarkEvent As Boolean = False

    Dim Event_spanTime As Integer = 20
    Dim Event_CurrentIndex As Integer = 0
    Dim Event_CurrentTime As Integer = 0

    Dim CurrentStrain_count As Integer = 1
    Dim CurrentSqueeze_count As Integer = 1
    Dim iJump_num As Integer = 1
    Dim iJump_count As Integer = 3
    Dim iRAIR_v As Integer = 10
    Dim iRair As Integer = 0
    Dim bZeroVolume As Boolean = True
    Dim iZero As Integer = 0

    Dim btn_count As Integer = 1

    Dim Ano_OperateType As Boolean = False '##当前是配置设置后的恢复标记
    Dim form_Title As String = "肛直肠测压系统"
    Dim Jiaoyan_str As String = ""
    ''' <summary>
    ''' One statement declares three separate arrays of 12 points each.
    ''' </summary>
    Dim gPoint(11), gPoint2(11), dPoint(11) As Point
    Dim tmpPoint(11) As Point

    Dim circle_y As Integer = 225
    Dim circle_x As Integer = 200
    Dim circle_wy As Integer = 150
    Dim circle_wx As Integer = 200
    Dim circle_zx As Integer = 200
    Dim circle_zy As Integer = 50
    Dim bCircle_move As Boolean = False
    Dim Circle_bj As Integer = 50   '椭圆半径
    Dim itype As Integer = 0

    ''' <summary>
    ''' The upper bound RunChannels - 1 gives one slot per channel; for example, 8 channels give
    ''' indexes 0 to 7, and a channel count of 0 gives an empty array.
    ''' </summary>
    Dim CurrentChannelsdata(RunChannels - 1) As Single  '当前实时的点


    Dim _origListPoint As New List(Of PointF)
    Dim _interListPoint As New List(Of PointF)

    Dim CHoll_Length(RunChannels - 1) As Single '记录压力传感器与导管的长度

    Dim bLowCalPressure As Boolean = False
    Dim bHighCalPressure As Boolean = False
    Dim bSolidSuccessPressure As Boolean = False        '是否成功

    '清水罐稳定压力
    Dim bStablePressure As Boolean = False
    Dim iStableCount As Integer = 0
    Dim m_CurrentStablePressure As Integer = 0
    Dim _StableCompareTime As Integer = 0


    ''' <summary>
    ''' 是否已经开始
    ''' </summary>
    Dim startLowCalPressure As Boolean = False

    Dim startHighCalPressure As Boolean = False

    Dim first_read As Integer = 1

    ''' <summary>
    ''' Allocated up front with 100001 slots, each Nothing until assigned.
    ''' </summary>
    Dim _TestBarStart(100000) As String
    Dim _nTestBarCount As Integer = 0

    Dim iCalibrationPoint As Integer = 1

#End Region

    ''' <summary>
    ''' All field initializers above have already run by the time InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose and only if the container exists;
        ' base disposal follows in every case.
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

' Holds the form's per-instance state: brushes, bitmaps, rectangles and points for drawing, flags
' for pause, calibration and baseline adjustment, and per-channel buffers, plus the constructor
' and disposal. Field initializers run in declaration order before the constructor body calls
' InitializeComponent, so RunChannels must be set before the arrays sized from it.
Partial Public Class frmANOJiechang
    Inherits System.Windows.Forms.Form

    Dim hTspToolHeight As Integer = 0

    Private ChannelRight As Integer = 50

    Private bResize As Boolean = False

    Dim iRectMark As Integer = -1
    Dim tmpCount As Integer = 0
    ''' <summary>
    ''' VB gives an upper bound here, not a length, so with tmpCount at 0 this array has one
    ''' element, and later changes to tmpCount do not resize it.
    ''' </summary>
    Dim tmpData(tmpCount) As Single
    ''' <summary>
    ''' The channel count is read once, when the form is created; a later change to
    ''' CurrentRunChannels does not resize the arrays below.
    ''' </summary>
    Dim RunChannels As Integer = CurrentRunChannels
    Private tspToolMouseDown As Boolean = False
    Private StrainCount(0) As Integer
    Private SqueezeCount(0) As Integer
    Private Markbmp(14) As Bitmap


    Private bCalibrationStarted As Boolean = False

    Private rectBrush(7) As Brush

    Private kd_brush(7) As Brush
    Private mmHg_Brush(7) As Brush

    Private ResizeScale As Single = 1
    Private bResizeMark As Boolean = False

    Private bFirstGetData As Boolean = True

    Private bPause As Boolean = False

    Private tmpBit(2) As Bitmap

    Private tmpRectRed(7) As Rectangle
    Private tmpRectGreen(7) As Rectangle
    Private tmpRectYellow(7) As Rectangle

    Private SetBtnNum As Integer = -1
    Private bRelaxAno As Boolean = False

    Private AdjustBaselineIndex As Integer = 0
    ''' <summary>
    ''' Same sizing as tmpData: an upper bound of 0 gives one element.
    ''' </summary>
    Private AdjustBaseline(AdjustBaselineIndex) As Single
    Private bAdjustBaseline As Boolean = False
    Private baseline(8) As Integer '基准
    Private baselineAdd(8) As Integer '基准
    Private juliHeight8 As Integer = 20   '选择通道后的距离
    Private bmp_icon(13) As Bitmap


    Private bMarkEvent As Boolean = False
    Private Event_spanTime As Integer = 20
    Private Event_CurrentIndex As Integer = 0
    Private Event_CurrentTime As Integer = 0

    Private CurrentStrain_count As Integer = 1
    Private CurrentSqueeze_count As Integer = 1

    Private iJump_num As Integer = 1
    Private iJump_count As Integer = 3

    '漂移参数
    Private iRAIR_v As Integer = 10
    Private iRair As Integer = 0
    Private bZeroVolume As Boolean = True  '清零
    Private iZero As Integer = 0

    Private btn_count As Integer = 1
    Private Ano_OperateType As Boolean = False

    Private form_Title As String = "肛直肠测压系统"

    Dim Jiaoyan_str As String = ""

    Private gPoint(11) As Point
    Private gPoint2(11) As Point
    Private dPoint(11) As Point
    Private tmpPoint(11) As Point

    Private circle_y As Integer = 225
    Private circle_x As Integer = 200
    Private circle_wy As Integer = 150
    Private circle_wx As Integer = 200
    Private circle_zx As Integer = 200
    Private circle_zy As Integer = 50
    Private bCircle_move As Boolean = False
    Private Circle_bj As Integer = 50
    Private itype As Integer = 0

    ''' <summary>
    ''' An upper bound of RunChannels - 1 gives exactly one slot per channel, so 8 channels give
    ''' indices 0 to 7, and 0 channels give an empty array.
    ''' </summary>
    Private CurrentChannelsdata(RunChannels - 1) As Single

    Private _origListPoint As New List(Of PointF)
    Private _interListPoint As New List(Of PointF)
    Private CHoll_Length(RunChannels - 1) As Single

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is true, not during finalization,
        ' and the base Form always runs afterwards.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class

' Holds the state of a Windows Forms form: designer controls, references to other forms and helper
' classes, and many drawing, marking and counting fields. The constructor runs
' InitializeComponent, and Dispose frees the designer's component container before the base form
' is disposed. Apart from the literal initializers, every field starts at its type's default until
' other members of the class assign it.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Threading
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGrWeidou
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run before any member touches the WithEvents controls, because
    ''' they stay Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization, and only
        ' when a container was created. A form with no container components leaves components as
        ' Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on every path, whether or not the container existed.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a WithEvents field attaches the Handles clauses bound to it, and replacing the
    ''' field detaches them from the old control.
    ''' </summary>
    Friend WithEvents tspTool As System.Windows.Forms.ToolStrip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RealTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspTankRealtime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspBtnQuick As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnBaseline As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tsp_Cancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageMark As System.Windows.Forms.ImageList
    Friend WithEvents tspbtnDMode As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' None of these form and class references is created here, so each stays Nothing until some
    ''' other member of the class assigns it.
    ''' </summary>
    Private clsclsCalibration As ClsCalibration         '校准
    Private instfrmCustomerInformation As frmCustomerInformation
    Private importClsProtocol As ClsProtocol            '导入协议
    Private clsclsSavedata As ClsSaveData               '保存
    Private instfrmResearch As frmResearch              '研究
    Private clsClass1 As Class1
    Private instfrmCatheterLength As frmCatheterLength
    Private instfrmMain As frmMain
    Private instfrmHardwareControl As frmHardwareControl
    Private instfrmSetBtnKey As frmSetBtnKey
    '----------------------------------------

    '   新增变量 

    Dim clsgr_draw As gr_iDraw

    Dim hTspToolHeight As Integer = 0
    Dim ChannelRight As Integer = 50                        '右边标尺的宽度
    Dim iScaleWidth As Single
    Dim iScaleHeight As Single

    Dim bResize As Boolean = False                          '是否调整大小

    Dim bRectMark() As Boolean                           '直线标记位置
    Dim RectMark() As System.Drawing.Rectangle           '直线标记
    ''' <summary>
    ''' Starts at -1, which is never a valid index into RectMark.
    ''' </summary>
    Dim iRectMark As Integer = -1
    Dim LogMarkPath As String                               '标记图片存放路径

    Dim tmpCount As Integer = 0
    ''' <summary>
    ''' A VB array bound is the upper index, so with tmpCount = 0 this array has exactly one
    ''' element, index 0. Changing tmpCount later does not resize it.
    ''' </summary>
    Dim tmpData(tmpCount) As Single

    ''' <summary>
    ''' The Integer is copied from Module1.CurrentRunChannels once, when the form instance is
    ''' created. Later changes to the module value do not reach this field.
    ''' </summary>
    Dim RunChannels As Integer = Module1.CurrentRunChannels                  '当前开启的通道数


    Dim RightX As Integer                        '西马图片横向滑动值
    Dim MoveDistanceX As Integer                 '西马图片调整滑动总距离

    Dim MouseDwX As Integer                      '鼠标
    Dim MouseUpX As Integer
    Dim iniLocationX As Integer
    Dim iniLocationY As Integer

    Dim tspToolMouseDown As Boolean = False
    Dim tspToolLocation As Point
    '新增变量


    '--------
    Dim WSwallow() As Integer = New Integer(0) {}
    ''' <summary>
    ''' New Integer(0) {} creates a one-element array holding 0, not an empty array, so Length is 1
    ''' from the start.
    ''' </summary>
    Dim DSwallow() As Integer = New Integer(0) {}
    Dim SFood() As Integer = New Integer(0) {}
    Dim DInput() As Integer = New Integer(0) {}
    Dim DBreath() As Integer = New Integer(0) {}
    '-------

    Dim WSCount As Integer
    Dim DSCount As Integer
    Dim SFCount As Integer
    Dim DICount As Integer
    Dim DBCount As Integer

    Dim bWS As Boolean
    Dim bDS As Boolean
    Dim bSF As Boolean
    Dim bDI As Boolean
    Dim bDB As Boolean
    '--------
    Dim Markbmp(6) As Bitmap
    Dim MarkPen As Pen
    ''' <summary>
    ''' New DateTime() has zero ticks, the lowest value DateTime allows.
    ''' </summary>
    Dim reTime As New System.DateTime
    Dim longTime As Long
    Dim PTime As Long

    Dim bCalibrationStarted As Boolean = False

    '   新增变量
    Dim rect As Rectangle
    Dim bmp As Bitmap                                   ' 将画好的线画在图片上

    Dim CurrentDisplayCatheter As Single            '当前显示条数
    Dim RightRect() As System.Drawing.Rectangle             '各管道的右边部分
    Dim RightRectStatus() As Boolean                        '各管道的右边部分
    ''' <summary>
    ''' Bound 7 gives eight brushes per array, indices 0 to 7, while baseline and baselineAdd below
    ''' use bound 8 and have nine entries.
    ''' </summary>
    Dim rectBrush(7) As Brush                           '笔刷
    Dim mmHg_Brush(7) As Brush
    Dim kd_brush(7) As Brush
    Dim mark_brush As Brush

    Dim time_brush As Brush
    Dim time_font As Font
    Dim ResizeScale As Single = 1
    Dim oldRightPicHeight As Integer
    Dim bResizeMark As Boolean = False                  '修改标记


    '--------
    Dim bFirstGetData As Boolean = True                 '第一次记录分析
    Dim bPause As Boolean = False                       '设置空格键，进行暂停和运行切换

    ''' <summary>
    ''' Holds NumPoints + 1 elements, sized once when the instance is created.
    ''' </summary>
    Dim timeWS(NumPoints) As Integer                          '用于计算时间长度
    '-------
    Dim gg As Graphics

    Dim tmpBit(2) As Bitmap

    Dim tmpRectRed(7) As System.Drawing.Rectangle
    Dim tmpRectGreen(7) As System.Drawing.Rectangle
    Dim tmpRectYellow(7) As System.Drawing.Rectangle

    Dim bmpBtn As Bitmap                                '按钮 图标
    Dim SetBtnNum As Integer = -1                       '菜单设置
    Dim sdBrushes As SolidBrush                         '标记指导语 矩形框

    Dim guideTextIndex As Integer                       '指导语的行数
    Dim wetSwallowNumber As Integer                     '湿吞咽的次数

    Dim AdjustBaselineIndex As Integer = 0                '调节基准线

    ''' <summary>
    ''' Sized from AdjustBaselineIndex at initialization, so it starts with one element. Later
    ''' changes to the index do not grow the array.
    ''' </summary>
    Dim AdjustBaseline(AdjustBaselineIndex) As Single             '调节基准线 前后值
    Dim bAdjustBaseline As Boolean = False                        '调节基准线 前后值

    Dim baseline(8) As Integer                          '基线
    Dim baselineAdd(8) As Integer
    Dim juliHeight8 As Integer = 20
    Dim bWetSwallow As Boolean = False
    Dim intWetSwallowTime As Integer = 0


    Dim Event_spantime As Integer = 20
    Dim bmp_icon(6) As Bitmap
    Dim font_Mark As Font
    Dim font_Mark18 As Font
    Dim font_Mark13 As Font
    Dim font_mark200 As Font
    Dim font_Mark15 As Font
    Dim pen1 As Pen
    Dim pen2 As Pen
    Dim pen3 As Pen
    Dim Event_Index As Integer
    Dim Default_Index As Integer
    Dim Event_CurrentTime As Integer = 0
    Dim Event_num As Integer

    Dim Pro1 As Boolean

    Dim Pro2 As Boolean

    Dim Pro3 As Boolean

    Dim Pro4 As Boolean

    Dim Pro5 As Boolean

    Dim Pro6 As Boolean


    Dim bDao_wet As Boolean
    Dim bDao_Dry As Boolean
    Dim bDao_LES As Boolean
    Dim btn_count As Integer
    ''' <summary>
    ''' WetString and DryString start as empty strings, but WetCount and DryCount have no
    ''' initializer and stay Nothing until assigned.
    ''' </summary>
    Dim WetString As String = ""
    Dim WetCount As String
    Dim DryString As String = ""
    Dim DryCount As String

    Dim daohang_mark As Integer = 0
    Dim Jiaoyan_str As String = ""
End Class

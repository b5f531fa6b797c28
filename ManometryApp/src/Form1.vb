' Declares the fields of a Windows Forms window class: references to helper objects and other
' forms, drawing resources, and the counters, flags and arrays that hold chart mark, baseline and
' event state. The only code that runs here is the field initializers, which execute when a Form1
' instance is constructed, before its constructor body. Dynamic arrays declared without bounds
' stay Nothing until ReDim sizes them, and object fields stay Nothing until they are assigned.
' Code that reads these fields must therefore run after they are set up.
Imports System.Security.Cryptography
Imports System.Convert
Imports ADODB
Imports System.Runtime.InteropServices
Imports System.Math

Imports System.Web

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Helper-class and form references start as Nothing, and each must be assigned before any
    ''' member is called on it.
    ''' </summary>
    Private clsclsCalibration As ClsCalibration '标定
    Private instfrmCustomerInformation As frmCustomerInformation
    Private importClsProtocol As ClsProtocol
    Private clsclsSavedata As ClsSaveData '数据类
    Private instfrmResearch As frmResearch
    Private clsClass1 As Class1
    Private instfrmCatheterLength As frmCatheterLength
    Private instfrmMain As frmMain
    Private instfrmHardwareControl As frmHardwareControl
    Private instfrmSetBtnKey As frmSetBtnKey
    Private clsgr_draw As gr_iDraw

#End Region

#Region "Variables Declare"
    Private hTspToolHeight As Integer
    Dim ChannelRight As Integer '右键弹出菜单
    ''' <summary>
    ''' Both names are Single, because in VB.NET a trailing As applies to every name in the list.
    ''' </summary>
    Dim iScaleWidth, iScaleHeight As Single  '原窗体宽度和高度
    Dim bResize As Boolean  '窗口最大化时，为真
    '***************************************************************
    '下面代码用来在图中做标记，不同的事件用不同的颜色标记
    Dim bRectMark() As Boolean
    Dim RectMark() As Rectangle
    Dim LogMarkPath As String '日志文件
    Dim tmpCount As Integer
    Dim tmpData() As Single
    '***************************************************************
    Dim RunChannels As Integer = CurrentRunChannels
    Dim RightX As Integer
    Dim MoveDistanceX As Integer
    Dim MouseDwX As Integer
    Dim MouseUpX As Integer
    Dim iniLocationX, iniLocationY As Integer
    Dim tspToolMouseDown As Boolean
    Dim tspToolLocation As Point

    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until ReDim sizes it, and
    ''' indexing it before then throws a NullReferenceException.
    ''' </summary>
    Dim WSwallow() As Integer
    Dim DSwallow() As Integer
    Dim SFood() As Integer
    Dim DInput() As Integer
    Dim DBreath() As Integer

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

    ''' <summary>
    ''' VB upper bounds are inclusive, so this holds seven bitmaps, indices 0 through 6, all Nothing
    ''' until assigned.
    ''' </summary>
    Dim Markbmp(6) As Bitmap
    Dim MarkPen As Pen

    Dim reTime As Date
    Dim longTime As Long
    Dim PTime As Long

    Dim bCalibrationStarted As Boolean
    Dim rect As Rectangle
    Dim bmp As Bitmap
    Dim CurrentDisplayCatheter As Single

    Dim RightRect() As Rectangle        '传感器Mark的右键矩形
    Dim RightRectStatus() As Boolean    '传感器Mark的右键单击状态

    ''' <summary>
    ''' Each brush array has eight slots, indices 0 to 7, and each slot is Nothing until a brush is
    ''' stored in it.
    ''' </summary>
    Dim rectBrush(7) As Brush            '定义警告标记        
    Dim mmHg_Brush(7) As Brush           ' mmHg
    Dim kd_brush(7) As Brush
    Dim mark_brush As Brush
    Dim time_brush As Brush
    Dim time_font As Font
    Dim ResizeScale As Single
    Dim oldRightPicHeight As Integer
    Dim bResizeMark As Boolean
    Dim bFirstGetData As Boolean '为了处理标零
    Dim bPause As Boolean   '暂停采样时的曲线

    ''' <summary>
    ''' Sized at construction to NumPoints + 1 elements, because the bound NumPoints is inclusive.
    ''' </summary>
    Dim timeWS(NumPoints) As Integer

    Dim gg As Graphics
    Dim tmpBit(2) As Bitmap
    Dim tmpRectRed(7) As Rectangle
    Dim tmpRectGreen(7) As Rectangle
    Dim tmpRectYellow(7) As Rectangle
    Dim bmpBtn As Bitmap
    Dim SetBtnNum As Integer
    Dim sdBrushes As SolidBrush    '定义画刷
    Dim guideTextIndex As Integer '指向向导消息缓存下 标
    Dim wetSwallowNumber As Integer
    Dim AdjustBaselineIndex As Integer
    Dim AdjustBaseline() As Single
    Dim bAdjustBaseline As Boolean
    ''' <summary>
    ''' Both arrays have nine entries, indices 0 to 8.
    ''' </summary>
    Dim baseline(8) As Integer
    Dim baselineAdd(8) As Integer
    Dim juliHeight8 As Integer
    Dim bWetSwallow As Boolean  '自动湿吞
    Dim intWetSwallowTime As Integer
    Dim Event_spantime As Integer
    Private bmp_icon(6) As Bitmap

    ''' <summary>
    ''' All five names are Font, and likewise all three pens and every name in the Boolean lists
    ''' below share their declared type.
    ''' </summary>
    Private font_Mark, font_Mark18, font_Mark13, font_mark200, font_Mark15 As Font
    Private pen1, pen2, pen3 As Pen
    Dim Event_Index As Integer
    Dim Default_Index As Integer
    Dim Event_CurrentTime As Integer
    Dim Event_num As Integer ' ''''''''''''''''''''控制产生的事件数
    '****************************以下为更改的内容*******************************
    ''''''''新加入的变量,7个图标,默认均不被选中%%%%%%%%%%%%%%%%
    Dim Pro1, Pro2, Pro3, Pro4, Pro5, Pro6 As Boolean
    Dim bDao_wet, bDao_Dry As Boolean
    Dim bDao_LES As Boolean
    Dim btn_count As Integer
    Dim WetString As String
    ''' <summary>
    ''' Both counts are kept as String, so any arithmetic on them needs a conversion first.
    ''' </summary>
    Dim WetCount As String
    Dim DryString As String
    Dim DryCount As String
    Dim daohang_mark As Integer
    Dim Jiaoyan_str As String
    '''''''在实现读协议文件时需要的变量，第一次读值标记

    Dim first_read As Integer

    Dim iis As Long
#End Region
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles attach to these controls, and assigning a new
    ''' object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents tspTool As System.Windows.Forms.ToolStrip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' This and DataDisposeTimer are Windows Forms timers, whose Tick events are raised on the UI
    ''' thread. Their handlers may touch controls directly, but painting and input wait while a
    ''' handler runs.
    ''' </summary>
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
    Friend WithEvents DataDisposeTimer As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel

End Class

' Declares the designer-managed half of a form: its toolbar, picture box, timer, labels, button
' and image lists, plus many form-level fields (bitmaps, brushes, pens, fonts, rectangles,
' counters and flags) that are sized or initialised when each instance is created. The constructor
' runs after the field initializers and calls InitializeComponent. Dispose releases the component
' container and then hands off to the base form. Option Strict Off allows implicit narrowing
' conversions and late binding throughout the class.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Imports ManometryApp.IElement
Imports AngstDumpsGradeLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOddis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-control components; Dispose checks it for Nothing before releasing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets this control's events be wired with Handles clauses; each such field stays
    ''' Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents tspTool As System.Windows.Forms.ToolStrip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch the form's
    ''' controls directly.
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

    Dim clsclsCalibration As ClsCalibration
    Dim instfrmCustomerInformation As frmCustomerInformation
    Dim importClsProtocol As ClsProtocol
    Dim clsclsSavedata As ClsSaveData
    Dim instfrmResearch As frmResearch
    Dim clsClass1 As Class1
    Dim instfrmCatheterLength As frmCatheterLength
    Dim instfrmMain As frmMain
    Dim instfrmHardwareControl As frmHardwareControl
    Dim instfrmSetBtnKey As frmSetBtnKey
    Dim clsgr_draw As gr_iDraw
    Dim hTspToolHeight As Integer = 0
    Dim ChannelRight As Integer = 50
    Dim iScaleWidth As Single 'The coordinate system in which the form should be drawn.
    Dim iScaleHeight As Single
    Dim bResize As Boolean = False '判读ＯnPaint函数是否被mainform窗体大小变化引发的
    Private bRectMark() As Boolean 'Which channel selected.
    Private RectMark() As Drawing.Rectangle '标示单击区域
    Private iRectMark As Integer = -1
    Private LogMarkPath As String '事件icon图标位置路径

    Dim tmpCount As Integer = 0
    ''' <summary>
    ''' VB array bounds are upper indexes, so with tmpCount at 0 this holds one element; tmpCount
    ''' must be declared first because field initializers run in declaration order.
    ''' </summary>
    Dim tmpData(tmpCount) As Single
    ''' <summary>
    ''' Copies CurrentRunChannels once, when the form is created; later changes to it are not seen
    ''' through this field.
    ''' </summary>
    Dim RunChannels As Integer = CurrentRunChannels
    Dim RightX As Integer

    Dim MoveDistanceX As Integer '记录移动距离
    Dim MouseDwX As Integer
    Dim MouseUpX As Integer
    Dim iniLocationX As Integer
    Dim iniLocationY As Integer
    Dim tspToolMouseDown As Boolean = False
    Dim tspToolLocation As Point

    Dim WSwallow(0) As Integer '湿吞咽
    Dim DSwallow(0) As Integer '干吞咽
    Dim SFood(0) As Integer    '固体食物
    Dim DInput(0) As Integer
    Dim DBreath(0) As Integer '深呼吸
    ''' <summary>
    ''' In VB every name in this list is Integer, not just the last; the same holds for the Boolean
    ''' lists that follow.
    ''' </summary>
    Dim WSCount, DSCount, SFCount, DICount, DBCount As Integer
    Dim bWS, bDS, bSF, bDI, bDB As Boolean
    ''' <summary>
    ''' Upper bound 6 gives seven bitmap slots.
    ''' </summary>
    Dim Markbmp(6) As Bitmap '标记icon资
    Dim MarkPen As Pen
    ''' <summary>
    ''' Assigning Nothing to a DateTime yields its default value, DateTime.MinValue.
    ''' </summary>
    Dim reTime As DateTime = Nothing
    Dim longTime As Long

    Dim PTime As Long 'preview time
    Dim bCalibrationStarted As Boolean = False
    Dim rect As Rectangle
    Dim bmp As Bitmap
    Dim CurrentDisplayCatheter As Single

    Dim RightRect() As Rectangle 'icon位置
    Dim RightRectStatus() As Boolean
    ''' <summary>
    ''' Upper bound 7 gives eight brushes in each of these arrays.
    ''' </summary>
    Dim rectBrush(7) As Brush
    Dim mmHg_Brush(7) As Brush
    Dim kd_brush(7) As Brush
    Dim mark_brush As Brush
    Dim time_brush As Brush
    Dim time_font As Font
    Dim ResizeScale As Single = 1
    Dim oldRightPicHeight As Integer
    Dim bResizeMark As Boolean = False
    Dim bFirstGetData As Boolean = True '第一次接收数据不做处理，为了解决接收数据时造成的画面停顿
    Dim bPause As Boolean = False '当退出子窗口时，把这个属性设置为TRUE，STOP保存线程就会停止
    ''' <summary>
    ''' Sized to NumPoints + 1 elements, using NumPoints' value at construction.
    ''' </summary>
    Dim timeWS(NumPoints) As Integer
    Dim gg As Graphics
    Dim tmpBit(2) As Bitmap   ' 设置icon图标大小
    Dim tmpRectRed(7) As Rectangle
    Dim tmpRectGreen(7) As Rectangle
    Dim tmpRectYellow(7) As Rectangle

    Dim bmpBtn As Bitmap

    Dim SetBtnNum As Integer = -1
    Private sdBrushes As SolidBrush '设置循环画面
    Private guideTextIndex As Integer '患者引导文本的长度
    Dim wetSwallowNumber As Integer

    Dim AdjustBaselineIndex As Integer = 0 '调基线
    ''' <summary>
    ''' Sized from AdjustBaselineIndex's initial 0, so it starts with one element; changing the
    ''' index later does not resize the array.
    ''' </summary>
    Dim AdjustBaseline(AdjustBaselineIndex) As Single
    Dim bAdjustBaseline As Boolean = False
    ''' <summary>
    ''' Nine entries in each array, indexes 0 through 8.
    ''' </summary>
    Dim baseline(8) As Integer
    Dim baselineAdd(8) As Integer
    Dim juliHeight8 As Integer = 20

    Dim bWetSwallow As Boolean = False
    Dim intWetSwallowTime As Integer = 0
    Dim Event_spantime As Integer = 20
    Dim bmp_icon(6) As Bitmap
    Dim font_Mark As Font '设置标记的大小，样式等
    Dim font_Mark18 As Font '设置标记的大小，样式等
    Dim font_Mark13 As Font '设置标记的大小，样式等
    Dim font_mark200 As Font
    Dim font_Mark15 As Font
    Dim pen1 As Pen
    Dim pen2 As Pen
    Dim pen3 As Pen
    Dim Event_Index As Integer
    Dim Default_Index As Integer
    Dim Event_CurrentTime As Integer = 0
    Dim Event_num As Integer
    Dim Pro1, Pro2, Pro3, Pro4, Pro5, Pro6 As Boolean
    Dim bDao_wet, bDao_Dry, bDao_LES As Boolean
    Dim btn_count As Integer 'clk count!
    Dim WetString As String = ""
    Dim WetCount As String
    Dim DryString As String = ""
    Dim DryCount As String

    Dim daohang_mark As Integer = 0

    Dim Jiaoyan_str As String = ""

    ''' <summary>
    ''' Field initializers above run before this body; InitializeComponent then creates and assigns
    ''' the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call (disposing True), not during
        ' finalization, and only when a container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class

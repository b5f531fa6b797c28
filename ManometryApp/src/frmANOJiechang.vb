' Declares the designer-managed part of a Windows Forms window, made of the controls it takes
' events from and the private state that the class's other parts read and write. Controls declared
' Friend WithEvents get their Handles-clause handlers wired when the field is set, so putting a
' new object in one of these fields moves those handlers to it. The other fields hold references
' to other forms and helper classes, GDI+ drawing objects, integer positions and many Boolean
' flags. Every field starts at its type default (Nothing, False, zero or an empty structure) until
' other code in the class assigns it.
Imports System.Drawing.Drawing2D
Imports ADODB
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmANOJiechang
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container that can own non-visual components, and disposing it disposes what it holds.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Toolbar and menu controls follow, and event handlers bind through these fields, not through
    ''' the control objects themselves.
    ''' </summary>
    Friend WithEvents tspSp2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspFeel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBY As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspJP As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspCS As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspSp1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspSp3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspRY As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspRW As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspCQQ As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may touch controls
    ''' directly, and a slow handler delays later ticks rather than overlapping them.
    ''' </summary>
    Friend WithEvents RealTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspTankRealtime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspbtnQuick As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspBtnBaseline As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Picture_Right As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' This timer runs on the same UI thread as RealTimer, so their Tick handlers never run at the
    ''' same time.
    ''' </summary>
    Friend WithEvents Time_right As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageMark As System.Windows.Forms.ImageList
    Friend WithEvents tspbtnDMode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspbtnright As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspPause As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mtspCab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspExit As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Identifiers with non-ASCII characters are legal in Visual Basic and must be referenced
    ''' exactly as spelled.
    ''' </summary>
    Friend WithEvents 导管ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspCather As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspDVD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 帮助ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mtspProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' References to other forms and helper classes stay Nothing until this class creates or
    ''' receives them, so any use before that throws NullReferenceException.
    ''' </summary>
    Private clsclsCalibration As ClsCalibration
    Private instfrmCustomerInformation As frmCustomerInformation
    Private importClsProtocol As ClsProtocol
    Private clsclsSavedata As ClsSaveData
    Private instfrmResearch As frmResearch
    Private clsClass1 As Class1
    Private instfrmCatheterLength As frmCatheterLength
    Private instfrmMain As frmMain
    Private instfrmMaximumTolerance As frmMaximumTolerance
    Private instfrmfirstSensationVolume As frmfirstSensationVolume
    Private instfrmurgeDefecationVolume As frmurgeDefecationVolume
    Private instfrmDistressVolume As frmDistressVolume
    Private instfrmsensationVolume As frmsensationVolume
    Private instfrmHardwareControl As frmHardwareControl
    Private instfrmSetBtnKey As frmSetBtnKey
    Private instfrmRAIR As frmRAIR
    Private clsgr_draw As gr_iDraw
    Private instfrmAnoType As frmANOType
    Private instfrmSystemSetup As frmSystemSetup
    ''' <summary>
    ''' Single fields default to 0, and floating-point division by them before assignment gives
    ''' Infinity or NaN instead of throwing, for example 100 / 0.0F is Infinity.
    ''' </summary>
    Private iScaleWidth As Single
    Private iScaleHeight As Single
    ''' <summary>
    ''' Arrays declared without bounds are Nothing until ReDim or assignment, and indexing or
    ''' reading Length before that throws.
    ''' </summary>
    Private bRectMark() As Boolean
    Private RectMark() As System.Drawing.Rectangle
    Private LogMarkPath As String
    Private RightX As Integer
    Private MoveDistanceX As Integer
    Private MouseDwX As Integer
    Private MouseUpX As Integer
    Private iniLocationX As Integer
    Private iniLocationY As Integer
    Private tspToolLocation As System.Drawing.Point
    Private SSCount As Integer
    Private QSCount As Integer
    ''' <summary>
    ''' Pens, brushes, fonts and bitmaps hold GDI+ handles and implement IDisposable, so replacing
    ''' one of these fields without disposing the old object leaves its handle alive until
    ''' finalization.
    ''' </summary>
    Private MarkPen As System.Drawing.Pen
    ''' <summary>
    ''' An unassigned DateTime is DateTime.MinValue, not Nothing, so code cannot test it for Nothing
    ''' to tell whether it was set.
    ''' </summary>
    Private reTime As System.DateTime
    ''' <summary>
    ''' Long is 64-bit, so counts above Integer's limit of 2,147,483,647 fit here without overflow.
    ''' </summary>
    Private longTime As Long
    Private PTime As Long
    Private rect As System.Drawing.Rectangle
    Private bmp As System.Drawing.Bitmap
    Private tmpBmp As System.Drawing.Bitmap
    Private tmpWidth As Integer
    Private tmpHeight As Integer
    Private CurrentDisplayCatheter As Single
    Private RightRect() As System.Drawing.Rectangle
    Private RightRectStatus() As Boolean
    Private mark_brush As System.Drawing.Brush
    Private time_brush As System.Drawing.Brush
    Private time_font As System.Drawing.Font
    Private oldRightPicHeight As Integer
    ''' <summary>
    ''' A Graphics draws onto the surface it was created from and stops being usable once that
    ''' surface or the Graphics itself is disposed.
    ''' </summary>
    Private gg As System.Drawing.Graphics
    Private bmpBtn As System.Drawing.Bitmap
    Private sdBrushes As System.Drawing.SolidBrush
    Private font_Mark10 As System.Drawing.Font
    Private font_Mark18 As System.Drawing.Font
    Private font_Mark13 As System.Drawing.Font
    Private font_mark200 As System.Drawing.Font
    Private font_Mark15 As System.Drawing.Font
    Private pen1 As System.Drawing.Pen
    Private pen2 As System.Drawing.Pen
    Private pen3 As System.Drawing.Pen
    ''' <summary>
    ''' Both indexes default to 0, which is also the first valid zero-based index, so an unset value
    ''' looks the same as a real first selection.
    ''' </summary>
    Private Event_Index As Integer
    Private Default_Index As Integer
    ''' <summary>
    ''' These flags all start False, and only assignments elsewhere in the class turn them on.
    ''' </summary>
    Private Pro1 As Boolean
    Private Pro2 As Boolean
    Private Pro3 As Boolean
    Private Pro4 As Boolean
    Private Pro5 As Boolean
    Private Pro6 As Boolean
    Private Pro7 As Boolean
    Private Pro8 As Boolean
    Private Pro9 As Boolean
    Private SessionPro1 As Boolean
    Private SessionPro2 As Boolean
    Private SessionPro3 As Boolean
    Private SessionPro4 As Boolean
    Private SessionPro5 As Boolean
    Private SessionPro6 As Boolean
    Private Pro7_1 As Boolean
    ''' <summary>
    ''' Second Graphics field, kept apart from gg so that each can target its own surface.
    ''' </summary>
    Private gr As System.Drawing.Graphics
    Private pictureRight_rect As System.Drawing.Rectangle
    Private pictureRight_bmp As System.Drawing.Bitmap
    Private r_H As Integer
    Private blk_brush As System.Drawing.SolidBrush
    Private f_brush As System.Drawing.SolidBrush
    Private circle_rect As System.Drawing.Rectangle
    Private circle_rectw As System.Drawing.Rectangle
    Private circle_rectz As System.Drawing.Rectangle
    Private font_y As Integer
    Private font_wy As Integer
    Private font_zy As Integer
    ''' <summary>
    ''' Point fields default to (0, 0), so a difference taken before the mouse events set them
    ''' measures from the origin.
    ''' </summary>
    Private MousePoint As System.Drawing.Point
    Private EndPoint As System.Drawing.Point
    Private y_cha As Integer
    Private yw_cha As Integer
    Private Ball_rect As System.Drawing.Rectangle
    ''' <summary>
    ''' PointF array, Nothing until it is created, like the other unbounded arrays.
    ''' </summary>
    Private _interPoints() As System.Drawing.PointF
    Private pr_width As Single
    Private pr_height As Single
    ''' <summary>
    ''' Integer channel numbers default to 0, and if they are used as indexes before being set they
    ''' select the first element.
    ''' </summary>
    Private nei_channel As Integer
    Private wai_channel As Integer
    Private in_SphincterLength As Single
    Private out_SphincterLength As Single
    Private T_LES As frmANOJiechang.outLES
End Class

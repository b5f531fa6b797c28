' Holds the state of a Windows Forms form with a menu, toolbar buttons, status-strip labels,
' picture boxes and three timers. It also keeps references to other forms and helper classes, GDI+
' drawing resources, layout rectangles and many Boolean flags. Everything here is a field
' declaration, so every value starts at its language default until code assigns it. The Imports
' bring the calibration, save-data, protocol and data-source classes, OleDb, threading, DirectX
' DirectDraw and DirectSound, System.Media and Drawing2D into scope without namespace prefixes.
Imports ManometryApp.ClsCalibration
Imports ManometryApp.ClsSaveData
Imports ManometryApp.ClsProtocol
Imports ManometryApp.ClsDataSource
Imports System.Data.OleDb
Imports CFBak
Imports System.Threading
Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectDraw
Imports Microsoft.DirectX.DirectSound
Imports System.Media
Imports System.Drawing.Drawing2D

''' <summary>
''' āŋąūīĢÁŋ¸ú¶ŊĄĸāĸÆũŋĀŋŲÖÆ
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAnalmanometry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these controls are declared WithEvents, VB attaches any Handles clauses to whatever
    ''' object the field holds. Assigning a new control to a field moves those handlers from the old
    ''' object to the new one.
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
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread through the message loop. Its
    ''' handler can touch controls directly without Invoke, but a slow handler delays both painting
    ''' and the next tick.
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
    Friend WithEvents DataDisposeTimer As System.Windows.Forms.Timer
    Friend WithEvents tspStatusT As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspStatusTvalue As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel

    ''' <summary>
    ''' These form and helper references start as Nothing. Any member access before they are
    ''' assigned throws a NullReferenceException.
    ''' </summary>
    Private clsclsCalibration As ClsCalibration            'æĩĘĩĩÄ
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

    Private instfrmRAIR As frmRAIR                            'RAIR(ÐéÄâÂäŋÛĢŽŽīŽĐĐýÔ§Ā´ĄĢķÁÍ·ŦŋŠĘžĨšÍĩĨīĨšóĩÄĘąžä)
    Private clsgr_draw As gr_iDraw
    Private instfrmAnoType As frmANOType                    't¶ĻŌåīĶŨĒĩÄÖáĩÄŌåŌę
    Private instfrmSystemSetup As frmSystemSetup        '¼ėĶøÅÐķÏĩÄÏî

#Region "Õ§–ķņŅĩÄĮÐŋÚ"

    Private iScaleWidth As Single
    Private iScaleHeight As Single
    ''' <summary>
    ''' Arrays declared with () and no bounds start as Nothing, not empty. Reading an element or its
    ''' Length before ReDim or assignment throws, and ReDim without Preserve clears earlier
    ''' contents.
    ''' </summary>
    Private bRectMark() As Boolean
    Private RectMark() As System.Drawing.Rectangle    '°ķąūÆũŋØÖÆŋŽĩÄŧÎž­
    Private LogMarkPath As String

    Private RightX As Integer
    Private MoveDistanceX As Integer
    Private MouseDwX As Integer
    Private MouseUpX As Integer

    Private iniLocationX As Integer
    Private iniLocationY As Integer
    Private tspToolLocation As System.Drawing.Point
#End Region

#Region "Õŧđâ/ą»«veĩÄŧ§Ęąžä"

    Private SSCount As Integer        'SS˛ūĩÚĩíąūÉúģÉĩÄĩãĩÄÐŋ°ūķĩŨĒĩÄĀÛžÆÎŠ
    Private QSCount As Integer
    ''' <summary>
    ''' Pen, Brush, Font, Bitmap and Graphics wrap GDI+ handles that Dispose releases. Replacing one
    ''' of these fields with a new object leaves the old handle alive until it is disposed or
    ''' finalized.
    ''' </summary>
    Private MarkPen As Pen
    Private longTime As Long
    Private PTime As Long
    Private rect As Rectangle
    Private bmp As Bitmap
    Private tmpWidth As Integer
    Private tmpHeight As Integer
    Private CurrentDisplayCatheter As Single
    Private RightRect() As Rectangle
    Private RightRectStatus() As Boolean
    Private mark_brush As Brush
    Private time_brush As Brush
    Private time_font As Font
    Private oldRightPicHeight As Integer
    ''' <summary>
    ''' A Graphics object draws only onto the image or control it was created from. Once that bitmap
    ''' is replaced or disposed, a Graphics kept in this field no longer targets the current
    ''' surface.
    ''' </summary>
    Private gg As Graphics

    Private bmpBtn As Bitmap
    Private sdBrushes As SolidBrush
    'Ļę

    Private font_Mark10, font_Mark18, font_Mark13, font_mark200, font_Mark15 As System.Drawing.Font
    Private pen1 As System.Drawing.Pen
    Private pen2 As System.Drawing.Pen
    Private pen3 As System.Drawing.Pen
    Private Event_Index As Integer     '4/23 ÉúģÉĩÚģúĩęŧ°īļöĩÄĩãĩÄËũ¶Ø
    Private Default_Index As Integer

    'ũŧÅöīðąęžĮĩÄÆĩŌĩžõÐÐÉÂ¨Ī
    'ąúžĮžõđýĩÄÃŋĩãќąąúžĮĩÄĘąžäģ¤¶Č
    'đęžâĩÚžļ°īĩÄąúžĮ
    'ąúžĮžõĩÚžļ°īĩÄąúžĮĩÄĘąžäˇŦ―ÓĩÄļöŨžK°Î·Ö

    Private Pro1 As Boolean               'ŨÔ¶Ø×ßēÎŋžÖĩ
    ''' <summary>
    ''' Pro2 through Pro9 are plain flags that start False, as all VB Boolean fields do, until code
    ''' sets them.
    ''' </summary>
    Private Pro2 As Boolean
    Private Pro3 As Boolean
    Private Pro4 As Boolean
    Private Pro5 As Boolean
    Private Pro6 As Boolean
    Private Pro7 As Boolean
    Private Pro8 As Boolean
    Private Pro9 As Boolean

    ''' <summary>
    ''' These session flags and Pro7_1 also start False and keep their value for the life of this
    ''' form instance.
    ''' </summary>
    Private SessionPro1 As Boolean
    Private SessionPro2 As Boolean
    Private SessionPro3 As Boolean
    Private SessionPro4 As Boolean
    Private SessionPro5 As Boolean
    Private SessionPro6 As Boolean
    Private Pro7_1 As Boolean

    '×ÔķŊ×°ūÄĩãšÍČąæĩãĩÄÐÅÏĒĩÄķ¨ŌåĢŦŽĶķũĶÄ°ĸŽū¤ōōÍPžōŧ­
    Private gr As Graphics
    Private pictureRight_rect As Rectangle
    Private pictureRight_bmp As Bitmap

    Private r_H As Integer
    Private f_brush As SolidBrush

    Private circle_rect As Rectangle
    Private circle_rectw As Rectangle
    Private circle_rectz As Rectangle
    Private font_y As Integer
    Private font_wy As Integer
    Private font_zy As Integer

    Private MousePoint As Point
    Private EndPoint As Point

    Private y_cha As Integer
    Private yw_cha As Integer

    Private Ball_rect As Rectangle
#End Region

    ''' <summary>
    ''' PointF holds Single coordinates, so points in this array keep fractional positions. The
    ''' array is Nothing until code assigns or ReDims it.
    ''' </summary>
    Private _interPoints() As PointF
    Private pr_width As Single
    Private pr_height As Single

    ''' <summary>
    ''' Both channel numbers start at 0. Code that uses them as indexes will read the first element
    ''' until they are assigned.
    ''' </summary>
    Private nei_channel As Integer
    Private wai_channel As Integer

    Private in_SphincterLength As Single '' žõĖÚĨ

    Private out_SphincterLength As Single

    Private T_LES As outLES   '''žõĖÚīŽĄĢ

    ''' <summary>
    ''' These pressures are whole numbers. Converting a Single into them with CInt rounds half to
    ''' even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private m_SolidWPressure As Integer
    Private _SystemCalPressure As Integer

End Class

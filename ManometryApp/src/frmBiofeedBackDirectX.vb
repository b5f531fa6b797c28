' Declares the state of a Windows Forms biofeedback screen that draws through DirectDraw surfaces,
' and holds its menu, toolbar, timer and status-bar controls. The constructor only calls
' InitializeComponent. Dispose releases the designer's component container and then hands off to
' the base form. Every other member is a field or declaration: the DirectDraw device and surfaces,
' coordinate and size arrays, training and relax parameters, fixed-size sample buffers, and
' P/Invoke entry points for SendMessageW and SystemParametersInfo. Field initializers run in
' declaration order before the constructor body, so the helper objects, bitmap paths, array sizes
' and RunChannels are all set before InitializeComponent is called.
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Threading
Imports ImageEvent
Imports EvviZoPro
Imports System.IO.Ports
Imports ManometryApp.ClsCalibration
Imports Microsoft.DirectX.AudioVideoPlayback

Imports Microsoft.DirectX.DirectDraw
Imports Microsoft.DirectX.DirectSound

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBiofeedBackDirectX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after every field initializer, so clsClass1, clsPro, the picture paths and all sized
    ''' arrays already exist here; the WithEvents control fields stay Nothing until they are
    ''' assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when no container-owned components were added, so the check avoids
        ' a null call. The block is skipped when disposing is False, because that is the finalizer
        ' path, where other managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Reached on both paths, so the base form still releases its window handle and child
        ' controls when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new object to one of
    ''' these fields moves its handlers to that object.
    ''' </summary>
    Friend WithEvents tspBtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspbtnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuOpertion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOPause As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOCal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSCathter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSTrain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSystem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSParameter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSWave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHBio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSGern As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is a Windows Forms Timer, so its Tick runs on the UI thread, unlike work done on
    ''' DrawThread.
    ''' </summary>
    Friend WithEvents DataDisposeTimer As System.Windows.Forms.Timer
    Friend WithEvents btnZero As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspLableTankPressure As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspLabelPump As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspbtnSound As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspMenubtnSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tspStatusT As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspStatusTvalue As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbError As System.Windows.Forms.ToolStripStatusLabel


    Private clsclsCalibration As ClsCalibration
    Private clsclsBiofeedback As ClsBiofeedback

    Private instfrmBioCatheterSetup As frmBioCatheterSetup
    Private instfrmAdjustBiofeedBack As frmAdjustBiofeedBack
    Private instfrmBioParametersSet As frmBioParametersSet
    Private clsImageEvent As ImageEvent.ImageEvent      '图片库

    '保存数据
    Private clsclsSavedata As ClsSaveData
    ''' <summary>
    ''' Typed As Object, so calls through clsClass1 and clsPro are late-bound and resolved at run
    ''' time; a misspelled member fails only when that call executes.
    ''' </summary>
    Private clsClass1 As Object = New Class1()
    Private clsPro As Object = New ClsProtocol()

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
#Region "目标文件中的定义"
    '定义动画球的个数
    Public Const BALL_Count As Integer = 1

    Public Const xMoveSpeed As Integer = 3


    '控制Directx绘画的速度
    Private DrawSleepTime As Integer = 100

    ''' <summary>
    ''' DirectDraw surfaces are created against a Device, so this device has to exist before any of
    ''' the surfaces below and remain alive while they are used.
    ''' </summary>
    Private vDev As Microsoft.DirectX.DirectDraw.Device

    '剪裁器
    Private vClipper As Microsoft.DirectX.DirectDraw.Clipper

    '创建主缓冲面
    Private vPrimarySurface As Microsoft.DirectX.DirectDraw.Surface

    '创建后备缓冲面
    Private vBackSurface As Microsoft.DirectX.DirectDraw.Surface

    '创建离屏表面
    Private vOffSurface As Microsoft.DirectX.DirectDraw.Surface
    Private vOffSurface2 As Microsoft.DirectX.DirectDraw.Surface

    '创建二级表面
    Private vSecondarySurface As Microsoft.DirectX.DirectDraw.Surface

    '创建结果数字表面
    Private vResultsSurface(10) As Microsoft.DirectX.DirectDraw.Surface

    '创建人物表情表面
    Private vExpressionSurface(4) As Microsoft.DirectX.DirectDraw.Surface

    '创建背景表面
    Private vBackgroundSurface As Microsoft.DirectX.DirectDraw.Surface

    Private vPersonSurface As Microsoft.DirectX.DirectDraw.Surface
    Private vPersonSurface2 As Microsoft.DirectX.DirectDraw.Surface
    Private vDfengSurface As Microsoft.DirectX.DirectDraw.Surface
    Private vRoadSurface As Microsoft.DirectX.DirectDraw.Surface
    Private vQianSurface As Microsoft.DirectX.DirectDraw.Surface
    Private vCouldSurface As Microsoft.DirectX.DirectDraw.Surface
    ''' <summary>
    ''' The upper bound 4 gives five surfaces, indices 0 to 4, matching the five-slot obsX, obsY,
    ''' obsWidth, obsHeight, AddobsX and obspath arrays.
    ''' </summary>
    Private vZhangAiWuSurface(4) As Microsoft.DirectX.DirectDraw.Surface
    Private vRoad2Surface As Microsoft.DirectX.DirectDraw.Surface

    ''' <summary>
    ''' The upper bound 19 gives twenty surfaces, indices 0 to 19.
    ''' </summary>
    Private vRemindTrainSurface(19) As Microsoft.DirectX.DirectDraw.Surface

    Private vRelaxTimeCountSurface As Microsoft.DirectX.DirectDraw.Surface
    ''' <summary>
    ''' The upper bound 2 gives three surfaces; bObs(2) likewise holds three flags.
    ''' </summary>
    Private vTrainCountSurface(2) As Microsoft.DirectX.DirectDraw.Surface
    Private vDranTrainLine As Microsoft.DirectX.DirectDraw.Surface
    ''' <summary>
    ''' A GDI+ Bitmap, separate from the DirectDraw surfaces, so it has its own Dispose and is not
    ''' released with them.
    ''' </summary>
    Private bmpTrainLine As Bitmap

    Private vFont As IntPtr
    Private FontHandle As IntPtr

    '自己
    Private rX(), rY() As Integer
    ''' <summary>
    ''' Declared without bounds, so each of these coordinate arrays is Nothing until a ReDim or
    ''' assignment gives it elements.
    ''' </summary>
    Private qX(), qY() As Integer
    Private cX(), cY() As Integer

    Private zX(), zY() As Integer
    Private dX(), dY() As Integer
    Private r2X(), r2Y() As Integer
    Private rWidth As Integer
    Private rHeight As Integer
    Private qWidth As Integer
    Private qHeight As Integer
    Private cWidth As Integer
    Private cHeight As Integer
    Private zWidth As Integer
    Private zHeight As Integer
    Private dWidth As Integer
    Private dHeight As Integer

    Private r2Width As Integer
    Private r2Height As Integer

    Private tWidth As Integer
    Private tHeight As Integer

    Private rMax As Integer
    Private rMin As Integer
    Private qMax As Integer
    Private qMin As Integer
    Private cMax As Integer
    Private cMin As Integer
    Private zMax As Integer
    Private zMin As Integer

    Private r2Min As Integer
    Private r2Max As Integer

    '障碍物的初始变量
    Private obsX(4) As Integer
    Private obsY(4) As Integer
    Private obsWidth(4) As Integer
    Private obsHeight(4) As Integer
    Private AddobsX(4) As Integer

    Private tmpStartX1 As Integer
    Private tmpStartX2 As Integer
    Private tmpStartX3 As Integer
    Private tmpStartX4 As Integer
    Private tmpStartX5 As Integer

    Private bObs(2) As Boolean


    Private ZhangaiWuWidth As Integer
    Private ZhangaiWuHeight As Integer


    Private Running As Boolean = False
    '定义绘画点线程
    Private DrawThread As Thread
    Private bPauseRunning As Boolean = False

    ''' <summary>
    ''' The upper bound 1 gives two elements, indices 0 and 1, for X, Y and ObstacleBaseLine alike.
    ''' </summary>
    Private X(1), Y(1) As Integer
    Private ScreenWidth As Integer
    Private ScreenHeight As Integer
    Private ObstacleBaseLine(1) As Integer

    ''' <summary>
    ''' Built once from Application.StartupPath, so the bitmap is looked up in a Picture folder
    ''' beside the executable and not in the current working directory.
    ''' </summary>
    Private MoveObjectPath As String = Application.StartupPath & "\Picture\Mano003.bmp"
    Private MoveObjectPath2 As String = Application.StartupPath & "\Picture\Mano003_2.bmp"
    Private SpeedX As Integer
    Private ObjectStartRun As Boolean = False

    Private lFrame As Long
    Private lFrameTop As Long
    Private bTurtleMove As Boolean = True


    ''''''''
    Private reTime As New DateTime
#End Region

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private GetTrainResult1 As Integer
    Private GetTrainResult2 As Integer
    '设置参数数据
    Private AnalSBP As Integer = 150
    Private AnalRP As Integer = 0
    Private MaxTrainCount As Integer = 50
    Private MaxTrainTime As Integer = 20
    Private MaxRelaxTime As Integer = 45
    Private JiangeRelaxTime As Integer = 10
    '设置定量值
    Private SphincterP As Integer
    Private RectumP As Integer

    Private timeSphincterP As Integer
    Private timeRectumP As Integer

    ''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''
    '绘画数据
    ''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''
    Private bDisplayTrainPar As Boolean = False
    Private bWaveDisplay As Boolean = False

    Private bAdjustBaseline As Boolean = False
    ''' <summary>
    ''' savingRate * 5 is the upper bound, so each buffer holds savingRate * 5 + 1 values; with
    ''' savingRate at 100 that is 501. The size is fixed when the form object is created, and a
    ''' later change to savingRate does not resize the buffer.
    ''' </summary>
    Private ColBaselinedata1(savingRate * 5) As Single
    Private ColBaselinedata2(savingRate * 5) As Single
    Private tmpColBaselineIndex As Integer = 0
    Private BaselineValue1 As Integer
    Private BaselineValue2 As Integer

    Private bTigang As Boolean = False
    ''' <summary>
    ''' Sized in the same way as ColBaselinedata1, with savingRate * 5 + 1 slots; tmpColTigangIndex
    ''' must stay within 0 to savingRate * 5.
    ''' </summary>
    Private ColTigang(savingRate * 5) As Single
    Private tmpColTigangIndex As Integer = 0

    Private EventCount As Integer
    Private bTrainEvent As Boolean = False
    Private ColTrainDIndex As Integer = 0
    ''' <summary>
    ''' 4001 slots, indices 0 to 4000; writing at ColTrainDIndex 4001 or higher raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private ColTrainData1(4000) As Integer
    Private ColTrainData2(4000) As Integer
    Private bColTrainD As Boolean = False
    Private bColtrainDEnd As Boolean = False

    Private StartLineX As Integer
    Private EventTrainCount As Integer
    Private iEventTrainCount As Integer = 1
    Private iTrainSampleCount As Integer = 0
    Private iInitFirstSpirit As Integer = 0
    Private bRelaxPlaySound As Boolean = False
    Private bTrainPlaySound As Boolean = False
    Private eventTrainCount1 As Integer = 1
    '设置预警时间
    Private TimeMarkIndex As Integer = 45
    '设置是否显示障碍物
    Private bDisplayZhangaiWu As Boolean = False
    Private bCreateZhangaiWu As Boolean = False
    Private HalfMoveTime As Integer

    Private hFont1 As Integer
    Private hFont2 As Integer
    Private hFont3 As Integer
    Private hfont4 As Integer
    Private hfont5 As Integer
    Private hfont100 As Integer

    Private PublicCount As Integer
    '测试用
    Private TimeCount As Integer = 0
    Private tmpDataIndex As Integer = 1
    Private bdisplayLine As Boolean = False
    Private bdisplayJian As Boolean = False

    Private idisplayJian As Integer = 0

    Private bDisplayResult As Boolean = False

    Private HadTrainCount As Integer = 0
    Private Count123 As Integer = 0
    Private tmpCount As Integer = 0

    ''' <summary>
    ''' NumPoints is the upper bound, so the buffer has NumPoints + 1 elements.
    ''' </summary>
    Private tmpData(NumPoints) As Single

    Private bFirstGetData As Boolean = True

    Private ampXY As Single

    Private GetChannels As Integer = 0

    Private WaveCol(7) As Color
    Private ZhangaiwuH2 As Integer
    Private CartoonFir As Cartoon
    Private CartoonSec As Cartoon
    '记录气囊面积
    Public GetAniPressureShrink As Single = 0
    Public iDfengDepth As Single = 0
    Private avePressure2 As Integer
    '用于记录是否已经播放
    Private BSoundPlay As Boolean = False

    Private bSaveBio As Boolean = False


    Private PictureCount As Integer = 1
    Private picHandle As Integer
    Private picWidth As Integer
    Private picHeight As Integer

    '记录算法运算结果的个数
    Private biofeedbackIndex As Integer = 0
    ''' <summary>
    ''' biofeedbackIndex is 0 when this initializer runs, so the array starts with a single element
    ''' at index 0. Raising biofeedbackIndex later does not grow the array; only a ReDim does.
    ''' </summary>
    Private biofeedbackResult(biofeedbackIndex) As Integer
    Private ExcuBioResult As Boolean = False
    Private ampBeishu As Single = 2

    '记录放松时间
    Private RelaxTimeAction As Boolean = False
    Private RelaxTimecount As Integer = 0

    Private TrainOver As Boolean = False
    '记录是否暂停训练
    Private TrainPause As Boolean = False
    '训练之前的连续提示信息和个数
    Private shangFont As Integer = 0

    Private bpaibian As Boolean = False
    Private bPreDataTime As Boolean = False
    Private bPreDataT_Stop As Boolean = False


    '连续提示语句图片，个数固定，如后面需要修改，可以随时更换
    Dim bmp_Tips(16), bmp_Num(9), bmp_Spirits(2), bmp_Obstacles(4) As Bitmap
    '设置各种颜色
    Dim pen_color(7) As Color
    Private Clr_g, Clr_f As String


    Private iniAno_Pressure As Integer

    '参与平均值计算的各个数据
    Private Ano_Pressure(100) As Integer
    Private Ave_AnoPressure As Integer

    Private bReBaseline As Boolean = False
    Private ColBaseline1(50), ColBaseline2(50) As Integer
    Private colbaselineIndex As Integer
    Private iTrain, iRelax As Integer
    ''' <summary>
    ''' Each buffer has 180001 Single values of 4 bytes, about 720 KB, and is allocated whenever the
    ''' form object is created, even if it is never filled.
    ''' </summary>
    Private TrainSaveData1(180000) As Single
    Private TrainSaveData2(180000) As Single

    '记录每次收缩时间
    Private TrainSaveDataIndex As Integer = 0
    ''' <summary>
    ''' 501 slots, indices 0 to 500, indexed by TrainSumTimeIndex; Train_Value has the same bound
    ''' and is indexed by Trainvalue_index.
    ''' </summary>
    Private TrainSumTime(500) As Integer

    Private TrainSumTimeIndex As Integer = 0


    '记录收缩最高压力数组=================
    Private Train_Value(500) As Integer
    Private Trainvalue_index As Integer = 0
    Private last_Pressure As Integer = 30
    Private Pjia_Count As Integer = 0
    Private AveK As Integer
    Private AveF As Integer
    Private data_sum As Integer = 0

    Private AdjustBaselineIndex As Integer = 0
    ''' <summary>
    ''' 801 slots, indices 0 to 800, indexed by AdjustBaselineIndex.
    ''' </summary>
    Private AdjustBaseline(800) As Single

    Private bAdjustBaselineZero As Boolean = False

    ''' <summary>
    ''' The upper bound 8 gives nine entries per channel array, indices 0 to 8, as also in
    ''' ftempBaseLine123 and tempArrayBaseLine.
    ''' </summary>
    Private baseline(8) As Integer
    Private baselineAdd(8) As Integer
    Private baselineAdd123(8) As Single

    ''' <summary>
    ''' Copied from CurrentRunChannels once, when the form object is created; later changes to
    ''' CurrentRunChannels do not reach this instance.
    ''' </summary>
    Private RunChannels As Integer = CurrentRunChannels

    ''' <summary>
    ''' 2 is the Win32 hit-test value for the title-bar area.
    ''' </summary>
    Public Const HTCAPTION As Integer = 2

    ''' <summary>
    ''' The Unicode SendMessage; it blocks until the target window's procedure returns. With
    ''' WM_APPCOMMAND, the command is carried in the high word of lParam.
    ''' </summary>
    Public Declare Function SendMessageW Lib "user32.dll" (ByVal hWnd As System.IntPtr, ByVal Msg As Integer, ByVal wParam As System.IntPtr, ByVal lParam As System.IntPtr) As System.IntPtr

    ''' <summary>
    ''' APPCOMMAND codes already shifted into the high word of lParam: mute is 8 &lt;&lt; 16 =
    ''' &amp;H80000, volume up is 10 &lt;&lt; 16 = &amp;HA0000, and volume down is 9 &lt;&lt; 16 =
    ''' &amp;H90000.
    ''' </summary>
    Private mute As Integer = &H80000
    Private up As Integer = &HA0000 '音量加  
    Private down As Integer = &H90000 '音量减

    ''' <summary>
    ''' &amp;H319 is the Win32 WM_APPCOMMAND message number.
    ''' </summary>
    Private WM_APPCOMMAND As Integer = &H319


    ''' <summary>
    ''' 100 entries, indices 0 to 99, indexed by iCurrentSpendtimeIndex, which must stay within that
    ''' range.
    ''' </summary>
    Private iThreadSpendTime(99) As Integer
    Private iCurrentSpendtimeIndex As Integer = 0


    ''' <summary>
    ''' lpvParam is passed ByRef, so a query such as SPI_GETSCREENSAVERRUNNING writes its answer
    ''' into the caller's Boolean. SPI_SETSCREENSAVEACTIVE instead reads the new state from uParam,
    ''' where 1 enables and 0 disables.
    ''' </summary>
    Private Declare Function SystemParametersInfo Lib "user32.dll" Alias "SystemParametersInfo" (ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As Boolean, ByVal flags As Integer) As Boolean
    Private Const SPI_GETSCREENSAVERRUNNING As Integer = &H72
    Private Const SPI_SETSCREENSAVEACTIVE As Integer = &H11

    Private obspath(4) As String

    ''' <summary>
    ''' Eleven slots, indices 0 to 10.
    ''' </summary>
    Private OSpirit(10) As Spirit

    Private lastRunCount As Integer = 0
    Private bStart As Boolean = False
    '记录当前训练压力平均值
    Private fCurrentTrainHigh As Single

    Private szTrainName2 As String
    Private szTrainName1 As String

    '记录临时校准基线值
    Private bAdjustBaseLine123 As Boolean = False


    Private ftempBaseLine123(8) As Single

    '记录新调零数据
    Private tempArrayBaseLine(8) As Single

    Private iButtonIndex As Integer = 0

    ''' <summary>
    ''' RunChannels is declared earlier in the class, so it is already set when this initializer
    ''' runs, and the array gets exactly RunChannels elements; with 4 channels the indices are 0 to
    ''' 3.
    ''' </summary>
    Private fTiGangData(RunChannels - 1) As Single                 '记录提肛数据
    Private iTiGangDataIndex As Integer = 0                'index
    Private iEventMark As Integer = 0

    Private iCheckPressureCount As Integer = 0                         '检查压力数

    Private tempSaveBmp1 As Bitmap                        '创建临时图像
    Private tempSaveBmp2 As Bitmap

    '记录随机数列数组
    Private fTraindata1(1000) As Integer
    ''' <summary>
    ''' Like fTraindata1, this array has 1001 slots, indices 0 to 1000.
    ''' </summary>
    Private fTraindata2(1000) As Integer


    Private fCreateKegelObjectCount As Integer = 0

    Private iMotionSequence As Integer = 0

End Class

' Sets up and tears down the main form and holds its form-wide state: helper objects created with
' the form, boolean flags, load timing counters and a column list for patient queries. Dispose
' releases only designer components before handing off to the base form.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Net.Sockets

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    Public Sub New()
        ' The base form must be constructed before InitializeComponent builds controls on it.
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

    '窗体重写 dispose 以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose; the base Dispose runs
        ' either way.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的


#End Region


    '设置数据库
    Dim clsClass1 As New Class1
    Dim instSetDatabase As New SetDatabase
    Dim dllYZ_PACS As New YZ_PACS.YZ_PACS

    Dim instfrmBIO_Report As New frmBiofeedbackReport
    Dim bPushWaterBall As Boolean = False
    Dim bZeroWaterTank As Boolean = False
    Dim bChangeWater As Boolean = False
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds six flags, indexes 0 through 5.
    ''' </summary>
    Dim bSoftware(5) As Boolean
    Dim GetHardwareID As Integer = 0
    Dim ReTableName As String = ""
    Dim LVPatientEnterEvent As Boolean = False
    Dim LVChildEnterEvent As Boolean = False
    Dim bWaterBall_Status As Boolean = False
    Dim bSetColumnsWidth As Boolean = False
    Dim iLoadProgrameTimeOut As Integer = 12000
    Dim iLoadProgrameTimer As Integer = 0
    Dim bupdate As Boolean = False
    Dim str_regHospitalName As String = ""
    Dim Option_tpye As String = ""
    Dim D_studyId As Integer = 10000
    '曲线主数据缓存
    Public MainFormDataPross(7560000) As Integer
    '曲线主数据缓存下标
    Public MainFormDataProssIndex As Long = 0
    Dim tj_type As Boolean = False


    ''' <summary>
    ''' Comma-separated column list with two aliased columns, shaped to drop into a SELECT clause.
    ''' </summary>
    Dim patientFields As String _
            = "病人编号,病人名称,年龄,性别,住址,联系方式,体重,身高,出生年月,主要症状,其他症状,备注,住院号,床号,科室名称 as 申请科室,登记医生 as 申请医生"

End Class

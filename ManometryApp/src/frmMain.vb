' Handles the main form's Bluetooth submenu and holds the form-wide state that its other code
' relies on. Most menu handlers send a command code with a caption to clsClass1's send methods,
' and the "user" item sends an 11-byte frame directly instead. Searching for MACs empties the
' combo box and lstBlueToothMac and raises bMacSearch; pairing then sends the index chosen in that
' combo box. The fields keep single child-form instances, default staff names, data paths, study
' and patient IDs and the water-ball command buffers.
Imports System.IO.Ports
Imports System.Threading


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer


#Region "蓝牙子菜单"
    ''' <summary>
    ''' Raised only by the MAC search handler, just before the search command is sent.
    ''' </summary>
    Private bMacSearch As Boolean

    Private Sub tspMenuBTStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuBTStatus.Click
        clsClass1.SendCodeProtecol(0, "状态信息")
    End Sub

    Private Sub tspMenuBTBattery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuBTBattery.Click
        clsClass1.SendCodeProtecol(9, "电池电量")
    End Sub

    Private Sub tspMenuBTUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuBTUser.Click
        Dim szError As String = ""
        ' SendProtecol reports failure by returning False and filling szError, which is then shown
        ' with the caption of this mode.
        If Not clsClass1.SendProtecol(szError, New Byte() {&H55, &H55, &HFF, &H1, 0, 0, 0, 0, 0, &HAA, &HAA}) Then
            MessageBox.Show(szError, "用户采样模式_Error")
        End If
    End Sub

    Private Sub tspMenuBTSetMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuBTSetMode.Click
        clsClass1.SendCodeProtecol(&HF0, "蓝牙设置模式")
    End Sub

    Private Sub tspMenuBTResearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuBTResearch.Click
        ' Both lists are emptied before the search is sent, so entries from an earlier search do
        ' not stay in the combo box.
        tspcmbTBList.Items.Clear()
        lstBlueToothMac.Clear()
        bMacSearch = True
        clsClass1.SendCodeProtecolMacSearch(6, 0, "搜索蓝牙MAC")
    End Sub

    Private Sub tspBtnWMac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspBtnWMac.Click
        ' With no selection, SelectedIndex is -1, and the pairing command is not sent.
        If tspcmbTBList.SelectedIndex < 0 Then
            MessageBox.Show("请先搜索并选择蓝牙MAC！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The parameter is one-based: choosing the first MAC (index 0) sends 1, the third (index
        ' 2) sends 3. Because of CByte, an index above 254 would overflow.
        clsClass1.SendCodeProtecolMacSearch(7, CByte(tspcmbTBList.SelectedIndex + 1), "蓝牙配对")
    End Sub

    Private Sub tspMenuRestartSender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuRestartSender.Click
        ' Code 8 with parameter 1 restarts the sender; the receiver handler below sends the same
        ' code with 2.
        clsClass1.SendCodeProtecolMacSearch(8, 1, "重启发送端")
    End Sub

    Private Sub tspMenuRestartReceive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspMenuRestartReceive.Click
        clsClass1.SendCodeProtecolMacSearch(8, 2, "重启接收端")
    End Sub
#End Region

#Region "申明全局变量"
    Private instfrmPatient As frmPatient '病人编辑对话框
    Private instfrmCatheter As frmCatheter '测试导管编辑
    Private instForm1 As Form1 '测试
    Private instfrmresearch As frmResearch '科研选择框
    Private instfrmBiofeedback As frmBiofeedBackDirectX '生物反馈
    ''' <summary>
    ''' Three fields share the type frmBiofeedBackDirectX, so the plain, block and virtual
    ''' biofeedback views can each keep their own instance.
    ''' </summary>
    Private instfrmBiofeedBackDirectX As frmBiofeedBackDirectX '生物反馈(方块显示)
    Private instfrmVirtualBiofeedBack As frmBiofeedBackDirectX '虚拟生物反馈
    Private instfrmDoctor As frmDoctor '医生窗体
    Private importClsProtocol As ClsProtocol '全局的分析协议初始化
    Private instfrmAbout As frmAbout '关于窗体
    Private instfrmPatientSymptoms As frmPatientSymptoms '病人症状记录放在
    Private instfrmAnalmanometry As frmAnalmanometry '测压分析
    Private instfrmHardwareControl As frmHardwareControl '硬件控制
    Private instfrmMCatheter As frmMCatheter '标准多通道导管控制
    Private instfrmAmpLinkWaterBall As frmDatabaseBack '放大器,导管水囊控制
    Private instfrmCatheterUpDown As frmCatheterUpDown '默认起始压力和上下移动标准多参数导管
    Private instfrmBiofeedbackReport As frmBiofeedbackReport '生物反馈的报告病人数据
    Private instfrmWaveColor As frmWaveColor '设置曲线的颜色
    Private instfrmDatabaseBack As frmDatabaseBack '数据库的备份，还原。
    Private instfrmEvent_log As frmEvent_log '日志记录
    Private instfrmExperot As frmExperot '专家分析 
    Private instfrmReport_ANO As frmReport_ANO '初始化全局类,系统预设的高分辨率报告,只初始化一次,检查是否设置默认报告打印件 
    Private instfrmReport_ESO As frmReport_ESO '初始化全局类,系统预设的高分辨率报告,只初始化一次,检查是否设置默认报告打印件 
    Private instfrmDisplayVirtualBio As frmDisplayVirtualBio '实时显示参数
    Private instfrmSystemDiagnose As frmSystemDiagnose '系统诊断信息
    Private instfrmESO_Report As frmReport_ESO '食管报告
    Private instfrmANO_Report As frmReport_ANO '肛管报告
    Private instfrmBiofuya As frmBiofu_Parameter '选择生物反馈的类型
    Private instfrmBioGang As frmBiogang_Parameter '盆底肌之类的生物反馈页
    Private instfrmSystemsetup As frmSystemSetup

    Private instfrmSystemSetParameter As frmSystemSetParameter
#End Region

#Region "全局的属性"
    Private strDefaultDoctor As String '记录默认的医生
    Private strDefaultNurse As String '记录默认的护士

    Private strPatientDataPath As String '病人数据的保存目录(备注:该目录既存放了科研数据库也存放了被删除的文件)

    Private lvPatientWidth() As Integer '获取列表框的宽度
    Private lvChildWidth() As Integer

    '用于判断蓝牙推水囊,管路在零点
    ''' <summary>
    ''' The study ID is kept both here as a String and in D_studyId as an Integer; setting one does
    ''' not change the other.
    ''' </summary>
    Private fStudyID As String

    Private fPatientID As String
    ''' <summary>
    ''' Its value chooses which background colour is used.
    ''' </summary>
    Private iHardwareID As Integer  '用于判断是哪个颜色背景

    Private str1 As String
    Private str2 As String

    Private strDatafile As String '科研文件的目录
    Private prtStudyID As String '医生科研窗体刷新科研名称列表

    ''' <summary>
    ''' Start time of water pushing, kept so that later code can measure the time elapsed since
    ''' then.
    ''' </summary>
    Private pushwater_start As Date '记录开始推水的时间


    Private addStudyVal As AddStudy '最后增加的科研的状态,判断有没有增加科研。

    ''' <summary>
    ''' Command buffers to close and open the water ball; they stay Nothing until they are assigned.
    ''' </summary>
    Private WriteCloseWaterball() As Byte '关水囊指令
    Private WriteOpenWaterball() As Byte '开水囊指令



#End Region
	
#Region "全局的调用函数"
    ''' <summary>
    ''' Uses the ANSI entry point of the shell32 API. By Win32 convention, a return value greater
    ''' than 32 means success.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

#End Region

End Class

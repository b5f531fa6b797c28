' Holds the program's shared state as module-level fields that any form or class can read and
' write without qualification: the Access connection string, channel configuration and calibration
' values, large fixed-size sample, display and event buffers, patient and operator details, device
' constants, and the structures for biofeedback, esophageal and report settings. All field
' initializers run once, in declaration order, when the module is first used, so sizes and values
' derived from other fields are fixed at that moment. BaselineAddOf and RawChannelAt both read
' ChannelsStatus to translate between a hardware channel number and its position among the enabled
' channels.
Option Strict Off
Option Explicit On 
Imports System.IO
Imports Microsoft.Win32

Module Module1

    Public bOtherSystem As Boolean = False

    Public iTimecount As Integer

    ''' <summary>
    ''' Not created here; it stays Nothing until some code assigns a connection to it.
    ''' </summary>
    Public oleDbConnection1 As System.Data.OleDb.OleDbConnection

    ''' <summary>
    ''' Built at module initialization from Application.StartupPath, so the database is expected in
    ''' a Data folder beside the executable. The Jet 4.0 OLE DB provider only runs in a 32-bit
    ''' process.
    ''' </summary>
    Public strConnAccess As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Data\GI.mdb"

    Public ds As System.Data.DataSet
    Public oleDbCmd As System.Data.OleDb.OleDbCommand
    Public oleDbReader As System.Data.OleDb.OleDbDataReader
    Public oleDbAdp As System.Data.OleDb.OleDbDataAdapter
    Public strConncet As String

#Region "channel global variables"
    Public CurrentDataSite As Integer

    Public CurrentMouseLocation As Point

    Public ScaleX As Single
    Public ScaleY As Single
    Public ValueX As Integer
    Public ValueY As Integer

    Public MinValueY As Integer

    Public DisplayWaveWidth As Integer
    Public DisplayWaveHeight As Integer

    Public savingRate As Integer = 10
    Public DisplayAmpXY As Boolean = False
    ''' <summary>
    ''' Computed once at initialization from savingRate, which is declared above and already holds
    ''' 10: 60 * 10 = 600. Assigning savingRate later does not update this value.
    ''' </summary>
    Public DisplayDatalength As Integer = 60 * savingRate
    Public StartDisplayWave As Boolean = False

    ''' <summary>
    ''' MaxChannels is a plain field, not a constant, but the arrays below take their bounds from it
    ''' at initialization: MaxChannels - 1 = 7 gives eight slots, indices 0 to 7, and they keep that
    ''' size if MaxChannels changes later.
    ''' </summary>
    Public MaxChannels As Integer = 8
    Public CurrentRunChannels As Integer = 4
    Public CalibrationIndex() As Single = {1, 1, 1, 1, 1, 1, 1, 1}
    Public iniCalibrationIndex(MaxChannels - 1) As Single
    ''' <summary>
    ''' Enabled flag per hardware channel. BaselineAddOf and RawChannelAt derive positions from it,
    ''' so changing a flag shifts how arrays that hold entries only for enabled channels are
    ''' indexed.
    ''' </summary>
    Public ChannelsStatus(MaxChannels - 1) As Boolean

    ''' <summary>
    ''' Returns the baseline offset of a hardware channel; baselineAdd is indexed by position
    ''' among enabled channels. A disabled channel has no offset.
    ''' </summary>
    Public Function BaselineAddOf(ByVal baselineAdd() As Integer, ByVal hwChannel As Integer) As Single
        Dim pos As Integer = 0
        ' Counts the enabled channels below hwChannel to find its index in baselineAdd, which
        ' holds entries for enabled channels only. Example: with channels 0, 2 and 3 enabled and
        ' hwChannel = 3, channels 0 and 2 are counted, pos = 2, and baselineAdd(2) is returned.
        For c As Integer = 0 To hwChannel - 1
            If ChannelsStatus(c) = True Then pos += 1
        Next
        ' hwChannel must lie in 0 to 7 to index ChannelsStatus, and baselineAdd needs at least pos
        ' + 1 entries, otherwise an IndexOutOfRangeException is thrown. The Integer offset is
        ' widened to Single on return.
        If ChannelsStatus(hwChannel) = True Then Return baselineAdd(pos)
        Return 0
    End Function
    ''' <summary>
    ''' Returns the hardware channel shown at a position among enabled channels.
    ''' </summary>
    Public Function RawChannelAt(ByVal position As Integer) As Integer
        Dim c As Integer
        Dim n As Integer = 0
        ' Walks hardware channels in order and counts only the enabled ones, the inverse of the
        ' position count in BaselineAddOf. Example: with channels 0, 2 and 3 enabled, position 2
        ' is reached at c = 3, so 3 is returned.
        For c = 0 To MaxChannels - 1
            If ChannelsStatus(c) Then
                If n = position Then Return c
                n += 1
            End If
        Next
        ' When position is negative or not less than the number of enabled channels, it is
        ' returned unchanged, and that channel need not be enabled.
        Return position
    End Function
    Public LabelDisplayPre(MaxChannels - 1) As Windows.Forms.Label
    Public LabelChannels(MaxChannels - 1) As Windows.Forms.Label
    Public LabelCatheter(MaxChannels - 1) As Windows.Forms.Label
    Public CatheterJJU(MaxChannels - 1) As Single

    Public DropCatheterValue As Single = 2
    Public anoDropCatheterValue As Single = 2

#End Region

#Region "Collect and Save data"

    ''' <summary>
    ''' Arrays declared with NumPoints as their upper bound hold NumPoints + 1 = 4,608,001 elements.
    ''' At four bytes per Single or Integer each one is about 18.4 MB, and the five such arrays
    ''' below are all allocated at module initialization, about 92 MB together.
    ''' </summary>
    Public Const NumPoints As Integer = 4608000
    Public SaveData(NumPoints) As Single ' 2 solid catheter+channel times collect data
    Public SaveDataIndex As Integer = 0
    Public DisplayData(NumPoints) As Single
    Public DisplayDataIndex As Integer = 0
    Public CollectDataIndex As Integer = 0
    Public eventArray(NumPoints) As Integer
    Public DefaultEventArray(NumPoints) As Integer
    Public UpDownDropEvent(NumPoints) As Integer

#End Region

#Region "channel string"

    ''' <summary>
    ''' Upper bound 50 gives each of these three string arrays 51 slots, indices 0 to 50, all
    ''' Nothing until filled.
    ''' </summary>
    Public strArray(50) As String
    Public strArrayDefaultSaving(50) As String
    Public CustomerIconArray(50) As String
    Public DisplayMode As Boolean = True
    Public DisplayPix As Single = 2


#End Region

#Region "calibration"
    Public Const PressureZero As Integer = 16252
#End Region

#Region "calibration base data"
    Public BaseChannelsValue(MaxChannels - 1) As Integer
#End Region

#Region "draw line"

    Public WaveColor(7) As System.Drawing.Pen
    Public Const penWidth As Integer = 2
#End Region

#Region "Calibration data"
    Public tmpCalibrationArray() As Integer
    Public tmpCalibrationIndex As Integer = 0
#End Region

#Region "saving data"
    Public dataSaving As Boolean = False

#End Region

#Region "real time data for display"
    Public fileLength As Integer

    Public strCustomerInfo As String

    ''' <summary>
    ''' One shared reader and one shared writer. Assigning a new one replaces the reference without
    ''' closing the stream behind the old one, so the earlier one has to be closed first.
    ''' </summary>
    Public r As BinaryReader
    Public w As BinaryWriter
#End Region

#Region "operation type"
    Public OperationType As Integer = 0

#End Region
#Region "Play Bio music"

    ''' <summary>
    ''' Binds to sndPlaySoundA in winmm.dll, the ANSI entry point, so SoundName is marshalled as an
    ''' ANSI string. Flags takes the Win32 SND_ flag values, and a nonzero return means success.
    ''' </summary>
    Declare Function sndPlay Lib "winmm.dll" Alias "sndPlaySoundA" (ByVal SoundName As String, ByVal Flags As Integer) As Integer

#End Region

#Region "Software registry"

    ''' <summary>
    ''' A Declare binds lazily: the DLL is loaded on the first call, so if it cannot be found a
    ''' DllNotFoundException surfaces at that call rather than at startup.
    ''' </summary>
    Declare Function SoftRegistry Lib "SolmenoSoftRegeditDll.dll" (ByVal regCode As String) As Boolean
    Declare Function DispfrmRegedit Lib "SolmenoSoftRegeditDll.dll" () As Boolean

#End Region

#Region "Public Information"
    Public strPatientID As String
    Public bCatheterStatus As Boolean = False
    Public CurrentPressure As Integer = 0
    Public CurrentProgrameName As String = ""
    Public catheterLength As Single
    Public CloseWaterByte As Integer
    Public OpenWaterByte As Integer

    ''' <summary>
    ''' Arrays sized with MaxChannels rather than MaxChannels - 1 have nine slots, indices 0 to 8,
    ''' while AverageLow(7) has eight.
    ''' </summary>
    Public iniAverageLow(MaxChannels) As Single
    Public AverageLow(7) As Single
    Public pAverageLow(MaxChannels) As Single
    Public pAveLow As Single
    Public aveLow As Single
    Public AverageHigh(MaxChannels) As Single
    Public pAverageHigh(MaxChannels) As Single
    Public pAveHigh As Single
    Public aveHigh As Single

    Public TagChannelArray(MaxChannels) As String

    Public Const sensitivityIndex As Single = 200
    Public calibrationParaIndex As Single = 36.8
    Public bCalibration As Boolean = False
    Public iCalibrationPoint As Integer = 0

    Public iCustomerIconNum As Integer = 0
    Public iCustomerIconNumDefault As Integer = 0

    Public pub_AnalysisData As String

    Public gRight As Graphics
    Public g As Graphics

    ''' <summary>
    ''' Assigning Nothing gives a Date its default value, equal to Date.MinValue, so comparing
    ''' against Date.MinValue shows whether a time has been set.
    ''' </summary>
    Public tStartTime As Date = Nothing
    Public tEndTime As Date = Nothing

    Public LinkDeviceOK As Boolean

    Public m_CatheterStyle As String

    Public strHospitalID As String
    Public strPatientNumber As String
    Public strtmpPatientNumber As String
    Public strPatientName As String
    Public strGender As String
    Public strAge As String
    Public strAddress As String
    Public strPhone As String
    Public strCatheterName As String
    Public strCatheterType As String
    Public strDoctorName As String
    Public strOperateName As String
    Public strOperatePhone As String
    Public iGender As Integer = 0
    Public primarySymptom As Integer = 0
    Public strStudyID As String
    Public strKeShiName As String
    Public vBioPath As String
    Public strRemark As String

    Public CatheterLocationArray(MaxChannels) As Single
    Public CatheterSensorSetupArray(MaxChannels) As Integer

#End Region


#Region "Biofeedback data"
    Public RealTimeTankPressure As Single
    Public RealTimePumpPressure As Single
    Public BioCatheterChild() As Integer
    Public firstSensationVolume As Integer
    Public urgeDefecationVolume As Integer
    Public DistressVolume As Integer
    Public maximumToleranceVolume As Integer
    Public sensationVolume As Integer

    Public Bio_StudyID As String
    Public LockPUMP() As Byte

    Public datacheck As Boolean
    Public databasefullpath As String
    Public CaljiaoNumber1 As String
    Public CaljiaoNumber2 As String

#End Region
#Region "Biofeedback device Parameters"
    Public LinkDeviceMDCONOK As Boolean = False
    Public strMainSymptom As String = ""
    Public strCatheterInformation As String = ""
    Public rptFilename As String = "eso"

    Public WaterBallStatus(7) As Boolean
    Public bCatheterTrain As Boolean = True
    Public GetCatheterStatus(7) As Boolean
    Public BioCatheter(7) As Integer
    Public BfrmHardwareControl As Boolean = False

    Public GetFolderPath As String

    Public strEventlog As String

    Public strDataExperotPath As String

    Public gSphincterLength As Single = 0
    Public gOSphincterNum As Integer = 100

    Public biofeedbackAdjust As Boolean = False

    Public iOperationType As Integer = 1
    Public iAddOperationType As Integer = 0
    Public CalibrationSuccess As Boolean = False

    Public WaveClr(10) As System.Drawing.Color
    Public Kd_Clr As System.Drawing.Color = Color.White

#End Region

#Region "calibration image setup"
    Public SplitWidth1 As Integer
    Public SplitWidth2 As Integer
#End Region

#Region "Esophageal parameter"
    Public BioProject_Flow As BioProjectFlow
    Public SetRAIR_value As Single
    Public GetRAIR_value As Single
    Public CurrentSession_Volume As Integer
    Public EsoProject_Flow As EsoProjectFlow
    Public EsoKeys(5) As String
    Public AnoKeys(12) As String
#End Region

    Public channelBack As Color
    Public channelLine As Color
    Public channel20line As Color

    Public channelNumber As ManometryG
    Public channelDynamic As ManometryG
    Public channelCatheter As ManometryG
    Public channelTime As ManometryG
    Public channelMarkNum As ManometryG
    Public channelTimeK As ManometryG

#Region "Biofeedback parameter"

    Public CartoonIDString As String
#End Region

#Region "Biofeedback treatment parametrs"
    Public VersionNumber As Integer = 300
    Public PatientList() As String
#End Region

#Region "BioParameter structs"
    Public BParameter As BioParameter
#End Region

    ''' <summary>
    ''' Rp, Sp and iTrainTime are fm pairs holding an integer maximum and minimum, kept beside the
    ''' single-valued ini fields of similar names.
    ''' </summary>
    Structure BioParameter
        Dim iniRp As Integer
        Dim iniSp As Integer
        Dim iniTrainTime As Integer
        Dim Rp As fm
        Dim Sp As fm
        Dim iTrainTime As fm
        Dim iTrainCount As Integer
        Dim iRelaxTime As Integer
        Dim fmidRelaxTime As Single
        Dim CartoonIDString As String
        Dim bPType As Boolean
        Dim iOperationType As Integer
    End Structure

    Public iBatteryPower As Integer
    Public lstBlueToothMac As New List(Of String) '最近一次搜索蓝牙MAC应答的MAC列表
    Public lMEDGTGetdataLength As Integer
    Public lELDEDEXGetdataLength As Integer
    Public m_SolidCP As SolidCatheterPara

    Public Structure fm
        Dim fmax As Integer
        Dim fmin As Integer
    End Structure

    ''' <summary>
    ''' Array members of a structure start as Nothing, so t, b and k must be allocated with ReDim
    ''' before they are indexed. Copying the structure copies the array references, not the
    ''' elements.
    ''' </summary>
    Structure SolidCatheterPara
        Dim t() As Single
        Dim b() As Single
        Dim k() As Single

        Dim fTbaseline As Single
        Dim kT As Single
        Dim bStatus As Boolean
        Dim fRealtimeT As Single
        Dim m_Conamp As Double
    End Structure

    Public Const DeviceDescription08 As String = "USB <-> Serial"
    Public Const DeviceDescription24 As String = "GAP-24A"
    Public Const DeviceDescriptionGAP_08A As String = "GAP-08A"
    Public Const DeviceDescriptionMEDGT As String = "MEDGT"
    Public Const DeviceDescriptionDMG08 As String = "USB MDG-08A"
    Public Const DeviceDescriptionCON As String = "MDCON"

    ' 05 - 17 - 17 我们改动了硬件的放大倍数，因此将数值修改为：
    Public Const HARDWAREAMPLIFY As Double = 0.103359

    ''' <summary>
    ''' VB names are case-insensitive, so a bare kT inside SolidCatheterPara resolves to its field,
    ''' while elsewhere in the module KT means this constant.
    ''' </summary>
    Public Const KT As Double = 0.001711
    Public Const fSTANDARDTEMPERATURE As Double = 21.0

    Public iAlgorithmVersion As Integer

    Public szAlgorithmHospital As String

    ''' <summary>
    ''' Fixed tables of 24 and 8 integers, filled once at initialization. As public array fields,
    ''' their elements can be overwritten by any code.
    ''' </summary>
    Public GAP24AIdlingParams() As Integer = {14882, 13674, 13071, 14107, 11791, 13527, 13189, 11710, 15066, 13840, 13814, 13497, 14065, 13703, 13719, 14604, 13847, 13943, 14934, 13897, 14982, 13863, 15645, 13129}
    Public GAP08AIdlingParams() As Integer = {13272, 13032, 14256, 13076, 12520, 14096, 13428, 15428}
    Public bBioNoChange As Boolean = False
    Public bBioVirtual As Boolean = False

    ''' <summary>
    ''' Upper bound 2 gives three Daohang entries, indices 0 to 2.
    ''' </summary>
    Public ANO_Daohang(2) As Daohang
    Structure Daohang
        Dim TrainStrain As Boolean
        Dim TrainSquezze As Boolean
        Dim TrainRAIR As Boolean
        Dim TrainSession As Boolean
        Dim Train_StrainCount As Integer
        Dim Train_SquezzeCount As Integer
        Dim Train_RelaxTime As Integer
    End Structure

    Public channelClr(7) As System.Drawing.Color
    Public pen_size As Integer = 2
    ''' <summary>
    ''' Upper bound 7 gives eight BioProject entries, matching the eight slots of channelClr.
    ''' </summary>
    Public Bio_Project(7) As BioProject

    Structure BioProject
        Dim fu_Max As Integer
        Dim fu_Min As Integer
        Dim k_Max As Integer
        Dim k_Min As Integer
        Dim Time_Max As Integer
        Dim Time_Min As Integer
        Dim Trains_Total As Integer
        Dim Time_Relax As Integer
        Dim Time_Pause As Integer
    End Structure
    Structure BioProjectFlow
        Dim Train_fu As Boolean
        Dim Train_k As Boolean
        Dim Train_Strain As Boolean
        Dim fu_count As Integer
        Dim k_count As Integer
        Dim Train_count As Integer
    End Structure
    Public ServerSQL_STRING As String = ""
    Public bLinkServer_SQL As Boolean = False
    Public bAwllow As Integer = 0
    Public bAS(MaxChannels - 1) As Boolean
    Public STR_ReportTitle() As String = {"", "", "", ""}
    Public bBioMulSave As Boolean = False

    ''' <summary>
    ''' As with SolidCatheterPara, the array members start as Nothing and need ReDim before use, and
    ''' copies of the structure share the same arrays.
    ''' </summary>
    Structure EsoProjectFlow
        Dim bLES As Boolean
        Dim LES_type As Integer
        Dim LES_wetNum() As Integer
        Dim LES_channels() As Boolean
        Dim LES_OnlyNum() As Integer
        Dim LES_Onlychannels() As Boolean
        Dim bMano As Boolean
        Dim Mano_wetNum As Integer
        Dim bUES As Boolean
        Dim UES_type As Integer
        Dim UES_wetNum() As Integer
        Dim UES_channels() As Boolean
    End Structure

    ''' <summary>
    ''' Pairs a font with a color. The Font member is Nothing until assigned, and copies of the
    ''' structure refer to the same Font object.
    ''' </summary>
    Structure ManometryG
        Dim fFont As System.Drawing.Font
        Dim fColor As System.Drawing.Color
    End Structure

    Public bESOUESAnalysis As Boolean = False

#Region "Train mode"
    Public bTrainMode As Boolean = False
    Public MusicName As String = ""
    Public LowPressure As Integer = 0
    Public HighPressure As Integer = 0
#End Region

#Region "Hard key"
    Public hardnum As Integer = 0
    Public hardstr As String = ""
#End Region

#Region "solid catheter Parameter"
    Public bSolidLindDeviceOk As Boolean = False
    Public iSolidAccessCount As Integer = 0
#End Region

    ''' <summary>
    ''' Upper bound 7560000 gives 7,560,001 Integers, about 30 MB allocated at module
    ''' initialization.
    ''' </summary>
    Public bioFeedbackData(7560000) As Integer
    Public bioFeedbackDataIndex As Long = 0
    Public data_index As Long = 0
    Public hard_water As String = ""
    Public iVersion As Integer = 1
    Public bBlueToothStatu As Boolean = False
    Public bAutoPatientNo As Boolean = False
    Public m_RunModuleName As String = ""

    Public m_ProtecolDataLength As Integer = 24
    Public bPerformancetest As Boolean = False

#Region "Ano Report"
    ''' <summary>
    ''' Upper bound 22 gives 23 report column descriptors, indices 0 to 22.
    ''' </summary>
    Public AnoRptPara(22) As AnoRptParameter
    Structure AnoRptParameter
        Dim ColNumber As Integer
        Dim ColName As String
        Dim ColMaxValue As String
        Dim ColMinValue As String
        Dim bflag As Boolean
        Dim iType As Integer '0------string    1------paragraph
    End Structure
#End Region

    ''' <summary>
    ''' Background = 8 is one past the last index of WaveColor and channelClr (0 to 7) but falls
    ''' within WaveClr (0 to 10).
    ''' </summary>
    Public Enum WaveColorIndex
        Background = 8
    End Enum

End Module

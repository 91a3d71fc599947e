' Holds the program's shared state, and every member is Shared or constant, so all code reads and
' writes one copy. This state includes the splash progress and message polled by ASASplash, the
' simulator install paths and live flight values, and the weather run flags and timestamps. It
' also holds references to the main UI controls and engine threads, and the list of SimConnect
' versions. There are no methods, so which fields must be set before others are read depends on
' the code that uses them.
Option Strict Off
Option Explicit On
Imports WorldData
Imports System.Drawing.Drawing2D


Public Class ASA_Data


    ''' <summary>
    ''' Created once by the type initializer, the first time any ASA_Data member is used.
    ''' </summary>
    Public Shared ASAVoice As New ASA_Voice
    Friend Shared mSplash As ASASplash     'Splash screen
    Friend Shared currControl As String

    Friend Shared mShutdownTimer As Timer
    Friend Shared ASA_ShuttingDown As Boolean = False
    Public Shared ForceShutDown As Boolean = False

    'Simconnect info
    Public Shared fsVersion As String = "FSX"
    Friend Shared FSXInstalled As Boolean = False
    Friend Shared FS9Installed As Boolean = False
    Friend Shared FSAutoConnect As Boolean = False
    Friend Shared bFSNonLocal As Boolean = False
    Friend Shared bInstallGePro As Boolean = False
    Public Shared currOptionsFile As String = Nothing
    ''' <summary>
    ''' Declared with no type, so under Option Strict Off it is an Object holding a boxed Boolean.
    ''' </summary>
    Public Shared chooseFSVersionatStartup = False

    Public Shared ASARestart As Boolean = False
    ''' <summary>
    ''' ASASplash reads these on every timer tick. Init_Progress goes into a ProgressBar Value, so
    ''' it must stay within the bar's Minimum to Maximum range, or the assignment throws.
    ''' </summary>
    Public Shared Init_Message As String = "Initializing"
    Public Shared Init_Progress As Int32 = 0
    Public Shared bASASwitchtoGlobal As Boolean = False

    Public Shared autoScaleSize As Single
    Public Shared currDPIValue As Single

    '  Application file and path info
    Friend Shared ASAAppData As String
    ''' <summary>
    ''' Like the other path fields here, this is Nothing until it is assigned.
    ''' </summary>
    Friend Shared ASAWxFilesPath As String
    Friend Shared ASAAppPath As String
    Friend Shared DraroFenAppData As String
    Friend Shared FSXMyDocsPath As String
    Friend Shared FSXPath As String
    Friend Shared FSXAppDataPath As String
    Friend Shared FS9MyDocsPath As String
    Friend Shared FS9Path As String
    Friend Shared FS9AppDataPath As String

    '  FlightSimulator-specific data
    Friend Shared fsVersionPath As String
    Friend Shared ASASnapshotPath As String
    Friend Shared FS_Connected As Boolean
    Friend Shared FS_SimIsRunning As Boolean
    Friend Shared FS_True_Heading As Double
    Friend Shared FS_Crashed As Boolean
    Friend Shared FS_Latitude As Double
    Friend Shared FS_Longitude As Double
    Friend Shared FS_Altitude As Double
    Friend Shared FS_GroundAltitude As Double
    Friend Shared FS_LocationChanged As Boolean
    Friend Shared FS_SimOnGround As Boolean
    Friend Shared FS_Weight As Double
    Friend Shared FS_ATCID As String
    Friend Shared FS_Com1Frequency As Double
    Friend Shared FS_Com2Frequency As Double
    Friend Shared FS_ComReceiveAll As Boolean
    Friend Shared FS_Com1Status As Byte
    Friend Shared FS_Com2Status As Byte
    Friend Shared FS_Com1Transmit As Boolean
    Friend Shared FS_Com2Transmit As Boolean
    Friend Shared FS_Day As Int32
    Friend Shared FS_Month As Int32
    Friend Shared FS_Year As Int32
    Friend Shared FS_Time As Int32
    ''' <summary>
    ''' VB array bounds give the upper index, so this holds 11 values, at indices 0 to 10.
    ''' </summary>
    Friend Shared MonitoredGroundAlt(10) As Int64

    '  Weather-specific data
    Public Shared teststring As String = "Initial Test String"
    Friend Shared LocalAC() As WorldData.Weather.LocalACType
    Public Shared StraightToModuleNumber As Int32 = -1
    Public Shared GlobalRootFolder As String

    Public Shared ForcedScanRange As Int32 = 500

    Public Shared SeekStation As String = "KSEA"
    Public Shared ActiveDateTime_Modifier As Single
    Public Shared offloadtoggle As Boolean = True
    Public Shared ClearFlag As Boolean = True


    Public Shared SynthRunInProgress As Boolean = False
    Public Shared SynthResetForce As Boolean = False
    Public Shared StartedInject As Boolean = False
    Public Shared WriteThreadState As Boolean = False

    Public Shared StoreSimTime As Date
    ''' <summary>
    ''' Now() in a shared initializer runs once, at type initialization. These timestamps therefore
    ''' start at the moment the class was first touched, not when each field is first used.
    ''' </summary>
    Public Shared StoreActiveTime As Date = Now()

    Public Shared ForceDownload As Boolean = False
    ''' <summary>
    ''' Ten flags, at indices 0 to 9.
    ''' </summary>
    Public Shared vdvalid(9) As Boolean

    Public Shared WxUpdateTimeTracker As Date = Now()
    Public Shared WxWriteTimeTracker As Date = Now()
    Public Shared ReportTrackUpdateTime As Date = Now()
    Public Shared IntUpdateTimeTracker As Date = Now()

    Public Shared FirstLoad As Boolean = True
    Public Shared WriteRunInProgress As Boolean = False
    Public Shared InterpRunInProgress As Boolean = False
    Public Shared PerformedFirstWrite As Boolean = False

    Public Shared ImBuilding As Boolean = False
    Public Shared myprog As Int32 = 0

    Public Shared ResetWriteFlag As Boolean = False
    Public Shared fdownload As Boolean = True

    ''' <summary>
    ''' ASASplash waits until this is not Nothing and reports InitComplete, then calls
    ''' ASA_Engine.New_Part_2 and closes.
    ''' </summary>
    Public Shared mMainUI As Main_UI
    Public Shared mMain As Main_Control
    Public Shared mOptions As Options_Control
    Public Shared mMap As Map_Control
    Public Shared mWxFinder As Wx_Finder_Control
    Public Shared mWxConfig As Wx_Config_Control
    Public Shared mReports As Report_Control
    Public Shared mBriefing As Briefing_Control
    Public Shared mDownload As Download_Control
    Public Shared mSigmet As Sigmet_Control
    Public Shared mGraphics As Graphics_Control
    Public Shared WMMObject As WMM
    Public Shared ASAMapImage As ASA_Imagery
    Public Shared ASAOptions As ASA_Options
    Public Shared ForceSimConnectSP1Mode As Boolean = False
    ''' <summary>
    ''' The engine's worker threads, started by ASA_Engine.StartThreads and ended by CleanUp.
    ''' </summary>
    Public Shared wxt, syt, dlt, dlw, syn, voc, gst, tft, wts, imt, omt, scq As Threading.Thread
    Public Shared ForceCfgSave As Boolean = False
    Public Shared lockstorage As Boolean = True

    'The set of simConnect flight simulators tell which version of SimConned.DLL is required to run
    'the simulator that computer has installed on it.  Since verions 9 FSX won't run on this computer,
    'and version 10 FSX-SP1 won't run with pre-SP1 simconnect, we have to keep track of all the avalable
    'versions and use the correct one.
    Private Const numSimconnectVersions = 2
    ''' <summary>
    ''' numSimconnectVersions holds the length of this list, so adding or removing a version means
    ''' changing both.
    ''' </summary>
    Public Shared SimConnectVersions() As String = {"10.0.61242.0", "10.0.61259.0"}
    Public Shared RequiredSimConnectVersion As String
    Public Shared UserOverride As Boolean = False
End Class

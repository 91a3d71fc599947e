' Starts the application and runs its start-up and shut-down sequence. Main measures the screen
' DPI and builds the engine, which shows the splash, checks the licence, loads options and checks
' the wxmapping.bin copies, then builds Main_UI and starts Init_Thread for the slow data loads.
' New_Part_2 then builds the first controls, starts the worker threads through StartThreads and
' shows the main window. Start-up progress goes out through the shared Init_Progress and
' Init_Message fields. For shut-down, a one-second timer polls ASA_ShuttingDown and calls CleanUp,
' which waits for the worker threads, aborts any still running and saves the config. Panels are
' created on demand at a DPI-scaled offset, HideControls keeps one of them visible, and
' RadarFormat_and_Output writes a gauge JPEG from the map image.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Threading
Imports WorldData
Imports User_FlightPlan
Imports PeldaTo
Imports NorroVia

Public Class ASA_Engine
    ''' <summary>
    ''' Windows API import; uMode takes the ErrorModes values below, which are bit flags and can be
    ''' combined with Or.
    ''' </summary>
    Public Declare Sub SetErrorMode Lib "kernel32.dll" (ByVal uMode As ErrorModes)

    Public Declare Sub GetErrorMode Lib "kernel32.dll" ()
#Region "Types"
    ''' <summary>
    ''' Flag values passed to SetErrorMode; SYSTEM_DEFAULT is zero, meaning no flag is set.
    ''' </summary>
    Public Enum ErrorModes
        SYSTEM_DEFAULT = &H0
        SEM_FAILCRITICALERRORS = &H1
        SEM_NOALIGNMENTFAULTEXCEPT = &H4
        SEM_NOGPFAULTERRORBOX = &H2
        SEM_NOOPERNFILEERRORBOX = &H8000
    End Enum
#End Region


#Region "Events"
    Public Event ASA_Closing()
#End Region

#Region ".Privates"
    ''' <summary>
    ''' Shared, so it covers the whole process; only the shut-down branch of CleanUp sets it True.
    ''' </summary>
    Private Shared bCleanedUp As Boolean = False
#End Region

#Region ".Procedures"
#Region ".Initializtion"
    ''' <summary>
    ''' A Windows Forms timer, so its Tick runs on the thread that owns the message loop started in
    ''' Main; StartShutdownTimer wires and starts it in the constructor.
    ''' </summary>
    Private mShutdownTimer As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' Holds the result of the licence check in New; False skips the whole loading branch and
    ''' leaves only the shut-down path.
    ''' </summary>
    Private licValid As Boolean = False

    ''' <summary>
    ''' Created together with the instance but not started here; New starts it only after mMainUI
    ''' exists, because the thread's last step writes to mMainUI.
    ''' </summary>
    Private Init_Thread As New Threading.Thread(AddressOf Init_Thread_Code)

    Public MinimumStationsMode As Boolean = False


    ''' <summary>
    ''' Runs on Init_Thread at highest priority and steps the progress value from 15 to 90 while
    ''' loading. The station mapping file is loaded before Load_Internal_Stations because that
    ''' method looks up existing stations to merge its entries with them. InitialiseFSInterface
    ''' comes last and traps its own errors.
    ''' </summary>
    Private Sub Init_Thread_Code()
        Thread.CurrentThread.Priority = ThreadPriority.Highest
        ' ------------ Init progress bar stuff ------------ 
        myprog = 15 'done so new drarofen code still moves progress bar

        UpdateProgress(myprog, "Checking Internal Database Files, please wait.........")
        Thread.Sleep(1000)
        CheckDatFiles() 'check reference datafiles exist



        '------------  check for capture files and refcodes --------------
        myprog = 30
        UpdateProgress(myprog, "Checking Capture Files, please wait.........")
        CheckCaptureFiles()

        myprog = 40


        '-------------- WMM Object --------------
        myprog = 50
        UpdateProgress(myprog, "Loading MagVar Data, please wait.........")
        ' Loading the magnetic variation coefficients is the slow step of this thread; the object
        ' goes into the shared WMMObject.
        WMMObject = New WMM(ASAAppPath & "\WMM.COF", ASAAppData) 'This "mMagVar. 1st one takes a long time


        myprog = 60
        UpdateProgress(myprog, "Loading Station Database, please wait.........")
        ASA_FilesClass.GetFSStationMappingFile(ASAAppData, ASAAppPath & "ASE\TESTData\")

        DraroFen_Logging.LogMessage(ASAAppData, "Loading Additional Weather Stations...", "ASE_Log.txt", True, True)
        myprog = 80
        UpdateProgress(myprog, "Loading Additional Weather Stations, please wait.........")
        Load_Internal_Stations()

        myprog = 90
        UpdateProgress(myprog, "Loading Simulator Inferface, please wait.........")

        InitialiseFSInterface()

        ' Set as the final step, so it becomes True only after every load above has returned; a
        ' failed simulator connection still reaches this line because InitialiseFSInterface
        ' catches its own exception.
        mMainUI.InitComplete = True

    End Sub


    ''' <summary>
    ''' Reads DownloadStations.dat from the app data folder and merges its airports into the station
    ''' tables. Each line holds ICAO::latitude::longitude::elevation::name. Lines of three
    ''' characters or fewer and lines starting with // are skipped, and only four-character
    ''' identifiers are stored. StCtr counts the calls to AddOrUpdateStation that return a positive
    ''' value.
    ''' </summary>
    Public Sub Load_Internal_Stations()
        Dim LoadFileNum, ctr, ctrred As Integer
        Dim StCtr As Long
        Dim LoadFile, LoadLine, FN As String
        Dim NewStation, ExistingStation As Station.StationStruct


        Try


            FN = ASAAppData & "\"

            LoadFile = FN & "DownloadStations.dat"

            ' Dir returns an empty string when the file is absent, so a missing file is logged and
            ' the method leaves before any file number is taken; the Finally block still runs but
            ' skips the close because LoadFileNum is 0.
            If FN Is Nothing Or FN = "NONE" Or Dir(LoadFile) = "" Then
                DraroFen_Logging.LogMessage(ASAAppData, "Unable to read in additional stations database from " & LoadFile, "ASE_Log.txt", False, True)
                Exit Sub
            End If

            ' FreeFile returns a positive number, so from here on the Finally block closes the
            ' file, even when parsing throws.
            LoadFileNum = FreeFile()
            FileOpen(LoadFileNum, LoadFile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)


            LoadLine = Nothing
            StCtr = 0

            ctr = 100
            ctrred = 0
            ' Reads to the end of the file; an error on any line jumps to the Catch, so the lines
            ' after it are not loaded at all.
            Do Until EOF(LoadFileNum) = True
                LoadLine = LineInput(LoadFileNum)
                ' The length test keeps blank or near-blank lines out of the parser below.
                If Len(LoadLine) > 3 And LoadLine.StartsWith("//") = False Then
                    'Get New Station
                    NewStation = New Station.StationStruct
                    ' InStr is 1-based, so Substring(0, pos - 1) takes the text before the first
                    ' "::" and Substring(pos + 1) skips both colons. For
                    ' "ABCD::10.5::-20.25::100::Field", InStr gives 5, ICAOID becomes "ABCD" and
                    ' the remainder starts at "10.5". A line with fewer than four "::" makes InStr
                    ' return 0, Substring throws, and the Catch ends the load.
                    NewStation.ICAOID = LoadLine.Substring(0, InStr(LoadLine, "::") - 1)
                    LoadLine = LoadLine.Substring(InStr(LoadLine, "::") + 1)
                    ' Val reads the leading numeric part and gives 0 for text that does not start
                    ' with a number, so a bad coordinate loads as 0 rather than failing.
                    NewStation.Latitude = Val(LoadLine.Substring(0, InStr(LoadLine, "::") - 1))
                    LoadLine = LoadLine.Substring(InStr(LoadLine, "::") + 1)
                    NewStation.Longitude = Val(LoadLine.Substring(0, InStr(LoadLine, "::") - 1))
                    LoadLine = LoadLine.Substring(InStr(LoadLine, "::") + 1)
                    NewStation.ElevationM = Val(LoadLine.Substring(0, InStr(LoadLine, "::") - 1))
                    LoadLine = LoadLine.Substring(InStr(LoadLine, "::") + 1)
                    ' The name is everything after the fourth "::", including any further
                    ' separators.
                    NewStation.Name = LoadLine
                    NewStation.StationType = Station.StationTypes.Airport
                    ' Identifiers of any other length are parsed but never stored.
                    If NewStation.ICAOID.Length = 4 Then
                        'Get Existing Station if it exisits ...this is done as they are assumed airports
                        ExistingStation = Station.StationLookup(NewStation.ICAOID, False)
                        'Overwrite New Station Type and name if existing - not 100% sure about the name but it saves the Array garbage later
                        If ExistingStation.ICAOID <> Nothing Then
                            NewStation.StationType = ExistingStation.StationType
                            NewStation.Name = ExistingStation.Name
                        End If
                        'Adds the stat on if new, updates it if old

                        If Station.AddOrUpdateStation(NewStation) > 0 Then
                            StCtr += 1
                        End If
                    End If
                End If

                ' ctrred counts every line read, including skipped ones, and the block runs once
                ' per 101 lines. The formula maps StCtr onto 75 to 99: for example 1500 stations
                ' gives 1500/3000*100*0.4 = 20, plus 75 = 95, and 9000 stations would give 195,
                ' which is capped at 99.
                If ctrred >= ctr Then      'up the progress bar by 1%
                    ctrred = 0
                    Dim thisprog As Integer = CInt(((StCtr / 3000) * 100) * 0.4)
                    thisprog += 75
                    If thisprog > 99 Then thisprog = 99
                Else
                    ctrred += 1
                End If

            Loop

            DraroFen_Logging.LogMessage(ASAAppData, "Additional stations database load compete for " & StCtr.ToString & " stations", "ASE_Log.txt", False, True)

        Catch ex As Exception
            DraroFen_Logging.LogMessage(ASAAppData, "Additional stations database load error: " & ex.Message, "ASE_Log.txt", False, True)
        Finally
            ' Closes the file only when FreeFile ran; the Exit Sub path leaves the number at 0.
            If LoadFileNum > 0 Then FileClose(LoadFileNum)
        End Try

    End Sub


    ''' <summary>
    ''' Shared, so the background Init_Thread and the shared start-up methods publish progress
    ''' through the same two fields.
    ''' </summary>
    Private Shared Sub UpdateProgress(ByVal progress As Integer, ByVal message As String)
        Init_Progress = progress
        Init_Message = message
    End Sub

    'Creates a New instance of the Splash Window and starts Loading Processes
    Public Sub New(Optional ByVal dpi As Single = 96.0F, Optional ByVal SP1Force As Boolean = False)
        ' The splash is created and painted before any loading, so it is visible during the
        ' blocking licence and file checks below.
        mSplash = New ASASplash
        mSplash.StartPosition = FormStartPosition.CenterScreen   'set screen
        mSplash.Show()
        ' Switching the WindowState from Minimized back to Normal and then calling Update makes
        ' the splash paint immediately, before the constructor blocks.
        mSplash.WindowState = FormWindowState.Minimized
        mSplash.WindowState = FormWindowState.Normal
        mSplash.Update()


        '-------------- Calc the scale value to pass on later ---------------
        currDPIValue = dpi
        ' Needs currDPIValue from the line above; the licence check below reads the resulting
        ' autoScaleSize.
        GetScaleValue()
        ' Started before the licence check so that a refused licence, which only sets
        ' ASA_ShuttingDown, is acted on by the next tick about a second later.
        StartShutdownTimer()

        ' Loads the application and data folder paths; every log call and file path below depends
        ' on ASAAppData and ASAAppPath.
        LoadASAPathInfo()   'Loads AS_Engine Path Info

        myprog = myprog + 5

        ' Comes from the -SP1 command-line switch checked in Main.
        ForceSimConnectSP1Mode = SP1Force
        UpdateProgress(myprog, "Loading, please wait.........")
        Thread.CurrentThread.Priority = ThreadPriority.Normal

        DraroFen_Logging.LogMessage(ASAAppData, "ASE load commencing...", "ASE_Log.txt", True, True)
        DraroFen_Logging.LogMessage(ASAAppData, "Verifying Active Sky Evolution License", "ASE_Log.txt", True, True)
        licValid = DraroFen_License.Verify(ASAAppData, "ASE", autoScaleSize, True)

        If licValid = False Then
            'stop the rest of the process from loading ASE
            DraroFen_Logging.LogMessage(ASAAppData, "License Invalid - ASE Closing", "ASE_Log.txt", True, True)
            ' Nothing else is built in this case. The timer then calls ASA_ShutDown, which skips
            ' CleanUp because mMainUI was never created and closes only the splash.
            ASA_ShuttingDown = True
        Else

            'get version, set current options file and paths - 'check if folders and dat files exists
            PopFSVersion()
            ' The version, options file name and simulator paths are set in this order because the
            ' lines below read fsVersion, FSXPath and FS9Path.
            PopCurrOptionsFileName()
            PopFSPaths()

            ' IIf evaluates both paths but passes FSXPath only when fsVersion is "FSX"; any other
            ' value uses FS9Path.
            bFSNonLocal = CheckIsNonLocal(IIf(fsVersion = "FSX", FSXPath, FS9Path))

            ' Checks whether one of the Pop calls above asked for shut-down; both paths are then
            ' set to the marker "SHUTDOWN".
            If ASA_ShuttingDown = True Then
                FSXPath = "SHUTDOWN"
                FS9Path = "SHUTDOWN"
            End If

            ' Options are created only after the paths exist; later code reads settings by name,
            ' such as ASAOptions("UpdateRange").
            ASAOptions = New ASA_Options(ASAAppData & "\Options\", ASAAppData & "\ASE.cfg")
            DraroFen_Logging.LogMessage(ASAAppData, "ASE settings have been loaded...", "ASE_Log.txt", True, True)

            myprog = myprog + 5
            UpdateProgress(myprog, "Loading, options please wait.........")
            myprog = myprog + 5


            ' datafiles check 3 backup for roll back
            Dim ActualFile As String = Nothing
            ' Three copies of wxmapping.bin are checked in turn: the live one in the simulator
            ' Weather folder, the backup and the edits copy. Any copy that is missing or under
            ' 300000 bytes triggers RestoreWxMappingFile, so a 250000-byte live file causes a
            ' restore, and the restore can run up to three times in one start.
            If fsVersion = "FSX" Then
                ActualFile = FSXPath & "\Weather\wxmapping.bin"
            Else
                ActualFile = FS9Path & "\Weather\wxmapping.bin"
            End If
            If File.Exists(ActualFile) Then
                Dim finfo As New FileInfo(ActualFile)
                If finfo.Length < 300000 Then
                    DraroFen_Logging.LogMessage(ASAAppData, "FSX mapping file size less than 300K...", "ASE_Log.txt", True, True)
                    RestoreWxMappingFile()
                End If
            Else
                DraroFen_Logging.LogMessage(ASAAppData, "FSX mapping file not found...", "ASE_Log.txt", True, True)
                RestoreWxMappingFile()
            End If

            ' The backup copy sits under StationsBackup in a subfolder named FSX or FS9, matching
            ' fsVersion.
            Dim BackupFile As String = Nothing
            If fsVersion = "FSX" Then
                BackupFile = ASAAppData & "\StationsBackup\FSX\wxmapping.bin"
            Else
                BackupFile = ASAAppData & "\StationsBackup\FS9\wxmapping.bin"
            End If
            If File.Exists(BackupFile) Then
                Dim finfo As New FileInfo(BackupFile)
                If finfo.Length < 300000 Then
                    DraroFen_Logging.LogMessage(ASAAppData, "Backup file size less than 300K...", "ASE_Log.txt", True, True)
                    RestoreWxMappingFile()
                End If
            Else
                DraroFen_Logging.LogMessage(ASAAppData, "Backup file not found...", "ASE_Log.txt", True, True)
                RestoreWxMappingFile()
            End If

            ' The edits copy follows the same layout under StationsEdits.
            Dim EditsFile As String = Nothing
            If fsVersion = "FSX" Then
                EditsFile = ASAAppData & "\StationsEdits\FSX\wxmapping.bin"
            Else
                EditsFile = ASAAppData & "\StationsEdits\FS9\wxmapping.bin"
            End If
            If File.Exists(EditsFile) Then
                Dim finfo As New FileInfo(EditsFile)
                If finfo.Length < 300000 Then
                    DraroFen_Logging.LogMessage(ASAAppData, "Edits file size less than 300K...", "ASE_Log.txt", True, True)
                    RestoreWxMappingFile()
                End If
            Else
                DraroFen_Logging.LogMessage(ASAAppData, "Edits file not found...", "ASE_Log.txt", True, True)
                RestoreWxMappingFile()
            End If



            'mark that sp1 mod is installed ok so we dont revert on fsx_options
            CheckFS9WxMapping()


            'make sure main UI is popped
            UpdateProgress(myprog, "Loading Main form, please wait.........")

            ' Built on the constructor's thread, which is the thread that will run the message
            ' loop in Main, so the form belongs to that loop.
            mMainUI = New Main_UI

            ' Init_Thread runs the slow file, MagVar and station loads in the background. It ends by
            ' setting mMainUI.InitComplete, so it starts once mMainUI is there.
            Init_Thread.Start()
            mMainUI.Timer1.Enabled = True


            ' Runs after ASAOptions exists, writing the config file once during start-up.
            If ForceCfgSave = True Then ASAOptions.SaveConfigFile()

        End If
    End Sub

    ''' <summary>
    ''' The program's start: the engine shows the splash, checks the licence and builds Main_UI;
    ''' the message loop runs until ASA_ShutDown ends it. "-SP1" forces SimConnect SP1.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        ' Reads the horizontal DPI of the desktop device context; 96 gives a scale of 1.0 in
        ' GetScaleValue.
        Dim dpi As Single = Graphics.FromHwnd(IntPtr.Zero).DpiX
        ' The second argument is True when any argument equals "-SP1" exactly; the match is
        ' case-sensitive.
        Dim engine As New ASA_Engine(dpi, Array.IndexOf(args, "-SP1") >= 0)
        ' Run without a form, so closing a window does not end the loop; only Application.Exit in
        ' ASA_ShutDown does.
        Application.Run()
        ' Keeps the engine reachable while the loop runs, so its shutdown timer handler is not
        ' collected.
        GC.KeepAlive(engine)
    End Sub

    ''' <summary>
    ''' Connects to the simulator chosen at the start through ZalnoBex.Sim_Main; ASA_SimEvents
    ''' takes its events, and Main_UI's loop tries again while it is not connected.
    ''' </summary>
    Private Sub InitialiseFSInterface()
        Try
            ' Any exception from creating the interface or from the first connection attempt is
            ' logged; mConnect stays set if only the connection attempt fails.
            mConnect = New ZalnoBex.Sim_Main(fsVersion, ASAAppData)
            ASA_UpdateProcs.Attempt_SimConnect_Connection()
        Catch ex As Exception
            DraroFen_Logging.LogMessage(ASAAppData, "Simulator interface could not be loaded: " & ex.Message, "ASE_Log.txt", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shared second start-up stage. It reads ASAOptions and places controls on mMainUI, so both
    ''' must exist before it is called. The scan range defaults to 500 for FSX and 300 otherwise,
    ''' and UpdateRange replaces it only when strictly between 50 and 1000: 800 is used, while 1000
    ''' or 50 keep the default.
    ''' </summary>
    Public Shared Sub New_Part_2()

        myprog = myprog + 5

        ' Set Forced scan range
        If fsVersion = "FSX" Then
            ForcedScanRange = 500
        Else
            ForcedScanRange = 300
        End If

        'replace with options.cfg data
        If ASAOptions("UpdateRange") > 50 And ASAOptions("UpdateRange") < 1000 Then ForcedScanRange = ASAOptions("UpdateRange")

        'load all controls in backgound
        'set up main UI before initializing items
        LoadMainControl()
        LoadOptionsControl()

        'Update and initialize items in the  main UI
        mOptions.Update_Form()
        mMain.Init_Form_Items()
        DraroFen_Logging.LogMessage(ASAAppData, "ASE controls initialized...", "ASE_Log.txt", True, True)

        Dim myVersion As FileVersionInfo
        myVersion = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        DraroFen_Logging.LogMessage(ASAAppData, myVersion.ProductName & " v" & myVersion.ProductVersion & " " & myVersion.LegalCopyright, "ASE_Log.txt", True, True)
        DraroFen_Logging.LogMessage(ASAAppData, "ASE Module has been loaded", "ASE_Log.txt", True, True)

        myprog = myprog + 5
        UpdateProgress(myprog, "Loading, please wait.........")

        ' Worker threads start before the active items and thermal file are loaded below.
        StartThreads()

        'sync to real time if options identify option
        mMainUI.opt_SyncReal.Checked = True
        ASAOptions.LoadActiveItems()  'needs to be here after mMain created or load load not occure
        mOptions.Load_Thermal_File()


        ' The toolbar buttons are disabled here, before the form is shown.
        mMainUI.btn_quick_start.Enabled = False
        mMainUI.btn_briefing.Enabled = False
        mMainUI.btn_save.Enabled = False
        mMainUI.btn_map.Enabled = False

        mMainUI.btn_report.Enabled = False
        mMainUI.btn_refresh.Enabled = False

        mMainUI.btn_wx_config.Enabled = False
        mMainUI.btn_wx_finder.Enabled = False
        mMainUI.btn_Graphics_Capture.Enabled = False

        mMainUI.btn_download.Enabled = False
        mMainUI.btn_options.Enabled = False

        mMainUI.btn_open.Enabled = False
        mMainUI.btn_help.Enabled = False
        mMainUI.btn_fsx_start.Enabled = False

        ' MinorRevision is the low 16 bits of the assembly revision number, so a version ending in
        ' .45 shows "Build 45".
        mMainUI.lbl_build.Text = "Build " & System.Reflection.Assembly.GetExecutingAssembly.GetName().Version.MinorRevision.ToString("0")

        'only show UI and close splash after all files processed and holding form updated
        myprog = 100
        UpdateProgress(100, "Initialization Compete")
        ' Repaints the splash so it shows 100% before the main form appears.
        mSplash.Refresh()
        ' The startup sound plays only when the StartupWave option is True.
        If ASAOptions("StartupWave") = True Then ASA_Audio.Play(ASAAppPath & "\Voice\startup.wav")

        mMainUI.lbl_build.Text = "Build " & System.Reflection.Assembly.GetExecutingAssembly.GetName().Version.MinorRevision.ToString("0")
        mMainUI.Show()
        mMainUI.BringToFront()
        mMainUI.ShowInTaskbar = True
        ' The same Minimized-to-Normal switch as for the splash, bringing the restored window
        ' forward before Focus.
        mMainUI.WindowState = FormWindowState.Minimized
        mMainUI.WindowState = FormWindowState.Normal
        mMainUI.Timer1.Enabled = True
        mMainUI.Focus()

    End Sub

    ''' <summary>
    ''' Starts the background workers in a fixed order and bumps the progress value before each one.
    ''' ASAMapImage is created before the imagery thread starts, and RadarFormat_and_Output also
    ''' reads it. scq is created only when it is Nothing, and a thread cannot be started twice, so
    ''' this method must run only once per process.
    ''' </summary>
    Public Shared Sub StartThreads()


        myprog = myprog + 5

        'get status of sim, if running sim get both FSX and FS9 weather data and put into tables

        Start_MainWxEngineThread()


        DraroFen_Logging.LogMessage(ASAAppData, "Main Background Wx Engine process has been started", "ASE_Log.txt", True, True)


        myprog = myprog + 5
        ' scq runs ThreadCode; CleanUp waits for it together with the other workers.
        If scq Is Nothing Then scq = New Threading.Thread(AddressOf ThreadCode)
        scq.Start()

        DraroFen_Logging.LogMessage(ASAAppData, "Sim Interface queue process has been started", "ASE_Log.txt", True, True)

        myprog = myprog + 5
        Start_DownloadThread()
        DraroFen_Logging.LogMessage(ASAAppData, "Online automatic download thread has been started", "ASE_Log.txt", True, True)

        myprog = myprog + 5
        Start_SynRandThread()
        DraroFen_Logging.LogMessage(ASAAppData, "Random element generation thread has been started", "ASE_Log.txt", True, True)


        myprog = myprog + 5
        Start_VoiceThread()
        DraroFen_Logging.LogMessage(ASAAppData, "Voice playback thread has been started", "ASE_Log.txt", True, True)

        myprog = myprog + 5
        Start_StationGenThread()
        DraroFen_Logging.LogMessage(ASAAppData, "Virtual station generation thread has been started", "ASE_Log.txt", True, True)

        myprog = myprog + 5
        Start_WakeTrailSampleThread()
        DraroFen_Logging.LogMessage(ASAAppData, "Wake sample and synthesis thread has been started", "ASE_Log.txt", True, True)

        'start map capture here
        myprog = myprog + 5
        ' Created here, between the worker threads and the imagery thread.
        ASAMapImage = New ASA_Imagery

        myprog = myprog + 5
        Start_ImageProcThread()
        DraroFen_Logging.LogMessage(ASAAppData, "Imagery processing thread started", "ASE_Log.txt", True, True)

    End Sub


    ''' <summary>
    ''' Stops the timer first so a later tick cannot start ASA_ShutDown a second time while
    ''' shut-down is running.
    ''' </summary>
    Private Sub ShutdownTimerProcessor(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        If ASA_ShuttingDown = True Then
            mShutdownTimer.Stop()
            ASA_ShutDown()
        End If
    End Sub

    Private Sub StartShutdownTimer()
        AddHandler mShutdownTimer.Tick, AddressOf ShutdownTimerProcessor
        ' One tick per second, so a request to shut down is acted on within about a second.
        mShutdownTimer.Interval = 1000
        mShutdownTimer.Start()
    End Sub


    'Dest of the main wx ASE window
    ''' <summary>
    ''' Ends the program. With the licence refused there is no Main_UI and nothing else to end.
    ''' </summary>
    Private Sub ASA_ShutDown()
        ' CleanUp runs only when the main form was built; on the refused-licence path only the
        ' splash is closed.
        If mMainUI IsNot Nothing Then CleanUp()
        If mSplash IsNot Nothing Then mSplash.Close()
        Application.Exit()
    End Sub
#End Region

#Region ".Cleanup"
    'Releases and cleans up all instances
    'That are currently visible on screen
    Public Shared Sub CleanUp()
        'Perform Cleanup Here

        Dim ctr As Integer = 0
        Dim ThreadNotClosed As Boolean = False

        DraroFen_Logging.LogMessage(ASAAppData, "ASE shutdown commencing...", "ASE_Log.txt", False, True)
        Do Until ctr > 300 Or ThreadNotClosed = True

            Thread.Sleep(100)

            ThreadNotClosed = True

            ctr += 1

            If wxt IsNot Nothing Then If wxt.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If syt IsNot Nothing Then If syt.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If dlt IsNot Nothing Then If dlt.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If dlw IsNot Nothing Then If dlw.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If syn IsNot Nothing Then If syn.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If voc IsNot Nothing Then If voc.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If gst IsNot Nothing Then If gst.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If tft IsNot Nothing Then If tft.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If wts IsNot Nothing Then If wts.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If imt IsNot Nothing Then If imt.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If omt IsNot Nothing Then If omt.IsAlive Then ThreadNotClosed = False
            If ThreadNotClosed = True Then If scq IsNot Nothing Then If scq.IsAlive Then ThreadNotClosed = False

        Loop

        DraroFen_Logging.LogMessage(ASAAppData, "ASE waited for threads to end, now checking for live threads...", "ASE_Log.txt", False, True)

        ' False here means at least one thread was still alive when the wait ran out; every live
        ' thread is aborted and every thread reference is cleared.
        If ThreadNotClosed = False Then
            DraroFen_Logging.LogMessage(ASAAppData, "ASE threads not all closed forcing abort on live threads...", "ASE_Log.txt", False, True)

            'if thread not closed, forceably close it, unfortunately wxt does not close until it is ready
            If wxt IsNot Nothing AndAlso wxt.IsAlive Then wxt.Abort()
            If wxt IsNot Nothing Then wxt = Nothing
            If syt IsNot Nothing AndAlso syt.IsAlive Then syt.Abort()
            If syt IsNot Nothing Then syt = Nothing
            If dlt IsNot Nothing AndAlso dlt.IsAlive Then dlt.Abort()
            If dlt IsNot Nothing Then dlt = Nothing
            If dlw IsNot Nothing AndAlso dlw.IsAlive Then dlw.Abort()
            If dlw IsNot Nothing Then dlw = Nothing
            If syn IsNot Nothing AndAlso syn.IsAlive Then syn.Abort()
            If syn IsNot Nothing Then syn = Nothing
            If voc IsNot Nothing AndAlso voc.IsAlive Then voc.Abort()
            If voc IsNot Nothing Then voc = Nothing
            If gst IsNot Nothing AndAlso gst.IsAlive Then gst.Abort()
            If gst IsNot Nothing Then gst = Nothing
            If tft IsNot Nothing AndAlso tft.IsAlive Then tft.Abort()
            If tft IsNot Nothing Then tft = Nothing
            If wts IsNot Nothing AndAlso wts.IsAlive Then wts.Abort()
            If wts IsNot Nothing Then wts = Nothing
            If imt IsNot Nothing AndAlso imt.IsAlive Then imt.Abort()
            If imt IsNot Nothing Then imt = Nothing
            If omt IsNot Nothing AndAlso omt.IsAlive Then omt.Abort()
            If omt IsNot Nothing Then omt = Nothing
            If scq IsNot Nothing AndAlso scq.IsAlive Then scq.Abort()
            If scq IsNot Nothing Then scq = Nothing
        End If

        DraroFen_Logging.LogMessage(ASAAppData, "ASE closing mConnect...", "ASE_Log.txt", False, True)
        ' The simulator link is closed only after the worker threads are gone or aborted.
        If mConnect IsNot Nothing Then
            mConnect.FSClose()
            mConnect = Nothing
        End If

        DraroFen_Logging.LogMessage(ASAAppData, "ASE Killing controls...", "ASE_Log.txt", False, True)
        ' These references are set to Nothing without calling Dispose; the controls themselves
        ' stay in mMainUI.Controls.
        If mMap IsNot Nothing Then mMap = Nothing
        If mWxFinder IsNot Nothing Then mWxFinder = Nothing
        If mWxConfig IsNot Nothing Then mWxConfig = Nothing
        If mReports IsNot Nothing Then mReports = Nothing
        If mBriefing IsNot Nothing Then mBriefing = Nothing
        If mDownload IsNot Nothing Then mDownload = Nothing
        If mSigmet IsNot Nothing Then mSigmet = Nothing

        DraroFen_Logging.LogMessage(ASAAppData, "ASE checking shutdown status...", "ASE_Log.txt", False, True)
        ' The timer reaches CleanUp only after ASA_ShuttingDown is set, so on that path this
        ' branch always runs. A call from elsewhere with the flag False only stops threads and
        ' clears references.
        If ASA_ShuttingDown = True Then
            ForceShutDown = True

            DraroFen_Logging.LogMessage(ASAAppData, "ASE Forcing shutdown...", "ASE_Log.txt", False, True)

            DraroFen_Logging.LogMessage(ASAAppData, "ASE Saving options.cfg...", "ASE_Log.txt", False, True)

            ' The config is saved before the options and main panels are released.
            If ASAOptions IsNot Nothing Then ASAOptions.SaveConfigFile()

            DraroFen_Logging.LogMessage(ASAAppData, "ASE Killing options and main controls...", "ASE_Log.txt", False, True)
            If mOptions IsNot Nothing Then mOptions = Nothing
            If mMain IsNot Nothing Then mMain = Nothing

            DraroFen_Logging.LogMessage(ASAAppData, "ASE Cleaned up...", "ASE_Log.txt", False, True)


            bCleanedUp = True

            ' When ASARestart is set, Application.Restart closes the application and starts a new
            ' instance after the cleanup above.
            If ASARestart Then
                DraroFen_Logging.LogMessage(ASAAppData, "ASE restarting...", "ASE_Log.txt", False, True)
                Application.Restart()
            End If

        End If
    End Sub
#End Region

#Region ".Utility"
    ''' <summary>
    ''' Divides the screen DPI by 96: 120 DPI gives 1.25 and 144 DPI gives 1.5. Every panel offset
    ''' below is multiplied by this value.
    ''' </summary>
    Private Sub GetScaleValue()
        autoScaleSize = currDPIValue / 96   'as fsx and system is set to low DPI (default)
    End Sub
#End Region

#Region ".Load Controls"
    'Used to load every control at once
    Public Shared Sub loadControls()
        LoadMainControl()
        LoadOptionsControl()
        LoadWxConfigControl()
        LoadWxFinderControl()
        LoadDownloadControl()
        LoadMapControl()
        LoadReportsControl()
        LoadBriefingControl()
        LoadSigmetControl()
    End Sub

    ''' <summary>
    ''' Maps a panel name to its loader; an unknown name does nothing. Names are matched
    ''' case-sensitively.
    ''' </summary>
    Public Shared Sub popControls(ByVal ctlName As String)

        'Load Used Controls
        Select Case ctlName
            Case "Main"
                LoadMainControl()
            Case "Options"
                LoadOptionsControl()
            Case "Map"
                LoadMapControl()
            Case "Reports"
                'loading this normally throws
                'DrawString exception
                LoadReportsControl()
            Case "Briefing"
                LoadBriefingControl()
            Case "WxConfig"
                LoadWxConfigControl()
            Case "WxFinder"
                LoadWxFinderControl()
            Case "Download"
                LoadDownloadControl()
            Case "Sigmet"
                LoadSigmetControl()
            Case "Graphics"
                LoadGraphicsControl()
        End Select
    End Sub

    ''' <summary>
    ''' Control.ClientRectangle always starts at 0,0, so the position comes out as 43 and 176 pixels
    ''' times the scale. At 1.25 that gives Left 54 and Top 220, because the implicit conversion
    ''' rounds 53.75. Every panel loader uses the same spot, so the panels overlap and HideControls
    ''' picks which one shows.
    ''' </summary>
    Private Shared Sub LoadMainControl()
        If mMain Is Nothing Then
            mMain = New Main_Control()

            ''determine multiplier to use for
            mMain.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mMain.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mMain)
            ' The tree view is set up after the control is added to the form.
            mMain.SetUpTreeView()
            mMain.Invalidate()
        End If
    End Sub

    Private Shared Sub LoadOptionsControl()
        If mOptions Is Nothing Then
            mOptions = New Options_Control()

            mOptions.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mOptions.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mOptions)
            mOptions.PopOptionsFiles()
        End If

        ' Runs on every call, including when the panel already exists.
        mOptions.GetFSVersion()
    End Sub

    ''' <summary>
    ''' noseek is passed only to a newly created map; an existing map ignores it.
    ''' </summary>
    Public Shared Sub LoadMapControl(Optional noseek As Boolean = False)

        If mMap Is Nothing Then
            mMap = New Map_Control()

            mMap.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mMap.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mMap)
            mMap.LoadWeather()
            mMap.WeatherMap_UI_Loadit(noseek)
        End If
    End Sub

    ''' <summary>
    ''' Created only when absent; HideControls disposes it and sets it to Nothing, so the next call
    ''' builds a fresh one.
    ''' </summary>
    Public Shared Sub LoadReportsControl()
        'clear reports control otherwise the drawstring throws an argumentnullexception
        If mReports Is Nothing Then
            mReports = New Report_Control()

            ''determine multiplier to use for
            mReports.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mReports.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mReports)
            mReports.WeatherReport_UI_Load()
        End If
    End Sub

    Private Shared Sub LoadBriefingControl()
        If mBriefing Is Nothing Then
            mBriefing = New Briefing_Control()
            mBriefing.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mBriefing.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mBriefing)
        End If
    End Sub

    Private Shared Sub LoadWxConfigControl()
        If mWxConfig Is Nothing Then
            mWxConfig = New Wx_Config_Control()
            mWxConfig.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mWxConfig.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mWxConfig)
        End If
    End Sub

    Private Shared Sub LoadWxFinderControl()
        If mWxFinder Is Nothing Then
            mWxFinder = New Wx_Finder_Control()
            mWxFinder.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mWxFinder.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mWxFinder)
        End If

        ' Refreshes the finder each time it is requested, whether it was just created or already
        ' existed.
        mWxFinder.PopWxFinder()
    End Sub

    Public Shared Sub LoadDownloadControl()
        If mDownload Is Nothing Then
            mDownload = New Download_Control()
            mDownload.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mDownload.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mDownload)
            mDownload.ConfigureDownloadScreen()
        End If
    End Sub

    Private Shared Sub LoadSigmetControl()
        If mSigmet Is Nothing Then
            mSigmet = New Sigmet_Control()
            mSigmet.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mSigmet.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mSigmet)
        End If
        ' The grid is filled on every call, not only on creation.
        mSigmet.PopulateDataGrid()
    End Sub

    Private Shared Sub LoadGraphicsControl()
        If mGraphics Is Nothing Then
            mGraphics = New Graphics_Control()
            mGraphics.Left = (mMainUI.ClientRectangle.X * autoScaleSize) + (43 * autoScaleSize)
            mGraphics.Top = (mMainUI.ClientRectangle.Y * autoScaleSize) + (176 * autoScaleSize)
            mMainUI.Controls.Add(mGraphics)
            mGraphics.LoadGraphicsControl()
        End If
        ' Passes Nothing on every call, including when the panel already exists.
        mGraphics.SelectNodeByCaptureName(Nothing)
    End Sub

    ''' <summary>
    ''' Index 0 to 9 maps to Main, Reports, Map, Briefing, WxConfig, WxFinder, Options, Download,
    ''' Sigmet and Graphics. The chosen panel must already exist, since it is made visible without a
    ''' Nothing check. Main, Briefing and Options are only hidden and keep their state. The other
    ''' panels are disposed and set to Nothing, so their Load routine rebuilds them next time. An
    ''' index outside 0 to 9 shows nothing and runs all ten through the hide branch.
    ''' </summary>
    Public Shared Sub HideControls(ByVal except As Integer)

        'make the given item visible
        Select Case except
            Case 0
                mMain.Visible = True
            Case 1
                mReports.Visible = True
            Case 2
                mMap.Visible = True
            Case 3
                mBriefing.Visible = True
            Case 4
                mWxConfig.Visible = True
            Case 5
                mWxFinder.Visible = True
            Case 6
                mOptions.Visible = True
            Case 7
                mDownload.Visible = True
            Case 8
                mSigmet.Visible = True
            Case 9
                mGraphics.Visible = True
        End Select

        'hide all other items
        For a = 0 To 9
            If a <> except Then
                Select Case a
                    Case 0
                        If mMain IsNot Nothing Then mMain.Visible = False
                    Case 1
                        If mReports IsNot Nothing Then mReports.Dispose()
                        mReports = Nothing
                    Case 2
                        If mMap IsNot Nothing Then mMap.Dispose()
                        mMap = Nothing
                    Case 3
                        If mBriefing IsNot Nothing Then mBriefing.Visible = False
                    Case 4
                        If mWxConfig IsNot Nothing Then mWxConfig.Dispose()
                        mWxConfig = Nothing
                    Case 5
                        If mWxFinder IsNot Nothing Then mWxFinder.Dispose()
                        mWxFinder = Nothing
                    Case 6
                        If mOptions IsNot Nothing Then mOptions.Visible = False
                    Case 7
                        If mDownload IsNot Nothing Then mDownload.Dispose()
                        mDownload = Nothing
                    Case 8
                        If mSigmet IsNot Nothing Then mSigmet.Dispose()
                        mSigmet = Nothing
                    Case 9
                        If mGraphics IsNot Nothing Then mGraphics.Dispose()
                        mGraphics = Nothing
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts the installed simulator from its own folder.
    ''' </summary>
    Public Shared Sub LaunchFS()
        Try
            ' The exe name is joined to the path with no separator, so the path must end with "\".
            ' An fsVersion other than FSX or FS9 leaves FileName empty, Start throws, and the
            ' Catch reports the failure.
            Dim FSV As New Process
            Select Case fsVersion
                Case "FSX"
                    Directory.SetCurrentDirectory(FSXPath)
                    FSV.StartInfo.FileName = FSXPath & "fsx.exe"
                    FSV.StartInfo.WorkingDirectory = FSXPath
                Case "FS9"
                    Directory.SetCurrentDirectory(FS9Path)
                    FSV.StartInfo.FileName = FS9Path & "fs9.exe"
                    FSV.StartInfo.WorkingDirectory = FS9Path
            End Select

            FSV.Start()

        Catch ex As Exception
            DraroFen_Logging.LogMessage(ASAAppData, "Unable to start " & fsVersion & ": " & ex.Message, "ASE_Log.txt", False, True)
            MessageBox.Show("Unable to start " & fsVersion & ": " & ex.Message)
        Finally
            ' Restores the application folder as the current directory whether the start worked or
            ' threw.
            Directory.SetCurrentDirectory(ASAAppPath)
        End Try
    End Sub


    ''' <summary>
    ''' Renders a 373x281 radar gauge image from ASAMapImage, draws status marks and optional
    ''' weather text on it, and saves it as a JPEG in the simulator private data folder. The whole
    ''' method is skipped when RadarOutputDisable is set, and any error is only logged.
    ''' </summary>
    Public Shared Sub RadarFormat_and_Output(ByVal Tog_MET As Boolean, ByVal Tog_DST As Boolean)
        If Not ASAOptions("RadarOutputDisable") Then
            Try


                Dim Bmp16 As Bitmap
                Dim destRect, srcRect As Rectangle
                Dim brush1, brush2 As SolidBrush
                Dim FontSmall, FontLarge As System.Drawing.Font

                Dim BMP8 As New Bitmap(373, 281, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

                destRect = New Rectangle(0, 0, 373, 281)

                'Get Relevant Aspect Ratio - The Radar Screen should be twice as wide as high
                Dim widthaspect As Single = BMP8.Width / ASAMapImage.ThisImage.Width
                Dim heightaspectTop As Single = BMP8.Height / ASAMapImage.ThisImage.Height

                ' srcRect has the same size as destRect, so the map is copied 1:1 from its center,
                ' 10 pixels lower. For an 800x600 image, X = 400 - 186.5 = 213.5 and Y = 300 -
                ' 140.5 + 10 = 169.5, which the implicit conversion rounds to 214 and 170.
                srcRect = New Rectangle((ASAMapImage.ThisImage.Width / 2 - BMP8.Width / 2), (ASAMapImage.ThisImage.Height / 2) - (BMP8.Height / 2) + 10, BMP8.Width, BMP8.Height)

                Dim grDest As Graphics = Graphics.FromImage(BMP8)
                grDest.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                grDest.DrawImage(ASAMapImage.ThisImage, destRect, srcRect, GraphicsUnit.Pixel)

                FontSmall = New System.Drawing.Font("Courier", 8.0!)
                FontLarge = New System.Drawing.Font("Arial", 8.0!)
                brush1 = New SolidBrush(Color.Yellow)
                brush2 = New SolidBrush(Color.AliceBlue)

                'Background For Text
                Dim brushbackground As New SolidBrush(Color.FromArgb(175, 0, 0, 0))
                Dim brushOn As New SolidBrush(Color.Green)

                'Range Tag
                grDest.FillRectangle(brushbackground, New Rectangle(319, 0, 43, 27))
                grDest.DrawString("Range", FontSmall, brush1, 325, 1)

                'Range Value
                Dim RangeInt As Integer
                ' The range is divided by 3 and rounded down to tens, and RangeInt is its digit
                ' count minus one. A Range of 300 gives "100", so RangeInt is 2 and x = 351 - 2*8
                ' + 4 = 339. A Range of 90 gives "30" and x = 345, so longer numbers start further
                ' left.
                RangeInt = (Int((ASAMapImage.Range / 3) / 10) * 10).ToString("0").Length - 1
                Dim OffsetRange As Integer = 2 * RangeInt
                grDest.DrawString((Int((ASAMapImage.Range / 3) / 10) * 10).ToString("0"), FontSmall, brush1, 351 - RangeInt * FontSmall.Size + OffsetRange, 13)

                ' displays the color key
                grDest.FillRectangle(brushbackground, New Rectangle(0, 0, 4, BMP8.Height))
                grDest.FillRectangle(brushbackground, New Rectangle(BMP8.Width - 11, 0, 5, BMP8.Height))

                If ASAMapImage.Toggle_Stations = True Then grDest.FillRectangle(brushOn, New Rectangle(0, 5, 4, 10))
                If ASAMapImage.Toggle_Airports = True Then grDest.FillRectangle(brushOn, New Rectangle(0, 38, 4, 10))
                If ASAMapImage.Toggle_Route = True Then grDest.FillRectangle(brushOn, New Rectangle(0, 75, 4, 10))
                If ASAMapImage.Toggle_VORNDBs = True Then grDest.FillRectangle(brushOn, New Rectangle(0, 113, 4, 10))
                If ASAMapImage.Toggle_METREPs = True Then grDest.FillRectangle(brushOn, New Rectangle(0, 150, 4, 10))
                If ASAMapImage.Toggle_Clouds = True Then grDest.FillRectangle(brushOn, New Rectangle(0, 186, 4, 10))
                If ASAMapImage.Toggle_Precip = True Then grDest.FillRectangle(brushOn, New Rectangle(0, 222, 4, 10))
                If ASAMapImage.Toggle_Vis = True Then grDest.FillRectangle(brushOn, New Rectangle(0, 260, 4, 10))
                If Tog_MET = True Then grDest.FillRectangle(brushOn, New Rectangle(BMP8.Width - 11, 40, 5, 10))
                If Tog_DST = True Then grDest.FillRectangle(brushOn, New Rectangle(BMP8.Width - 11, 75, 5, 10))
                ' This bottom-right mark is drawn on every render, whatever the toggles are.
                grDest.FillRectangle(brushOn, New Rectangle(BMP8.Width - 11, 260, 5, 10))
                If ASAMapImage.Toggle_Winds = True Then
                    grDest.FillRectangle(brushOn, New Rectangle(BMP8.Width - 11, 5, 4, 10))

                    'Background For Text
                    grDest.FillRectangle(brushbackground, New Rectangle(319, 27, 43, 27))
                    grDest.DrawString("WLevel", FontSmall, brush2, 322, 28)

                    Dim strWLevel As String = Nothing
                    ' Levels 0 to 11 map to surface and flight-level labels; any other value
                    ' leaves strWLevel as Nothing.
                    Select Case ASAMapImage.WindsLevel
                        Case Is = 0
                            strWLevel = "SFC"
                        Case Is = 1
                            strWLevel = "030"
                        Case Is = 2
                            strWLevel = "060"
                        Case Is = 3
                            strWLevel = "090"
                        Case Is = 4
                            strWLevel = "120"
                        Case Is = 5
                            strWLevel = "180"
                        Case Is = 6
                            strWLevel = "240"
                        Case Is = 7
                            strWLevel = "300"
                        Case Is = 8
                            strWLevel = "340"
                        Case Is = 9
                            strWLevel = "390"
                        Case Is = 10
                            strWLevel = "440"
                        Case Is = 11
                            strWLevel = "490"
                    End Select
                    Dim SFCOffset As Integer = 0
                    ' Moves the three-letter "SFC" label 4 pixels left of where the numeric levels
                    ' are drawn.
                    If ASAMapImage.WindsLevel = 0 Then SFCOffset = 4
                    grDest.DrawString(strWLevel, FontSmall, brush2, 340 - SFCOffset, 40)
                End If

                'FORMAT DST corner
                If Tog_MET = True Then
                    ' Uses the closest station found elsewhere, reached through its list index and
                    ' data index. Weather is interpolated at that station's position, passed
                    ' through SetNonSpecific and drawn as decoded text in a 250x130 box at the top
                    ' left.
                    If Station.ClosestStations.Closest.ICAOID IsNot Nothing Then
                        Dim StationData As Station.StationStruct = Station.IndexedStationData(Station.ClosestStations.Closest.StationLIndex).StationData(Station.ClosestStations.Closest.StationDataIndex)
                        If StationData.ICAOID IsNot Nothing Then
                            Dim MetWx As Weather.WeatherType = GetInterpolatedWx(StationData.Latitude, StationData.Longitude, 0, False, StationData.ICAOID, False, False, False)
                            MetWx = SetNonSpecific(MetWx)
                            Dim MetWxTxt As String = DecodedTextString(MetWx)
                            grDest.FillRectangle(brushbackground, 4, 0, 250, 130)
                            grDest.DrawString(MetWxTxt, FontLarge, System.Drawing.Brushes.AliceBlue, New RectangleF(10, 0, 245, 130))
                        End If
                    End If
                End If

                'FORMAT DEST corner
                If Tog_DST = True And FlightPlan.FlightPlanData.Destination.AirportICAO IsNot Nothing Then
                    Dim DestICAO As String = FlightPlan.FlightPlanData.Destination.AirportICAO
                    Dim StationData As Station.StationStruct = Station.StationLookup(DestICAO, False)
                    If StationData.ICAOID IsNot Nothing Then
                        Dim DestWx As Weather.WeatherType = GetInterpolatedWx(StationData.Latitude, StationData.Longitude, 0, False, StationData.ICAOID, False, False, False)
                        DestWx = SetNonSpecific(DestWx)
                        Dim DestWxTxt As String = DecodedTextString(DestWx)
                        grDest.FillRectangle(brushbackground, 4, 130, 250, 130)
                        grDest.DrawString(DestWxTxt, FontLarge, System.Drawing.Brushes.AliceBlue, New RectangleF(10, 130, 245, 130))
                    End If
                End If

                'free graphic
                grDest.Dispose()
                FontSmall.Dispose()
                FontLarge.Dispose()
                brush1.Dispose()
                brush2.Dispose()
                brushbackground.Dispose()
                brushOn.Dispose()

                'reduce image to 16
                Bmp16 = BMP8.Clone(destRect, System.Drawing.Imaging.PixelFormat.Format16bppRgb565)
                BMP8.Dispose()

                'File To Save Gauge To
                Dim MC As String = ASA_FilesClass.GetFSPrivateDataPath(False) & "ASAMapImage.jpg"
                ' FileMode.Create replaces any existing file, so each call overwrites the previous
                ' gauge image.
                Using fs As New FileStream(MC, FileMode.Create)
                    Bmp16.Save(fs, System.Drawing.Imaging.ImageFormat.Jpeg)
                End Using
                Bmp16.Dispose()

            Catch ex As Exception
                'this is the file IO error in FSX - just cant read the file 
                DraroFen_Logging.LogMessage(ASAAppData, "Could not output gauge, file is in use (being read by " & fsVersion & " usually): " & ex.Message, "ASE_Log.txt", False, True)
            End Try
        End If

    End Sub


#End Region

#End Region
End Class

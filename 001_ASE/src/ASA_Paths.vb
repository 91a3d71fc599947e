' Sets up the application's data folders and the simulator paths at startup. It makes sure
' ASE.cfg, the per-version options files, the station data files, the snapshot lists and the
' wxmapping.bin copies exist. The methods share fields such as ASAAppData, fsVersion,
' currOptionsFile and the FSX/FS9 path fields instead of passing values. LoadASAPathInfo sets
' ASAAppData, which every other path here is built from, so it must run before the rest.
' PopFSVersion comes before PopCurrOptionsFileName because the options check compares against
' fsVersion, and the wxmapping methods read the simulator folder that PopFSPaths fills in.
Imports System.IO
Imports PeldaTo
Imports Scripting

Public Class ASA_Paths

#Region "Private Methods"
    ''' <summary>
    ''' Loads fsVersion and chooseFSVersionatStartup from the [ASE Settings] section of ASE.cfg; the
    ''' flag is read first because getFSVersion takes it as an argument together with autoScaleSize.
    ''' </summary>
    Friend Shared Sub PopFSVersion()
        chooseFSVersionatStartup = getChooseFSVersionOption(ASAAppData & "\ASE.cfg", _
                    "ASE Settings", "ChooseFSVersionatStartup")
        fsVersion = getFSVersion(ASAAppData & "\ASE.cfg", _
                    "ASE Settings", "FSVersion", autoScaleSize, chooseFSVersionatStartup)
        If chooseFSVersionatStartup Then
            ForceCfgSave = True
        End If
    End Sub

    ''' <summary>
    ''' Picks currOptionsFile so that its options file matches fsVersion. When ASE.cfg is missing,
    ''' names no options file, or names one that is missing, CheckConfigsStatus writes defaults and,
    ''' given True, calls back here to read ASE.cfg again. Any exception instead runs it with False,
    ''' which leaves the fsVersion-based default name without a re-read.
    ''' </summary>
    Friend Shared Sub PopCurrOptionsFileName()
        Try
            If (System.IO.File.Exists(ASAAppData & "\ASE.cfg")) Then
                currOptionsFile = ReadIni(ASAAppData & "\ASE.cfg", "ASE Settings", "CurrOptionsFile", False, Nothing, Nothing)
                ' A blank CurrOptionsFile entry also fails this test, since Visual Basic compares
                ' a String with Nothing as an empty string.
                If currOptionsFile <> Nothing Then
                    'check for mismatch in current FS version and current options file
                    If System.IO.File.Exists(ASAAppData & "\Options\" & currOptionsFile & ".cfg") Then
                        Dim fSV As String = ReadIni(ASAAppData & "\Options\" & currOptionsFile & ".cfg", "Options", "FSVersion", False, Nothing, Nothing)
                        ' Example: with fsVersion "FS9" and MyOpts.cfg holding FSVersion=FSX, the
                        ' name becomes FS9Options, and that file is created if absent; an
                        ' fsVersion other than FSX or FS9 leaves the name unchanged.
                        If fSV <> fsVersion Then
                            Select Case fsVersion
                                Case "FSX"
                                    currOptionsFile = "FSXOptions"
                                Case "FS9"
                                    currOptionsFile = "FS9Options"
                            End Select
                            If Not System.IO.File.Exists(ASAAppData & "\Options\" & currOptionsFile & ".cfg") Then
                                CreateDefaultOptionsFile(currOptionsFile)
                            End If
                        End If
                    Else
                        ' The named file is recreated with defaults, then CheckConfigsStatus sets
                        ' currOptionsFile to the version default before the re-read.
                        CreateDefaultOptionsFile(currOptionsFile)
                        CheckConfigsStatus(True)
                    End If
                Else
                    CheckConfigsStatus(True)
                End If
            Else
                CheckConfigsStatus(True)
            End If
        Catch e As Exception
            CheckConfigsStatus(False)
        End Try
    End Sub

    ''' <summary>
    ''' Resets currOptionsFile to fsVersion plus "Options", for example FSXOptions, and creates
    ''' ASE.cfg and both version options files where absent.
    ''' </summary>
    Private Shared Sub CheckConfigsStatus(ByVal reloadOptionsFile As Boolean)
        ' Saved so the temporary version switches below can be undone.
        Dim tempfs As String = fsVersion
        ' Set before CreateDefaultConfigFile, which writes currOptionsFile into a new ASE.cfg.
        currOptionsFile = fsVersion & "Options"
        If Not System.IO.File.Exists(ASAAppData & "\ASE.cfg") Then
            CreateDefaultConfigFile()
        End If
        ' CreateDefaultOptionsFile writes the shared fsVersion into the file, so it is switched to
        ' match each file name and restored afterwards; FSXOptions.cfg thus holds FSVersion=FSX
        ' whichever version is active.
        fsVersion = "FSX"
        If Not System.IO.File.Exists(ASAAppData & "\Options\FSXOptions.cfg") Then
            CreateDefaultOptionsFile("FSXOptions")
        End If
        fsVersion = "FS9"
        If Not System.IO.File.Exists(ASAAppData & "\Options\FS9Options.cfg") Then
            CreateDefaultOptionsFile("FS9Options")
        End If
        fsVersion = tempfs
        ' True makes PopCurrOptionsFileName read ASE.cfg again now that the default files are on
        ' disk.
        If reloadOptionsFile Then
            PopCurrOptionsFileName()
        End If
    End Sub

    Public Shared Sub CreateDefaultOptionsFile(ByVal filename As String)
        ' FreeFile returns an unused file number; the Finally block closes it even when a write
        ' fails.
        Dim opsfile As Integer = FreeFile()
        Try
            ' OpenMode.Output replaces any existing file. Errors, such as a missing Options
            ' folder, are passed to the caller after the file is closed.
            FileOpen(opsfile, ASAAppData & "\Options\" & filename & ".cfg", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            PrintLine(opsfile, "[Options]")
            ' The version comes from the shared fsVersion, not from filename, so callers set
            ' fsVersion first.
            PrintLine(opsfile, "FSVersion=" & fsVersion)
            PrintLine(opsfile, "DynamicRateofChangePercent=50")
            PrintLine(opsfile, "VATSIMDownloads=False")
            PrintLine(opsfile, "AutomaticDownloadInterval=10")
            PrintLine(opsfile, "AutomaticDownloads=True")
            PrintLine(opsfile, "WeatherServerURL=http://127.0.0.1:8411/")
            PrintLine(opsfile, "PirepURL=http://127.0.0.1:8411/awas/pirep/post_pirep.php")
            PrintLine(opsfile, "HomePageURL=about:blank")
            PrintLine(opsfile, "CAVOKCloudGenerationPercent=50")
            PrintLine(opsfile, "NoDataCloudGenerationPercent=50")
            PrintLine(opsfile, "CirrusCloudGenerationPercent=50")
            PrintLine(opsfile, "MaximumCloudLayers=5")
            PrintLine(opsfile, "MinimumCloudTurbulencePercent=0")
            PrintLine(opsfile, "MaximumCloudTurbulencePercent=100")
            PrintLine(opsfile, "MinimumCloudIcingPercent=0")
            PrintLine(opsfile, "MaximumCloudIcingPercent=100")
            PrintLine(opsfile, "StratusCloudOccurrencePercent=20")
            PrintLine(opsfile, "MinimumVisibilitySM=0")
            PrintLine(opsfile, "MaximumVisibilitySM=100")
            PrintLine(opsfile, "MaximumUpperVisibilitySM=60")
            PrintLine(opsfile, "MaximumSurfaceWindSpeed=100")
            PrintLine(opsfile, "MinimumWindTurbulencePercent=0")
            PrintLine(opsfile, "MaximumWindTurbulencePercent=100")
            PrintLine(opsfile, "MinimumWindShearPercent=0")
            PrintLine(opsfile, "MaximumWindShearPercent=50")
            PrintLine(opsfile, "DisableWindsAloft=False")
            PrintLine(opsfile, "WakeTurbulenceStrength=50")
            PrintLine(opsfile, "CreateVirtualStations=False")
            PrintLine(opsfile, "EnhanceRouteCoverage=False")
            PrintLine(opsfile, "DepictHurricanes=False")
            PrintLine(opsfile, "EnableSkyScapeMode=True")
            PrintLine(opsfile, "UseSkyScapeforStratus=False")
            PrintLine(opsfile, "ForceHighPriority=False")
            PrintLine(opsfile, "UpdateRange=500")
            PrintLine(opsfile, "EnableWindSmoothing=True")
            PrintLine(opsfile, "EnableVisibilityGraduation=True")
            PrintLine(opsfile, "FogLayerGeneration=True")
            PrintLine(opsfile, "EnableDirectWindControl=False")
            PrintLine(opsfile, "SupressOnGround=False")
            PrintLine(opsfile, "VoiceATIS=False")
            PrintLine(opsfile, "ForceDestinationWeatherZone=False")
            PrintLine(opsfile, "RadarOutputDisable=False")
            PrintLine(opsfile, "MaximumUpdraftThermalRate=1000")
            PrintLine(opsfile, "MaximumDowndraftRate=1000")
            PrintLine(opsfile, "LocalSuppression=True")
            PrintLine(opsfile, "SuppressionRange=300")
            PrintLine(opsfile, "StartupWave=True")
            PrintLine(opsfile, "DatFileOverwriteUserEdit=0")
        Finally
            ' Close the file.
            FileClose(opsfile)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a new ASE.cfg from the current values of fsVersion, chooseFSVersionatStartup and
    ''' currOptionsFile, replacing any existing file.
    ''' </summary>
    Public Shared Sub CreateDefaultConfigFile()
        Try
            Dim optionsfile As Integer = FreeFile()
            FileOpen(optionsfile, ASAAppData & "\ASE.cfg", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            PrintLine(optionsfile, "//ASE Configuration File")
            PrintLine(optionsfile, "[ASE Settings]")
            PrintLine(optionsfile, "fsVersion=" & fsVersion)
            PrintLine(optionsfile, "ChooseFSVersionatStartup=" & chooseFSVersionatStartup)
            PrintLine(optionsfile, "CurrOptionsFile=" & currOptionsFile)
            ' Close the file.
            FileClose(optionsfile)
        Catch e As Exception
            ' Throw without an argument passes the same exception, with its stack trace, on to the
            ' caller.
            Throw
        End Try
    End Sub

#End Region


#Region "Public Methods"
    ''' <summary>
    ''' Fills the path fields of the active version from ASA_FilesClass and logs each one; any
    ''' fsVersion other than "FSX" is handled as FS9.
    ''' </summary>
    Friend Shared Sub PopFSPaths()
        If fsVersion = "FSX" Then
            FSXPath = ASA_FilesClass.GetFSPath(True)
            LogMessage(ASAAppData, "FSX Path Value = " & FSXPath, "ASE_Log.txt", True, True)
            FSXAppDataPath = ASA_FilesClass.GetFSPrivateDataPath(True)
            LogMessage(ASAAppData, "FSX My AppData Path Value = " & FSXAppDataPath, "ASE_Log.txt", True, True)
            FSXMyDocsPath = ASA_FilesClass.GetFSMyDocumentsPath(True, False)
            LogMessage(ASAAppData, "FSX My Docs Path Value = " & FSXMyDocsPath, "ASE_Log.txt", True, True)
            ' Adds a separator only when one is missing: both "C:\FSX" and "C:\FSX\" give
            ' "C:\FSX\Snapshots".
            If Not FSXPath.EndsWith("\") Then
                ASASnapshotPath = FSXPath & "\Snapshots"
            Else
                ASASnapshotPath = FSXPath & "Snapshots"
            End If
        Else
            FS9Path = ASA_FilesClass.GetFSPath(True)
            LogMessage(ASAAppData, "FS9 Path Value = " & FS9Path, "ASE_Log.txt", True, True)
            FS9AppDataPath = ASA_FilesClass.GetFSPrivateDataPath(True)
            LogMessage(ASAAppData, "FS9 My AppData Path Value = " & FS9AppDataPath, "ASE_Log.txt", True, True)
            FS9MyDocsPath = ASA_FilesClass.GetFSMyDocumentsPath(True, False)
            LogMessage(ASAAppData, "FS9 My Docs Path Value = " & FS9MyDocsPath, "ASE_Log.txt", True, True)
            If Not FS9Path.EndsWith("\") Then
                ASASnapshotPath = FS9Path & "\Snapshots"
            Else
                ASASnapshotPath = FS9Path & "Snapshots"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets ASAAppPath to the executable's folder, and ASAAppData and ASAWxFilesPath under the
    ''' roaming Application Data folder; ASAWxFilesPath keeps a trailing backslash, unlike the
    ''' others.
    ''' </summary>
    Public Shared Sub LoadASAPathInfo()
        DraroFenAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DraroFen"
        ASAAppPath = Application.StartupPath
        ASAAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DraroFen\ASE"
        ASAWxFilesPath = ASAAppData & "\weather\"
        If Not Directory.Exists(ASAAppData) Then
            Directory.CreateDirectory(ASAAppData)
        End If
        ' The options files are written here on the first start.
        Directory.CreateDirectory(ASAAppData & "\Options")
        ' delete logs and start a new day of logging
        If System.IO.File.Exists(ASAAppData & "\ASE_Log.txt") Then
            Kill(ASAAppData & "\ASE_Log.txt")
        End If
        If System.IO.File.Exists(ASAAppData & "\ASEFSUIPC_Log.txt") Then
            Kill(ASAAppData & "\ASEFSUIPC_Log.txt")
        End If
        If System.IO.File.Exists(ASAAppData & "\ASA_SimConnectionLog.txt") Then
            Kill(ASAAppData & "\ASA_SimConnectionLog.txt")
        End If
        If System.IO.File.Exists(ASAAppData & "\FSUIPC_Error.log") Then
            Kill(ASAAppData & "\FSUIPC_Error.log")
        End If

        ' Logged after the deletions, so ASE_Log.txt starts with these lines.
        LogMessage(ASAAppData, "Loading Application Data Path", "ASE_Log.txt", False, True)
        LogMessage(ASAAppData, "Application Data Path = " & ASAAppData, "ASE_Log.txt", False, True)
        LogMessage(ASAAppData, "Loading Application Executable Path", "ASE_Log.txt", False, True)
        LogMessage(ASAAppData, "Application Executable Path = " & ASAAppPath, "ASE_Log.txt", False, True)
    End Sub

    ''' <summary>
    ''' Tells whether a path is on another machine. A UNC path such as "\\server\share" is
    ''' non-local. A drive-letter path is non-local when the Scripting runtime reports its drive as
    ''' Remote, which is how mapped network drives are caught.
    ''' </summary>
    Public Shared Function CheckIsNonLocal(ByVal path As String) As Boolean
        Dim isnl As Boolean = False
        ' if the path string begins with the \\, then it's non local
        If InStr(path, "\\") > 0 Then
            ' A "\\" found later in the path, as in "C:\a\\b", gives False here without the drive
            ' check.
            isnl = IIf(Mid(path, 1, 2) = "\\", True, False)
        Else
            Try
                ' A path without a colon, such as a relative one, is taken as local.
                If InStr(path, ":") > 0 Then
                    Dim fso As New FileSystemObject()
                    Dim drv As Drive = Nothing
                    ' get the drive device
                    drv = fso.GetDrive(fso.GetDriveName(path))
                    ' test if drive type is mapped apparently they don't support UNC, it returns local so 
                    ' we test for mapped drive using drive type
                    If drv.DriveType = DriveTypeConst.Remote Then
                        isnl = True
                    Else
                        isnl = False
                    End If
                Else
                    isnl = False
                End If
            Catch ex As Exception
                ' Any failure, for example a drive letter that does not exist, counts as local.
                isnl = False
            End Try

        End If
        Return isnl
    End Function

    ''' <summary>
    ''' Loads the station and weather mapping data. If any of the five files in StationsBackup is
    ''' missing, all originals are backed up again and read; otherwise the edit copies are read.
    ''' VerifyWxMapping runs after either branch.
    ''' </summary>
    Public Shared Sub CheckDatFiles()
        ' count records the last step reached, so the log shows where a failure happened. A throw
        ' in ReadVORStationsFile logs Counter = 7, one in ReadNDBStationsEditFile logs 14, and one
        ' in VerifyWxMapping logs 10 or 15.
        Dim count As Integer = -2
        Dim bypassOps As Boolean = False
        If Not File.Exists(ASAAppData & "\StationsBackup\airports.dat") Then
            bypassOps = True
        End If
        If Not bypassOps Then
            If Not File.Exists(ASAAppData & "\StationsBackup\DownloadStations.dat") Then
                bypassOps = True
            End If
        End If
        If Not bypassOps Then
            If Not File.Exists(ASAAppData & "\StationsBackup\vorstations.dat") Then
                bypassOps = True
            End If
        End If
        If Not bypassOps Then
            If Not File.Exists(ASAAppData & "\StationsBackup\ndbstations.dat") Then
                bypassOps = True
            End If
        End If
        If Not bypassOps Then
            ' wxmapping.bin is kept per version, in a subfolder named by fsVersion, unlike the
            ' other four files.
            If Not File.Exists(ASAAppData & "\StationsBackup\" & fsVersion & "\wxmapping.bin") Then
                bypassOps = True
            End If
        End If
        Try

            If bypassOps Then
                count = -1
                count = 0
                ASA_DataFilesWorker.BackupAirportsDatFile()
                count = 1
                ASA_DataFilesWorker.BackupDownloadStationsFile()
                count = 2
                ASA_DataFilesWorker.BackupVORStationsFile()
                count = 3
                ASA_DataFilesWorker.BackupNDBStationsFile()
                count = 4
                ASA_DataFilesWorker.BackupwxmappingFile()
                count = 5
                ASA_DataFilesWorker.ReadAirportsFile()
                count = 6
                ASA_DataFilesWorker.ReadDownloadStationsFile()
                count = 7
                ASA_DataFilesWorker.ReadVORStationsFile()
                count = 8
                ASA_DataFilesWorker.ReadNDBStationsFile()
                count = 9
                ASA_DataFilesWorker.ReadwxmappingFile()
                count = 10
            Else
                count = 11
                ASA_DataFilesWorker.ReadAirportsEditFile()
                count = 12
                ASA_DataFilesWorker.ReadDownloadStationsEditFile()
                count = 13
                ASA_DataFilesWorker.ReadVORStationsEditFile()
                count = 14
                ASA_DataFilesWorker.ReadNDBStationsEditFile()
                count = 15
                ASA_DataFilesWorker.ReadwxmappingEditFile()
            End If
            ASA_DataFilesWorker.VerifyWxMapping()
        Catch e As Exception
            ' The error ends the remaining steps; it is logged, not rethrown.
            LogMessage(ASAAppData, "Failed to read/write the data files: " & e.Message & " Counter = " & count.ToString, "ASE_Log.txt", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Creates any missing snapshot list or config under ASAAppData\Snapshot, a folder separate
    ''' from ASASnapshotPath. The file list is per version, for example CaptureFSXFileList.dat. A
    ''' failure stops the remaining checks and is only logged.
    ''' </summary>
    Public Shared Sub CheckCaptureFiles()
        Try
            If Not File.Exists(ASAAppData & "\Snapshot\Capture" & fsVersion & "FileList.dat") Then
                ASA_Graphics_Capture.CreateNewFileList()
            End If
            If Not File.Exists(ASAAppData & "\Snapshot\WxInfList.dat") Then
                ASA_Graphics_Capture.CreateNewWxInfList()
            End If
            If Not File.Exists(ASAAppData & "\Snapshot\snapshots.cfg") Then
                ASA_Graphics_Capture.CreateCaptureConfig()
            End If
        Catch e As Exception
            LogMessage(ASAAppData, "Failed to read/write the snapshot data files: " & e.Message, "ASE_Log.txt", False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Puts a sound wxmapping.bin in each place the start checks: the simulator's Weather folder,
    ''' StationsBackup and StationsEdits of the current version. A copy that is missing or under
    ''' 300000 bytes gets the first sound one, or the one shipped in SimConnectFiles.
    ''' </summary>
    Friend Shared Sub RestoreWxMappingFile()
        ' FS9Path is used for any version other than "FSX".
        Dim simdir As String = IIf(fsVersion = "FSX", FSXPath, FS9Path)
        Dim dirs() As String = {simdir & "\Weather", ASAAppData & "\StationsBackup\" & fsVersion, ASAAppData & "\StationsEdits\" & fsVersion}
        ' When the simulator folder is unset or holds NONE or SHUTDOWN, its Weather folder is left
        ' out of both passes.
        If simdir Is Nothing Or simdir = "NONE" Or simdir = "SHUTDOWN" Then dirs(0) = Nothing
        Dim good As String = ASAAppPath & "\SimConnectFiles\wxmapping.bin"
        ' The first pass takes the first copy of at least 300000 bytes in list order, so the
        ' simulator's copy is preferred; the shipped file is used only when no copy qualifies.
        For Each d As String In dirs
            If d IsNot Nothing AndAlso File.Exists(d & "\wxmapping.bin") AndAlso New FileInfo(d & "\wxmapping.bin").Length >= 300000 Then
                good = d & "\wxmapping.bin"
                Exit For
            End If
        Next
        ' Example: a 120000-byte Weather copy and a 400000-byte StationsBackup copy make the
        ' backup the source. The Weather copy is then overwritten from it, and so is the
        ' StationsEdits copy if it is short or missing.
        For Each d As String In dirs
            If d IsNot Nothing AndAlso (Not File.Exists(d & "\wxmapping.bin") OrElse New FileInfo(d & "\wxmapping.bin").Length < 300000) Then
                Try
                    ' Creates the version subfolder if it does not exist yet; a failure in one
                    ' folder is logged, and the loop moves on to the next.
                    Directory.CreateDirectory(d)
                    File.Copy(good, d & "\wxmapping.bin", True)
                    LogMessage(ASAAppData, "Restored " & d & "\wxmapping.bin from " & good, "ASE_Log.txt", True, True)
                Catch ex As Exception
                    LogMessage(ASAAppData, "Could not restore " & d & "\wxmapping.bin: " & ex.Message, "ASE_Log.txt", True, True)
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' FS9 reads its weather stations from its own wxmapping.bin: a truncated one is put back.
    ''' </summary>
    Friend Shared Sub CheckFS9WxMapping()
        ' Runs only for FS9 with a real simulator folder; errors are logged so that startup
        ' continues.
        If fsVersion = "FS9" And FS9Path <> "NONE" And FS9Path <> "SHUTDOWN" Then
            Try
                ASA_FilesDB.Verify_FS_wxmapping_File()
            Catch ex As Exception
                LogMessage(ASAAppData, "FS9 mapping file check failed: " & ex.Message, "ASE_Log.txt", True, True)
            End Try
        End If
    End Sub

#End Region


End Class

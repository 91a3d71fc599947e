Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' The simulator's folders for the current fsVersion. A folder that is not found is asked for when
''' browse is set and kept under HKCU\Software\DraroFen\ASE; without one the result is "NONE".
''' </summary>
Public Class ASA_FilesClass

    Public Shared Function GetFSPath(ByVal browse As Boolean) As String
        Dim p As String = StoredFolder(fsVersion & "Path")
        If p Is Nothing Then
            If fsVersion = "FSX" Then p = LoadFSXPathInfo(ASAAppData, "ASE_Log.txt") Else p = LoadFS9PathInfo(ASAAppData, "ASE_Log.txt")
            If Not File.Exists(p & "Weather\wxmapping.bin") Then p = AskForFolder(fsVersion & "Path", "Flight Simulator " & fsVersion & " install folder", browse)
        End If
        Return p
    End Function

    ''' <summary>
    ''' The folder holding the simulator's wxstationlist.bin (Application Data\Microsoft\FSX or FS9).
    ''' </summary>
    Public Shared Function GetFSPrivateDataPath(ByVal browse As Boolean) As String
        Dim p As String = StoredFolder(fsVersion & "AppDataPath")
        If p Is Nothing Then
            p = FormatPath(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\" & fsVersion)
            If Not File.Exists(p & "wxstationlist.bin") Then p = AskForFolder(fsVersion & "AppDataPath", fsVersion & " application data folder", browse)
        End If
        Return p
    End Function

    Public Shared Function GetFSMyDocumentsPath(ByVal browse As Boolean, ByVal networkPath As Boolean) As String
        Dim p As String = StoredFolder(fsVersion & "MyDocsPath")
        If p Is Nothing And Not networkPath Then
            p = FormatPath(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & IIf(fsVersion = "FSX", "\Flight Simulator X Files", "\Flight Simulator Files"))
            If Not Directory.Exists(p) Then p = Nothing
        End If
        If p Is Nothing Then p = AskForFolder(fsVersion & "MyDocsPath", fsVersion & " files folder in My Documents", browse)
        Return p
    End Function

    Private Shared Function StoredFolder(ByVal keyname As String) As String
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\DraroFen\ASE", False)
        If key Is Nothing Then Return Nothing
        Return FormatPath(key.GetValue(keyname, Nothing))
    End Function

    Private Shared Function AskForFolder(ByVal keyname As String, ByVal desc As String, ByVal browse As Boolean) As String
        If browse Then
            Dim m As New HiFi_Util_Msg(autoScaleSize)
            m.StartPosition = FormStartPosition.CenterScreen
            m.Message = "We were unable to locate the " & desc & ".  Please browse to it in the next screen."
            m.Title = desc & " Not Found!"
            m.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
            m.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
            m.ShowDialog()
            m.Dispose()
            Dim fb As New FolderBrowserDialog
            fb.Description = "Browse for your " & desc & "."
            If fb.ShowDialog() = DialogResult.OK AndAlso FormatPath(fb.SelectedPath) IsNot Nothing Then
                Registry.CurrentUser.CreateSubKey("Software\DraroFen\ASE").SetValue(keyname, FormatPath(fb.SelectedPath))
                Return FormatPath(fb.SelectedPath)
            End If
        End If
        LogMessage(ASAAppData, desc & " not found", "ASE_Log.txt", False, True)
        Return "NONE"
    End Function

    ''' <summary>
    ''' Adds the weather stations of the program's copy of the simulator's wxmapping.bin
    ''' (StationsEdits\version), or of testDataFolder's when there is none, to the station table.
    ''' Each record: 4 ID bytes, latitude, longitude (0 to 360 east) and elevation in metres as
    ''' Singles, a length byte and the name.
    ''' </summary>
    Public Shared Sub GetFSStationMappingFile(ByVal appDataPath As String, ByVal testDataFolder As String)
        Dim mapfile As String = appDataPath & "\StationsEdits\" & fsVersion & "\wxmapping.bin"
        If Not File.Exists(mapfile) Then mapfile = testDataFolder & "wxmapping.bin"
        If Not File.Exists(mapfile) Then
            LogMessage(appDataPath, "No station mapping file found", "ASE_Log.txt", True, True)
            Exit Sub
        End If
        Dim ctr As Integer = 0
        Try
            Using br As New BinaryReader(New FileStream(mapfile, FileMode.Open, FileAccess.Read, FileShare.Read))
                While br.BaseStream.Position < br.BaseStream.Length
                    Dim st As New Station.StationStruct
                    st.ICAOID = System.Text.Encoding.ASCII.GetString(br.ReadBytes(4))
                    st.Latitude = br.ReadSingle()
                    st.Longitude = br.ReadSingle()
                    If st.Longitude > 180 Then st.Longitude -= 360
                    st.ElevationM = CInt(br.ReadSingle())
                    st.Name = System.Text.Encoding.ASCII.GetString(br.ReadBytes(br.ReadByte()))
                    st.StationType = Station.StationTypes.ICAO
                    Station.AddStation(st)
                    ctr += 1
                End While
            End Using
            LogMessage(appDataPath, "Station database loaded: " & ctr.ToString & " stations from " & mapfile, "ASE_Log.txt", True, True)
        Catch ex As Exception
            LogMessage(appDataPath, "Station database load error after " & ctr.ToString & " stations: " & ex.Message, "ASE_Log.txt", True, True)
        End Try
    End Sub
End Class

''' <summary>
''' The station data files. The program's originals (program folder\Data) are backed up to
''' StationsBackup; the Options screen keeps the user's edited copies in StationsEdits. Reading a
''' file puts the chosen copy where the program uses it (the application data folder, the
''' simulator's Weather folder for wxmapping.bin) and loads the airports, VORs and NDBs.
''' </summary>
Public Class ASA_DataFilesWorker

    Private Shared Sub Backup(ByVal source As String, ByVal folder As String, ByVal name As String)
        Directory.CreateDirectory(folder)
        File.Copy(source & name, folder & name, True)
    End Sub

    Private Shared Sub Use(ByVal name As String, ByVal edits As Boolean)
        Dim src As String = ASAAppData & "\StationsBackup\" & name
        If edits AndAlso File.Exists(ASAAppData & "\StationsEdits\" & name) Then src = ASAAppData & "\StationsEdits\" & name
        File.Copy(src, ASAAppData & "\" & name, True)
        Station.airportdatafolder = ASAAppData & "\"
    End Sub

    Public Shared Sub BackupAirportsDatFile()
        Backup(ASAAppPath & "\Data\", ASAAppData & "\StationsBackup\", "airports.dat")
    End Sub

    Public Shared Sub BackupDownloadStationsFile()
        Backup(ASAAppPath & "\Data\", ASAAppData & "\StationsBackup\", "DownloadStations.dat")
    End Sub

    Public Shared Sub BackupVORStationsFile()
        Backup(ASAAppPath & "\Data\", ASAAppData & "\StationsBackup\", "vorstations.dat")
    End Sub

    Public Shared Sub BackupNDBStationsFile()
        Backup(ASAAppPath & "\Data\", ASAAppData & "\StationsBackup\", "ndbstations.dat")
    End Sub

    ''' <summary>
    ''' The simulator's own wxmapping.bin, or the shipped one when the simulator is not found.
    ''' </summary>
    Public Shared Sub BackupwxmappingFile()
        Dim simdir As String = ASA_FilesClass.GetFSPath(False)
        If simdir = "NONE" Or Not File.Exists(simdir & "Weather\wxmapping.bin") Then simdir = ASAAppPath & "\SimConnectFiles\" Else simdir &= "Weather\"
        Backup(simdir, ASAAppData & "\StationsBackup\" & fsVersion & "\", "wxmapping.bin")
    End Sub

    Public Shared Sub ReadAirportsFile()
        Use("airports.dat", False)
        Station.Populate_Airport_Data()
    End Sub

    Public Shared Sub ReadAirportsEditFile()
        Use("airports.dat", True)
        Station.Populate_Airport_Data()
    End Sub

    ''' <summary>
    ''' ASA_Engine.Load_Internal_Stations adds these stations once the station database is loaded.
    ''' </summary>
    Public Shared Sub ReadDownloadStationsFile()
        Use("DownloadStations.dat", False)
    End Sub

    Public Shared Sub ReadDownloadStationsEditFile()
        Use("DownloadStations.dat", True)
    End Sub

    Public Shared Sub ReadVORStationsFile()
        Use("vorstations.dat", False)
        Station.Populate_VOR_Data()
    End Sub

    Public Shared Sub ReadVORStationsEditFile()
        Use("vorstations.dat", True)
        Station.Populate_VOR_Data()
    End Sub

    Public Shared Sub ReadNDBStationsFile()
        Use("ndbstations.dat", False)
        Station.Populate_NDB_Data()
    End Sub

    Public Shared Sub ReadNDBStationsEditFile()
        Use("ndbstations.dat", True)
        Station.Populate_NDB_Data()
    End Sub

    ''' <summary>
    ''' The backup has just been taken from the simulator's file, which stays in use.
    ''' </summary>
    Public Shared Sub ReadwxmappingFile()
    End Sub

    ''' <summary>
    ''' The user's edited physical stations go into the simulator's Weather folder.
    ''' </summary>
    Public Shared Sub ReadwxmappingEditFile()
        Dim simdir As String = ASA_FilesClass.GetFSPath(False)
        Dim edits As String = ASAAppData & "\StationsEdits\" & fsVersion & "\wxmapping.bin"
        If simdir <> "NONE" AndAlso File.Exists(edits) Then File.Copy(edits, simdir & "Weather\wxmapping.bin", True)
    End Sub

    Public Shared Sub VerifyWxMapping()
        If ASA_FilesClass.GetFSPath(False) <> "NONE" Then ASA_FilesDB.Verify_FS_wxmapping_File()
    End Sub
End Class

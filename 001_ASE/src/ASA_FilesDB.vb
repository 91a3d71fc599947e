' Keeps the FS weather station files in line with the loaded station index, and loads and saves
' weather snapshot files. Verify_FS_wxmapping_File replaces an undersized wxmapping.bin with the
' copy kept under the application path. Save_FS_Database_Files counts the non-runway stations in
' WorldData.Station.IndexedStationData and rewrites wxstationlist.bin at four bytes per station
' whenever its length disagrees, first showing a modal warning for as long as a process named for
' ASA_Data.fsVersion is running. Load_Weather_File and Save_Weather_File pass files to the
' compressed readers and writers in ASA_WxDownload, and the three folder functions return paths
' ending in a backslash.
Option Strict Off
Option Explicit On 
Imports System.IO
Imports System.Runtime.InteropServices
Imports WorldData
Imports PeldaTo
Imports PeldaTo.DraroFen_Logging

Public Class ASA_FilesDB

    ''' <summary>
    ''' Copies the wxmapping.bin kept under ASAAppPath\SimConnectFiles over the installed one when
    ''' the installed file exists but is shorter than 400000 bytes, and logs the restore; a
    ''' 350000-byte file is overwritten, while a missing file is left alone.
    ''' </summary>
    Public Shared Sub Verify_FS_wxmapping_File()

        Dim bVerify As Boolean
        Dim sFSRoot As String
        Dim sweatherBinFile As String
        Dim fWeatherBin As FileInfo

        'Ensure wxmapping.bin file is ok...
        sFSRoot = ASA_FilesClass.GetFSPath(False)
        ' No separator is inserted here, so the path is right only when the GetFSPath result
        ' already ends in a backslash.
        sweatherBinFile = sFSRoot & "Weather\wxmapping.bin"
        ' A missing mapping file is skipped here, because FileInfo.Length throws on a missing
        ' file.
        fWeatherBin = New FileInfo(sweatherBinFile)
        If fWeatherBin.Exists AndAlso fWeatherBin.Length < 400000 Then
            'Original file corrupt from fs2000-2004 bug
            FileCopy(ASA_Data.ASAAppPath & "\SimConnectFiles\wxmapping.bin", sweatherBinFile)
            Call LogMessage(ASA_Data.ASAAppData, "Restored Corrupt wxmapping.bin file: ", "ASE_Log.txt", False, True)
        End If

        bVerify = False
        ' Only slot 1 is tested; when it holds no station array the index is treated as not loaded
        ' and the method ends after the size check.
        If WorldData.Station.IndexedStationData(1).StationData Is Nothing Then
            Exit Sub
        End If
        If bVerify Then
            Dim bContinue As Boolean
            Dim Processes(), _Process As Process
            Dim Proceed As Boolean
            Dim NoGo As Boolean

            'Ask the user to close FS if it's running...
            bContinue = True
            NoGo = False
            While bContinue
                Try
                    Dim x As New Process
                    Processes = Process.GetProcesses()
                    Proceed = False
                    For Each _Process In Processes
                        Select Case ASA_Data.fsVersion
                            Case "FSX"
                                If _Process.ProcessName = "fsx" Then
                                    Dim UtilMsg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                    UtilMsg.StartPosition = FormStartPosition.CenterScreen
                                    UtilMsg.Message = "FSX station database files must be modified.  Please close FSX first and press OK to continue."
                                    UtilMsg.Title = "Warning!"
                                    UtilMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                                    UtilMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
                                    Proceed = True
                                    NoGo = True
                                    UtilMsg.ShowDialog()
                                    UtilMsg.Close()
                                    UtilMsg.Dispose()
                                    Exit For
                                End If
                            Case "FS9"
                                If _Process.ProcessName = "fs9" Then
                                    Dim UtilMsg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                    UtilMsg.StartPosition = FormStartPosition.CenterScreen
                                    UtilMsg.Message = "FS9 station database files must be modified.  Please close FS9 first and press OK to continue."
                                    UtilMsg.Title = "Warning!"
                                    UtilMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                                    UtilMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
                                    Proceed = True
                                    NoGo = True
                                    UtilMsg.ShowDialog()
                                    UtilMsg.Close()
                                    UtilMsg.Dispose()
                                    Exit For
                                End If
                        End Select
                    Next
                    If Proceed = True Then
                        bContinue = True
                    Else
                        bContinue = False
                    End If
                Catch ex As Exception
                    bContinue = False
                End Try
            End While

            Call LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FSX", "FSX", "FS9") & " station mapping file being modified...", "ASE_Log.txt", False, True)

            If Not ASA_SimEvents.mConnect Is Nothing Then
                'Rebuild wxmapping.bin from the indexed station data
                Dim fsRoot As String
                Dim wxmappingfile As String
                Dim fWeatherMapping As Integer
                Dim wxStation As String
                Dim Lat As Single
                Dim Lon As Single
                Dim Elev As Single
                Dim Ref As String
                'Verify FS path
                fsRoot = ASA_FilesClass.GetFSPath(False)
                wxmappingfile = fsRoot & "Weather\wxmapping.bin"
                If fsRoot Is Nothing Or fsRoot = "NONE" Or Dir(wxmappingfile) = "" Then
                    Call LogMessage(ASA_Data.ASAAppData, "Could not access FS weather mapping file: " & wxmappingfile, "ASE_Log.txt", False, True)
                    Exit Sub
                Else
                    fWeatherMapping = FreeFile()
                    If Dir(wxmappingfile) <> "" Then
                        Kill(wxmappingfile)
                    End If
                    Dim fsWX As FileStream
                    Dim bwWX As BinaryWriter
                    ' The old file is deleted just before, because FileMode.CreateNew throws when
                    ' the file already exists.
                    fsWX = New FileStream(wxmappingfile, FileMode.CreateNew)
                    bwWX = New BinaryWriter(fsWX)
                    For wxType As Integer = 0 To 146
                        If Not WorldData.Station.IndexedStationData(wxType).StationData Is Nothing Then
                            For x As Int64 = 0 To UBound(WorldData.Station.IndexedStationData(wxType).StationData)
                                ' In FS9 mode every station whose ID lacks a leading "$" is
                                ' written; in either mode stations of type ICAO are written as
                                ' well, whatever their prefix.
                                If ((WorldData.Station.IndexedStationData(wxType).StationData(x).ICAOID.StartsWith("$") = False And ASA_Data.fsVersion = "FS9") Or WorldData.Station.IndexedStationData(wxType).StationData(x).StationType = Station.StationTypes.ICAO) Then
                                    wxStation = WorldData.Station.IndexedStationData(wxType).StationData(x).ICAOID
                                    ' A leading "$" is swapped for "9", so "$ABC" is written as
                                    ' "9ABC".
                                    If wxStation.StartsWith("$") Then wxStation = "9" & wxStation.Substring(1)
                                    Lat = WorldData.Station.IndexedStationData(wxType).StationData(x).Latitude
                                    Lon = WorldData.Station.IndexedStationData(wxType).StationData(x).Longitude
                                    Elev = WorldData.Station.IndexedStationData(wxType).StationData(x).ElevationM
                                    Ref = WorldData.Station.IndexedStationData(wxType).StationData(x).Name
                                    ' Negative longitudes are moved into the 0 to 360 range: -75.5
                                    ' becomes 284.5.
                                    If Lon < 0 Then Lon = 360 + Lon

                                    ' Each record starts with four ID bytes, and a three-character
                                    ' ID is padded with "Z", so "ABC" is written as A, B, C, Z.
                                    bwWX.Write(CByte(Asc(Mid$(wxStation, 1, 1))))
                                    bwWX.Write(CByte(Asc(Mid$(wxStation, 2, 1))))
                                    bwWX.Write(CByte(Asc(Mid$(wxStation, 3, 1))))
                                    If Len(wxStation) = 4 Then
                                        bwWX.Write(CByte(Asc(Mid$(wxStation, 4, 1))))
                                    Else
                                        bwWX.Write(CByte(Asc("Z")))
                                    End If
                                    ' BinaryWriter writes each Single as four bytes, giving
                                    ' latitude, longitude and elevation in metres in that order.
                                    bwWX.Write(Lat)
                                    bwWX.Write(Lon)
                                    bwWX.Write(Elev)
                                    ' The name follows as a one-byte length and one byte per
                                    ' character, so a record for the name "ALPHA" takes 4 + 12 + 1
                                    ' + 5 = 22 bytes.
                                    bwWX.Write(CByte(Len(Ref)))
                                    For y As Integer = 1 To Len(Ref)
                                        bwWX.Write(CByte(Asc(Mid$(Ref, y, 1))))
                                    Next y

                                End If
                            Next x
                        End If
                    Next wxType
                    bwWX.Close()
                    fsWX.Close()
                    Call LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FSX", "FSX", "FS9") & " station mapping file properly modified", "ASE_Log.txt", False, True)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds wxstationlist.bin in the FS private data folder from the station index, but only
    ''' when both that file and wxmapping.bin already exist and the list's length differs from the
    ''' expected size.
    ''' </summary>
    Public Shared Sub Save_FS_Database_Files()
        Try
            If Not ASA_SimEvents.mConnect Is Nothing Or True Then
                Dim fsRoot As String
                Dim wxstationListFile As String
                Dim wxmappingfile As String
                Dim fsPD As String
                Dim fWeatherStations As FileStream
                Dim bwWxStationList As BinaryWriter
                'Verify FS path
                fsRoot = ASA_FilesClass.GetFSPath(False)
                wxmappingfile = fsRoot & "Weather\wxmapping.bin"
                ' Without a reachable mapping file the station list is left untouched as well.
                If fsRoot Is Nothing Or fsRoot = "NONE" Or Dir(wxmappingfile) = "" Then
                    Call LogMessage(ASA_Data.ASAAppData, "Could not access FS weather mapping file: " & wxmappingfile, "ASE_Log.txt", False, True)
                    Exit Sub
                End If

                ' As with the root path, the file name is appended with no separator, so the
                ' private data path must end in a backslash.
                fsPD = ASA_FilesClass.GetFSPrivateDataPath(False)
                wxstationListFile = fsPD & "wxstationlist.bin"
                If fsPD Is Nothing Or fsPD = "NONE" Or Dir(wxstationListFile) = "" Then
                    Call LogMessage(ASA_Data.ASAAppData, "Could not access FS weather list file: " & wxstationListFile, "ASE_Log.txt", True, True)
                    Exit Sub
                End If

                Dim fiWeatherStations As FileInfo
                Dim WX_ID As Object
                Dim nStations As Integer
                fiWeatherStations = New FileInfo(wxstationListFile)

                'also generates the list of station, since it tends to get corrupted...
                nStations = 0
                For wxType As Integer = 0 To 146
                    If Not WorldData.Station.IndexedStationData(wxType).StationData Is Nothing Then
                        For x As Int64 = 0 To UBound(WorldData.Station.IndexedStationData(wxType).StationData)
                            If WorldData.Station.IndexedStationData(wxType).StationData(x).StationType <> Station.StationTypes.Runway Then nStations = nStations + 1
                        Next x
                    End If
                Next wxType

                ' Each list entry is exactly four bytes, so 10000 non-runway stations call for a
                ' 40000-byte file; any other length, larger or smaller, triggers a rewrite.
                If fiWeatherStations.Length = (nStations * 4) Then
                    Call LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FSX", "FSX", "FS9") & " station list file verified OK, no update needed", "ASE_Log.txt", True, True)
                    Exit Sub
                End If

                Dim bContinue As Boolean
                Dim Processes(), _Process As Process
                Dim Proceed As Boolean
                Dim NoGo As Boolean

                'Ask the user to close FS if it's running...
                bContinue = True
                NoGo = False
                ' Each pass rescans every running process. A name match for the current fsVersion
                ' shows one modal warning, Exit For ends that scan and Proceed forces another
                ' pass, so the loop finishes only when a scan finds no match or GetProcesses
                ' throws. NoGo stays True once any warning has been shown.
                While bContinue
                    Try
                        Dim x As New Process
                        Processes = Process.GetProcesses()
                        Proceed = False
                        For Each _Process In Processes
                            Select Case ASA_Data.fsVersion
                                Case "FSX"
                                    If _Process.ProcessName = "fsx" Then
                                        Dim UtilMsg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                        UtilMsg.StartPosition = FormStartPosition.CenterScreen
                                        UtilMsg.Message = "FSX station database files must be modified.  Please close FSX first and press OK to continue."
                                        UtilMsg.Title = "Warning!"
                                        UtilMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                                        UtilMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
                                        Proceed = True
                                        NoGo = True
                                        UtilMsg.ShowDialog()
                                        UtilMsg.Close()
                                        UtilMsg.Dispose()
                                        Exit For
                                    End If
                                Case "FS9"
                                    If _Process.ProcessName = "fs9" Then
                                        Dim UtilMsg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                        UtilMsg.StartPosition = FormStartPosition.CenterScreen
                                        UtilMsg.Message = "FS9 station database files must be modified.  Please close FS9 first and press OK to continue."
                                        UtilMsg.Title = "Warning!"
                                        UtilMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                                        UtilMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
                                        Proceed = True
                                        NoGo = True
                                        UtilMsg.ShowDialog()
                                        UtilMsg.Close()
                                        UtilMsg.Dispose()
                                        Exit For
                                    End If
                            End Select
                        Next
                        If Proceed = True Then
                            bContinue = True
                        Else
                            bContinue = False
                        End If
                    Catch ex As Exception
                        bContinue = False
                    End Try
                End While

                ' The old file is removed first because FileMode.CreateNew throws when the file
                ' already exists.
                If Dir(wxstationListFile) <> "" Then
                    Kill(wxstationListFile)
                End If
            
                fWeatherStations = New FileStream(wxstationListFile, FileMode.CreateNew)
                bwWxStationList = New BinaryWriter(fWeatherStations)
                ' WX_ID is an Object, so StartsWith, Substring and Length are bound at run time,
                ' which Option Strict Off allows.
                WX_ID = Nothing
                For wxType As Integer = 0 To 146
                    If Not WorldData.Station.IndexedStationData(wxType).StationData Is Nothing Then
                        For x As Int64 = 0 To UBound(WorldData.Station.IndexedStationData(wxType).StationData)
                            If WorldData.Station.IndexedStationData(wxType).StationData(x).StationType <> Station.StationTypes.Runway Then
                                WX_ID = WorldData.Station.IndexedStationData(wxType).StationData(x).ICAOID
                                ' A leading "$" becomes "9", and each ID goes out as four bytes
                                ' with "Z" padding a three-character ID, which is what the
                                ' four-bytes-per-station size check expects.
                                If WX_ID.StartsWith("$") Then WX_ID = "9" & WX_ID.Substring(1)
                                bwWxStationList.Write(CByte(Asc(Mid$(WX_ID, 1, 1))))
                                bwWxStationList.Write(CByte(Asc(Mid$(WX_ID, 2, 1))))
                                bwWxStationList.Write(CByte(Asc(Mid$(WX_ID, 3, 1))))
                                If WX_ID.Length = 4 Then
                                    bwWxStationList.Write(CByte(Asc(Mid$(WX_ID, 4, 1))))
                                Else
                                    bwWxStationList.Write(CByte(Asc("Z")))
                                End If
                            End If
                        Next x
                    End If
                Next wxType
                bwWxStationList.Close()
                fWeatherStations.Close()
                Call LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FSX", "FSX", "FS9") & " wx station list file updated", "ASE_Log.txt", False, True)
                ' The restart notice appears only when the user was asked to close FS during this
                ' call.
                If NoGo Then
                    Dim UtilMsg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    UtilMsg.StartPosition = FormStartPosition.CenterScreen
                    UtilMsg.Message = IIf(ASA_Data.fsVersion = "FSX", "FSX", "FS9") & " station database files have been modified.  You can now restart " & IIf(ASA_Data.fsVersion = "FSX", "FSX", "FS9") & " at any time!"
                    UtilMsg.Title = "Ok to Restart"
                    UtilMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                    UtilMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
                    UtilMsg.ShowDialog()
                    UtilMsg.Close()
                    UtilMsg.Dispose()
                End If
            End If
        Catch ex As Exception
            ' Errors from the station scan, the file writes or the dialogs all land here; the
            ' message is logged and the method returns without rethrowing.
            Call LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FSX", "FSX", "FS9") & " station database update error: " & ex.Message, "ASE_Log.txt", False, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Returns False when the file is absent or the compressed loader yields Nothing. On success it
    ''' turns off the AutomaticDownloads option, parses the bytes into the weather store, logs the
    ''' load and returns True. The weather is refreshed at once only when offloadtoggle is False and
    ''' StartedInject is True.
    ''' </summary>
    Public Shared Function Load_Weather_File(ByVal wxfile As String) As Boolean
        If Dir(wxfile) <> "" Then
            Dim wxArray() As Byte = ASA_WxDownload.LoadFileBinaryCompressed_Bytearr(wxfile)
            If Not wxArray Is Nothing Then
                ASA_Data.ASAOptions.SetOption("AutomaticDownloads", False)
                ASA_WxDownload.Parse_and_Store_ByteArr(wxArray)
                Call LogMessage(ASA_Data.ASAAppData, "Weather file loaded: " & wxfile, "ASE_Log.txt", False, True)
                If ASA_Data.offloadtoggle = False And ASA_Data.StartedInject = True Then
                    Call ASA_Synthesis.RefreshWx(False)
                End If
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Does nothing, and shows no dialog, when slot 104 of the point data index is empty. Otherwise
    ''' a modeless progress dialog stays up while the current weather is written compressed to
    ''' wxfile, and it is closed after the save has been logged.
    ''' </summary>
    Public Shared Sub Save_Weather_File(ByVal wxfile As String)
        If WorldData.Weather.IndexedPointData(104).PointData Is Nothing Then Exit Sub
        Dim UtilMsg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
        UtilMsg.StartPosition = FormStartPosition.CenterScreen
        UtilMsg.Message = "Please wait while weather is saved..."
        UtilMsg.Title = "Saving"
        UtilMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.None
        UtilMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgProgress
        UtilMsg.ProgressStyle = True
        ' Show is modeless and the save runs on this same thread, so Update and Refresh paint the
        ' dialog before the blocking call starts.
        UtilMsg.Show()
        UtilMsg.Update()
        UtilMsg.Refresh()
        ASA_WxDownload.SaveFileBinaryCompressed_ByteArr_CurrentWx(wxfile)
        Call LogMessage(ASA_Data.ASAAppData, "Weather file saved: " & wxfile, "ASE_Log.txt", False, True)
        UtilMsg.Close()
        UtilMsg.Dispose()
    End Sub

    ''' <summary>
    ''' Joins the user's roaming application data path and a fixed ASE subfolder, adding a backslash
    ''' where the base lacks one. The folder itself is neither checked nor created, and any
    ''' exception returns Nothing.
    ''' </summary>
    Public Shared Function Get_ASA_AppData_Folder() As String
        Try
            Dim appDataFolder As String
            appDataFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            If Not appDataFolder.EndsWith("\") Then appDataFolder = appDataFolder & "\"
            appDataFolder = appDataFolder & "DraroFen\ASE\"
            'Dir$ needs trailing "\" on path/foldername
            Return appDataFolder
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Built the same way as Get_ASA_AppData_Folder with a Weather segment appended, so the two
    ''' results differ only by that last folder.
    ''' </summary>
    Public Shared Function Get_ASA_Weather_Folder() As String
        Try
            Dim wxFolder As String
            wxFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            If Not wxFolder.EndsWith("\") Then wxFolder = wxFolder & "\"
            wxFolder = wxFolder & "DraroFen\ASE\Weather\"
            'Dir$ needs trailing "\" on path/foldername
            Return wxFolder
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the folder recorded in the Install_Path value of the current user's XGraphics key,
    ''' but only when XGraphicsEngine.exe is present there; otherwise it returns Nothing.
    ''' </summary>
    Public Shared Function Get_XGraphics_Folder() As String
        Try
            Dim reg As Microsoft.Win32.RegistryKey
            Dim xgFolder As String
            Try
                ' When the key is absent, OpenSubKey returns Nothing, so GetValue throws and the
                ' inner catch sets "NONE". That becomes "NONE\", and unless that relative folder
                ' holds the executable, Dir returns "" and the function returns Nothing.
                reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\DraroFen\XGraphics", False)
                'current install location in HKCU
                xgFolder = CType(reg.GetValue("Install_Path", "NONE"), String)
                reg.Close()
            Catch ex As Exception
                xgFolder = "NONE"
            End Try
            If Not xgFolder.EndsWith("\") Then xgFolder = xgFolder & "\"
            If Dir(xgFolder & "XGraphicsEngine.exe") = "" Then Return Nothing
            Return xgFolder
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class

' Builds a spoken weather report as an ordered list of WAV clip paths and plays the clips one
' after another on a separate thread. CreateATISScript finds a voice folder, empties the list and
' appends clips for the station letters, information letter, time, wind, visibility, clouds,
' precipitation, thunderstorms, temperature, dewpoint and altimeter, speaking most numbers one
' digit per clip. PlayScript then hands ScriptList to ScriptPlayThread. The inprog flag is shared
' by both paths: while it is set, no script is rebuilt and no second playback starts. GO_Atis and
' GO_Dest pick a station, fetch its interpolated weather, then build and play.
Imports System.Media
Public Class ASA_Voice
    ''' <summary>
    ''' Set by PlayScript before the playback thread starts and cleared by that thread when it
    ''' finishes or aborts.
    ''' </summary>
    Public inprog As Boolean = False
    Public myPlayer As New SoundPlayer
    Public ScriptList() As String
    ''' <summary>
    ''' Checked only between clips, so a request takes effect once the clip now playing ends; the
    ''' thread resets it afterwards.
    ''' </summary>
    Public ForceAbort As Boolean = False
    ''' <summary>
    ''' Spoken as a lowercase letter clip through Chr(96 + code), so 1 gives "a.wav" and 2 gives
    ''' "b.wav".
    ''' </summary>
    Public CurrentATISCODE As Integer = 1

    ''' <summary>
    ''' Number of the Voice subfolder to use, so the default 0 reads from Voice\Voice0\.
    ''' </summary>
    Public CurrentVoice As Integer = 0
    Private rn As New Random

    ''' <summary>
    ''' Appends one clip path, growing the array by exactly one slot each time. A file that does not
    ''' exist is logged and skipped, so the spoken report simply leaves that word out rather than
    ''' failing.
    ''' </summary>
    Private Sub AddToScriptList(ByVal wavname As String)
        If Dir(wavname) = "" Then
            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Cannot add to voice script list as file cannot be found: " & wavname, "ASE_Log.txt", False, True)
            Exit Sub
        End If
        If ScriptList Is Nothing Then
            ' The first clip after a clear creates a one-element array, index 0.
            ReDim ScriptList(0)
        Else
            ReDim Preserve ScriptList(0 To UBound(ScriptList) + 1)
        End If
        ScriptList(UBound(ScriptList)) = wavname
    End Sub
    Private Sub ClearScriptList()
        ScriptList = Nothing
    End Sub
    ''' <summary>
    ''' Returns at once if a playback is already running, so overlapping calls are ignored rather
    ''' than queued.
    ''' </summary>
    Public Sub PlayScript()
        If inprog = True Then Exit Sub
        If ScriptList Is Nothing Then
            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Cannot play voice script: No script list populated", "ASE_Log.txt", False, True)
            Exit Sub
        End If
        ' Set here, before the thread exists, so a second call arriving before the thread runs is
        ' still turned away.
        inprog = True
        Dim voicethread As New Threading.Thread(AddressOf ScriptPlayThread)
        voicethread.Start()
    End Sub
    Private Sub ScriptPlayThread()
        If ScriptList Is Nothing Then
            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Cannot play empty voice script!", "ASE_Log.txt", False, True)
            inprog = False
            Exit Sub
        End If
        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Starting voice script playback...", "ASE_Log.txt", False, True)
        If ScriptList Is Nothing Then
            inprog = False
            Exit Sub
        End If
        inprog = True
        ' PlaySync blocks this thread until each clip ends, which keeps the clips strictly in list
        ' order without overlap.
        For i = 0 To UBound(ScriptList)
            If ForceAbort = True Then
                myPlayer.Stop()
                inprog = False
                ForceAbort = False
                Exit Sub
            End If
            myPlayer.SoundLocation = ScriptList(i)
            myPlayer.Load()
            myPlayer.PlaySync()
        Next
        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Voice script playback complete", "ASE_Log.txt", False, True)
        ForceAbort = False
        inprog = False
    End Sub

    ''' <summary>
    ''' For forcenum 2 this gives ASAAppPath\Voice\Voice2\ with a trailing backslash, so callers
    ''' append bare file names. Returns Nothing if that directory is absent.
    ''' </summary>
    Private Function GetVoiceFolder(ByVal forcenum As Integer) As String
        Dim voicedir As String = ASA_Data.ASAAppPath & "\Voice\Voice" & forcenum.ToString("0") & "\"
        If Dir(voicedir, FileAttribute.Directory) = "" Then
            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Could not locate voice folder: " & voicedir, "ASE_Log.txt", False, True)
            Return Nothing
        End If
        Return voicedir
    End Function
    ''' <summary>
    ''' Fills ScriptList in spoken order but does not play it; PlayScript must be called afterwards.
    ''' Any early return leaves the list empty or, while playing, untouched.
    ''' </summary>
    Public Sub CreateATISScript(ByVal inwx As WorldData.Weather.WeatherType, Optional ByVal voicenum As Integer = 0)
        Dim voicedir As String = GetVoiceFolder(voicenum)
        If voicedir Is Nothing Then
            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Cannot create ATIS script as no voice folder found...", "ASE_Log.txt", False, True)
            ' Clearing only when idle means a following PlayScript logs that no list exists
            ' instead of replaying an old report.
            If inprog = False Then ClearScriptList()
            Exit Sub
        End If

        ' The folder check runs before this guard, so a missing folder is logged even during
        ' playback, but the list being played is never replaced.
        If inprog = True Then Exit Sub
        ClearScriptList()
        ' Returning here after the clear leaves an empty list, so PlayScript will refuse to play.
        If inwx.ICAOID Is Nothing Then Exit Sub
        If inwx.Layers Is Nothing Then Exit Sub
        ' The letter clips are named in lowercase, as the information letter below asks for them.
        For i = 1 To inwx.ICAOID.Length
            AddToScriptList(voicedir & inwx.ICAOID.Substring(i - 1, 1).ToLower() & ".wav")
        Next
        AddToScriptList(voicedir + "information.wav")
        AddToScriptList(voicedir & Chr(96 + CurrentATISCODE) & ".wav")

        ' Hours and minutes are padded to two digits each, so 09:05 becomes "0905" and is read as
        ' 0, 9, 0, 5.
        Dim ZuluStr As String = inwx.ZuluValidTime.Hour.ToString("00") & inwx.ZuluValidTime.Minute.ToString("00")
        For j = 1 To ZuluStr.Length
            AddToScriptList(voicedir & ZuluStr.Substring(j - 1, 1) & ".wav")
        Next
        AddToScriptList(voicedir & "z.wav")

        AddToScriptList(voicedir + "weather.wav")
        'START WIND

        AddToScriptList(voicedir + "wind.wav")
        ' Only the first layer supplies the surface wind; speeds below 3 knots are read as calm
        ' with no direction or speed.
        If inwx.Layers(0).SpeedKT < 3 Then
            AddToScriptList(voicedir + "calm.wav")
        Else
            Dim curstation As WorldData.Station.StationStruct = WorldData.Station.StationLookup(inwx.ICAOID, False)
            ' The true direction minus the value getMagVar returns for the station's position. For
            ' example 5 minus 10 gives -5, which the next lines wrap to 355 and read as 3, 5, 5.
            Dim wdir As Integer = inwx.Layers(0).DirectionT - AvMath.MagVarClass.getMagVar(curstation.Latitude, curstation.Longitude, ASA_Data.WMMObject.LineArray, ASA_Data.ASAAppData)
            'Make sure we keep this a heading
            If wdir < 0 Then wdir += 360
            If wdir > 359 Then wdir -= 360
            ' Padded to three digits so 90 is read as 0, 9, 0.
            Dim Strwindd As String = wdir.ToString("000")
            For j = 1 To Strwindd.Length
                AddToScriptList(voicedir & Strwindd.Substring(j - 1, 1) & ".wav")
            Next

            AddToScriptList(voicedir + "at.wav")
            Dim wstr As String = inwx.Layers(0).SpeedKT.ToString("0")
            For j = 1 To wstr.Length
                AddToScriptList(voicedir & wstr.Substring(j - 1, 1) & ".wav")
            Next

            If inwx.Layers(0).GustingToKT > 0 Then
                AddToScriptList(voicedir + "gusting.wav")
                Dim Strwindg As String = inwx.Layers(0).GustingToKT.ToString("0")
                For j = 1 To Strwindg.Length
                    AddToScriptList(voicedir & Strwindg.Substring(j - 1, 1) & ".wav")
                Next

            End If
        End If

        'END WIND

        'START VIS
        AddToScriptList(voicedir + "vis.wav")
        ' Bands run from each lower bound to just under the next, so 0.3 reads as vis14. Values
        ' with no band, such as 1.1, 3.7 or 0.9995, fall to Case Else.
        Select Case inwx.VisibilitySM
            Case Is < 0.125 : AddToScriptList(voicedir + "viszero.wav")
            Case 0.125 To 0.249 : AddToScriptList(voicedir + "vis18.wav")
            Case 0.25 To 0.499 : AddToScriptList(voicedir + "vis14.wav")
            Case 0.5 To 0.749 : AddToScriptList(voicedir + "vis12.wav")
            Case 0.75 To 0.999 : AddToScriptList(voicedir + "vis34.wav")
            Case 1.25 To 1.499 : AddToScriptList(voicedir + "vis114.wav")
            Case 1.5 To 1.749 : AddToScriptList(voicedir + "vis112.wav")
            Case 1.75 To 1.999 : AddToScriptList(voicedir + "vis134.wav")
            Case 2.25 To 2.499 : AddToScriptList(voicedir + "vis214.wav")
            Case 2.5 To 2.999 : AddToScriptList(voicedir + "vis212.wav")
            Case Else
                ' CInt rounds, so 1.1 reads as 1 and 3.7 as 4; anything above 10 is read as 10.
                Dim visi As Integer = CInt(inwx.VisibilitySM)
                If visi > 10 Then visi = 10
                Dim visstr As String = visi.ToString("0")
                For j = 1 To visstr.Length
                    AddToScriptList(voicedir & visstr.Substring(j - 1, 1) & ".wav")
                Next

        End Select
        'END VIS

        'START CLOUDS
        If inwx.Clouds Is Nothing Then
            AddToScriptList(voicedir + "clear.wav")
        Else
            AddToScriptList(voicedir + "sky.wav")
            For i = 0 To UBound(inwx.Clouds)
                ' Coverage above 4 is announced as a ceiling and below 3 as few, before the base
                ' height; 3 to 8 also add a coverage word after it.
                If inwx.Clouds(i).Coverage > 4 Then AddToScriptList(voicedir + "ceiling.wav")
                If inwx.Clouds(i).Coverage < 3 Then AddToScriptList(voicedir + "few.wav")
                ' The base is given in hundreds of feet. For 2500 the string is "25", read as 2,
                ' thousand, 5, hundred. For 3000 it is "30", read as 3, thousand, with the
                ' trailing zero and its hundred left out. For 12000 it is "120", read as 1, 2,
                ' thousand.
                Dim strbasealt As String = (inwx.Clouds(i).BaseAltitudeFT / 100).ToString("0")
                For j = 1 To strbasealt.Length
                    If Not (strbasealt.Length - j = 0 And strbasealt.Substring(j - 1, 1) = "0") Then
                        'never use this main description for zeros
                        AddToScriptList(voicedir & strbasealt.Substring(j - 1, 1) & ".wav")
                        If strbasealt.Length - j = 1 Then AddToScriptList(voicedir + "thousand.wav")
                        If strbasealt.Length - j = 0 Then AddToScriptList(voicedir + "hundred.wav")
                    End If
                Next

                Select Case inwx.Clouds(i).Coverage
                    Case 3, 4
                        AddToScriptList(voicedir + "scattered.wav")
                    Case 5, 6, 7
                        AddToScriptList(voicedir + "broken.wav")
                    Case 8
                        AddToScriptList(voicedir + "overcast.wav")
                End Select
            Next
        End If
        'END CLOUDS

        'START RAIN
        If inwx.PrecipType > 0 Then
            ' The intensity word comes before the precipitation type; a rate or type outside the
            ' listed cases adds no clip.
            Select Case inwx.PrecipRate
                Case 1
                    AddToScriptList(voicedir + "light.wav")
                Case 2, 3
                    AddToScriptList(voicedir + "moderate.wav")
                Case 4
                    AddToScriptList(voicedir + "heavy.wav")
            End Select
            Select Case inwx.PrecipType
                Case 1
                    AddToScriptList(voicedir + "rain.wav")
                Case 2
                    AddToScriptList(voicedir + "snow.wav")
            End Select
        End If
        'END RAIN

        'START THUNDERSTORMS
        If inwx.ThunderStorms = True Then
            AddToScriptList(voicedir + "thunderstorms.wav")
        End If
        'END THUNDERSTORMS

        'START TEMP
        AddToScriptList(voicedir + "temp.wav")
        ' The sign is spoken as its own clip and the minus character is stripped, so -5 reads as
        ' minus, 5.
        If inwx.Layers(0).Temperature < 0 Then AddToScriptList(voicedir + "minus.wav")
        Dim strtemp As String = inwx.Layers(0).Temperature.ToString("0")
        If strtemp.StartsWith("-") Then strtemp = strtemp.Substring(1)
        For j = 1 To strtemp.Length
            AddToScriptList(voicedir & strtemp.Substring(j - 1, 1) & ".wav")
        Next

        'END TEMP

        'START DEW
        AddToScriptList(voicedir + "dewpoint.wav")
        If inwx.Layers(0).Dewpoint < 0 Then AddToScriptList(voicedir + "minus.wav")
        Dim strdew As String = inwx.Layers(0).Dewpoint.ToString("0")
        If strdew.StartsWith("-") Then strdew = strdew.Substring(1)
        For j = 1 To strdew.Length
            AddToScriptList(voicedir & strdew.Substring(j - 1, 1) & ".wav")
        Next

        'END DEW

        'START ALTIM
        Dim QNHstr As String = Nothing
        ' As QNH the value is padded to four digits, so 998 reads as 0, 9, 9, 8. Otherwise it is
        ' converted to inches, formatted with two decimals and the point removed, so 29.92 reads
        ' as 2, 9, 9, 2.
        If inwx.AltimeterReportingAsQNH = True Then
            AddToScriptList(voicedir + "qnh.wav")
            QNHstr = inwx.AltimeterQNH.ToString("0000")
        Else
            AddToScriptList(voicedir + "altimeter.wav")
            QNHstr = AvMath.Conversion.MillibarsToInches(inwx.AltimeterQNH).ToString("00.00")
            QNHstr = Replace(QNHstr, ".", "")
        End If
        For j = 1 To QNHstr.Length
            AddToScriptList(voicedir & QNHstr.Substring(j - 1, 1) & ".wav")
        Next

        'END ALTIM

        AddToScriptList(voicedir + "advise.wav")
        ' The same information letter used near the start closes the report.
        AddToScriptList(voicedir & Chr(96 + CurrentATISCODE) & ".wav")


    End Sub
    ''' <summary>
    ''' Speaks the report for the closest station only when the VoiceATIS option is on and a closest
    ''' station is known.
    ''' </summary>
    Public Sub GO_Atis()
        If ASA_Data.ASAOptions("VoiceATIS") = True AndAlso WorldData.Station.ClosestStations.Closest.ICAOID IsNot Nothing Then
            Dim Tstation As WorldData.Station.StationStruct = WorldData.Station.StationLookup(WorldData.Station.ClosestStations.Closest.ICAOID, False)
            CreateATISScript(ASA_Interpolation.GetInterpolatedWx(Tstation.Latitude, Tstation.Longitude, 0, False, Tstation.ICAOID, False, True, False), CurrentVoice)
            PlayScript()
        End If
    End Sub
    ''' <summary>
    ''' Speaks the report for the flight plan's destination; unlike GO_Atis it does not check the
    ''' VoiceATIS option.
    ''' </summary>
    Public Sub GO_Dest()
        Dim tFP As User_FlightPlan.FlightPlan.FPStruct = User_FlightPlan.FlightPlan.FlightPlanData
        If tFP.Destination.AirportICAO IsNot Nothing Then
            Dim tstation As WorldData.Station.StationStruct = WorldData.Station.StationLookup(tFP.Destination.AirportICAO, False)
            CreateATISScript(ASA_Interpolation.GetInterpolatedWx(tstation.Latitude, tstation.Longitude, 0, False, tstation.ICAOID, False, True, False), CurrentVoice)
            PlayScript()
        End If
    End Sub
End Class

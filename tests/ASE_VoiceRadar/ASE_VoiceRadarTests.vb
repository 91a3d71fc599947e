Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports ASE
Imports WorldData

''' <summary>
''' The voice ATIS thread and the imagery thread's radar gauge image, one pass at a time, with the
''' engine's state set as ASA_Engine leaves it behind the licence check; no key is made.
''' </summary>
<Collection("ASE")>
Public Class ASE_VoiceRadarTests

    Private Shared Sub SetD(ByVal name As String, ByVal value As Object)
        GetType(ASA_Data).GetField(name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).SetValue(Nothing, value)
    End Sub

    ''' <summary>
    ''' The program folder (voice clips, map art), a fresh data folder that is also the simulator's
    ''' private data folder, options, MagVar, and KSEA with the weather of the given METAR.
    ''' </summary>
    Private Shared Function Setup(ByVal metar As String) As String
        SetD("ASAAppPath", ProgramFolder.Prepare())
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ase_vr_" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(dir)
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\DraroFen\ASE")
            k.SetValue("FSXAppDataPath", dir)
        End Using
        SetD("ASAAppData", dir)
        SetD("FS_Connected", True)
        SetD("FS_Latitude", 47.45)
        SetD("FS_Longitude", -122.31)
        ASA_Data.fsVersion = "FSX"
        ASA_Data.autoScaleSize = 1
        ASA_Data.ASAOptions = New ASA_Options(dir & "\Options\", dir & "\ASE.cfg")
        If ASA_Data.WMMObject Is Nothing Then ASA_Data.WMMObject = New WMM(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WMM.COF"), dir)
        User_FlightPlan.FlightPlan.FlightPlanData = Nothing
        Station.AddOrUpdateStation(New Station.StationStruct With {.ICAOID = "KSEA", .Latitude = 47.45F, .Longitude = -122.31F, .Name = "KSEA", .StationType = Station.StationTypes.Airport})
        Station.ClosestStations.Closest.ICAOID = "KSEA"
        Wx(metar)
        Return dir
    End Function

    Private Shared Sub Wx(ByVal metar As String)
        Dim wx As New Weather.WeatherType
        wx.ICAOID = "KSEA"
        wx.SourceStrings.METAR = metar
        Weather.SetPointData(ASA_Decoding.DecodeFromSourceStrings(wx))
        Weather.LastUpdate = Now
    End Sub

    ''' <summary>The clips of the last bulletin, by name, space separated.</summary>
    Private Shared Function Clips() As String
        Return String.Join(" ", ASA_Data.ASAVoice.ScriptList.Select(Function(f) Path.GetFileNameWithoutExtension(f)))
    End Function

    ''' <summary>One voice pass; its playback aborts before the first clip, and is waited for.</summary>
    Private Shared Sub Pass()
        ASA_Data.ASAVoice.ForceAbort = True
        ASA_Engine.Voice_Pass()
        Dim t As Date = Now.AddSeconds(10)
        Do While ASA_Data.ASAVoice.ForceAbort And Now < t
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    <Fact>
    Public Sub ASE_VoiceRadar_Voice_BulletinReadsTheReport()
        Setup("KSEA 151250Z 25015G25KT 3SM BKN008 OVC020 12/10 A2990")
        ASA_Data.ASAOptions.SetOption("VoiceATIS", True)
        ' Playback stops before the first clip (Mono's player never ends without a sound device).
        Pass()
        Dim code As Integer = ASA_Data.ASAVoice.CurrentATISCODE
        Dim letter As String = Chr(96 + code)
        Dim dirM As Integer = (250 - CInt(AvMath.MagVarClass.getMagVar(47.45F, -122.31F, ASA_Data.WMMObject.LineArray, Path.GetTempPath())) + 360) Mod 360
        Dim wind As String = String.Join(" ", dirM.ToString("000").Select(Function(c) c.ToString()))
        Assert.Equal("k s e a information " & letter & " 1 2 5 0 z weather wind " & wind & " at 1 5 gusting 2 5 vis 3 sky ceiling 8 hundred broken ceiling 2 thousand overcast temp 1 2 dewpoint 1 0 altimeter 2 9 9 0 advise " & letter, Clips())

        ' New weather: the next information letter; calm wind, whole-number visibility, clear sky.
        Wx("KSEA 151350Z 00000KT 10SM SKC M02/M05 Q1013")
        Pass()
        letter = Chr(97 + code Mod 26)
        Assert.Equal("k s e a information " & letter & " 1 3 5 0 z weather wind calm vis 1 0 clear temp minus 2 dewpoint minus 5 qnh 1 0 1 3 advise " & letter, Clips())
    End Sub

    <Fact>
    Public Sub ASE_VoiceRadar_Voice_MissingFolderLoggedNothingPlays()
        Dim dir As String = Setup("KSEA 151250Z 00000KT 10SM SKC 12/10 A2990")
        ASA_Data.ASAOptions.SetOption("VoiceATIS", True)
        SetD("ASAAppPath", dir)
        Dim v As New ASA_Voice
        Try
            v.GO_Atis()
        Finally
            SetD("ASAAppPath", ProgramFolder.Prepare())
        End Try
        Assert.Null(v.ScriptList)
        Assert.False(v.inprog)
        Dim log As String = File.ReadAllText(dir & "ASE_Log.txt")
        Assert.Contains("Could not locate voice folder", log)
        Assert.Contains("Cannot play voice script", log)
    End Sub

    <Fact>
    Public Sub ASE_VoiceRadar_Radar_GaugeImageWrittenWithToggleMarks()
        Dim dir As String = Setup("KSEA 151250Z 25015KT 3SM BKN008 12/10 A2990")
        ASA_Data.ASAMapImage = New ASA_Imagery
        ASA_Data.ASAMapImage.Toggle_Stations = True
        ASA_Data.ASAMapImage.Toggle_Airports = False
        ASA_Engine.ImageProc_Pass()
        Using bmp As New Bitmap(New MemoryStream(File.ReadAllBytes(dir & "ASAMapImage.jpg")))
            Assert.Equal(New Size(373, 281), bmp.Size)
            ' The stations mark lit, the airports mark not.
            Dim st As Color = bmp.GetPixel(1, 10)
            Dim ap As Color = bmp.GetPixel(1, 43)
            Assert.True(st.G > 100 And st.R < 60 And st.B < 60, st.ToString())
            Assert.True(ap.G < 60, ap.ToString())
        End Using

        File.Delete(dir & "ASAMapImage.jpg")
        ASA_Data.ASAOptions.SetOption("RadarOutputDisable", True)
        ASA_Engine.ImageProc_Pass()
        Assert.False(File.Exists(dir & "ASAMapImage.jpg"))
    End Sub
End Class

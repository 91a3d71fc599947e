Imports System.IO
Imports System.Reflection
Imports Xunit
Imports ASE
Imports WorldData
Imports FSUIPCSim
Imports Microsoft.FlightSimulator.SimConnect

''' <summary>
''' The engine's threads, one pass at a time, against the FSX and FS9 stand-ins. The engine is set up
''' as ASA_Engine does behind the licence check (options, MagVar, stations, weather, Sim_Main); no key
''' is made.
''' </summary>
<Collection("FSXSim")>
Public Class ASE_EngineTests
    Implements IDisposable

    ''' <summary>The engine state these tests change, put back for the tests that follow.</summary>
    Private ReadOnly mSaved As Object() = Array.ConvertAll(Kept, Function(n) GetD(n))
    Private Shared ReadOnly Kept As String() = {"ASAAppData", "ASAOptions", "fsVersion", "ForcedScanRange", "mMainUI", "mMain", "mOptions", "ASA_ShuttingDown", "ForceShutDown"}

    Private ReadOnly mVars As New Dictionary(Of String, String)(FSXSim.Vars)
    Private ReadOnly mStations As New Dictionary(Of String, Single())(FSXSim.Stations)
    Private ReadOnly mFS9 As Byte() = CType(FS9Sim.Offsets.Clone(), Byte())
    Private ReadOnly mSimWx As String() = {FSXSim.WeatherMode, FSXSim.GlobalMetar}
    Private ReadOnly mCreated As New List(Of String)(FSXSim.CreatedStations)

    Public Sub Dispose() Implements IDisposable.Dispose
        FSXSim.Vars.Clear() : FSXSim.Stations.Clear() : FSXSim.CreatedStations.Clear()
        For Each kv As KeyValuePair(Of String, String) In mVars : FSXSim.Vars(kv.Key) = kv.Value : Next
        For Each kv As KeyValuePair(Of String, Single()) In mStations : FSXSim.Stations(kv.Key) = kv.Value : Next
        FSXSim.CreatedStations.AddRange(mCreated)
        Array.Copy(mFS9, FS9Sim.Offsets, mFS9.Length)
        FSXSim.WeatherMode = mSimWx(0) : FSXSim.GlobalMetar = mSimWx(1)
        For i As Integer = 0 To Kept.Length - 1
            SetD(Kept(i), mSaved(i))
        Next
        If ASA_SimEvents.mConnect IsNot Nothing Then ASA_SimEvents.mConnect.FSClose()
        ASA_SimEvents.mConnect = Nothing
        SetD("FS_Connected", False)
    End Sub

    Private Shared Sub SetD(ByVal name As String, ByVal value As Object)
        GetType(ASA_Data).GetField(name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).SetValue(Nothing, value)
    End Sub

    Private Shared Function GetD(ByVal name As String) As Object
        Return GetType(ASA_Data).GetField(name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing)
    End Function

    ''' <summary>Weather at a station: 12 wind/temperature layers, one scattered layer, a complete METAR.</summary>
    Private Shared Sub StationWx(ByVal id As String, ByVal lat As Single, ByVal lon As Single, ByVal temp As Integer, ByVal dir As Integer, ByVal spd As Integer, ByVal vis As Single)
        Station.AddOrUpdateStation(New Station.StationStruct With {.ICAOID = id, .Latitude = lat, .Longitude = lon, .Name = id, .StationType = Station.StationTypes.Airport})
        Dim wx As New Weather.WeatherType With {.ICAOID = id, .AltimeterQNH = 1013, .VisibilitySM = vis, .LastSourceUpdate = Now}
        ReDim wx.Layers(11)
        For i As Integer = 0 To 11
            wx.Layers(i) = New Weather.LayerType With {.AltitudeFT = i * 3000, .DirectionT = dir, .SpeedKT = spd, .Temperature = temp - 2 * i, .Dewpoint = temp - 2 * i - 5}
        Next
        wx.Clouds = {New Weather.CloudType With {.BaseAltitudeFT = 3000, .ThicknessFT = 2000, .TypeCloud = 8, .Coverage = 4}}
        wx.SourceStrings.METAR = id & " 151200Z " & dir.ToString("000") & spd.ToString("00") & "KT 10SM SCT030 " & temp & "/" & (temp - 5) & " Q1013"
        wx.SourceStrings.METAR_Includes_Altimeter = True : wx.SourceStrings.METAR_Includes_Temperature = True
        wx.SourceStrings.METAR_Includes_Visibility = True : wx.SourceStrings.METAR_Includes_SurfaceWinds = True
        wx.SourceStrings.METAR_Includes_Clouds = True
        Weather.SetPointData(wx)
    End Sub

    Private Shared Sub Place(ByVal lat As Double, ByVal lon As Double)
        FSXSim.Seed("PLANE LATITUDE", lat.ToString(Globalization.CultureInfo.InvariantCulture))
        FSXSim.Seed("PLANE LONGITUDE", lon.ToString(Globalization.CultureInfo.InvariantCulture))
        FS9Sim.Seed("Latitude", lat.ToString(Globalization.CultureInfo.InvariantCulture))
        FS9Sim.Seed("Longitude", lon.ToString(Globalization.CultureInfo.InvariantCulture))
        ' The simulator sends the aircraft's position once a second; the link's timers, started on
        ' this thread where it connected, take it.
        Dim t As Date = Now.AddMilliseconds(1700)
        Do While Now < t
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function Until(ByVal f As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 50
            If f() Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    ''' <summary>
    ''' Four stations at the corners of a box, the southern pair 10 C, 180/10, 10 SM, the northern 20 C,
    ''' 270/30, 2 SM, and the engine connected to the given simulator with the aircraft inside, nearer
    ''' the south.
    ''' </summary>
    Private Shared Function Setup(ByVal version As String, Optional ByVal connect As Boolean = True) As String
        ProgramFolder.Prepare()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ase_eng_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        SetD("ASAAppData", dir)
        SetD("ASA_ShuttingDown", False)
        ASA_Data.ForceShutDown = False
        ASA_Data.fsVersion = version
        ASA_Data.bASASwitchtoGlobal = False
        ASA_Data.ForcedScanRange = 100
        ASA_Data.ASAOptions = New ASA_Options(dir & "/Options/", dir & "/ASE.cfg")
        For Each o As String In {"MaximumUpperVisibilitySM=60", "MaximumVisibilitySM=100", "MinimumVisibilitySM=0", "MaximumSurfaceWindSpeed=100",
                                 "SuppressionRange=300", "MaximumWindShearPercent=0", "MinimumWindShearPercent=0", "WakeTurbulenceStrength=100",
                                 "MaximumUpdraftThermalRate=1000", "MaximumDowndraftRate=0", "UpdateRange=100"}
            ASA_Data.ASAOptions.SetOption(o.Split("="c)(0), o.Split("="c)(1))
        Next
        For Each o As String In {"LocalSuppression", "DisableWindsAloft", "ForceDestinationWeatherZone", "AutomaticDownloads"}
            ASA_Data.ASAOptions.SetOption(o, False)
        Next
        For Each o As String In {"EnableDirectWindControl", "EnableVisibilityGraduation", "CreateVirtualStations", "EnhanceRouteCoverage", "DepictHurricanes"}
            ASA_Data.ASAOptions.SetOption(o, True)
        Next
        If ASA_Data.WMMObject Is Nothing Then ASA_Data.WMMObject = New WMM(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WMM.COF"), dir)
        StationWx("KASW", 40.0F, -100.0F, 10, 180, 10, 10)
        StationWx("KASE", 40.0F, -98.0F, 10, 180, 10, 10)
        StationWx("KANW", 41.0F, -100.0F, 20, 270, 30, 2)
        StationWx("KANE", 41.0F, -98.0F, 20, 270, 30, 2)
        FSXSim.Running = True : FS9Sim.Running = True
        If ASA_SimEvents.mConnect IsNot Nothing Then ASA_SimEvents.mConnect.FSClose()
        ASA_SimEvents.mConnect = Nothing
        If Not connect Then
            Place(40.4, -99.0)
            Return dir
        End If
        ASA_SimEvents.mConnect = New ZalnoBex.Sim_Main(version, dir)
        ASA_UpdateProcs.Attempt_SimConnect_Connection()
        Place(40.4, -99.0)
        ASA_SCAccess.Process_Queue()
        Return dir
    End Function

    ''' <summary>The main loop's pass with a write due, then the queue thread's pass.</summary>
    Private Shared Sub WritePass()
        ASA_Data.WxWriteTimeTracker = Now.AddMinutes(-1)
        ASA_Engine.MainWxEngine_Pass()
        ASA_SCAccess.Process_Queue()
    End Sub

    ''' <summary>The surface temperature the simulator received for the closest station.</summary>
    Private Shared Function Written(ByVal version As String) As Integer
        Dim id As String = Station.ClosestStations.Closest.ICAOID
        If version = "FSX" Then Return Temperature(FSXSim.Observations(id))
        Assert.Equal(id, Text.Encoding.ASCII.GetString(FS9Sim.Offsets, &HC808, 4))
        Return BitConverter.ToInt16(FS9Sim.Offsets, &HC83A)
    End Function

    Private Shared Function Temperature(ByVal metar As String) As Integer
        Return CInt(Text.RegularExpressions.Regex.Match(metar, " (M?\d+)/M?\d+").Groups(1).Value.Replace("M", "-"))
    End Function

    ''' <summary>
    ''' The start's link: the init thread (here the test's) loads the simulator interface while the
    ''' splash runs the UI thread; then only that thread's timers poll the simulator. When the
    ''' simulator quits and comes back, the 10 s loop's retry connects again the same way.
    ''' </summary>
    <Fact>
    Public Sub ASE_Engine_Link_ConnectsFromTheStartAndKeepsPolling()
        Dim splash As ASASplash = Nothing
        Dim ui As New Threading.Thread(Sub()
                                           splash = New ASASplash
                                           Windows.Forms.Application.Run(splash)
                                       End Sub)
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        Assert.True(Until(Function() splash IsNot Nothing AndAlso splash.IsHandleCreated))
        SetD("mSplash", splash)
        Try
            For Each version As String In {"FSX", "FS9"}
                Setup(version, False)
                GetType(ASA_Engine).GetMethod("InitialiseFSInterface", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(ASA_Engine)), Nothing)
                Assert.True(Until(Function() CBool(GetD("FS_Connected")) AndAlso Math.Abs(CDbl(GetD("FS_Latitude")) - 40.4) < 0.01), version)
                FSXSim.Running = False : FS9Sim.Running = False
                Assert.True(Until(Function() Not CBool(GetD("FS_Connected"))), version)
                FSXSim.Running = True : FS9Sim.Running = True
                Place(40.97, -99.0)
                ASA_UpdateProcs.Attempt_SimConnect_Connection()
                Assert.True(Until(Function() CBool(GetD("FS_Connected")) AndAlso Math.Abs(CDbl(GetD("FS_Latitude")) - 40.97) < 0.01), version)
                splash.Invoke(New Action(AddressOf ASA_SimEvents.mConnect.FSClose))
                SetD("FS_Connected", False)
            Next
        Finally
            SetD("mSplash", Nothing)
            splash.Invoke(New Action(AddressOf splash.Close))
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Engine_MainLoop_WritesWeatherInterpolatedAtTheAircraft()
        For Each version As String In {"FSX", "FS9"}
            Setup(version)
            Assert.True(CBool(GetD("FS_Connected")))
            WritePass()
            Dim between As Integer = Written(version), north As Integer
            Assert.StartsWith("KAS", Station.ClosestStations.Closest.ICAOID)
            Place(40.97, -99.0)
            WritePass()
            north = Written(version)
            Assert.StartsWith("KAN", Station.ClosestStations.Closest.ICAOID)
            Assert.InRange(between, 11, 19)
            Assert.True(north > between, version & ": " & between & " then " & north)
        Next
    End Sub

    ''' <summary>
    ''' A station near the aircraft with a complete surface report but few upper layers, 1000 m above
    ''' the stations around it: its cloud bases are taken to the nearest full station's ground on
    ''' every pass, the same each time, and its stored report stays as it was.
    ''' </summary>
    <Fact>
    Public Sub ASE_Engine_CloudBasesStayTheSamePassAfterPass()
        Setup("FSX")
        StationWx("KASC", 40.2F, -99.5F, 15, 180, 10, 10)
        Station.AddOrUpdateStation(New Station.StationStruct With {.ICAOID = "KASC", .Latitude = 40.2F, .Longitude = -99.5F, .ElevationM = 1000, .Name = "KASC", .StationType = Station.StationTypes.Airport})
        Dim wx As Weather.WeatherType = Weather.GetPointData("KASC")
        ReDim Preserve wx.Layers(5)
        Weather.SetPointData(wx)
        Dim sent As New List(Of String)
        For i As Integer = 1 To 3
            WritePass()
            sent.Add(FSXSim.Observations("KASC"))
        Next
        Assert.Single(sent.Distinct())
        Assert.Equal(3000, Weather.GetPointData("KASC").Clouds(0).BaseAltitudeFT)
    End Sub

    ''' <summary>A clear sky at the closest station reaches FS9 with the rest of its weather.</summary>
    <Fact>
    Public Sub ASE_Engine_FS9_ClearSkyIsWritten()
        Setup("FS9")
        For Each id As String In {"KASW", "KASE"}
            Dim wx As Weather.WeatherType = Weather.GetPointData(id)
            wx.Clouds = Nothing
            Weather.SetPointData(wx)
        Next
        WritePass()
        Assert.InRange(Written("FS9"), 10, 19)
    End Sub

    <Fact>
    Public Sub ASE_Engine_ModeSwitch_ReachesTheSimulator()
        Setup("FSX")
        Assert.Equal("Custom", FSXSim.WeatherMode)
        WritePass()
        FSXSim.GlobalMetar = "GLOB 000000Z 00000KT 100KM CLR 15/07 Q1013"
        ASA_Data.bASASwitchtoGlobal = True
        WritePass()
        Assert.Equal("Global", FSXSim.WeatherMode)
        Assert.NotEqual("GLOB 000000Z 00000KT 100KM CLR 15/07 Q1013", FSXSim.GlobalMetar)
        ASA_Data.bASASwitchtoGlobal = False
        WritePass()
        Assert.Equal("Custom", FSXSim.WeatherMode)
    End Sub

    <Fact>
    Public Sub ASE_Engine_Smoothing_StepsWindAndVisibilityTowardTheTarget()
        Setup("FSX")
        Place(40.97, -99.0)
        ASA_Data.ForcedScanRange = 100
        ASA_UpdateProcs.Update_ClosestStation()
        ' The first visibility call already aims at the weather, not at zero.
        ASA_Smoothing.firstsetv = True : ASA_Smoothing.sTargVisSM = 0
        ASA_Smoothing.DVC_Process()
        Assert.True(ASA_Smoothing.sTargVisSM > 0)
        ASA_Smoothing.firstset = False : ASA_Smoothing.firstsetv = False
        ASA_Smoothing.sLastWindSpeed = 0 : ASA_Smoothing.sLastVisSM = 30 : ASA_Smoothing.sTargVisSM = 30
        For i As Integer = 1 To 6
            ASA_Smoothing.DWC_Process()
            ASA_Smoothing.DVC_Process()
        Next
        ' One knot per step toward about 30 kt; visibility 2.2 SM down toward about 2 SM.
        Assert.Equal(6, ASA_SCAccess.DWC_Speed)
        Assert.True(ASA_SCAccess.EnableDWC And ASA_SCAccess.EnableDVC)
        Assert.InRange(ASA_SCAccess.DVC_Vis, AvMath.Conversion.SMToMeters(27.7F), AvMath.Conversion.SMToMeters(27.9F))
        ASA_Data.ASAOptions.SetOption("EnableDirectWindControl", False)
        ASA_Smoothing.DWC_Process()
        Assert.False(ASA_SCAccess.EnableDWC)
    End Sub

    <Fact>
    Public Sub ASE_Engine_VirtualStations_CreatedInRangeRemovedOutsideAndRouteStations()
        Setup("FSX")
        For Each s As String() In {New String() {"XVA1", "40.6"}, New String() {"XVA2", "45.0"}}
            Station.AddOrUpdateStation(New Station.StationStruct With {.ICAOID = s(0), .Latitude = CSng(s(1)), .Longitude = -99.0F, .Name = s(0), .StationType = Station.StationTypes.RemoteStation})
        Next
        User_FlightPlan.FlightPlan.FlightPlanData = New User_FlightPlan.FlightPlan.FPStruct With {
            .Departure = New User_FlightPlan.FlightPlan.GenericStruct With {.AirportICAO = "KASW"},
            .Destination = New User_FlightPlan.FlightPlan.GenericStruct With {.AirportICAO = "KANE"},
            .Waypoints = {New User_FlightPlan.FlightPlan.Waypoint With {.ICAO = "KASW", .DecLat = 40, .DecLon = -100},
                          New User_FlightPlan.FlightPlan.Waypoint With {.ICAO = "KANE", .DecLat = 41, .DecLon = -98}}}
        ASA_Engine.StationGen_Pass()
        ASA_SCAccess.Process_Queue()
        Assert.Contains("XVA1", FSXSim.CreatedStations)
        Assert.DoesNotContain("XVA2", FSXSim.CreatedStations)
        Assert.True(Station.StationLookup("XVA1", False).Generated)
        ' Stations around departure and destination and along the legs.
        Assert.NotNull(Station.StationLookup("2FD2", False).ICAOID)
        Assert.NotNull(Station.StationLookup("2FE9", False).ICAOID)
        Assert.Contains("2FD2", FSXSim.CreatedStations)
        Place(48.0, -99.0)
        ASA_Engine.StationGen_Pass()
        ASA_SCAccess.Process_Queue()
        Assert.DoesNotContain("XVA1", FSXSim.CreatedStations)
        Assert.False(Station.StationLookup("XVA1", False).Generated)
        User_FlightPlan.FlightPlan.FlightPlanData = Nothing
    End Sub

    <Fact>
    Public Sub ASE_Engine_ThermalsAndWake_ReachTheSimulator()
        Setup("FSX")
        SetD("FS_SimOnGround", True)
        Weather.ThermalData = {New Weather.ThermalType With {.Lat = 40.4F, .Lon = -99.0F, .BaseAlt = 1000, .UpperAlt = 5000, .FPM = 500, .Range = 1500, .Decay = 0.5F}}
        Dim before As New List(Of UInteger)(FSXSim.Thermals.Keys)
        ASA_Engine.Thermal_Pass()
        ASA_SCAccess.Process_Queue()
        ASA_SCAccess.Process_Queue()
        Dim made As UInteger() = FSXSim.Thermals.Keys.Except(before).ToArray()
        Assert.Single(made)
        Assert.Equal({40.4F, -99.0F, 1000.0F, 1500.0F}, FSXSim.Thermals(made(0)).Take(4))
        Assert.True(Weather.ThermalData(0).Generated)

        ' A heavy aircraft 500 ft above, within a mile: the wake rolls the aircraft.
        SetD("FS_Weight", 2300.0) : SetD("FS_ATCID", "N172SP") : SetD("FS_Altitude", 1250.0) : SetD("FS_GroundAltitude", 435.0)
        SetD("LocalAC", New Weather.LocalACType() {New Weather.LocalACType With {.ATCID = "HVY1", .Latitude = 40.405F, .Longitude = -99.0F, .Altitude = 1750, .Weight = 6900}})
        FSXSim.Vars("ROTATION VELOCITY BODY Z") = "0"
        ASA_Engine.WakeTrail_Pass()
        ASA_SCAccess.Process_Queue()
        Assert.Equal(435L, CType(GetD("MonitoredGroundAlt"), Long())(0))
        Assert.NotEqual(0.0, Double.Parse(FSXSim.Vars("ROTATION VELOCITY BODY Z"), Globalization.CultureInfo.InvariantCulture))
        Weather.ThermalData = Nothing
    End Sub

    <Fact>
    Public Sub ASE_Engine_Hurricane_GivesEyeAndEyewallNearItsCentre()
        Setup("FSX")
        Dim storm As New Weather.WeatherType With {.ICAOID = "5S03", .Index = 0, .LIndex = Station.GetIndexBasedonICAOID("5S03")}
        ReDim storm.Layers(11)
        For i As Integer = 0 To 11
            storm.Layers(i) = New Weather.LayerType With {.AltitudeFT = i * 3000, .DirectionT = 90, .SpeedKT = 100, .Temperature = 26 - 2 * i}
        Next
        storm.SourceStrings.METAR = "5S03 151200Z 09100KT 1SM OVC010 26/24 Q0950 RMK IVAN LOC 25.0 -80.0 MAX SPEED 120"
        Weather.IndexedPointData(storm.LIndex).PointData = {storm}
        ASA_VirtualStations.Add_Hurricanes()
        Assert.Equal(25.0F, Station.StationLookup("5S03", False).Latitude)
        Assert.True(ASA_Hurricanes.isclosetoeye("5S03"))
        Assert.NotNull(Station.StationLookup("4037", False).ICAOID)
        Assert.False(ASA_Hurricanes.isclosetoeye("4037"))
        Assert.False(ASA_Hurricanes.isclosetoeye("KASW"))
        Assert.Equal(3, ASA_Hurricanes.IndexToHurricaneWithinRange(25.5F, -80.0F, 150))
        Assert.Equal(99, ASA_Hurricanes.IndexToHurricaneWithinRange(40.4F, -99.0F, 150))
        ' Near the centre the storm's weather is taken, away from it the stations' blend.
        Assert.Equal({90, 100}, {ASA_Interpolation.NewGetInterpolatedWx(25.5F, -80.0F).Layers(0).DirectionT, ASA_Interpolation.NewGetInterpolatedWx(25.5F, -80.0F).Layers(0).SpeedKT})
        Assert.True(ASA_Interpolation.NewGetInterpolatedWx(40.4F, -99.0F).Layers(0).SpeedKT < 100)
        Weather.IndexedPointData(storm.LIndex).PointData = Nothing
    End Sub

    <Fact>
    Public Sub ASE_Engine_TimeSync_SimTimeSetsOffsetAndBigJumpRefreshes()
        Setup("FSX")
        ' The form's sim time step alone, without building its window.
        Dim ui As Main_UI = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Main_UI)), Main_UI)
        If ASA_Data.mMainUI Is Nothing Then ASA_Data.mMainUI = ui
        Dim update As MethodInfo = GetType(Main_UI).GetMethod("Update_SimTime", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim t As Date = Now.ToUniversalTime.AddHours(-2)
        ASA_Data.StoreSimTime = t
        update.Invoke(ui, Nothing)
        Assert.InRange(ASA_Data.ActiveDateTime_Modifier, -121, -119)
        For Each minutes As Integer In {2, 10}
            Dim k As Integer = Station.GetIndexBasedonICAOID("KASW"), x As Integer = Weather.GetPointData("KASW").Index
            Weather.IndexedPointData(k).PointData(x).LastSynthesisUpdate = Now
            t = t.AddMinutes(minutes)
            ASA_Data.StoreSimTime = t
            update.Invoke(ui, Nothing)
            Assert.Equal(minutes > 5, Weather.IndexedPointData(k).PointData(x).LastSynthesisUpdate = Nothing)
        Next
    End Sub

    <Fact>
    Public Sub ASE_Engine_CleanUp_StopsEveryThreadAndSavesConfig()
        Dim dir As String = Setup("FSX")
        ASA_Engine.Start_MainWxEngineThread()
        ASA_Data.scq = New Threading.Thread(AddressOf ASA_Engine.ThreadCode)
        ASA_Data.scq.Start()
        ASA_Engine.Start_SynRandThread()
        ASA_Engine.Start_StationGenThread()
        ASA_Engine.Start_WakeTrailSampleThread()
        Dim threads As Threading.Thread() = {ASA_Data.wxt, ASA_Data.scq, ASA_Data.syn, ASA_Data.gst, ASA_Data.wts, ASA_Data.tft}
        Assert.All(threads, Sub(th) Assert.True(th.IsAlive))
        SetD("ASA_ShuttingDown", True)
        ASA_Engine.CleanUp()
        Assert.All(threads, Sub(th) Assert.False(th.IsAlive))
        Assert.Contains("fsVersion=FSX", File.ReadAllLines(dir & "/ASE.cfg"))
        SetD("ASA_ShuttingDown", False)
        ASA_Data.ForceShutDown = False
    End Sub
End Class

Imports System.IO
Imports Xunit
Imports ZalnoBex
Imports WorldData
Imports FSUIPCSim
Imports Microsoft.FlightSimulator.SimConnect

''' <summary>Sim_Main over the FS9 link, against the FS9 stand-in (shared simulator state: one collection).</summary>
<Collection("FS9Sim")>
Public Class ZalnoBexFS9Tests

    ''' <summary>
    ''' Every Sim_Main gets its own new log folder under the temp path.
    ''' </summary>
    Friend Shared Function Link(ByVal version As String) As Sim_Main
        Dim logs As String = Path.Combine(Path.GetTempPath(), "zalnobex_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(logs)
        Return New Sim_Main(version, logs)
    End Function

    ''' <summary>A station's weather: two wind/temperature layers, one stratus layer, 10 SM, QNH 1013.</summary>
    Friend Shared Function Station() As Weather.WeatherType
        Dim wx As New Weather.WeatherType
        wx.ICAOID = "KSEA"
        ' Day 15 and 14:53 UTC appear in the METAR as 151453Z.
        wx.ZuluValidTime = New Date(2008, 3, 15, 14, 53, 0)
        wx.Layers = {New Weather.LayerType With {.AltitudeFT = 1000, .DirectionT = 250, .SpeedKT = 12, .Temperature = 18, .Dewpoint = 9},
                     New Weather.LayerType With {.AltitudeFT = 6000, .DirectionT = 270, .SpeedKT = 30, .Temperature = 5, .Dewpoint = -2}}
        wx.Clouds = {New Weather.CloudType With {.BaseAltitudeFT = 3000, .ThicknessFT = 2000, .TypeCloud = 8, .Coverage = 4}}
        wx.AltimeterQNH = 1013.25 : wx.AltimeterReportingAsQNH = True
        wx.VisibilitySM = 10 : wx.VisibilityCeilingFT = 10000
        Return wx
    End Function

    <Fact>
    Public Sub ZalnoBex_FS9ConnectsAndForwardsThePosition()
        ' FS9Sim is static state shared by all tests. The Collection attribute keeps these tests
        ' from running at the same time.
        FS9Sim.Running = True
        FS9Sim.Seed("Latitude", "47.4502")
        FS9Sim.Seed("Longitude", "-122.3088")
        Dim sim As Sim_Main = Link("FS9")
        Dim connected As Boolean, env As CalleLor.FSUIPC_Structs.Struct5
        AddHandler sim.simConnected, Sub(v) connected = v
        AddHandler sim.sendEnvironmentData, Sub(v) env = v
        sim.FSConnect(False, True, False)
        ' The events fire during MaualReceive, so connected and env are set before the asserts
        ' run.
        sim.MaualReceive()
        Assert.True(connected)
        sim.FSClose()

        ' The third argument compares to 6 decimal places.
        Assert.Equal(47.4502, env.latitude, 6)
        Assert.Equal(-122.3088, env.longitude, 6)
    End Sub

    <Fact>
    Public Sub ZalnoBex_SendWeatherToFS9WritesTheEncodedWeather()
        FS9Sim.Running = True
        Dim sim As Sim_Main = Link("FS9")
        sim.FSConnect(False, True, False)
        sim.SendWeatherToFS(Station(), 0, 150, False, False, False, "KSEA", 0)
        sim.FSClose()

        Dim t As Byte() = FS9Sim.Offsets
        ' The station ID is read back as 4 ASCII bytes at this offset.
        Assert.Equal("KSEA", Text.Encoding.ASCII.GetString(t, &HC808, 4))
        Assert.Equal({16212, 1000}, {CInt(BitConverter.ToUInt16(t, &HC828)), BitConverter.ToUInt16(t, &HC830)})
        Assert.Equal({1, 2, 2}, {BitConverter.ToInt32(t, &HCA7C), BitConverter.ToInt32(t, &HC8F8), BitConverter.ToInt32(t, &HC834)})
        Assert.Equal({1524, 914}, {CInt(BitConverter.ToUInt16(t, &HCA80)), BitConverter.ToUInt16(t, &HCA82)})
        ' The first layer's 12 kt is stored as is. Its 250° is scaled to 65536 per full turn: 250
        ' × 65536 / 360 = 45511.1, which CInt makes 45511.
        Assert.Equal({12, CInt(250 * 65536 / 360)}, {CInt(BitConverter.ToUInt16(t, &HC8FE)), BitConverter.ToUInt16(t, &HC902)})
        ' The first layer's temperature and dewpoint, 18 and 9, are read as signed 16-bit values.
        Assert.Equal({18, 9}, {CInt(BitConverter.ToInt16(t, &HC83A)), BitConverter.ToInt16(t, &HC83E)})
    End Sub
End Class

''' <summary>Sim_Main over the FSX link, against the FSX stand-in (shared simulator state: one collection).</summary>
<Collection("FSXSim")>
Public Class ZalnoBexFSXTests

    <Fact>
    Public Sub ZalnoBex_FSXConnectsThroughSP2OrForcedSP1AndForwardsThePosition()
        ' The same check runs twice, first without and then with the forced-SP1 fourth argument.
        For Each sp1 As Boolean In {False, True}
            Dim sim As Sim_Main = ZalnoBexFS9Tests.Link("FSX")
            Dim connected As Boolean, env As CalleLor.FSUIPC_Structs.Struct5
            AddHandler sim.simConnected, Sub(v) connected = v
            AddHandler sim.sendEnvironmentData, Sub(v) env = v
            sim.FSConnect(False, True, False, sp1)
            sim.MaualReceive()
            Assert.True(connected)
            sim.FSClose()

            ' Forcing SP1 leaves SimConnectVersion as Nothing; otherwise it reports "SP2".
            Assert.Equal(If(sp1, Nothing, "SP2"), sim.SimConnectVersion)
            Assert.Equal({47.4502, -122.3088, 1250.5, 163.5}, {env.latitude, env.longitude, env.altitude, env.trueheading})
            Assert.Equal(435, env.groundaltitude)
        Next
    End Sub

    <Fact>
    Public Sub ZalnoBex_SendWeatherToFSXSetsTheEncodedObservation()
        Dim sim As Sim_Main = ZalnoBexFS9Tests.Link("FSX")
        Dim metars As New List(Of String)
        AddHandler sim.sendWeatherData, Sub(w) metars.Add(w.METAR_Str)
        sim.FSConnect(False, True, False)
        sim.MaualReceive()
        ' Custom mode is set before the weather is sent, and global mode is restored before
        ' closing.
        sim.SetModeCustom()
        sim.SendWeatherToFS(ZalnoBexFS9Tests.Station(), 0, 150, False, False, False, "KSEA", 0)
        sim.GetMETAR("KSEA")
        ' The reply to GetMETAR is only raised through sendWeatherData on this second
        ' MaualReceive.
        sim.MaualReceive()
        sim.SetModeGlobal()
        sim.FSClose()

        ' Station, time, surface and aloft winds, visibility and haze, the stratus layer, temperatures, QNH.
        Assert.Equal({"KSEA 151453Z 25012KT&D305NG 27030KT&A1829NG 16KM&B-2000&D5048 99SM&B3048&D28000 " &
                      "4ST030&ST000FNVN000N 18/09 05/M02&A1829 Q1013"}, metars)
    End Sub

    <Fact>
    Public Sub ZalnoBex_SimEventsReachTheListener()
        Dim sim As Sim_Main = ZalnoBexFS9Tests.Link("FSX")
        Dim heard As New List(Of String)
        AddHandler sim.simCrashed, Sub() heard.Add("crashed")
        AddHandler sim.LocationChanged, Sub() heard.Add("location")
        AddHandler sim.SimIsRunning, Sub(v) heard.Add("running " & v)
        sim.FSConnect(False, True, False)
        sim.MaualReceive()
        ' The fired events are queued and only reach the handlers on the next MaualReceive.
        FSXSim.Fire("Crashed")
        FSXSim.Fire("FlightPlanActivated", 0, "Flights\myflts\KSEA-KBFI.PLN")
        FSXSim.Fire("Sim", 0)
        sim.MaualReceive()
        sim.FSClose()

        ' "running True" comes from the first receive after connecting, and the other three follow
        ' in the order they were fired.
        Assert.Equal({"running True", "crashed", "location", "running False"}, heard)
    End Sub
End Class

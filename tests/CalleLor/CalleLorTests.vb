Imports System.IO
Imports Xunit
Imports CalleLor
Imports FSUIPCSim

''' <summary>The FS9 link through FSUIPC_Main against the simulator stand-in (one class: they share its state).</summary>
<Collection("FS9Sim")>
Public Class CalleLorTests

    ''' <summary>
    ''' Each link gets its own new log folder. Running is set before Connect so the link sees that
    ''' simulator state, and state returns the last simConnected value raised during Connect, or
    ''' False if none was raised.
    ''' </summary>
    Private Shared Sub Connected(ByVal running As Boolean, ByRef link As FSUIPC_Main, ByRef state As Boolean)
        Dim logs As String = Path.Combine(Path.GetTempPath(), "callelor_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(logs)
        Dim last As Boolean
        link = New FSUIPC_Main(logs)
        AddHandler link.simConnected, Sub(v) last = v
        FS9Sim.Running = running
        link.Connect(True)
        state = last
    End Sub

    <Fact>
    Public Sub CalleLor_ConnectsOnlyToARunningSimAndDropsALinkWhoseSimIsGone()
        Dim link As FSUIPC_Main = Nothing, state As Boolean = True
        Connected(False, link, state)
        Assert.False(state)

        Connected(True, link, state)
        Assert.True(state)
        Dim last As Boolean = True
        AddHandler link.simConnected, Sub(v) last = v
        ' Closing a connected link raises simConnected with False.
        link.FSUIPC_Close()
        Assert.False(last)

        ' A second link after the first closed; then the simulator quits under it.
        Connected(True, link, state)
        Assert.True(state)
        AddHandler link.simConnected, Sub(v) last = v
        FS9Sim.Running = False
        link.Receive()
        ' The loss is asserted only after the second Receive, by which point the link must have
        ' reported that the simulator is gone.
        link.Receive()
        Assert.False(last)
        link.FSUIPC_Close()
    End Sub

    <Fact>
    Public Sub CalleLor_ReceiveReadsPositionAndSimTime()
        ' Values are seeded as text before the link connects and reads them.
        FS9Sim.Seed("Latitude", "-33.9461")
        FS9Sim.Seed("Longitude", "151.1772")
        FS9Sim.Seed("Altitude", "304.8")
        FS9Sim.Seed("GroundAltitude", "100")
        FS9Sim.Seed("Heading", "270")
        FS9Sim.Seed("SimTime", "09:15:00")
        FS9Sim.Seed("SimDate", "2008-03-01")
        Dim link As FSUIPC_Main = Nothing, state As Boolean
        Dim env As FSUIPC_Structs.Struct5, gen As FSUIPC_Structs.Struct1
        Connected(True, link, state)
        AddHandler link.sendEnvironmentData, Sub(v) env = v
        AddHandler link.sendGeneralData, Sub(v) gen = v
        link.Receive()
        link.FSUIPC_Close()

        Assert.Equal(-33.9461, env.latitude, 6)
        Assert.Equal(151.1772, env.longitude, 6)
        ' 304.8 m read back as feet is 304.8 × 3.28084 ≈ 1000.0. Above ground is (304.8 − 100) ×
        ' 3.28084 ≈ 671.9 ft.
        Assert.Equal(1000.0, env.altitude, 3)
        Assert.Equal((304.8 - 100) * 3.28084, env.altitudeAboveGround, 3)
        Assert.Equal(270.0F, env.trueheading, 3)
        ' 09:15:00 comes through as seconds since midnight: (9 × 60 + 15) × 60 = 33300.
        Assert.Equal((9 * 60 + 15) * 60, gen.simdatetime_time)
        Assert.Equal({2008, 3, 1}, {gen.simdatetime_year, gen.simdatetime_month, gen.simdatetime_day})
    End Sub

    <Fact>
    Public Sub CalleLor_SendWeatherLandsAtTheWeatherOffsets()
        ' One cloud, one wind and one temperature layer, each with its counter set to 1 to match
        ' its array.
        Dim wx As New FSUIPC_Structs.Store_Type
        With wx.Wx_Data
            .uCommand = FSUIPC_Structs.NW_SET
            .ulSignature = 8580
            .chICAO = "YSSY"
            .Press.Pressure = 1013 * 16
            .Vis.Range = 1000
            .nCloudsCtr = 1 : .Cloud = New FSUIPC_Structs.New_Cloud(0) {}
            .Cloud(0).LowerAlt = 600 : .Cloud(0).UpperAlt = 900 : .Cloud(0).Coverage = 6 : .Cloud(0).Turbulence = 9
            .nWindsCtr = 1 : .Wind = New FSUIPC_Structs.New_Wind(0) {}
            ' The direction is scaled so that 65536 is a full circle: 250 × 65536 / 360 ≈ 45511.1,
            ' which CUShort turns into 45511.
            .Wind(0).Direction = CUShort(250 * 65536 / 360) : .Wind(0).Speed = 15
            .nTempCtr = 1 : .temp = New FSUIPC_Structs.New_Temp(0) {}
            .temp(0).Day = 18 : .temp(0).DewPoint = 9
        End With
        Dim link As FSUIPC_Main = Nothing, state As Boolean
        Connected(True, link, state)
        link.SendWeather(wx)
        link.FSUIPC_Close()

        ' The offsets are read after the link has closed, so they show what SendWeather wrote.
        Dim t As Byte() = FS9Sim.Offsets
        Assert.Equal(1US, BitConverter.ToUInt16(t, &HC800))
        Assert.Equal(8580UI, BitConverter.ToUInt32(t, &HC804))
        Assert.Equal("YSSY", Text.Encoding.ASCII.GetString(t, &HC808, 4))
        Assert.Equal(1013 * 16, BitConverter.ToUInt16(t, &HC828))
        Assert.Equal(1000, BitConverter.ToUInt16(t, &HC830))
        Assert.Equal({1, 1, 1}, {BitConverter.ToInt32(t, &HCA7C), BitConverter.ToInt32(t, &HC8F8), BitConverter.ToInt32(t, &HC834)})
        Assert.Equal({900, 600}, {CInt(BitConverter.ToUInt16(t, &HCA80)), BitConverter.ToUInt16(t, &HCA82)})
        Assert.Equal({6, 4}, {CInt(t(&HCA86)), t(&HCA88)})
        Assert.Equal({15, CInt(250 * 65536 / 360)}, {CInt(BitConverter.ToUInt16(t, &HC8FE)), BitConverter.ToUInt16(t, &HC902)})
        Assert.Equal({18, 9}, {CInt(BitConverter.ToInt16(t, &HC83A)), BitConverter.ToInt16(t, &HC83E)})
    End Sub

    <Fact>
    Public Sub CalleLor_EventsAndPayloadAreWrittenToTheSim()
        Dim link As FSUIPC_Main = Nothing, state As Boolean
        Connected(True, link, state)
        link.SendEvents(0)
        ' The value is read straight after the first SendEvents call, before the second call and
        ' the payload write run.
        Dim engine As Integer = BitConverter.ToInt32(FS9Sim.Offsets, &H3110)
        link.SendEvents(16, "123.45")
        link.SetPayloadData({170.0, 95.5}, 2, 2200.0)
        link.FSUIPC_Close()

        Dim t As Byte() = FS9Sim.Offsets
        Assert.Equal(&H10309, engine)
        Assert.Equal(&H2345S, BitConverter.ToInt16(t, &H34E))
        Assert.Equal({170.0, 95.5}, {BitConverter.ToDouble(t, &H1400), BitConverter.ToDouble(t, &H1430)})
        ' The sum of the two weights and the 2200 is 170 + 95.5 + 2200 = 2465.5. Stored times 256
        ' as an integer, that is 631168.
        Assert.Equal(CInt(2465.5 * 256), BitConverter.ToInt32(t, &H3BFC))
    End Sub
End Class

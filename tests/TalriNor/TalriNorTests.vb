Imports System.IO
Imports Xunit
Imports TalriNor
Imports Microsoft.FlightSimulator.SimConnect

''' <summary>SimConnect_Main against the stand-in FSX (shared simulator state: one collection).</summary>
<Collection("FSXSim")>
Public Class TalriNorTests

    ''' <summary>Connects in manual-receive mode, gathering the link's messages.</summary>
    Private Shared Function Connect(ByVal mapAircraftEvents As Boolean, ByVal messages As List(Of String)) As SimConnect_Main
        ' Each connection is a new object, so handlers and state from one test never reach
        ' another.
        Dim sc As New SimConnect_Main(Path.GetTempPath())
        ' The handler is hooked before connect so that messages raised by the connect attempt
        ' itself are collected.
        AddHandler sc.sendSimconnectMessage, Sub(m) messages.Add(m)
        sc.connect(False, True, mapAircraftEvents)
        Return sc
    End Function

    <Fact>
    Public Sub TalriNor_Connect_FailsWithoutSimOpensWithItClosesOnQuit()
        Dim messages As New List(Of String), connected As New List(Of Boolean), running As New List(Of Boolean)
        ' The simulator is marked stopped only around the first connect. Finally restores it even
        ' if connect throws, so later tests see it running.
        FSXSim.Running = False
        Dim sc As SimConnect_Main
        Try
            sc = Connect(False, messages)
        Finally
            FSXSim.Running = True
        End Try
        ' A failed connect leaves fsx_simconnect as Nothing and reports "Sim Msg: Failed to
        ' connect".
        Assert.Null(sc.fsx_simconnect)
        Assert.Contains(messages, Function(m) m.StartsWith("Sim Msg: Failed to connect"))

        ' The handlers are added after the failed attempt, so the lists record only the second
        ' connection's events.
        AddHandler sc.simConnected, Sub(v) connected.Add(v)
        AddHandler sc.SimIsRunning, Sub(v) running.Add(v)
        sc.connect(False, True, False)
        ' Events are raised only when MaualReceive pumps the queued messages; simConnected and
        ' SimIsRunning each fire once with True.
        sc.MaualReceive()
        Assert.True(sc.RequestConnectedStatus())
        Assert.Equal({True}, connected)
        Assert.Equal({True}, running)

        FSXSim.Running = False
        Try
            ' With the simulator stopped, pumping delivers its quit. The link then drops
            ' fsx_simconnect and raises simConnected with False.
            sc.MaualReceive()
        Finally
            FSXSim.Running = True
        End Try
        Assert.Null(sc.fsx_simconnect)
        Assert.Equal({True, False}, connected)
    End Sub

    <Fact>
    Public Sub TalriNor_AircraftData_FilledFromSimulator()
        Dim messages As New List(Of String)
        Dim sc As SimConnect_Main = Connect(False, messages)
        ' Structure locals are captured by the lambdas, and each handler stores a whole copy of
        ' the data it receives.
        Dim general As SimConnectStructs.Struct1, env As SimConnectStructs.Struct5, comms As SimConnectStructs.Struct9
        Dim local As SimConnectStructs.Struct11, amb As SimConnectStructs.Struct12
        AddHandler sc.sendGeneralData, Sub(v) general = v
        AddHandler sc.sendEnvironmentData, Sub(v) env = v
        AddHandler sc.sendCommsData, Sub(v) comms = v
        AddHandler sc.sendLocalAC, Sub(v) local = v
        AddHandler sc.sendAmbient, Sub(v) amb = v
        sc.Request_LocalAC()
        sc.Request_Ambient()
        ' One pump delivers every pending reply before the link is closed. General, environment
        ' and comms data arrive without a request made by this test.
        sc.MaualReceive()
        sc.closeConnection()

        ' Values as FSXSim.ini sets them.
        Assert.Equal("Default Aircraft", general.title)
        Assert.Equal("N172SP", general.ATCID)
        Assert.Equal(2300.0, general.weight)
        Assert.Equal({15, 7, 2007, 52225}, {general.simdatetime_day, general.simdatetime_month, general.simdatetime_year, general.simdatetime_time})
        Assert.True(general.avionics)
        Assert.Equal({47.4502, -122.3088, 1250.5, 163.5}, {env.latitude, env.longitude, env.altitude, env.trueheading})
        Assert.Equal(146.5F, env.heading)
        Assert.Equal(435, env.groundaltitude)
        Assert.Equal(13.0F, env.ambtemperature)
        Assert.Equal(119.9, comms.com1frequency)
        Assert.True(comms.com1transmit)
        Assert.Equal(435.0, local.LAC_groundaltitude)
        Assert.Equal("N172SP", local.LAC_ATCID)
        Assert.Equal({270, 10}, {amb.AmbWindDir, amb.AmbWindSpd})
        ' None of the replies may have produced an exception or unknown-message report.
        Assert.DoesNotContain(messages, Function(m) m.Contains("Exception") OrElse m.Contains("Unknown"))
    End Sub

    <Fact>
    Public Sub TalriNor_Weather_StationObservationModesAndThermal()
        Dim messages As New List(Of String), metars As New List(Of String)
        Dim sc As SimConnect_Main = Connect(False, messages)
        AddHandler sc.sendWeatherData, Sub(w) metars.Add(w.METAR_Str)
        sc.MaualReceive()

        sc.CreateStation("XTN1", "Test field", 10, 20, 100)
        ' In custom mode the station's report is exactly the METAR that was sent.
        sc.SetModeCustom()
        sc.SendWeather("XTN1 121200Z 18015KT 10SM OVC020 12/10 Q1008")
        sc.RequestWx("XTN1")
        sc.MaualReceive()
        ' In global mode the same station returns the global METAR with its first four characters
        ' replaced by the station ID. That is why the test uses Substring(4).
        sc.SetModeGlobal()
        sc.RequestWx("XTN1")
        sc.MaualReceive()
        Assert.Equal({"XTN1 121200Z 18015KT 10SM OVC020 12/10 Q1008", "XTN1" & FSXSim.GlobalMetar.Substring(4)}, metars)

        sc.DeleteStation("XTN1")
        sc.RequestWx("XTN1")
        sc.MaualReceive()
        ' Once the station is deleted, the request adds no METAR and the link reports
        ' WEATHER_UNABLE_TO_GET_OBSERVATION instead.
        Assert.Equal(2, metars.Count)
        Assert.Contains(messages, Function(m) m.EndsWith("WEATHER_UNABLE_TO_GET_OBSERVATION"))

        ' A new thermal replaces the one before it, by the ID the simulator gave that one.
        Dim before As New List(Of UInteger)(FSXSim.Thermals.Keys)
        sc.SendThermaltoFS(600, 2000, 6000, 1000, 0.5, 10, 20)
        sc.MaualReceive()
        ' Single throws unless exactly one new thermal exists.
        Dim first As UInteger = FSXSim.Thermals.Keys.Except(before).Single()
        sc.SendThermaltoFS(600, 2000, 6000, 1000, 0.5, 11, 20)
        sc.MaualReceive()
        sc.closeConnection()
        ' There is still exactly one new ID and it differs from the first, so the earlier thermal
        ' was removed rather than kept.
        Dim second As UInteger = FSXSim.Thermals.Keys.Except(before).Single()
        Assert.NotEqual(first, second)
        ' The first five stored values are the last two arguments (11, 20), then 2000 and 1000,
        ' then 4000, which is 6000 minus 2000.
        Assert.Equal({11.0F, 20.0F, 2000.0F, 1000.0F, 4000.0F}, FSXSim.Thermals(second).Take(5))
    End Sub

    <Fact>
    Public Sub TalriNor_EventsAndText_ReachSimulator()
        Dim messages As New List(Of String)
        Dim sc As SimConnect_Main = Connect(True, messages)
        sc.MaualReceive()
        ' Counting first lets Skip(done) keep only the events this test caused.
        Dim done As Integer = FSXSim.EventsDone.Count
        sc.SendEvents(11)
        ' Between them, SendEvents(11) and SendTime(0) must produce exactly TOGGLE_JETWAY then
        ' REFRESH_SCENERY, in that order.
        sc.SendTime(0)
        sc.SendScrollMessage("TalriNor scroll text")
        sc.MaualReceive()
        sc.closeConnection()
        Assert.Equal({"TOGGLE_JETWAY", "REFRESH_SCENERY"}, FSXSim.EventsDone.Skip(done))
        Assert.Contains("TalriNor scroll text", FSXSim.TextShown)
        Assert.DoesNotContain(messages, Function(m) m.Contains("Exception received"))

        ' Aircraft events are mapped only when the connection asked for them.
        Dim plain As SimConnect_Main = Connect(False, messages)
        plain.MaualReceive()
        plain.SendEvents(11)
        plain.MaualReceive()
        plain.closeConnection()
        ' The message list is shared with the first connection, so Contains checks the whole list.
        ' The unmapped event is refused as SIMCONNECT_EXCEPTION_UNRECOGNIZED_ID.
        Assert.Contains(messages, Function(m) m.EndsWith("SIMCONNECT_EXCEPTION_UNRECOGNIZED_ID"))
    End Sub

End Class

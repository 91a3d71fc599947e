' Wraps a managed SimConnect session to a flight simulator. connect creates the SimConnect object
' and registers data definitions, system-event subscriptions and client data areas through the
' helper objects. Messages are then pulled with ReceiveMessage, either from a 500 ms Windows Forms
' timer or by the caller through MaualReceive. The wrapper dispatches each incoming message to one
' of the OnRecv handlers here, which cast the payload to the matching SimConnectStructs type and
' raise it again as a public event. The fsx_simconnect field holds the shared connection state:
' Nothing means disconnected, and closeConnection disposes it, clears it and stops the timer.
Imports System.Environment
Imports System.IO
Imports System.Threading
Imports Microsoft.FlightSimulator.SimConnect
Imports TalriNor.SimConnectEnums

Public Class SimConnect_Main

    ''' <summary>
    ''' Raised with True when the open message arrives or when the first general data with a title
    ''' is received; raised with False only from closeConnection, and only if True had been
    ''' reported.
    ''' </summary>
    Public Event simConnected(ByVal value As Boolean)
    Public Event simCrashed()
    Public Event LocationChanged()
    Public Event SimIsRunning(ByVal Value As Boolean)
    Public Event sendSimconnectMessage(ByVal value As String)
    ''' <summary>
    ''' Each of these data events carries the first element of one request's payload, cast to the
    ''' struct the helper objects registered for that request.
    ''' </summary>
    Public Event sendWeatherData(ByVal value As SimConnectStructs.StructWeather)
    Public Event sendControlData(ByVal value As SimConnectStructs.Struct6)
    Public Event sendEnvironmentData(ByVal value As SimConnectStructs.Struct5)
    Public Event sendEngineData(ByVal value As SimConnectStructs.Struct4)
    Public Event sendInstrumentData(ByVal value As SimConnectStructs.Struct3)
    Public Event sendLightingData(ByVal value As SimConnectStructs.Struct2)
    Public Event sendGeneralData(ByVal value As SimConnectStructs.Struct1)
    Public Event sendPayloadData(ByVal value As SimConnectStructs.Struct7)
    Public Event sendCofGData(ByVal value As SimConnectStructs.Struct8)
    Public Event sendCommsData(ByVal value As SimConnectStructs.Struct9)
    Public Event sendLocalAC(ByVal value As SimConnectStructs.Struct11)
    Public Event sendAmbient(ByVal value As SimConnectStructs.Struct12)

    ''' <summary>
    ''' Windows Forms timer, so Tick, and every OnRecv handler it triggers through ReceiveMessage,
    ''' runs on the thread that owns the message loop; the constructor sets its interval.
    ''' </summary>
    Private WithEvents mTimer As New System.Windows.Forms.Timer

    ''' <summary>
    ''' The single live connection. Nothing means disconnected, and most public methods either test
    ''' it or pass it straight to a helper.
    ''' </summary>
    Public fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect = Nothing
    ''' <summary>
    ''' Window message number handed to the SimConnect constructor; this class pulls messages with
    ''' ReceiveMessage rather than through a window procedure.
    ''' </summary>
    Const WM_USER_SIMCONNECT As Integer = &H412

    'subclasses with definitions and requests
    Private WithEvents mSimconnectBaseData As New SimConnect_BaseData 'holds the various data structures that make up the simconnect world view
    Private WithEvents mSimconnectInstruments As New SimConnect_Instruments
    Private WithEvents mSimconnectEnvironment As New SimConnect_Environment
    Private WithEvents mSimconnectWx As New SimConnect_Wx_Main
    Private WithEvents mSimconnectComms As New SimConnect_Comms

    ''' <summary>
    ''' Registered at connect, but its data is only requested later through Request_LocalAC.
    ''' </summary>
    Private WithEvents mSimconnectOtherAicraft As New SimConnect_OtherAircraft


    ''' <summary>
    ''' Last position and indicated altitude, copied from environment and instrument replies; they
    ''' stay 0 until the first such reply arrives.
    ''' </summary>
    Private mLat As Single = 0
    Private mLong As Single = 0
    Private mAlt As Single = 0

    ''' <summary>
    ''' Set by the paused system event and cleared by the unpaused one.
    ''' </summary>
    Private mPaused As Boolean = False

    ''' <summary>
    ''' Flipped each time SendEvents transmits the jetway toggle, so it tracks only toggles sent
    ''' from this class, not the simulator's own jetway state.
    ''' </summary>
    Private mJetwayOpen As Boolean = False

    Private stationsRegsitered As Boolean

    ''' <summary>
    ''' True from the connected report until closeConnection; RequestConnectedStatus returns it.
    ''' </summary>
    Private mConnected As Boolean

    Private mSimConnectVersion As String

    ''' <summary>
    ''' Created by getSimConnectVersion only when at least one SimConnect manifest directory was
    ''' found.
    ''' </summary>
    Private mSimConnectContextHelper As SimConnect_ActivationContextHelper

    Private LastThermID As Integer = 500

    Private mCustomModeReq As Boolean = False
    ''' <summary>
    ''' When True, the timer is never started, and the caller must drive reception through
    ''' MaualReceive.
    ''' </summary>
    Private mManualReceive As Boolean = False

    ''' <summary>
    ''' Read in the open handler to decide whether the aircraft failure, exit and jetway events get
    ''' mapped; SendEvents relies on that mapping.
    ''' </summary>
    Private mMapAircraftEvents As Boolean = False

    ''' <summary>
    ''' Object ID the simulator assigned to the most recently created thermal, or -1 when none is
    ''' held; SendThermaltoFS removes that thermal before it creates the next one.
    ''' </summary>
    Private LastThermalID As Integer = -1

    ''' <summary>
    ''' Only prepares state: stores the logging path in the shared SimConnectStructs field and sets
    ''' the timer to 500 ms. It neither starts the timer nor opens a connection.
    ''' </summary>
    Public Sub New(ByVal loggingPath As String)

        fsx_simconnect = Nothing

        SimConnectStructs.mLoggingPath = loggingPath

        mTimer.Interval = 500


    End Sub

    ''' <summary>
    ''' Polls for messages on every tick while a connection exists; once closeConnection has cleared
    ''' the field, a late tick does nothing.
    ''' </summary>
    Private Sub mTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTimer.Tick
        If fsx_simconnect Is Nothing Then
            Return
        Else
            Recieve()
        End If

    End Sub

    ''' <summary>
    ''' Scans the subdirectories of the WinSxS Manifests folder whose full path contains SimConnect,
    ''' ignoring case, and reads the file version of the SimConnect.dll inside each one.
    ''' </summary>
    Private Sub getSimConnectVersion()
        Dim LatestVersionDirectory As String = Nothing
        Dim LatestVersion As Integer = 0
        Dim HighestRevision As Integer
        Dim DirInfo As System.IO.DirectoryInfo
        Dim SimConnectDirectory As String
        Dim RevisionArray() As String
        Dim RevisionString As String
        Dim Found As Boolean = False
        Dim SimConnectDir As System.IO.DirectoryInfo

        DirInfo = New System.IO.DirectoryInfo(GetEnvironmentVariable("windir") & "\WinSxS\Manifests")
        For Each SimConnectDir In DirInfo.GetDirectories
            SimConnectDirectory = SimConnectDir.FullName
            If InStr(SimConnectDirectory, "SimConnect", CompareMethod.Text) > 0 Then
                Dim simconnectVersionInfo As System.Diagnostics.FileVersionInfo = Diagnostics.FileVersionInfo.GetVersionInfo(SimConnectDirectory & "\SimConnect.dll")
                RevisionArray = simconnectVersionInfo.FileVersion.Split("(")
                mSimConnectVersion = RevisionArray(0).Trim()
                RevisionString = mSimConnectVersion
                RevisionArray = RevisionString.Split(".")
                HighestRevision = RevisionArray(2)
                ' The highest revision wins and its directory is remembered, while
                ' mSimConnectVersion keeps the text from the last matching directory scanned.
                If LatestVersion < HighestRevision Then
                    LatestVersion = HighestRevision
                    LatestVersionDirectory = SimConnectDirectory
                End If
            End If
        Next
        ' The helper is created only if some directory matched; the chosen directory itself is not
        ' passed to it.
        If Not LatestVersionDirectory Is Nothing Then
            mSimConnectContextHelper = New SimConnect_ActivationContextHelper
        End If

    End Sub
    ''' <summary>
    ''' Opens a connection only when none exists. The flags are stored for the open handler and the
    ''' timer, which run later, when messages are received.
    ''' </summary>
    Public Sub connect(ByVal CustomModeReq As Boolean, ByVal manualReceive As Boolean, ByVal mapAircraftEvents As Boolean)

        Dim handle As IntPtr

        Try

            If fsx_simconnect Is Nothing Then
                RaiseEvent sendSimconnectMessage("Sim Msg: fsx_simconnect is NOTHING ...")
            Else
                RaiseEvent sendSimconnectMessage("Sim Msg: fsx_simconnect is NOT NOTHING ...")
            End If

            If fsx_simconnect Is Nothing Then  'only ever add a handle if we are reconnecting to a new FS instance - otherwise details may have been already added

                fsx_simconnect = New Microsoft.FlightSimulator.SimConnect.SimConnect("AS2012 Managed Data Request", handle, WM_USER_SIMCONNECT, Nothing, 0) 'create a new connection to flightsim
                RaiseEvent sendSimconnectMessage("Sim Msg: Connection request sent ...")

                ' Handlers, definitions, subscriptions and requests are all queued here before any
                ' message is received, so the open reply and the first data can only arrive on a
                ' later ReceiveMessage call.
                initDataRequest() 'starts data request loops to simconnect

                ' These flags are stored after initDataRequest. The open handler can only run from
                ' a later ReceiveMessage call, so they are in place before it reads them; if
                ' initDataRequest throws, they keep the previous call's values.
                mCustomModeReq = CustomModeReq

                mManualReceive = manualReceive

                ' In manual mode no timer is started, either here or in the open handler.
                If mManualReceive = False Then
                    mTimer.Start()
                End If

                mMapAircraftEvents = mapAircraftEvents

            Else
                ' Calling connect while a connection object already exists ends up here. The catch
                ' then closes that connection, so a second call tears down the pending or open
                ' session instead of reusing it.
                Throw New Exception("Connection Instantiated but Connected event has not yet been recevied..")
            End If

        Catch ex As Exception
            ' Both a constructor failure, such as no simulator running, and any error in the setup
            ' calls end here. closeConnection then disposes whatever was created, so a later
            ' connect starts fresh.
            RaiseEvent sendSimconnectMessage("Sim Msg: Failed to connect - Please ensure FS is running: " & ex.Message)
            closeConnection()

        End Try


    End Sub

    ''' <summary>
    ''' Can be called repeatedly. Dispose and the closed message run only while a connection exists,
    ''' and simConnected(False) is raised only if True had been reported.
    ''' </summary>
    Public Sub closeConnection()

        If Not fsx_simconnect Is Nothing Then
            fsx_simconnect.Dispose()
            fsx_simconnect = Nothing
            RaiseEvent sendSimconnectMessage("Sim Msg: Connection closed")
            If mConnected Then
                mConnected = False
                RaiseEvent simConnected(mConnected)
            End If
        End If

        ' The timer is stopped in every case, including when there was no connection.
        If mTimer Is Nothing Then
        Else
            mTimer.Stop()
        End If


    End Sub
    ''' <summary>
    ''' Sets up a freshly created connection. connect calls it once per new SimConnect object, so
    ''' handlers are never added twice to the same object.
    ''' </summary>
    Private Sub initDataRequest()

        'The managed wrapper requires us to implement an event handler.

        AddHandler fsx_simconnect.OnRecvOpen, AddressOf fsx_simconnect_OnRecvOpen

        AddHandler fsx_simconnect.OnRecvQuit, AddressOf fsx_simconnect_OnRecvQuit

        AddHandler fsx_simconnect.OnRecvException, AddressOf fsx_simconnect_OnRecvException

        ' Each helper registers its definitions before its request call below, because a data
        ' request names a definition SimConnect must already know.
        mSimconnectBaseData.RegisterBaseDataDefs(fsx_simconnect) 'data structure
        mSimconnectInstruments.RegisterInstrumentDefs(fsx_simconnect)
        mSimconnectEnvironment.RegisterEnvironmentDefs(fsx_simconnect)
        mSimconnectComms.RegisterCommDataDefs(fsx_simconnect)
        mSimconnectOtherAicraft.RegisterOtherAircraft(fsx_simconnect)

        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_PAUSED, "Paused")             'the pause event signals a user has paused the game. When we quit to menu or when the user presses ESC it gets signalled.
        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_UNPAUSED, "Unpaused")         'this signals that the game become unpaused again. From here onwards the data is valid.
        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_SIMSTART, "SimStart")            'when the command is processed by FS, the simstart event will inform us. From here onwards we can reliable call functions, it's time for "real" simconnect handling
        ' Both the position-change subscription and the flight plan subscription end in the
        ' LocationChanged event in the handlers below.
        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_LOCATIONCHANGED, "PositionChanged")
        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_SIM, "Sim") 'used to see if sim is in menu or flight or replay
        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_CRASHRESET, "CrashReset") 'informs about new game after married to custom flight
        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_SIMSTOP, "SimStop")
        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_FLIGHTLOADED, "FlightLoaded")
        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_CRASHED, "Crashed")
        fsx_simconnect.SubscribeToSystemEvent(EVENT_ID.EVENT_FLIGHTPLAN_ACTIVATED, "FlightPlanActivated")

        'start the simconnect session
        mSimconnectBaseData.requestData(fsx_simconnect) 'data requests to start
        mSimconnectInstruments.RequestData(fsx_simconnect)
        mSimconnectEnvironment.RequestData(fsx_simconnect)
        mSimconnectComms.requestData(fsx_simconnect)

        'register the event to catch msg from flight sim (clientdata, weather request back etc)

        AddHandler fsx_simconnect.OnRecvSimobjectDataBytype, AddressOf fsx_simconnect_OnRecvSimobjectDataBytype

        AddHandler fsx_simconnect.OnRecvSimobjectData, AddressOf fsx_simconnect_OnRecvSimobjectData 'listens to responses to requesteddata back from simconnect

        AddHandler fsx_simconnect.OnRecvWeatherObservation, AddressOf fsx_simconnect_OnRecvWxObs 'listens to responses to the weather station data request 

        ' Plain events and filename events go to separate handlers; the flight plan activation
        ' arrives through the filename one.
        AddHandler fsx_simconnect.OnRecvEvent, AddressOf fsx_simconnect_OnReceiveEvent

        AddHandler fsx_simconnect.OnRecvEventFilename, AddressOf fsx_simconnect_OnReceiveEventFilename

        ' The simulator reports IDs of created objects here; only the thermal request's ID is
        ' used.
        AddHandler fsx_simconnect.OnRecvAssignedObjectId, AddressOf fsx_simconnect_OnRecvObjectID

        'this maps an ID to the string we provide
        fsx_simconnect.MapClientDataNameToID("ASADWCWindDirection", CLIENT_DATA_IDS.DWCWINDDIR) 'create a key string for the WindDirection so that it can be accessed using a u32 (no 1)
        fsx_simconnect.CreateClientData(CLIENT_DATA_IDS.DWCWINDDIR, 4, SIMCONNECT_CREATE_CLIENT_DATA_FLAG.READ_ONLY) 'needs to be done to reserve the amount of bytes needed

        'weather (no 2)
        fsx_simconnect.MapClientDataNameToID("ASADWCWindSpeed", CLIENT_DATA_IDS.DWCWINDSPEED) 'create a key string for the WindSpeed so that it can be accessed using a u32 (no 2)
        fsx_simconnect.CreateClientData(CLIENT_DATA_IDS.DWCWINDSPEED, 4, SIMCONNECT_CREATE_CLIENT_DATA_FLAG.READ_ONLY) 'needs to be done to reserve the amount of bytes needed

        'let simconnect know what data we want to add to a clientarea

        fsx_simconnect.AddToClientDataDefinition(DEFINITIONS.Struct13, &HFFFFFFFFUI, 4, 0, 0)
        ' Each definition describes one 4-byte item at offset &HFFFFFFFF, which SimConnect treats
        ' as automatic. This matches the 4-byte areas created above and the Int32 values
        ' SendExternalDWCData writes.
        fsx_simconnect.AddToClientDataDefinition(DEFINITIONS.Struct14, &HFFFFFFFFUI, 4, 0, 0)


    End Sub


    ''' <summary>
    ''' Maps the scenery refresh key event that SendTime transmits; the open handler calls this on
    ''' every connection.
    ''' </summary>
    Private Sub MapClientEvents()
        If fsx_simconnect Is Nothing Then Return

        fsx_simconnect.MapClientEventToSimEvent(GENERAL_EVENTS.KEY_REFRESH_SCENERY, "REFRESH_SCENERY")

    End Sub

    ''' <summary>
    ''' Maps the twelve toggle events that SendEvents transmits; runs only when connect was given
    ''' mapAircraftEvents True.
    ''' </summary>
    Private Sub MapAircraftClientEvents()
        If fsx_simconnect Is Nothing Then Return

        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_ENGINE1_FAILURE, "TOGGLE_ENGINE1_FAILURE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_ENGINE2_FAILURE, "TOGGLE_ENGINE2_FAILURE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_ENGINE3_FAILURE, "TOGGLE_ENGINE3_FAILURE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_ENGINE4_FAILURE, "TOGGLE_ENGINE4_FAILURE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_STATIC_PORT_BLOCKAGE, "TOGGLE_STATIC_PORT_BLOCKAGE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_PITOT_BLOCKAGE, "TOGGLE_PITOT_BLOCKAGE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_ELECTRICAL_FAILURE, "TOGGLE_ELECTRICAL_FAILURE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_VACUUM_FAILURE, "TOGGLE_VACUUM_FAILURE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_HYDRAULIC_FAILURE, "TOGGLE_HYDRAULIC_FAILURE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_TOTAL_BRAKE_FAILURE, "TOGGLE_TOTAL_BRAKE_FAILURE")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_AIRCRAFT_EXIT, "TOGGLE_AIRCRAFT_EXIT")
        fsx_simconnect.MapClientEventToSimEvent(AIRCRAFT_EVENTS.KEY_TOGGLE_JETWAY, "TOGGLE_JETWAY")


    End Sub
    ''' <summary>
    ''' Turns a caller's index into one toggle event sent to object 0, the user aircraft, with the
    ''' group argument treated as a priority. 0 to 3 are engines 1 to 4, 4 static port, 5 pitot, 6
    ''' electrical, 7 vacuum, 8 hydraulic, 9 total brake, 10 aircraft exit and 11 jetway. Any other
    ''' index sends nothing, and without a connection the call does nothing.
    ''' </summary>
    Public Sub SendEvents(ByVal eventID As Integer)

        If fsx_simconnect Is Nothing Then
        Else
            Try
                Select Case eventID

                    Case 0
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_ENGINE1_FAILURE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 1
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_ENGINE2_FAILURE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 2
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_ENGINE3_FAILURE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 3
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_ENGINE4_FAILURE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 6
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_ELECTRICAL_FAILURE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 8
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_HYDRAULIC_FAILURE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 9
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_TOTAL_BRAKE_FAILURE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 4
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_STATIC_PORT_BLOCKAGE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 5
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_PITOT_BLOCKAGE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 7
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_VACUUM_FAILURE, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)

                    Case 10
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_AIRCRAFT_EXIT, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                    Case 11
                        fsx_simconnect.TransmitClientEvent(0, AIRCRAFT_EVENTS.KEY_TOGGLE_JETWAY, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)
                        ' The jetway flag flips only after a transmit that did not throw.
                        If mJetwayOpen Then
                            mJetwayOpen = False
                        Else
                            mJetwayOpen = True
                        End If

                End Select

            Catch ex As Exception
                ' Errors are reported through the message event and are not rethrown to the
                ' caller.
                RaiseEvent sendSimconnectMessage("Sim Error: " + ex.Message)
            End Try
        End If

    End Sub


    'all simconnect events are run within a try/catch loop

    Private Sub fsx_simconnect_OnRecvOpen(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_OPEN)
        ' In timer mode polling already runs from connect. In manual mode the caller must keep calling
        ' MaualReceive.
        RaiseEvent sendSimconnectMessage("Sim Msg: Connected to FS")
        If mManualReceive = False Then
            mTimer.Start()
        End If

        ' Aircraft events are mapped only on request, while MapClientEvents runs on every open.
        If mMapAircraftEvents = True Then
            MapAircraftClientEvents()
        End If

        MapClientEvents()

        ' Raised unconditionally here; the general-data path raises it only while mConnected is
        ' still False.
        mConnected = True
        RaiseEvent simConnected(mConnected)


    End Sub

    ''' <summary>
    ''' When the simulator quits, the connection is closed and cleared, and simConnected(False) is
    ''' raised if True had been reported.
    ''' </summary>
    Private Sub fsx_simconnect_OnRecvQuit(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV)
        closeConnection()

    End Sub

    ''' <summary>
    ''' Turns the numeric exception code, 0 through 37, into its SimConnect name and reports it as
    ''' text; any other code is reported as unknown. Only the code is included in the message.
    ''' </summary>
    Private Sub fsx_simconnect_OnRecvException(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_EXCEPTION)
        Dim ExceptionString As String = "Sim Msg: Exception received: "
        'an exception to the usage of the simulator

        Select Case data.dwException
            Case 0
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_NONE"

            Case 1
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_ERROR"

            Case 2
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_SIZE_MISMATCH"

            Case 3
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_UNRECOGNIZED_ID"

            Case 4
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_UNOPENED"

            Case 5
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_VERSION_MISMATCH"

            Case 6
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_TOO_MANY_GROUPS"

            Case 7
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_NAME_UNRECOGNIZED"

            Case 8
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_TOO_MANY_EVENT_NAMES"

            Case 9
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_EVENT_ID_DUPLICATE"

            Case 10
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_TOO_MANY_MAPS"

            Case 11
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_TOO_MANY_OBJECTS"

            Case 12
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_TOO_MANY_REQUESTS"

            Case 13
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_WEATHER_INVALID_PORT"

            Case 14
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_WEATHER_INVALID_METAR"

            Case 15
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_WEATHER_UNABLE_TO_GET_OBSERVATION"

            Case 16
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_WEATHER_UNABLE_TO_CREATE_STATION"

            Case 17
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_WEATHER_UNABLE_TO_REMOVE_STATION"

            Case 18
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_INVALID_DATA_TYPE"

            Case 19
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_INVALID_DATA_SIZE"

            Case 20
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_DATA_ERROR"

            Case 21
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_INVALID_ARRAY"

            Case 22
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_CREATE_OBJECT_FAILED"

            Case 23
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_LOAD_FLIGHTPLAN_FAILED"

            Case 24
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_OPERATION_INVALID_FOR_OJBECT_TYPE"

            Case 25
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_ILLEGAL_OPERATION"

            Case 26
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_ALREADY_SUBSCRIBED"

            Case 27
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_INVALID_ENUM"

            Case 28
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_DEFINITION_ERROR"

            Case 29
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_DUPLICATE_ID"

            Case 30
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_DATUM_ID"

            Case 31
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_OUT_OF_BOUNDS"

            Case 32
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_ALREADY_CREATED"

            Case 33
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_OBJECT_OUTSIDE_REALITY_BUBBLE"

            Case 34
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_OBJECT_CONTAINER"

            Case 35
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_OBJECT_AI"

            Case 36
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_OBJECT_ATC"

            Case 37
                ExceptionString = ExceptionString & "SIMCONNECT_EXCEPTION_OBJECT_SCHEDULE"

            Case Else
                ExceptionString = ExceptionString & "UNKOWN ERROR"
        End Select
        RaiseEvent sendSimconnectMessage(ExceptionString)

    End Sub

    ''' <summary>
    ''' Only the thermal request's assigned ID is kept, replacing any earlier value; IDs for other
    ''' requests are ignored.
    ''' </summary>
    Private Sub fsx_simconnect_OnRecvObjectID(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_ASSIGNED_OBJECT_ID)
        Select Case data.dwRequestID

            Case DATA_REQUESTS.REQUEST_SENDTHERMAL

                LastThermalID = CInt(data.dwObjectID)
        End Select

    End Sub


#Region "Simconnect DataCall backs"


    ''' <summary>
    ''' The wrapper delivers dwData as an object array whose first element is the struct registered
    ''' for the request, so each case casts element 0 to that request's type before raising it.
    ''' </summary>
    Private Sub fsx_simconnect_OnRecvSimobjectData(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_SIMOBJECT_DATA)

        'we are guaranteed to return data that pertains only to the user's airplane.
        Select Case data.dwRequestID

            Case DATA_REQUESTS.REQUEST_GENERAL 'base data

                Dim dta As SimConnectStructs.Struct1 = Nothing

                dta = CType(CType(data.dwData, Object())(0), SimConnectStructs.Struct1)

                RaiseEvent sendGeneralData(dta)

                ' A general reply with a non-Nothing title also marks the session connected and
                ' raises simConnected(True) when that has not been reported yet.
                If mConnected = False Then
                    If dta.title Is Nothing Then
                    Else
                        mConnected = True
                        RaiseEvent simConnected(mConnected)
                    End If

                End If

            Case DATA_REQUESTS.REQUEST_INSTRUMENTS 'instrument data

                Dim dta As SimConnectStructs.Struct3 = Nothing
                dta = CType(CType(data.dwData, Object())(0), SimConnectStructs.Struct3)

                RaiseEvent sendInstrumentData(dta)

                mAlt = dta.indicatedAltitude


            Case DATA_REQUESTS.REQUEST_ENVIRONMENT 'environment data
                Dim dta As SimConnectStructs.Struct5 = Nothing
                dta = CType(CType(data.dwData, Object())(0), SimConnectStructs.Struct5)

                RaiseEvent sendEnvironmentData(dta)

                mLat = dta.latitude
                mLong = dta.longitude


            Case DATA_REQUESTS.REQUEST_COMMS
                Dim dta As SimConnectStructs.Struct9 = Nothing
                dta = CType(CType(data.dwData, Object())(0), SimConnectStructs.Struct9)

                RaiseEvent sendCommsData(dta)


            ' Any other request ID is reported by number rather than dropped.
            Case Else
                RaiseEvent sendSimconnectMessage("Sim Msg: Unknown request ID: " + data.dwRequestID.ToString)

        End Select

    End Sub

    ''' <summary>
    ''' Handles by-type replies for the local aircraft and ambient requests; an unmatched request ID
    ''' is dropped silently, unlike in the handler above.
    ''' </summary>
    Private Sub fsx_simconnect_OnRecvSimobjectDataBytype(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE)

        Select Case data.dwRequestID

            Case DATA_REQUESTS.REQUEST_AIRCRAFT
                Dim dta As SimConnectStructs.Struct11 = Nothing
                dta = CType(CType(data.dwData, Object())(0), SimConnectStructs.Struct11)

                RaiseEvent sendLocalAC(dta)

            Case DATA_REQUESTS.REQUEST_AMBIENT

                Dim dta As SimConnectStructs.Struct12 = Nothing

                dta = CType(CType(data.dwData, Object())(0), SimConnectStructs.Struct12)

                RaiseEvent sendAmbient(dta)


        End Select


    End Sub
    'listens to simconnect weather requests data back
    Private Sub fsx_simconnect_OnRecvWxObs(ByVal sender As Microsoft.FlightSimulator.SimConnect.SimConnect, ByVal data As SIMCONNECT_RECV_WEATHER_OBSERVATION)

        ' Copies only the METAR text of the observation into a fresh StructWeather; replies to
        ' other request IDs are ignored.
        Dim dta As SimConnectStructs.StructWeather
        Dim sKey As Int32 = data.dwRequestID   ' to identify the requesting client

        Select Case CType(sKey, DATA_REQUESTS)
            Case DATA_REQUESTS.REQUEST_WEATHER
                dta = New SimConnectStructs.StructWeather
                dta.METAR_Str = data.szMetar
                RaiseEvent sendWeatherData(dta)
        End Select

    End Sub
    Private Sub fsx_simconnect_OnReceiveEvent(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_EVENT)

        Select Case CType(data.uEventID, EVENT_ID)

            Case EVENT_ID.EVENT_CRASHED
                'A property change to the user's sim object has resulted in the craft becoming crashed 
                RaiseEvent simCrashed()

            Case EVENT_ID.EVENT_LOCATIONCHANGED
                RaiseEvent LocationChanged()

            ' Pause state is only recorded; no event is raised for it.
            Case EVENT_ID.EVENT_PAUSED
                mPaused = True

            Case EVENT_ID.EVENT_UNPAUSED
                mPaused = False

            Case EVENT_ID.EVENT_SIM
                ' EVENT_SIM carries 1 in dwData while the simulation is running; any other value
                ' raises SimIsRunning(False).
                If data.dwData = 1 Then
                    RaiseEvent SimIsRunning(True)
                Else
                    RaiseEvent SimIsRunning(False)
                End If

            Case EVENT_ID.EVENT_CRASHRESET
                ' issued everytime a aircraft.cfg is used to marry with the aircraft.
                ' this is for instance done in the setup menu, and when the title screen is loaded

        End Select

    End Sub
    Private Sub fsx_simconnect_OnReceiveEventFilename(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_EVENT_FILENAME)

        Select Case CType(data.uEventID, EVENT_ID)

            Case EVENT_ID.EVENT_FLIGHTPLAN_ACTIVATED
                'FS fires an 'event' the first time it loads the flight loader plan. It gets the name of that plan only.
                'a startup FP always has the form directory-name.PLN.
                RaiseEvent LocationChanged()

        End Select
    End Sub

#End Region


#Region "Send SimConnect Data (Instruments, Lights, Environment, Weather etc"
    ''' <summary>
    ''' Shows white scrolling text for 60 seconds; does nothing without a connection.
    ''' </summary>
    Public Sub SendScrollMessage(ByVal messagestr As String)

        If fsx_simconnect Is Nothing Then
        Else
            fsx_simconnect.Text( _
          Microsoft.FlightSimulator.SimConnect.SIMCONNECT_TEXT_TYPE.SCROLL_WHITE, _
          60.0, _
          EVENT_ID.EVENT_TEXT, _
          messagestr)
        End If
    End Sub


    ''' <summary>
    ''' Shows white printed text for 5 seconds; does nothing without a connection.
    ''' </summary>
    Public Sub SendPrintMessage(ByVal messagestr As String)
        If fsx_simconnect Is Nothing Then
        Else
            fsx_simconnect.Text( _
                    Microsoft.FlightSimulator.SimConnect.SIMCONNECT_TEXT_TYPE.PRINT_WHITE, _
                    5, _
                    EVENT_ID.EVENT_TEXT, _
                    messagestr)
        End If
    End Sub

    ''' <summary>
    ''' Entry point for manual mode; it performs the same single receive as a timer tick.
    ''' </summary>
    Public Sub MaualReceive()
        If fsx_simconnect Is Nothing Then
        Else
            Recieve()
        End If
    End Sub

    ''' <summary>
    ''' Processes the queued messages in one ReceiveMessage call, which runs the OnRecv handlers on
    ''' this thread. Failures are reported as text, and the connection field is left unchanged.
    ''' </summary>
    Public Sub Recieve()
        If fsx_simconnect Is Nothing Then
        Else
            Try

                fsx_simconnect.ReceiveMessage() 'checks for any incoming messages code

            Catch ex As Exception

                RaiseEvent sendSimconnectMessage("Sim Error: " + ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Unpacks the bit field in lightsStates into the ten boolean lights of the same struct, which
    ''' is changed in place because it is passed ByRef.
    ''' </summary>
    Private Sub SetLights(ByRef value As SimConnectStructs.Struct2)

        Dim lSwitches As Long 'represents for different switches 
        ' Ten elements, indexes 0 to 9, one per light bit in the order assigned below.
        Dim nSwitches(9) As Integer 'to hold the resulting lights
        lSwitches = value.lightsStates
        ' loop over all bit
        resetStruct(value)
        Dim i As Integer
        For i = 0 To (nSwitches.Length - 1)
            ' Each step masks bit i and divides by 2^i to get 0 or 1. For lightsStates = 5 (binary
            ' 101), bits 0 and 2 give 1, so nav and landing are on and all others are off.
            nSwitches(i) = Math.Round((lSwitches And Math.Round(2 ^ i)) / 2 ^ i)
        Next

        value.navOn = nSwitches(0)
        value.beaconOn = nSwitches(1)
        value.landingOn = nSwitches(2)
        value.taxiOn = nSwitches(3)
        value.strobeOn = nSwitches(4)
        value.panelOn = nSwitches(5)
        value.recognitionOn = nSwitches(6)
        value.wingOn = nSwitches(7)
        value.logoOn = nSwitches(8)
        value.cabinOn = nSwitches(9)

    End Sub

    ''' <summary>
    ''' Clears all ten lights. SetLights calls it after reading lightsStates, so the bit field
    ''' itself is preserved.
    ''' </summary>
    Private Sub resetStruct(ByRef value As SimConnectStructs.Struct2)
        value.beaconOn = False
        value.cabinOn = False
        value.landingOn = False
        value.logoOn = False
        value.navOn = False
        value.panelOn = False
        value.recognitionOn = False
        value.strobeOn = False
        value.taxiOn = False
        value.wingOn = False
    End Sub

    ''' <summary>
    ''' Writes the given values to object 0, the user aircraft, using the Struct10 definition;
    ''' struct10 simply receives a copy of s10.
    ''' </summary>
    Public Sub SendRotation(ByVal s10 As SimConnectStructs.Struct10)
        Dim struct10 As New SimConnectStructs.Struct10


        struct10 = s10
        fsx_simconnect.SetDataOnSimObject(DEFINITIONS.Struct10, 0, SIMCONNECT_DATA_SET_FLAG.DEFAULT, struct10)

    End Sub


    ''' <summary>
    ''' Transmits the scenery refresh event mapped in MapClientEvents to the user aircraft; errors
    ''' are reported as text.
    ''' </summary>
    Public Sub SendTime(ByVal seconds As Integer)

        Try
            fsx_simconnect.TransmitClientEvent(0, GENERAL_EVENTS.KEY_REFRESH_SCENERY, 0, GROUP_ID.GROUP0, Microsoft.FlightSimulator.SimConnect.SIMCONNECT_EVENT_FLAG.GROUPID_IS_PRIORITY)

        Catch ex As Exception
            RaiseEvent sendSimconnectMessage("Sim Error: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes dir and speed into the two 4-byte client data areas created in initDataRequest, each
    ''' through its one-item definition.
    ''' </summary>
    Public Sub SendExternalDWCData(ByVal dir As Int32, ByVal speed As Int32)

        fsx_simconnect.SetClientData(CLIENT_DATA_IDS.DWCWINDDIR, DEFINITIONS.Struct13, SIMCONNECT_CLIENT_DATA_SET_FLAG.DEFAULT, 0, dir)
        fsx_simconnect.SetClientData(CLIENT_DATA_IDS.DWCWINDSPEED, DEFINITIONS.Struct14, SIMCONNECT_CLIENT_DATA_SET_FLAG.DEFAULT, 0, speed)

    End Sub

    ''' <summary>
    ''' Keeps at most one thermal from this class in the simulator. The previous thermal is removed
    ''' if its ID has arrived, and the new ID is stored later by the assigned-object-ID handler.
    ''' </summary>
    Public Sub SendThermaltoFS(ByVal fpm As Integer, ByVal basealt As Integer, ByVal upperalt As Integer, ByVal range As Single, ByVal decay As Single, ByVal lat As Single, ByVal lon As Single)

        If Not LastThermalID = -1 Then
            fsx_simconnect.WeatherRemoveThermal(LastThermalID)
            LastThermalID = -1
        End If


        ' The thermal height is upperalt minus basealt, so 1000 and 5000 give 4000. fpm is divided
        ' by 60 and then by 3.28, so 600 gives about 3.05, a value passed in two places. range
        ' scaled by 0.8 and by 0.1 fills two further arguments.
        fsx_simconnect.WeatherCreateThermal(DATA_REQUESTS.REQUEST_SENDTHERMAL, lat, lon, basealt, range, upperalt - basealt, fpm / 60 / 3.28, 0.1, fpm / 60 / 3.28, 0.3, range * 0.8, 0.1, range * 0.1, 0.1)


    End Sub

#End Region

#Region "PMDG Interface and local aircraft (dataref interface)"
    ''' <summary>
    ''' Requests by-type data for the definitions RegisterOtherAircraft set up at connect; replies
    ''' arrive in the by-type handler and are raised as sendLocalAC.
    ''' </summary>
    Public Sub Request_LocalAC()
        ' This retrieves aircraft data from own aircraft
        mSimconnectOtherAicraft.requestData(fsx_simconnect)


    End Sub

#End Region

#Region "WEATHER Weather Stations Methods"

    ''' <summary>
    ''' Registers and requests ambient data on every call; replies are raised as sendAmbient from
    ''' the by-type handler.
    ''' </summary>
    Public Sub Request_Ambient()
        mSimconnectWx.RegisterAmbient(fsx_simconnect)
        mSimconnectWx.RequestAmbient(fsx_simconnect)

    End Sub


    ''' <summary>
    ''' This and the following weather wrappers forward the current connection unchanged to the
    ''' weather helper.
    ''' </summary>
    Public Sub CreateStation(ByVal icaoid As String, ByVal name As String, ByVal lat As Single, ByVal lon As Single, ByVal alt As Single)
        mSimconnectWx.CreateStation(fsx_simconnect, icaoid, name, lat, lon, alt)
    End Sub
    Public Sub DeleteStation(ByVal icaoid As String)
        mSimconnectWx.DeleteStation(fsx_simconnect, icaoid)
    End Sub
    Public Sub ClearWx(ByVal StationList() As String, ByVal dynrate As Integer)

        mSimconnectWx.ClearWx(fsx_simconnect, StationList, dynrate)
    End Sub
    ''' <summary>
    ''' Unlike the GetMETAR overloads below, both RequestWx overloads skip the request when there is
    ''' no connection.
    ''' </summary>
    Public Sub RequestWx(ByVal ICAO As String)
        If mSimconnectWx Is Nothing Then
        Else
            If fsx_simconnect Is Nothing Then Else mSimconnectWx.GetMETAR(fsx_simconnect, ICAO)
        End If

    End Sub
    Public Sub RequestWx(ByVal lat As Single, ByVal lon As Single)
        If mSimconnectWx Is Nothing Then
        Else
            If fsx_simconnect Is Nothing Then Else mSimconnectWx.GetMETAR(fsx_simconnect, lat, lon)
        End If

    End Sub
    Public Sub SendWeather(ByVal szMETAR As String, Optional ByVal Seconds As Int32 = 0)
        mSimconnectWx.SendWeather(fsx_simconnect, szMETAR, Seconds)
    End Sub
    Public Sub GetMETAR(ByVal ICAO As String)
        mSimconnectWx.GetMETAR(fsx_simconnect, ICAO)
    End Sub
    Public Sub GetMETAR(ByVal latitude As Single, ByVal longitude As Single)
        mSimconnectWx.GetMETAR(fsx_simconnect, latitude, longitude)
    End Sub
    Public Sub SetModeCustom()
        mSimconnectWx.SetModeCustom(fsx_simconnect)
    End Sub
    Public Sub SetModeTheme(ByVal name As String)
        mSimconnectWx.SetModeTheme(fsx_simconnect, name)
    End Sub
    Public Sub SetModeGlobal()
        mSimconnectWx.SetModeGlobal(fsx_simconnect)
    End Sub
    Public Sub SetModeServer()
        mSimconnectWx.SetModeServer(fsx_simconnect)
    End Sub
    Public Sub SetDynamicRate(ByVal dynrate As Int32)
        mSimconnectWx.SetDynamicRate(fsx_simconnect, dynrate)
    End Sub

#End Region

    ''' <summary>
    ''' Returns the cached flag rather than querying SimConnect.
    ''' </summary>
    Public Function RequestConnectedStatus() As Boolean
        Return mConnected
    End Function

    ''' <summary>
    ''' Each helper's status text is passed on unchanged through this class's message event.
    ''' </summary>
    Private Sub mSimconnectBaseData_sendData(ByVal value As String) Handles mSimconnectBaseData.sendData
        RaiseEvent sendSimconnectMessage(value)
    End Sub

    Private Sub mSimconnectEnvironment_sendData(ByVal value As String) Handles mSimconnectEnvironment.sendData
        RaiseEvent sendSimconnectMessage(value)
    End Sub

    Private Sub mSimconnectInstruments_sendData(ByVal value As String) Handles mSimconnectInstruments.sendData
        RaiseEvent sendSimconnectMessage(value)
    End Sub


    Private Sub mSimconnectComms_sendData(ByVal value As String) Handles mSimconnectComms.sendData
        RaiseEvent sendSimconnectMessage(value)
    End Sub

    Private Sub mSimconnectWx_sendData(ByVal value As String) Handles mSimconnectWx.sendData
        RaiseEvent sendSimconnectMessage(value)
    End Sub
End Class

' Puts two simulator back ends behind one class. For the "FSX" version string it drives a
' TalriNor.SimConnect_Main wrapper, built as SP2 or as SP1 when that fails or is forced. For "FS9"
' it drives an FSUIPC_Main wrapper. Outgoing requests such as weather, time, events and station
' edits are routed by mFSVersion to whichever wrapper fields are set. Events coming in from either
' back end are copied field by field into Sim_Structs values and raised again from this class, so
' listeners see one set of events. FSConnect builds and connects the wrappers, and FSClose
' releases them so the next FSConnect builds them again.
Option Explicit On
Imports Microsoft.VisualBasic
Imports TalriNor
Imports CalleLor
Imports PeldaTo


Public Class Sim_Main

    ''' <summary>
    ''' These events are the class's outward interface. Each one is raised from a handler further
    ''' down that translates a SimConnect or FSUIPC wrapper event, so the same event fires whichever
    ''' back end is active.
    ''' </summary>
    Public Event simConnected(ByVal value As Boolean)
    Public Event simCrashed()
    Public Event LocationChanged()
    Public Event SimIsRunning(ByVal Value As Boolean)
    Public Event sendGeneralMessage(ByVal value As String)
    ''' <summary>
    ''' Each send*Data event carries a Sim_Structs value rather than the back end's own struct type.
    ''' Listeners therefore never depend on the TalriNor or CalleLor struct types.
    ''' </summary>
    Public Event sendGeneralData(ByVal value As Sim_Structs.Struct1)
    Public Event sendLightsData(ByVal value As Sim_Structs.Struct2)
    Public Event sendInstrumentData(ByVal value As Sim_Structs.Struct3)
    Public Event sendEngineData(ByVal value As Sim_Structs.Struct4)
    Public Event sendEnvironmentData(ByVal value As Sim_Structs.Struct5)
    Public Event sendControlsData(ByVal value As Sim_Structs.Struct6)
    Public Event sendPayloadData(ByVal value As Sim_Structs.Struct7)
    Public Event sendCofGData(ByVal value As Sim_Structs.Struct8)
    Public Event sendCommsData(ByVal value As Sim_Structs.Struct9)
    Public Event sendWeatherData(ByVal value As Sim_Structs.StructWeather)
    Public Event sendLocalACData(ByVal value As Sim_Structs.Struct11)
    ''' <summary>
    ''' Only the FSUIPC wrapper's FSUIPCErr event feeds this event; the SimConnect wrappers have no
    ''' handler that raises it.
    ''' </summary>
    Public Event FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String)


    ''' <summary>
    ''' Set once by the constructor and compared against "FSX" and "FS9". With any other value, the
    ''' Select Case methods do nothing, while the If/Else methods take their non-"FSX" branch into
    ''' the FSUIPC wrapper.
    ''' </summary>
    Dim mFSVersion As String
    Dim mLoggingPath As String
    ''' <summary>
    ''' mSimConnect2 holds the SP2 wrapper and mSimConnect1 the SP1 wrapper. FSInstantiate fills one
    ''' of them, and every FSX path checks each for Nothing and calls each one that is present.
    ''' </summary>
    Private WithEvents mSimConnect1 As TalriNor.SimConnect_Main
    Private WithEvents mSimConnect2 As TalriNor.SimConnect_Main
    ''' <summary>
    ''' Written by mSimConnect_sendAmbient_Common when either SimConnect wrapper reports ambient
    ''' data, and read by SmoothWindLayer after it has requested and received that data.
    ''' </summary>
    Private currAmbWindSpd As Integer
    Private currAmbWindDir As Integer
    Private WithEvents mFSUIPC As FSUIPC_Main
    ''' <summary>
    ''' Written by the SimConnect and FSUIPC simConnected handlers alike, so it reflects whichever
    ''' back end reported last; FSConnect logs it before and after connecting.
    ''' </summary>
    Dim mConnected As Boolean
    Dim mFsTrueHeading As Integer
    Public ResetVirtual As Boolean = False
    Public ResetFlag As Boolean = False
    ''' <summary>
    ''' FSInstantiate sets this to "SP2" on its SP2 path; the SP1 fallback leaves it unchanged,
    ''' which is Nothing unless an earlier call set it.
    ''' </summary>
    Public SimConnectVersion As String = Nothing

    ''' <summary>
    ''' SendWeatherToFS reads these wind, temperature, pressure and visibility overrides and their
    ''' two enable flags only when it passes them to Sim_Encoding.EncodeforFSX. Callers must set
    ''' them before sending weather; the FS9 branch ignores them.
    ''' </summary>
    Public FSXDWCDir As Integer
    Public FSXDWCSpeed As Integer
    Public FSXDWCTemp As Single
    Public FSXDWCBaroQNH As Single
    Public FSXDVCVis As Single
    Public FSXDWCEnabled As Boolean = False
    Public FSXDVCEnabled As Boolean = False

    ''' <summary>
    ''' True once a SimConnect wrapper has been built. FSClose resets it, and so does a failure of
    ''' both builds; FSConnect uses it to build the wrapper only once.
    ''' </summary>
    Private instantiated As Boolean = False

    ''' <summary>
    ''' Only stores the version and log path; no wrapper is built until FSConnect runs.
    ''' </summary>
    Sub New(ByVal fsVersion As String, ByVal loggingPath As String)
        mFSVersion = fsVersion
        mLoggingPath = loggingPath
    End Sub

    ''' <summary>
    ''' The three flags go unchanged to each SimConnect wrapper's connect. The FS9 path passes only
    ''' manualReceive, so CustomModeReq and mapAircraftClientEvents have no effect there. An
    ''' unrecognised version string does nothing.
    ''' </summary>
    Sub FSConnect(ByVal CustomModeReq As Boolean, ByVal manualReceive As Boolean, ByVal mapAircraftClientEvents As Boolean, Optional ByVal SP1Force As Boolean = False)

        Select Case mFSVersion
            Case "FSX"
                Dim skipSleep As Boolean = False
                ' The state is logged before and after the attempt, so the connection log shows
                ' whether this call built a wrapper and whether the connected flag changed.
                DraroFen_Logging.LogMessage(mLoggingPath, "FSX Connect Pre Attempt: Instantiated = " + instantiated.ToString + " / mConnected = " + mConnected.ToString, "ASA_SimConnectionLog.txt", False, True)
                ' The instantiated flag makes wrapper creation happen once until FSClose; later calls
                ' reuse the same wrapper and only call connect again.
                If Not instantiated Then
                    FSInstantiate(SP1Force)
                End If
                ' If both builds in FSInstantiate failed, both fields are Nothing, connect is
                ' never called and mConnected keeps its old value.
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.connect(CustomModeReq, manualReceive, mapAircraftClientEvents)
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.connect(CustomModeReq, manualReceive, mapAircraftClientEvents)
                End If
                DraroFen_Logging.LogMessage(mLoggingPath, "FSX Connect Post Attempt: Instantiated = " + instantiated.ToString + " / mConnected = " + mConnected.ToString, "ASA_SimConnectionLog.txt", False, True)
            Case "FS9"
                ' The FSUIPC wrapper is created on first use and then reused. FSClose sets it back
                ' to Nothing so the next connect builds a fresh one.
                If mFSUIPC Is Nothing Then
                    mFSUIPC = New FSUIPC_Main(mLoggingPath)
                End If
                mFSUIPC.Connect(manualReceive)
        End Select
    End Sub


    ''' <summary>
    ''' Tries the SP2 wrapper first and falls back to SP1; instantiated ends True if either build
    ''' succeeded. Passing SP1Force skips the SP2 attempt entirely.
    ''' </summary>
    Sub FSInstantiate(Optional ByVal SP1Force As Boolean = False)
        Try
            ' Throwing here jumps straight into the Catch block, so forced SP1 mode reuses the
            ' same fallback code as a real SP2 failure.
            If SP1Force Then Throw New Exception("SP1 Force Mode")
            ' An existing SP2 wrapper is kept rather than rebuilt, and instantiated is still set
            ' True.
            If mSimConnect2 Is Nothing Then mSimConnect2 = New TalriNor.SimConnect_Main(mLoggingPath)
            SimConnectVersion = "SP2"
            DraroFen_Logging.LogMessage(mLoggingPath, "SimConnect SP2 instantiated!", "ASE_Log.txt", True, True)
            instantiated = True
        Catch ex As Exception
            Try
                ' Clearing mSimConnect2 leaves only the SP1 wrapper in use after the fallback.
                ' This also covers forced mode when an earlier SP2 wrapper is still held.
                mSimConnect2 = Nothing
                mSimConnect1 = New TalriNor.SimConnect_Main(mLoggingPath)
                DraroFen_Logging.LogMessage(mLoggingPath, "SimConnect SP1 instantiated!", "ASE_Log.txt", True, True)
                instantiated = True
            Catch ex2 As Exception
                instantiated = False
                mSimConnect1 = Nothing
                mSimConnect2 = Nothing
                MsgBox("Could not load FSX SimConnect SP1 or SP2.  Please see the documentation for troubleshooting information!")
            End Try
        End Try
    End Sub


    ''' <summary>
    ''' Each wrapper is closed through its still-held reference before the reference is dropped.
    ''' Resetting instantiated makes the next FSConnect run FSInstantiate again. mFSUIPC_KillFSUIPC
    ''' also routes into this method.
    ''' </summary>
    Sub FSClose()
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.closeConnection()
                    mSimConnect1 = Nothing
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.closeConnection()
                    mSimConnect2 = Nothing
                End If
                instantiated = False
            Case "FS9"
                If Not mFSUIPC Is Nothing Then
                    mFSUIPC.FSUIPC_Close()
                    mFSUIPC = Nothing
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Any version other than "FSX" sends the message through mFSUIPC.
    ''' </summary>
    Sub SendScrollMessage(ByVal value As String)
        If mFSVersion = "FSX" Then
            If Not mSimConnect1 Is Nothing Then
                mSimConnect1.SendScrollMessage(value)
            End If
            If Not mSimConnect2 Is Nothing Then
                mSimConnect2.SendScrollMessage(value)
            End If
        Else
            mFSUIPC.SendScrollMessage(value)
        End If
    End Sub

    ''' <summary>
    ''' Requests weather for a station identifier from each present SimConnect wrapper; under "FS9"
    ''' the call does nothing.
    ''' </summary>
    Sub RequestWeather(ByVal ICAO As String)
        If mFSVersion = "FSX" Then
            If Not mSimConnect1 Is Nothing Then
                mSimConnect1.RequestWx(ICAO)
            End If
            If Not mSimConnect2 Is Nothing Then
                mSimConnect2.RequestWx(ICAO)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same request by latitude and longitude; also has no FS9 branch.
    ''' </summary>
    Sub RequestWeather(ByVal lat As Single, ByVal lon As Single)
        If mFSVersion = "FSX" Then
            If Not mSimConnect1 Is Nothing Then
                mSimConnect1.RequestWx(lat, lon)
            End If

            If Not mSimConnect2 Is Nothing Then
                mSimConnect2.RequestWx(lat, lon)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards a receive request to each present wrapper. SmoothWindLayer calls the wrappers'
    ''' receive directly so the ambient reply can be delivered before it reads the stored wind.
    ''' </summary>
    Sub MaualReceive()
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.MaualReceive()
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.MaualReceive()
                End If
            Case "FS9"
                If Not mFSUIPC Is Nothing Then
                    mFSUIPC.Receive()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Results return through the sendLocalAC handlers, which raise sendLocalACData. The FS9 branch
    ''' calls mFSUIPC directly.
    ''' </summary>
    Sub GetAircraft()
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.Request_LocalAC()
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.Request_LocalAC()
                End If
            Case "FS9"
                mFSUIPC.Request_LocalAC()
        End Select
    End Sub

    ''' <summary>
    ''' Encodes WxData for the active back end and sends it. FSX gets a string from EncodeforFSX,
    ''' which also carries the FSXDWC/FSXDVC overrides. FS9 gets a store structure from
    ''' EncodeforFS9. Seconds is passed to each SimConnect wrapper's SendWeather.
    ''' </summary>
    Sub SendWeatherToFS(ByVal WxData As WorldData.Weather.WeatherType, ByVal elev As Integer, ByVal MaximumUpperVisibilitySM As Integer, ByVal SendGlobal As Boolean, ByVal DisableWindsAloft As Boolean, ByVal ICAOIsCloseToEye As Boolean, ByVal closestStation As String, ByVal aircraftAlt As Integer, Optional ByVal Seconds As Integer = 0, Optional ByVal MagVar As Single = 0, Optional ByVal DisableHaze As Boolean = False, Optional ByVal currAltitude As Integer = 0, Optional ByVal overridesing As Single = Nothing)
        Select Case mFSVersion
            Case "FSX"
                ' With DisableHaze set, every non-precipitation cloud layer at coverage 8 is
                ' lowered to 7 before encoding. For example, a layer at 8 becomes 7, while layers
                ' at 7 or below, or of other types, are left as they are.
                If Not WxData.Clouds Is Nothing And DisableHaze = True Then
                    For i = 0 To UBound(WxData.Clouds)
                        If WxData.Clouds(i).TypeCloud = WorldData.Weather.CloudType.NonPrec And WxData.Clouds(i).Coverage = 8 Then
                            WxData.Clouds(i).Coverage = 7
                        End If
                    Next
                End If
                Dim RealTime As Boolean = False
                ' overridesing defaults to Nothing, which is 0 for a Single, so RealTime stays
                ' False. A value such as 2.5 is above 1 and sets it True; exactly 1 does not.
                If overridesing > 1 Then RealTime = True
                Dim s As String = Sim_Encoding.EncodeforFSX(WxData, elev, MaximumUpperVisibilitySM, SendGlobal, DisableWindsAloft, ICAOIsCloseToEye, FSXDWCEnabled, FSXDWCDir, FSXDWCSpeed, FSXDWCTemp, FSXDWCBaroQNH, FSXDVCEnabled, FSXDVCVis, currAltitude, RealTime)
                Try
                    ' When the encoder returns Nothing, no weather is sent to either wrapper.
                    If s Is Nothing = False Then
                        If Not mSimConnect1 Is Nothing Then
                            mSimConnect1.SendWeather(s, Seconds)
                        End If
                        If Not mSimConnect2 Is Nothing Then
                            mSimConnect2.SendWeather(s, Seconds)
                        End If
                    End If
                Catch ex As Exception
                    If Not mSimConnect1 Is Nothing Then
                        mSimConnect1.closeConnection()
                    End If
                    If Not mSimConnect2 Is Nothing Then
                        mSimConnect2.closeConnection()
                    End If
                End Try

            Case "FS9"
                ' The FS9 branch skips the cloud coverage change and instead hands DisableHaze to
                ' the encoder; MagVar is used only in this branch.
                Dim WxDatafs9 As FSUIPC_Structs.Store_Type = Sim_Encoding.EncodeforFS9(WxData, SendGlobal, elev, MagVar, DisableHaze)
                mFSUIPC.SendWeather(WxDatafs9)

        End Select
    End Sub

    ''' <summary>
    ''' Requests fresh ambient wind from the SimConnect wrappers, then picks the layer with the
    ''' smallest value of aircraftAlt minus its altitude. It returns WxData.
    ''' </summary>
    Private Function SmoothWindLayer(ByVal WxData As WorldData.Weather.WeatherType, ByVal aircraftAlt As Integer) As WorldData.Weather.WeatherType
        Dim i As Integer
        Dim currAltDifference As Integer
        Dim lowestAltDifference As Integer = 10000
        Dim lowestLayer As Integer

        If Not mSimConnect1 Is Nothing Then
            mSimConnect1.Request_Ambient()
        End If
        If Not mSimConnect2 Is Nothing Then
            mSimConnect2.Request_Ambient()
        End If
        ' The half-second pause gives the ambient request time to be answered before the receive
        ' calls. Those calls let the sendAmbient handlers update currAmbWindDir and
        ' currAmbWindSpd.
        Threading.Thread.Sleep(500)
        If Not mSimConnect1 Is Nothing Then
            mSimConnect1.MaualReceive()
        End If
        If Not mSimConnect2 Is Nothing Then
            mSimConnect2.MaualReceive()
        End If
        ' The difference is signed, and <= lets a later layer win ties. Example: aircraftAlt 5000
        ' with layers at 3000 and 6000 gives 2000 then -1000, so layer 1 is chosen. If no
        ' difference is 10000 or less, lowestLayer stays 0.
        If WxData.Layers.Length <> 0 Then
            For i = 0 To WxData.Layers.Length - 1
                currAltDifference = CInt(aircraftAlt - WxData.Layers(i).AltitudeFT)
                If currAltDifference <= lowestAltDifference Then
                    lowestAltDifference = currAltDifference
                    lowestLayer = i
                End If
            Next
        End If
        If (WxData.Layers(lowestLayer).DirectionT - currAmbWindDir) > 10 Then

        End If
        If (WxData.Layers(lowestLayer).SpeedKT - currAmbWindSpd) > 5 Then

        End If
        Return WxData
    End Function

    ''' <summary>
    ''' No version check; this acts only when an FSUIPC wrapper exists.
    ''' </summary>
    Sub SendActivate()
        If Not mFSUIPC Is Nothing Then
            mFSUIPC.SendActivate()
        End If
    End Sub

    ''' <summary>
    ''' The METAR reply comes back through the sendWeatherData handlers, which raise sendWeatherData
    ''' with only METAR_Str filled. The FS9 branch does nothing.
    ''' </summary>
    Sub GetMETAR(ByVal ICAO As String)
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.GetMETAR(ICAO)
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.GetMETAR(ICAO)
                End If
            Case "FS9"

        End Select
    End Sub

    Sub GetMETAR(ByVal latitude As Single, ByVal longitude As Single)
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.GetMETAR(latitude, longitude)
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.GetMETAR(latitude, longitude)
                End If
            Case "FS9"

        End Select
    End Sub

    ''' <summary>
    ''' There is no version check, but only the SimConnect fields are used, so under FS9 both are
    ''' Nothing and the call does nothing.
    ''' </summary>
    Sub ClearWx(ByVal StationList As String(), ByVal dynrate As Integer)
        If Not mSimConnect1 Is Nothing Then
            mSimConnect1.ClearWx(StationList, dynrate)
        End If
        If Not mSimConnect2 Is Nothing Then
            mSimConnect2.ClearWx(StationList, dynrate)
        End If
    End Sub
    ''' <summary>
    ''' CType to UShort throws an OverflowException for a dynrate below 0 or above 65535; 70000, for
    ''' example, fails before anything is sent. The constant passed here is the same one
    ''' SetDynamicRate sends.
    ''' </summary>
    Sub ClearWx(ByVal dynrate As Integer, ByVal signature As Integer)
        mFSUIPC.SendClearWeather(CType(dynrate, UShort), 8580)
    End Sub
    ''' <summary>
    ''' The three weather-mode setters act only on the SimConnect wrappers; their FS9 branches are
    ''' empty.
    ''' </summary>
    Sub SetModeCustom()
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.SetModeCustom()
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.SetModeCustom()
                End If
            Case "FS9"
        End Select
    End Sub
    Sub SetModeGlobal()
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.SetModeGlobal()
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.SetModeGlobal()
                End If
            Case "FS9"
        End Select
    End Sub
    Sub SetModeServer()
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.SetModeServer()
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.SetModeServer()
                End If
            Case "FS9"
        End Select
    End Sub


    ''' <summary>
    ''' FSX passes the integer rate through as it is. FS9 narrows it to UShort with the same
    ''' overflow rule as ClearWx, then sends it with the same constant.
    ''' </summary>
    Sub SetDynamicRate(ByVal dynrate As Integer)
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.SetDynamicRate(dynrate)
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.SetDynamicRate(dynrate)
                End If
            Case "FS9"
                mFSUIPC.SendDynamics(CType(dynrate, UShort), 8580)
        End Select
    End Sub

    ''' <summary>
    ''' Creating and deleting weather stations is done only through the SimConnect wrappers.
    ''' </summary>
    Sub CreateStation(ByVal icaoid As String, ByVal name As String, ByVal lat As Single, ByVal lon As Single, ByVal alt As Single)
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.CreateStation(icaoid, name, lat, lon, alt)
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.CreateStation(icaoid, name, lat, lon, alt)
                End If
            Case "FS9"
        End Select
    End Sub
    Sub DeleteStation(ByVal icaoid As String)
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.DeleteStation(icaoid)
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.DeleteStation(icaoid)
                End If
            Case "FS9"
        End Select
    End Sub

    ''' <summary>
    ''' The two back ends define their own Struct10 types in different namespaces, so each branch
    ''' builds its own struct and sets only RotationZ.
    ''' </summary>
    Sub SendRotation(ByVal Rot As Double)
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    Dim InputStruct As New TalriNor.SimConnectStructs.Struct10
                    InputStruct.RotationZ = Rot
                    mSimConnect1.SendRotation(InputStruct)
                End If
                If Not mSimConnect2 Is Nothing Then
                    Dim InputStruct As New TalriNor.SimConnectStructs.Struct10
                    InputStruct.RotationZ = Rot
                    mSimConnect2.SendRotation(InputStruct)
                End If
            Case "FS9"
                Dim InputStruct As New CalleLor.FSUIPC_Structs.Struct10
                InputStruct.RotationZ = Rot
                mFSUIPC.SendRotation(InputStruct)
        End Select
    End Sub
    ''' <summary>
    ''' value reaches only the FSUIPC wrapper; the SimConnect wrappers receive just the event id.
    ''' </summary>
    Sub FSSendEvents(ByVal eventid As Integer, Optional ByVal value As String = Nothing)
        If mFSVersion = "FSX" Then
            If Not mSimConnect1 Is Nothing Then
                mSimConnect1.SendEvents(eventid)
            End If
            If Not mSimConnect2 Is Nothing Then
                mSimConnect2.SendEvents(eventid)
            End If
        Else
            mFSUIPC.SendEvents(eventid, value)
        End If
    End Sub

    ''' <summary>
    ''' The SimConnect wrappers get the full thermal description. The non-FSX path sends only the
    ''' fpm rate, so the altitude, range, decay and position arguments do not reach it.
    ''' </summary>
    Sub SendThermaltoFS(ByVal fpm As Integer, ByVal basealt As Integer, ByVal upperalt As Integer, ByVal range As Single, ByVal decay As Single, ByVal lat As Single, ByVal lon As Single)
        If mFSVersion = "FSX" Then
            If Not mSimConnect1 Is Nothing Then
                mSimConnect1.SendThermaltoFS(fpm, basealt, upperalt, range, decay, lat, lon)
            End If
            If Not mSimConnect2 Is Nothing Then
                mSimConnect2.SendThermaltoFS(fpm, basealt, upperalt, range, decay, lat, lon)
            End If
        Else
            mFSUIPC.SendThermaltoFS(fpm)
        End If
    End Sub
    ''' <summary>
    ''' Only the non-"FSX" branch sends anything here; SimConnect wind data goes through SendDWCData
    ''' instead.
    ''' </summary>
    Sub SendDWC(ByVal dir As Integer, ByVal speed As Integer)
        If mFSVersion = "FSX" Then
        Else
            mFSUIPC.SendDWC(dir, speed)
        End If
    End Sub
    ''' <summary>
    ''' Calls mFSUIPC whatever mFSVersion holds.
    ''' </summary>
    Sub SendDVC(ByVal vis As Single)
        mFSUIPC.SendDVC(vis)
    End Sub
    Sub SendTime(ByVal seconds As Integer)
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.SendTime(seconds)
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.SendTime(seconds)
                End If
            Case "FS9"
                mFSUIPC.SendTime(seconds)
        End Select
    End Sub
    ''' <summary>
    ''' Acts only for "FSX"; it forwards to each present SimConnect wrapper's SendExternalDWCData.
    ''' </summary>
    Sub SendDWCData(ByVal dir As Integer, ByVal speed As Integer)
        Select Case mFSVersion
            Case "FSX"
                If Not mSimConnect1 Is Nothing Then
                    mSimConnect1.SendExternalDWCData(dir, speed)
                End If
                If Not mSimConnect2 Is Nothing Then
                    mSimConnect2.SendExternalDWCData(dir, speed)
                End If
            Case "FS9"
        End Select
    End Sub
    ''' <summary>
    ''' Each SimConnect event has one handler per wrapper field, because WithEvents binds per field.
    ''' The pair then shares one common method.
    ''' </summary>
    Private Sub mSimConnect1_sendAmbient(ByVal value As TalriNor.SimConnectStructs.Struct12) Handles mSimConnect1.sendAmbient
        mSimConnect_sendAmbient_Common(value)
    End Sub
    Private Sub mSimConnect2_sendAmbient(ByVal value As TalriNor.SimConnectStructs.Struct12) Handles mSimConnect2.sendAmbient
        mSimConnect_sendAmbient_Common(value)
    End Sub
    ''' <summary>
    ''' The Object parameter means AmbWindDir and AmbWindSpd are resolved by late binding at run
    ''' time, which works because Option Strict is not turned on. A missing member would fail at run
    ''' time with a MissingMemberException rather than at compile time.
    ''' </summary>
    Private Sub mSimConnect_sendAmbient_Common(ByVal value As Object)
        currAmbWindDir = CInt(value.AmbWindDir)
        currAmbWindSpd = CInt(value.AmbWindSpd)
    End Sub
    Private Sub mSimConnect1_sendGeneralData(ByVal value As TalriNor.SimConnectStructs.Struct1) Handles mSimConnect1.sendGeneralData
        mSimConnect_sendGeneralData_Common(value)
    End Sub
    Private Sub mSimConnect2_sendGeneralData(ByVal value As TalriNor.SimConnectStructs.Struct1) Handles mSimConnect2.sendGeneralData
        mSimConnect_sendGeneralData_Common(value)
    End Sub
    ''' <summary>
    ''' The same late-bound copy is used by the other *_Common methods below. Each member is read by
    ''' name and converted with CType, then the filled Sim_Structs value is raised.
    ''' </summary>
    Private Sub mSimConnect_sendGeneralData_Common(ByVal value As Object)
        Dim data As New Sim_Structs.Struct1
        data.exitPctOpen = CType(value.exitPctOpen, Integer)
        data.gForce = CType(value.gForce, Single)
        data.title = CType(value.title, String)
        data.electronics = CType(value.electronics, Boolean)
        data.avionics = CType(value.avionics, Boolean)
        data.numStations = CType(value.numStations, Integer)
        data.weight = CType(value.weight, Double)
        data.ATCID = CType(value.ATCID, String)
        data.simdatetime_day = CType(value.simdatetime_day, Integer)
        data.simdatetime_month = CType(value.simdatetime_month, Integer)
        data.simdatetime_year = CType(value.simdatetime_year, Integer)
        data.simdatetime_time = CType(value.simdatetime_time, Integer)
        RaiseEvent sendGeneralData(data)
    End Sub
    Private Sub mSimConnect1_sendLightingData(ByVal value As TalriNor.SimConnectStructs.Struct2) Handles mSimConnect1.sendLightingData
        mSimConnect_sendLightingData_Common(value)
    End Sub
    Private Sub mSimConnect2_sendLightingData(ByVal value As TalriNor.SimConnectStructs.Struct2) Handles mSimConnect2.sendLightingData
        mSimConnect_sendLightingData_Common(value)
    End Sub
    ''' <summary>
    ''' Unlike the FSUIPC lighting handler, this copy also fills lightsStates.
    ''' </summary>
    Private Sub mSimConnect_sendLightingData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct2
        data.beaconOn = CType(value.beaconOn, Boolean)
        data.cabinOn = CType(value.cabinOn, Boolean)
        data.landingOn = CType(value.landingOn, Boolean)
        data.lightsStates = CType(value.lightsStates, Integer)
        data.logoOn = CType(value.logoOn, Boolean)
        data.navOn = CType(value.navOn, Boolean)
        data.panelOn = CType(value.panelOn, Boolean)
        data.recognitionOn = CType(value.recognitionOn, Boolean)
        data.strobeOn = CType(value.strobeOn, Boolean)
        data.taxiOn = CType(value.taxiOn, Boolean)
        data.wingOn = CType(value.wingOn, Boolean)
        RaiseEvent sendLightsData(data)
    End Sub
    Private Sub mSimConnect1_sendInstrumentData(ByVal value As TalriNor.SimConnectStructs.Struct3) Handles mSimConnect1.sendInstrumentData
        mSimConnect_sendInstrumentData_Common(value)
    End Sub
    Private Sub mSimConnect2_sendInstrumentData(ByVal value As TalriNor.SimConnectStructs.Struct3) Handles mSimConnect2.sendInstrumentData
        mSimConnect_sendInstrumentData_Common(value)
    End Sub
    Private Sub mSimConnect_sendInstrumentData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct3

        data.groundSpeed = CType(value.groundSpeed, Single)
        data.airspeedTrue = CType(value.airspeedTrue, Single)
        data.airspeedIndicated = CType(value.airspeedIndicated, Single)
        data.simOnGround = CType(value.simOnGround, Boolean)
        data.indicatedAltitude = CType(value.indicatedAltitude, Double)
        data.overspeedWarning = CType(value.overspeedWarning, Boolean)
        data.ParkingBrake = CType(value.ParkingBrake, Boolean)
        data.stallWarning = CType(value.stallWarning, Boolean)
        data.verticalSpeed = CType(value.verticalSpeed, Single)
        RaiseEvent sendInstrumentData(data)
    End Sub
    Private Sub mSimConnect1_sendEngineData(ByVal value As TalriNor.SimConnectStructs.Struct4) Handles mSimConnect1.sendEngineData
        mSimConnect_sendEngineData_Common(value)
    End Sub
    Private Sub mSimConnect2_sendEngineData(ByVal value As TalriNor.SimConnectStructs.Struct4) Handles mSimConnect2.sendEngineData
        mSimConnect_sendEngineData_Common(value)
    End Sub
    Private Sub mSimConnect_sendEngineData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct4

        data.engineType = CType(value.engineType, Integer)
        data.numEngines = CType(value.numEngines, Integer)
        data.engine1Running = CType(value.engine1Running, Boolean)
        data.engine2Running = CType(value.engine2Running, Boolean)
        data.engine3Running = CType(value.engine3Running, Boolean)
        data.engine4Running = CType(value.engine4Running, Boolean)
        data.hydraulic1pressure = CType(value.hydraulic1pressure, Integer)
        data.hydraulic2pressure = CType(value.hydraulic2pressure, Integer)
        data.hydraulic3pressure = CType(value.hydraulic3pressure, Integer)
        data.hydraulic4pressure = CType(value.hydraulic4pressure, Integer)
        data.engineThrottleLeverPosn1 = CType(value.engineThrottleLeverPosn1, Integer)
        data.engineThrottleLeverPosn2 = CType(value.engineThrottleLeverPosn2, Integer)
        data.engineThrottleLeverPosn3 = CType(value.engineThrottleLeverPosn3, Integer)
        data.engineThrottleLeverPosn4 = CType(value.engineThrottleLeverPosn4, Integer)

        RaiseEvent sendEngineData(data)
    End Sub
    Private Sub mSimConnect1_sendEnvironmentData(ByVal value As TalriNor.SimConnectStructs.Struct5) Handles mSimConnect1.sendEnvironmentData
        mSimConnect_sendEnvironmentData_Common(value)
    End Sub
    Private Sub mSimConnect2_sendEnvironmentData(ByVal value As TalriNor.SimConnectStructs.Struct5) Handles mSimConnect2.sendEnvironmentData
        mSimConnect_sendEnvironmentData_Common(value)
    End Sub
    ''' <summary>
    ''' This copy also fills groundaltitude, which the FSUIPC environment handler leaves at its
    ''' default.
    ''' </summary>
    Private Sub mSimConnect_sendEnvironmentData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct5
        data.altitude = CType(value.altitude, Double)
        data.altitudeAboveGround = CType(value.altitudeAboveGround, Double)
        data.bank = CType(value.bank, Single)
        data.heading = CType(value.heading, Single)
        data.latitude = CType(value.latitude, Double)
        data.longitude = CType(value.longitude, Double)
        data.magVar = CType(value.magVar, Single)
        data.pitch = CType(value.pitch, Single)
        data.timeOfDay = CType(value.timeOfDay, Integer)
        data.windDirection = CType(value.windDirection, Single)
        data.windSpeed = CType(value.windSpeed, Single)
        data.groundaltitude = CType(value.groundaltitude, Double)
        data.trueheading = CType(value.trueheading, Double)
        RaiseEvent sendEnvironmentData(data)
    End Sub
    Private Sub mSimConnect1_sendControlData(ByVal value As TalriNor.SimConnectStructs.Struct6) Handles mSimConnect1.sendControlData
        mSimConnect_sendControlData_Common(value)
    End Sub
    Private Sub mSimConnect2_sendControlData(ByVal value As TalriNor.SimConnectStructs.Struct6) Handles mSimConnect2.sendControlData
        mSimConnect_sendControlData_Common(value)
    End Sub
    Private Sub mSimConnect_sendControlData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct6

        ' The wrapper's brake value is converted to Long for the shared structure.
        data.brakePosition = CType(value.brakePosition, Long)


        data.flapsAvailable = CType(value.flapsAvailable, Boolean)
        data.flapsPosn = CType(value.flapsPosn, Integer)
        data.gearPosn = CType(value.gearPosn, Boolean)
        data.gearRetractable = CType(value.gearRetractable, Boolean)
        data.numFlapSettings = CType(value.numFlapSettings, Integer)
        data.aileronDeflection = CType(value.aileronDeflection, Double)
        data.rudderDeflection = CType(value.rudderDeflection, Double)
        data.elevatorDeflection = CType(value.elevatorDeflection, Double)

        RaiseEvent sendControlsData(data)
    End Sub
    Private Sub mSimConnect1_sendCofGData(ByVal value As TalriNor.SimConnectStructs.Struct8) Handles mSimConnect1.sendCofGData
        mSimConnect_sendCofGData(value)
    End Sub

    Private Sub mSimConnect2_sendCofGData(ByVal value As TalriNor.SimConnectStructs.Struct8) Handles mSimConnect2.sendCofGData
        mSimConnect_sendCofGData(value)
    End Sub

    ''' <summary>
    ''' Both centre-of-gravity values come from the wrapper here, whereas the FSUIPC path can supply
    ''' only the longitudinal one.
    ''' </summary>
    Private Sub mSimConnect_sendCofGData(ByVal value As Object)
        Dim data As Sim_Structs.Struct8

        data.CofGPerc = CType(value.CofGPerc, Double)
        data.CofGPercLat = CType(value.CofGPercLat, Double)

        RaiseEvent sendCofGData(data)
    End Sub

    Private Sub mSimConnect1_sendCommsData(ByVal value As TalriNor.SimConnectStructs.Struct9) Handles mSimConnect1.sendCommsData
        mSimConnect_sendCommsData_Common(value)
    End Sub
    Private Sub mSimConnect2_sendCommsData(ByVal value As TalriNor.SimConnectStructs.Struct9) Handles mSimConnect2.sendCommsData
        mSimConnect_sendCommsData_Common(value)
    End Sub
    Private Sub mSimConnect_sendCommsData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct9

        data.com1frequency = CType(value.com1frequency, Double)
        data.com1status = CType(value.com1status, Byte)
        data.com1transmit = CType(value.com1transmit, Boolean)
        data.com2frequency = CType(value.com2frequency, Double)
        data.com2status = CType(value.com2status, Byte)
        data.com2transmit = CType(value.com2transmit, Boolean)
        data.comreceiveall = CType(value.comreceiveall, Boolean)

        RaiseEvent sendCommsData(data)
    End Sub
    ''' <summary>
    ''' A single handler serves both wrappers by listing both events in its Handles clause, because
    ''' the message needs no struct conversion.
    ''' </summary>
    Private Sub mSimConnect_sendSimconnectMessage(ByVal value As String) _
    Handles mSimConnect2.sendSimconnectMessage, mSimConnect1.sendSimconnectMessage
        RaiseEvent sendGeneralMessage(value)
    End Sub
    Private Sub mSimConnect1_sendWeatherData(ByVal value As TalriNor.SimConnectStructs.StructWeather) Handles mSimConnect1.sendWeatherData
        mSimConnect_sendWeatherData_Common(value)
    End Sub
    Private Sub mSimConnect2_sendWeatherData(ByVal value As TalriNor.SimConnectStructs.StructWeather) Handles mSimConnect2.sendWeatherData
        mSimConnect_sendWeatherData_Common(value)
    End Sub
    ''' <summary>
    ''' Only the METAR string is carried across into the shared weather structure.
    ''' </summary>
    Private Sub mSimConnect_sendWeatherData_Common(ByVal value As Object)
        Dim data As New Sim_Structs.StructWeather
        data.METAR_Str = CType(value.METAR_Str, String)
        RaiseEvent sendWeatherData(data)
    End Sub
    Private Sub mSimConnect1_sendPayloadData(ByVal value As TalriNor.SimConnectStructs.Struct7) Handles mSimConnect1.sendPayloadData
        mSimConnect_sendPayloadData_Common(value)
    End Sub
    Private Sub mSimConnect2_sendPayloadData(ByVal value As TalriNor.SimConnectStructs.Struct7) Handles mSimConnect2.sendPayloadData
        mSimConnect_sendPayloadData_Common(value)
    End Sub
    ''' <summary>
    ''' Copies all 61 payload station weights, numbered 00 to 60, one member at a time, converting
    ''' each to Single.
    ''' </summary>
    Private Sub mSimConnect_sendPayloadData_Common(ByVal value As Object)
        Dim data As New Sim_Structs.Struct7

        data.payloadStationweight00 = CType(value.payloadStationweight00, Single)
        data.payloadStationweight01 = CType(value.payloadStationweight01, Single)
        data.payloadStationweight02 = CType(value.payloadStationweight02, Single)
        data.payloadStationweight03 = CType(value.payloadStationweight03, Single)
        data.payloadStationweight04 = CType(value.payloadStationweight04, Single)
        data.payloadStationweight05 = CType(value.payloadStationweight05, Single)
        data.payloadStationweight06 = CType(value.payloadStationweight06, Single)
        data.payloadStationweight07 = CType(value.payloadStationweight07, Single)
        data.payloadStationweight08 = CType(value.payloadStationweight08, Single)
        data.payloadStationweight09 = CType(value.payloadStationweight09, Single)
        data.payloadStationweight10 = CType(value.payloadStationweight10, Single)
        data.payloadStationweight11 = CType(value.payloadStationweight11, Single)
        data.payloadStationweight12 = CType(value.payloadStationweight12, Single)
        data.payloadStationweight13 = CType(value.payloadStationweight13, Single)
        data.payloadStationweight14 = CType(value.payloadStationweight14, Single)
        data.payloadStationweight15 = CType(value.payloadStationweight15, Single)
        data.payloadStationweight16 = CType(value.payloadStationweight16, Single)
        data.payloadStationweight17 = CType(value.payloadStationweight17, Single)
        data.payloadStationweight18 = CType(value.payloadStationweight18, Single)
        data.payloadStationweight19 = CType(value.payloadStationweight19, Single)
        data.payloadStationweight20 = CType(value.payloadStationweight20, Single)
        data.payloadStationweight21 = CType(value.payloadStationweight21, Single)
        data.payloadStationweight22 = CType(value.payloadStationweight22, Single)
        data.payloadStationweight23 = CType(value.payloadStationweight23, Single)
        data.payloadStationweight24 = CType(value.payloadStationweight24, Single)
        data.payloadStationweight25 = CType(value.payloadStationweight25, Single)
        data.payloadStationweight26 = CType(value.payloadStationweight26, Single)
        data.payloadStationweight27 = CType(value.payloadStationweight27, Single)
        data.payloadStationweight28 = CType(value.payloadStationweight28, Single)
        data.payloadStationweight29 = CType(value.payloadStationweight29, Single)
        data.payloadStationweight30 = CType(value.payloadStationweight30, Single)
        data.payloadStationweight31 = CType(value.payloadStationweight31, Single)
        data.payloadStationweight32 = CType(value.payloadStationweight32, Single)
        data.payloadStationweight33 = CType(value.payloadStationweight33, Single)
        data.payloadStationweight34 = CType(value.payloadStationweight34, Single)
        data.payloadStationweight35 = CType(value.payloadStationweight35, Single)
        data.payloadStationweight36 = CType(value.payloadStationweight36, Single)
        data.payloadStationweight37 = CType(value.payloadStationweight37, Single)
        data.payloadStationweight38 = CType(value.payloadStationweight38, Single)
        data.payloadStationweight39 = CType(value.payloadStationweight39, Single)
        data.payloadStationweight40 = CType(value.payloadStationweight40, Single)
        data.payloadStationweight41 = CType(value.payloadStationweight41, Single)
        data.payloadStationweight42 = CType(value.payloadStationweight42, Single)
        data.payloadStationweight43 = CType(value.payloadStationweight43, Single)
        data.payloadStationweight44 = CType(value.payloadStationweight44, Single)
        data.payloadStationweight45 = CType(value.payloadStationweight45, Single)
        data.payloadStationweight46 = CType(value.payloadStationweight46, Single)
        data.payloadStationweight47 = CType(value.payloadStationweight47, Single)
        data.payloadStationweight48 = CType(value.payloadStationweight48, Single)
        data.payloadStationweight49 = CType(value.payloadStationweight49, Single)
        data.payloadStationweight50 = CType(value.payloadStationweight50, Single)
        data.payloadStationweight51 = CType(value.payloadStationweight51, Single)
        data.payloadStationweight52 = CType(value.payloadStationweight52, Single)
        data.payloadStationweight53 = CType(value.payloadStationweight53, Single)
        data.payloadStationweight54 = CType(value.payloadStationweight54, Single)
        data.payloadStationweight55 = CType(value.payloadStationweight55, Single)
        data.payloadStationweight56 = CType(value.payloadStationweight56, Single)
        data.payloadStationweight57 = CType(value.payloadStationweight57, Single)
        data.payloadStationweight58 = CType(value.payloadStationweight58, Single)
        data.payloadStationweight59 = CType(value.payloadStationweight59, Single)
        data.payloadStationweight60 = CType(value.payloadStationweight60, Single)
        RaiseEvent sendPayloadData(data)
    End Sub
    ''' <summary>
    ''' Shared by both SimConnect wrappers; it stores the state in mConnected before raising
    ''' simConnected, so the flag FSConnect logs matches what listeners were told.
    ''' </summary>
    Private Sub mSimConnect_simConnected(ByVal value As Boolean) Handles mSimConnect2.simConnected, mSimConnect1.simConnected
        mConnected = value
        RaiseEvent simConnected(mConnected)
    End Sub
    Private Sub mSimConnect_simCrashed() _
    Handles mSimConnect2.simCrashed, mSimConnect1.simCrashed
        RaiseEvent simCrashed()
    End Sub
    Private Sub mSimConnect_LocationChanged() _
    Handles mSimConnect2.LocationChanged, mSimConnect1.LocationChanged
        RaiseEvent LocationChanged()
    End Sub
    Private Sub mSimConnect_SimIsRunning(ByVal Value As Boolean) _
    Handles mSimConnect2.SimIsRunning, mSimConnect1.SimIsRunning
        RaiseEvent SimIsRunning(Value)
    End Sub

    Private Sub mSimConnect1_sendLocalAC(ByVal value As TalriNor.SimConnectStructs.Struct11) Handles mSimConnect1.sendLocalAC
        mSimConnect_sendLocalAC_Common(value)
    End Sub
    Private Sub mSimConnect2_sendLocalAC(ByVal value As TalriNor.SimConnectStructs.Struct11) Handles mSimConnect2.sendLocalAC
        mSimConnect_sendLocalAC_Common(value)
    End Sub
    Private Sub mSimConnect_sendLocalAC_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct11

        data.LAC_latitude = CType(value.LAC_latitude, Double)
        data.LAC_longitude = CType(value.LAC_longitude, Double)
        data.LAC_trueheading = CType(value.LAC_trueheading, Double)
        data.LAC_groundaltitude = CType(value.LAC_groundaltitude, Double)
        data.LAC_altitude = CType(value.LAC_altitude, Double)
        data.LAC_simonground = CType(value.LAC_simonground, Boolean)
        data.LAC_weight = CType(value.LAC_weight, Double)
        data.LAC_ATCID = CType(value.LAC_ATCID, String)

        RaiseEvent sendLocalACData(data)
    End Sub
    ''' <summary>
    ''' When the FSUIPC wrapper asks to be killed, FSClose closes it and sets mFSUIPC to Nothing.
    ''' The next FSConnect under "FS9" then creates a new wrapper.
    ''' </summary>
    Private Sub mFSUIPC_KillFSUIPC() Handles mFSUIPC.KillFSUIPC
        FSClose()
    End Sub
    Private Sub mFSUIPC_FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String) Handles mFSUIPC.FSUIPCErr
        RaiseEvent FSUIPCErr(mModule, mClass, msg)
    End Sub
    ''' <summary>
    ''' The FSUIPC handlers copy typed members directly, so their field names are checked at compile
    ''' time rather than at run time. This copy also includes simPaused.
    ''' </summary>
    Private Sub mFSUIPC_sendGeneralData(ByVal value As FSUIPC_Structs.Struct1) Handles mFSUIPC.sendGeneralData
        Dim data As Sim_Structs.Struct1
        data.exitPctOpen = value.exitPctOpen
        data.gForce = value.gForce
        data.title = value.title
        data.electronics = value.electronics
        data.avionics = value.avionics
        data.simPaused = value.simPaused
        data.numStations = value.numStations
        data.weight = value.weight
        data.ATCID = value.ATCID
        data.simdatetime_day = value.simdatetime_day
        data.simdatetime_month = value.simdatetime_month
        data.simdatetime_year = value.simdatetime_year
        data.simdatetime_time = value.simdatetime_time
        RaiseEvent sendGeneralData(data)
    End Sub
    Private Sub mFSUIPC_sendLightingData(ByVal value As FSUIPC_Structs.Struct2) Handles mFSUIPC.sendLightingData
        Dim data As Sim_Structs.Struct2
        data.navOn = value.navOn
        data.beaconOn = value.beaconOn
        data.landingOn = value.landingOn
        data.taxiOn = value.taxiOn
        data.strobeOn = value.strobeOn
        data.panelOn = value.panelOn
        data.recognitionOn = value.recognitionOn
        data.wingOn = value.wingOn
        data.logoOn = value.logoOn
        data.cabinOn = value.cabinOn
        RaiseEvent sendLightsData(data)
    End Sub
    Private Sub mFSUIPC_sendInstrumentData(ByVal value As FSUIPC_Structs.Struct3) Handles mFSUIPC.sendInstrumentData
        Dim data As Sim_Structs.Struct3
        data.airspeedIndicated = value.airspeedIndicated
        data.airspeedTrue = value.airspeedTrue
        data.groundSpeed = value.groundSpeed
        data.indicatedAltitude = value.indicatedAltitude
        data.overspeedWarning = value.overspeedWarning
        data.ParkingBrake = value.ParkingBrake
        data.simOnGround = value.simOnGround
        data.stallWarning = value.stallWarning
        data.verticalSpeed = value.verticalSpeed
        RaiseEvent sendInstrumentData(data)
    End Sub
    Private Sub mFSUIPC_sendEngineData(ByVal value As FSUIPC_Structs.Struct4) Handles mFSUIPC.sendEngineData
        Dim data As Sim_Structs.Struct4
        data.engineType = value.engineType
        data.numEngines = value.numEngines
        data.engine1Running = value.engine1Running
        data.engine2Running = value.engine2Running
        data.engine3Running = value.engine3Running
        data.engine4Running = value.engine4Running
        data.hydraulic1pressure = value.hydraulic1pressure
        data.hydraulic2pressure = value.hydraulic2pressure
        data.hydraulic3pressure = value.hydraulic3pressure
        data.hydraulic4pressure = value.hydraulic4pressure
        data.engineThrottleLeverPosn1 = value.engineThrottleLeverPosn1
        data.engineThrottleLeverPosn2 = value.engineThrottleLeverPosn2
        data.engineThrottleLeverPosn3 = value.engineThrottleLeverPosn3
        data.engineThrottleLeverPosn4 = value.engineThrottleLeverPosn4
        RaiseEvent sendEngineData(data)
    End Sub
    Private Sub mFSUIPC_sendEnvironmentData(ByVal value As FSUIPC_Structs.Struct5) Handles mFSUIPC.sendEnvironmentData
        Dim data As Sim_Structs.Struct5
        data.altitude = value.altitude
        data.latitude = value.latitude
        data.longitude = value.longitude
        data.altitudeAboveGround = value.altitudeAboveGround
        data.bank = value.bank
        data.heading = value.heading
        data.trueheading = value.trueheading
        data.magVar = value.magVar
        data.pitch = value.pitch
        data.timeOfDay = value.timeOfDay
        data.windDirection = value.windDirection
        data.windSpeed = value.windSpeed
        RaiseEvent sendEnvironmentData(data)
    End Sub
    Private Sub mFSUIPC_sendControlData(ByVal value As FSUIPC_Structs.Struct6) Handles mFSUIPC.sendControlData
        Dim data As Sim_Structs.Struct6
        data.brakePosition = value.brakePosition
        data.flapsAvailable = value.flapsAvailable
        data.flapsPosn = value.flapsPosn
        data.gearPosn = value.gearPosn
        data.gearRetractable = value.gearRetractable
        data.numFlapSettings = value.numFlapSettings
        data.aileronDeflection = value.aileronDeflection
        data.rudderDeflection = value.rudderDeflection
        data.elevatorDeflection = value.elevatorDeflection
        RaiseEvent sendControlsData(data)
    End Sub
    Private Sub mFSUIPC_sendCofGData(ByVal value As FSUIPC_Structs.Struct8) Handles mFSUIPC.sendCofGData
        Dim data As Sim_Structs.Struct8
        data.CofGPerc = value.CofGPerc
        ' Assigning Nothing to a Double gives 0, so listeners receive 0 for the lateral value on
        ' this path.
        data.CofGPercLat = Nothing
        RaiseEvent sendCofGData(data)
    End Sub
    Private Sub mFSUIPC_sendCommsData(ByVal value As FSUIPC_Structs.Struct9) Handles mFSUIPC.sendCommsData
        Dim data As Sim_Structs.Struct9
        data.com1frequency = value.com1frequency
        data.com1status = value.com1status
        data.com1transmit = value.com1transmit
        data.com2frequency = value.com2frequency
        data.com2status = value.com2status
        data.com2transmit = value.com2transmit
        data.comreceiveall = value.comreceiveall
        RaiseEvent sendCommsData(data)
    End Sub
    Private Sub mFSUIPC_sendWeatherData(ByVal value As String) Handles mFSUIPC.sendWeatherData

    End Sub
    Private Sub mFSUIPC_sendSimMessage(ByVal value As String) Handles mFSUIPC.sendSimMessage
        RaiseEvent sendGeneralMessage(value)
    End Sub
    ''' <summary>
    ''' Writes the same mConnected flag as the SimConnect handler, so the flag and the event look
    ''' the same whichever back end is active.
    ''' </summary>
    Private Sub mFSUIPC_simConnected(ByVal value As Boolean) Handles mFSUIPC.simConnected
        mConnected = value
        RaiseEvent simConnected(mConnected)
    End Sub
    Private Sub mFSUIPC_SimCrashed() Handles mFSUIPC.simCrashed
        RaiseEvent simCrashed()
    End Sub
    Private Sub mFSUIPC_SimIsRunning(ByVal Value As Boolean) Handles mFSUIPC.SimIsRunning
        RaiseEvent SimIsRunning(Value)
    End Sub
    ''' <summary>
    ''' Translates the FSUIPC local-aircraft reply that GetAircraft requests into the shared struct
    ''' used by sendLocalACData.
    ''' </summary>
    Private Sub mFSUIPC_sendLocalAC(ByVal value As FSUIPC_Structs.Struct11) Handles mFSUIPC.sendLocalAC
        Dim data As Sim_Structs.Struct11

        data.LAC_latitude = value.LAC_latitude
        data.LAC_longitude = value.LAC_longitude
        data.LAC_trueheading = value.LAC_trueheading
        data.LAC_groundaltitude = value.LAC_groundaltitude
        data.LAC_altitude = value.LAC_altitude
        data.LAC_simonground = value.LAC_simonground
        data.LAC_weight = value.LAC_weight
        data.LAC_ATCID = value.LAC_ATCID

        RaiseEvent sendLocalACData(data)
    End Sub
End Class

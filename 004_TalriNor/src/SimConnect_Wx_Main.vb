' Wraps SimConnect weather and ambient-wind calls. Each method receives the open connection as a
' parameter instead of storing one, so the class holds no connection state. Results of requests
' such as METAR lookups or ambient wind are not returned here; they arrive later through
' SimConnect's message dispatch, tagged with the DATA_REQUESTS value each call passes.
' RegisterAmbient has to run before RequestAmbient so that definition Struct12 exists, and
' user-facing status text goes out through sendData.
Imports Microsoft.FlightSimulator.SimConnect
Public Class SimConnect_Wx_Main

    ' ======================================================
    ' Simconnect Activate Weather Control Public Subs
    ' ======================================================

    Friend Sub RegisterAmbient(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)


        ' The order of these two calls fixes the field order of the received data, so it must stay
        ' direction then velocity to line up with AmbWindDir and AmbWindSpd. The INT32 type
        ' truncates both values to whole degrees and knots.
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct12, "AMBIENT WIND DIRECTION", "degrees", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct12, "AMBIENT WIND VELOCITY", "knots", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)

        fsx_simconnect.RegisterDataDefineStruct(Of SimConnectStructs.Struct12)(SimConnectEnums.DEFINITIONS.Struct12)

    End Sub

    Friend Sub RequestAmbient(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        Try
            ' The 5000 radius is in meters around the user, so aircraft within it can each produce
            ' a separate reply tagged REQUEST_AMBIENT.
            fsx_simconnect.RequestDataOnSimObjectType(SimConnectEnums.DATA_REQUESTS.REQUEST_AMBIENT, SimConnectEnums.DEFINITIONS.Struct12, 5000, SIMCONNECT_SIMOBJECT_TYPE.AIRCRAFT)
        Catch ex As Exception
            ' InStr with a text comparison returns a 1-based position, so any value above 0 means
            ' the code appears in the message. Any other exception is caught and produces no
            ' message.
            If InStr(ex.Message, "0xC000020D", CompareMethod.Text) > 0 Then

                ' There is no way to check for closed simconnect, so we test the actual error that occurs when it's closed


                RaiseEvent sendData("SimConnect Msg: FSX closed while this application was Connected!")

                If Not (fsx_simconnect Is Nothing) Then
                    fsx_simconnect = Nothing
                End If

            End If
        End Try

    End Sub

    ' ==========================
    ' Simconnect Weather Control
    ' ==========================


    Public Sub ClearWx(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect, ByVal StationList() As String, ByVal dynrate As Integer)

        SetModeCustom(fsx_simconnect)
        ' CUInt throws an OverflowException for a negative rate.
        fsx_simconnect.WeatherSetDynamicUpdateRate(CUInt(dynrate))
        SetModeCustom(fsx_simconnect)

        ' Now clear every station in NetAtmo Station List
        If Not (StationList Is Nothing) Then
            Dim NewIcao As String = Nothing
            ' If the array is empty, UBound returns -1 and the loop runs zero times. A Nothing
            ' entry would throw at StartsWith.
            For lx_ctr As Long = 0 To UBound(StationList)
                If StationList(lx_ctr).StartsWith("$") Then
                    ' A leading "$" becomes "9", so "$ABC" becomes "9ABC".
                    NewIcao = "9" & StationList(lx_ctr).Substring(1)
                Else
                    NewIcao = StationList(lx_ctr)
                End If
                ' Three-character identifiers are padded to four, so "ABC" becomes "ABCZ" and
                ' "$AB" becomes "9ABZ".
                If NewIcao.Length = 3 Then NewIcao = NewIcao & "Z"
                ' Zero seconds is passed, and the fixed report sets calm wind, 100 km visibility,
                ' clear sky, 15/7 temperature and dew point, and QNH 1013 at each station.
                fsx_simconnect.WeatherSetObservation(0, NewIcao & " 000000Z 00000KT&D305NG 100KM CLR 15/7 Q1013")
            Next
        End If

    End Sub

    Public Sub GetMETAR(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect, ByVal ICAO As String)
        If Not ICAO Is Nothing And Not fsx_simconnect Is Nothing Then
            ' The observation comes back asynchronously under REQUEST_WEATHER. If ICAO or the
            ' connection is Nothing, the call does nothing and raises no message.
            fsx_simconnect.WeatherRequestObservationAtStation(SimConnectEnums.DATA_REQUESTS.REQUEST_WEATHER, ICAO)
        End If
    End Sub

    Public Sub GetMETAR(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect, ByVal latitude As Single, ByVal longitude As Single)
        If Not (fsx_simconnect Is Nothing) Then
            ' This overload uses the same REQUEST_WEATHER id as the ICAO overload, so a reply
            ' cannot be traced back to one overload by its id alone.
            fsx_simconnect.WeatherRequestObservationAtNearestStation(SimConnectEnums.DATA_REQUESTS.REQUEST_WEATHER, latitude, longitude)
        End If
    End Sub

    Public Sub SendWeather(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect, ByVal szMETAR As String, Optional ByVal Seconds As Integer = 0)

        If Not szMETAR Is Nothing And Not fsx_simconnect Is Nothing Then

            ' Seconds passes straight through as the API's time argument, and a negative value
            ' makes CUInt throw.
            fsx_simconnect.WeatherSetObservation(CUInt(Seconds), szMETAR)

        Else
            ' The connection is checked first, so when both inputs are missing the not-connected
            ' message is the one raised.
            If fsx_simconnect Is Nothing Then
                RaiseEvent sendData("Unable to send METAR String to FS because FS is not connected")
            Else
                RaiseEvent sendData("No METAR to send - Enter a METAR string to the left before sending")
            End If
        End If

    End Sub

    Public Sub SetModeCustom(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)
        If Not fsx_simconnect Is Nothing Then
            fsx_simconnect.WeatherSetModeCustom()
        End If
    End Sub
    Public Sub SetModeTheme(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect, ByVal name As String)
        If Not fsx_simconnect Is Nothing Then
            fsx_simconnect.WeatherSetModeTheme(name)
        End If
    End Sub
    Public Sub SetModeGlobal(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)
        If Not fsx_simconnect Is Nothing Then
            fsx_simconnect.WeatherSetModeGlobal()
        End If
    End Sub
    Public Sub SetModeServer(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)
        If Not fsx_simconnect Is Nothing Then
            fsx_simconnect.WeatherSetModeServer(0, 60)
        End If
    End Sub

    Public Sub SetDynamicRate(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect, ByVal dynrate As Integer)
        ' Unlike the SetMode methods, this has no Nothing check, so a missing connection throws a
        ' NullReferenceException.
        fsx_simconnect.WeatherSetDynamicUpdateRate(CUInt(dynrate))
    End Sub


    ' ========================================
    ' Weather Station Control for FSX and Prepar3d  

    Public Sub CreateStation(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect, _
                             ByVal icaoid As String, ByVal name As String, ByVal lat As Single, ByVal lon As Single, ByVal alt As Single)

        ' Station creation and removal share the REQUEST_PS id, and neither call checks the
        ' connection for Nothing.
        fsx_simconnect.WeatherCreateStation(SimConnectEnums.DATA_REQUESTS.REQUEST_PS, icaoid, name, lat, lon, alt)


    End Sub

    Public Sub DeleteStation(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect, ByVal icaoid As String)

        fsx_simconnect.WeatherRemoveStation(SimConnectEnums.DATA_REQUESTS.REQUEST_PS, icaoid)

    End Sub

    ''' <summary>
    ''' RaiseEvent runs any handlers synchronously on the calling thread. If no handler is attached,
    ''' the message is dropped.
    ''' </summary>
    Public Event sendData(ByVal value As String)

End Class

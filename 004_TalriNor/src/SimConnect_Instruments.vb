''' <summary>
''' SimConnect counterpart of FSUIPC_Instruments: defines Struct3 entry for entry and asks for it on
''' the user aircraft once a second. Replies reach SimConnect_Main under REQUEST_INSTRUMENTS.
''' </summary>
Public Class SimConnect_Instruments

    Public Event sendData(ByVal value As String)

    ''' <summary>
    ''' Speeds in knots, altitude in feet, vertical speed in feet per second as on the FS9 side, and the
    ''' four warnings and brake as 32-bit Booleans.
    ''' </summary>
    Friend Sub RegisterInstrumentDefs(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct3, "GROUND VELOCITY", "knots", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct3, "AIRSPEED TRUE", "knots", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct3, "AIRSPEED INDICATED", "knots", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct3, "INDICATED ALTITUDE", "feet", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct3, "VERTICAL SPEED", "feet per second", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct3, "STALL WARNING", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct3, "OVERSPEED WARNING", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct3, "SIM ON GROUND", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct3, "BRAKE PARKING POSITION", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)

        fsx_simconnect.RegisterDataDefineStruct(Of SimConnectStructs.Struct3)(SimConnectEnums.DEFINITIONS.Struct3)

    End Sub

    Friend Sub RequestData(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        Try
            fsx_simconnect.RequestDataOnSimObject(SimConnectEnums.DATA_REQUESTS.REQUEST_INSTRUMENTS, SimConnectEnums.DEFINITIONS.Struct3, 0, SIMCONNECT_PERIOD.SECOND, SIMCONNECT_DATA_REQUEST_FLAG.DEFAULT, 0, 0, 0)
        Catch ex As Exception
            RaiseEvent sendData("SimConnect Msg: instrument data request failed: " & ex.Message)
        End Try

    End Sub

End Class

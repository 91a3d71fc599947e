''' <summary>
''' SimConnect counterpart of FSUIPC_OtherAircraft, used for the user's own aircraft: defines Struct11
''' and asks for it once per requestData. The reply reaches SimConnect_Main under REQUEST_AIRCRAFT.
''' </summary>
Public Class SimConnect_OtherAircraft

    Friend Sub RegisterOtherAircraft(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct11, "PLANE LATITUDE", "degrees", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct11, "PLANE LONGITUDE", "degrees", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct11, "PLANE HEADING DEGREES TRUE", "degrees", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct11, "GROUND ALTITUDE", "feet", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct11, "PLANE ALTITUDE", "feet", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct11, "SIM ON GROUND", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct11, "TOTAL WEIGHT", "pounds", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct11, "ATC ID", Nothing, SIMCONNECT_DATATYPE.STRING32, 0.0F, UInt32.MaxValue)

        fsx_simconnect.RegisterDataDefineStruct(Of SimConnectStructs.Struct11)(SimConnectEnums.DEFINITIONS.Struct11)

    End Sub

    ''' <summary>
    ''' Radius 0 with the USER type returns the user aircraft only. Nothing is sent without a connection.
    ''' </summary>
    Friend Sub requestData(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        If fsx_simconnect Is Nothing Then Return
        fsx_simconnect.RequestDataOnSimObjectType(SimConnectEnums.DATA_REQUESTS.REQUEST_AIRCRAFT, SimConnectEnums.DEFINITIONS.Struct11, 0, SIMCONNECT_SIMOBJECT_TYPE.USER)

    End Sub

End Class

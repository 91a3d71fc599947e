''' <summary>
''' SimConnect counterpart of FSUIPC_BaseData: defines Struct1 entry for entry and asks for it on the
''' user aircraft once a second. Replies reach SimConnect_Main under REQUEST_GENERAL.
''' </summary>
Public Class SimConnect_BaseData

    ''' <summary>
    ''' Carries status text when a request could not be sent.
    ''' </summary>
    Public Event sendData(ByVal value As String)

    ''' <summary>
    ''' One entry per Struct1 field in field order. Booleans come as 32-bit values, the title and ATC ID
    ''' as fixed 256- and 32-byte strings.
    ''' </summary>
    Friend Sub RegisterBaseDataDefs(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "TITLE", Nothing, SIMCONNECT_DATATYPE.STRING256, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "G FORCE", "GForce", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "EXIT OPEN:0", "percent", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "ELECTRICAL MASTER BATTERY", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "AVIONICS MASTER SWITCH", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "PAYLOAD STATION COUNT", "number", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "TOTAL WEIGHT", "pounds", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "LOCAL DAY OF MONTH", "number", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "LOCAL MONTH OF YEAR", "number", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "LOCAL YEAR", "number", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "LOCAL TIME", "seconds", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct1, "ATC ID", Nothing, SIMCONNECT_DATATYPE.STRING32, 0.0F, UInt32.MaxValue)

        fsx_simconnect.RegisterDataDefineStruct(Of SimConnectStructs.Struct1)(SimConnectEnums.DEFINITIONS.Struct1)

    End Sub

    Friend Sub requestData(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        Try
            ' Object 0 is the user aircraft; the reply repeats every second until the link closes.
            fsx_simconnect.RequestDataOnSimObject(SimConnectEnums.DATA_REQUESTS.REQUEST_GENERAL, SimConnectEnums.DEFINITIONS.Struct1, 0, SIMCONNECT_PERIOD.SECOND, SIMCONNECT_DATA_REQUEST_FLAG.DEFAULT, 0, 0, 0)
        Catch ex As Exception
            RaiseEvent sendData("SimConnect Msg: base data request failed: " & ex.Message)
        End Try

    End Sub

End Class

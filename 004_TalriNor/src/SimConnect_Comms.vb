''' <summary>
''' SimConnect counterpart of FSUIPC_Comms: defines Struct9 and asks for it on the user aircraft once a
''' second. Replies reach SimConnect_Main under REQUEST_COMMS.
''' </summary>
Public Class SimConnect_Comms

    Public Event sendData(ByVal value As String)

    ''' <summary>
    ''' Frequencies in MHz and the three switches as 32-bit Booleans. SimConnect has no one-byte data
    ''' type, so com1status and com2status get no entry and stay 0.
    ''' </summary>
    Friend Sub RegisterCommDataDefs(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct9, "COM ACTIVE FREQUENCY:1", "MHz", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct9, "COM ACTIVE FREQUENCY:2", "MHz", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct9, "COM RECIEVE ALL", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct9, "COM TRANSMIT:1", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct9, "COM TRANSMIT:2", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)

        fsx_simconnect.RegisterDataDefineStruct(Of SimConnectStructs.Struct9)(SimConnectEnums.DEFINITIONS.Struct9)

    End Sub

    Friend Sub requestData(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        Try
            fsx_simconnect.RequestDataOnSimObject(SimConnectEnums.DATA_REQUESTS.REQUEST_COMMS, SimConnectEnums.DEFINITIONS.Struct9, 0, SIMCONNECT_PERIOD.SECOND, SIMCONNECT_DATA_REQUEST_FLAG.DEFAULT, 0, 0, 0)
        Catch ex As Exception
            RaiseEvent sendData("SimConnect Msg: comms data request failed: " & ex.Message)
        End Try

    End Sub

End Class

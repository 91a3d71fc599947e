''' <summary>
''' SimConnect counterpart of FSUIPC_Environment: defines Struct5 entry for entry and asks for it on
''' the user aircraft once a second. Replies reach SimConnect_Main under REQUEST_ENVIRONMENT. Also
''' defines Struct10, the roll rate SimConnect_Main.SendRotation writes.
''' </summary>
Public Class SimConnect_Environment

    ''' <summary>
    ''' Raised with a readable message when the periodic request throws; it is the only way this
    ''' class reports a failure.
    ''' </summary>
    Public Event sendData(ByVal value As String)

    ''' <summary>
    ''' Position in degrees and feet, attitude and wind as 32-bit floats, ground altitude as a whole
    ''' number of feet, true heading as a 64-bit float, in Struct5's field order.
    ''' </summary>
    Friend Sub RegisterEnvironmentDefs(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        ' SimConnect fills the reply in the order these entries are added, so each one must match
        ' the place and size of its field in Struct5. Adding, removing or moving an entry without
        ' changing the struct shifts every value after it.
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "PLANE LATITUDE", "degrees", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "PLANE LONGITUDE", "degrees", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "PLANE ALTITUDE", "feet", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "PLANE ALT ABOVE GROUND", "feet", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        ' From here on, FLOAT32 entries arrive as 4-byte Singles, unlike the 8-byte Doubles above,
        ' so the matching struct fields must use the same widths.
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "PLANE HEADING DEGREES MAGNETIC", "degrees", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "PLANE PITCH DEGREES", "degrees", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "PLANE BANK DEGREES", "degrees", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "AMBIENT WIND VELOCITY", "knots", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "AMBIENT WIND DIRECTION", "degrees", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "MAGVAR", "degrees", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)
        ' Time of day comes as a whole-number code, not as a clock time.
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "TIME OF DAY", "enum", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        ' Ground altitude is asked for as INT32, so any fraction of a foot is lost.
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "GROUND ALTITUDE", "feet", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "PLANE HEADING DEGREES TRUE", "degrees", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "AMBIENT IN CLOUD", "bool", SIMCONNECT_DATATYPE.INT32, 0.0F, UInt32.MaxValue)
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct5, "AMBIENT TEMPERATURE", "celsius", SIMCONNECT_DATATYPE.FLOAT32, 0.0F, UInt32.MaxValue)

        ' Binds the definition to Struct5 so that replies can be read as that structure; it comes
        ' after the last entry, once the layout is complete.
        fsx_simconnect.RegisterDataDefineStruct(Of SimConnectStructs.Struct5)(SimConnectEnums.DEFINITIONS.Struct5)

        ' This is its own one-entry definition, so data set against Struct10 carries only this
        ' Double in radians per second and touches nothing in Struct5.
        fsx_simconnect.AddToDataDefinition(SimConnectEnums.DEFINITIONS.Struct10, "ROTATION VELOCITY BODY Z", "radians per second", SIMCONNECT_DATATYPE.FLOAT64, 0.0F, UInt32.MaxValue)

        fsx_simconnect.RegisterDataDefineStruct(Of SimConnectStructs.Struct10)(SimConnectEnums.DEFINITIONS.Struct10)

    End Sub

    Friend Sub RequestData(ByVal fsx_simconnect As Microsoft.FlightSimulator.SimConnect.SimConnect)

        Try
            ' Object id 0 is the user aircraft. The trailing zeros ask for every period from the
            ' first, with no limit, so this one call keeps replies coming each second.
            ' RegisterEnvironmentDefs has to run first, because the request names the Struct5
            ' definition.
            fsx_simconnect.RequestDataOnSimObject(SimConnectEnums.DATA_REQUESTS.REQUEST_ENVIRONMENT, SimConnectEnums.DEFINITIONS.Struct5, 0, SIMCONNECT_PERIOD.SECOND, SIMCONNECT_DATA_REQUEST_FLAG.DEFAULT, 0, 0, 0)
        Catch ex As Exception
            ' The failure is reported instead of thrown, and no retry is made here.
            RaiseEvent sendData("SimConnect Msg: environment data request failed: " & ex.Message)
        End Try

    End Sub

End Class

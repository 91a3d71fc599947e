' Stands in for the message classes and enumerations of the managed SimConnect assembly
' (Microsoft.FlightSimulator.SimConnect), with the members the program uses.

Public Enum SIMCONNECT_DATATYPE
    INVALID
    INT32
    INT64
    FLOAT32
    FLOAT64
    STRING8
    STRING32
    STRING64
    STRING128
    STRING256
    STRING260
End Enum

Public Enum SIMCONNECT_PERIOD
    NEVER
    ONCE
    VISUAL_FRAME
    SIM_FRAME
    SECOND
End Enum

Public Enum SIMCONNECT_SIMOBJECT_TYPE
    USER
    ALL
    AIRCRAFT
End Enum

Public Enum SIMCONNECT_DATA_REQUEST_FLAG
    [DEFAULT]
End Enum

Public Enum SIMCONNECT_DATA_SET_FLAG
    [DEFAULT]
End Enum

Public Enum SIMCONNECT_CLIENT_DATA_SET_FLAG
    [DEFAULT]
End Enum

Public Enum SIMCONNECT_CREATE_CLIENT_DATA_FLAG
    [DEFAULT]
    READ_ONLY
End Enum

Public Enum SIMCONNECT_EVENT_FLAG
    [DEFAULT] = 0
    GROUPID_IS_PRIORITY = &H10
End Enum

Public Enum SIMCONNECT_TEXT_TYPE
    SCROLL_WHITE = 1
    PRINT_WHITE = &H101
End Enum

Public Class SIMCONNECT_RECV
    Public dwSize As UInteger
    Public dwVersion As UInteger
    Public dwID As UInteger
End Class

Public Class SIMCONNECT_RECV_OPEN
    Inherits SIMCONNECT_RECV
End Class

Public Class SIMCONNECT_RECV_QUIT
    Inherits SIMCONNECT_RECV
End Class

Public Class SIMCONNECT_RECV_EXCEPTION
    Inherits SIMCONNECT_RECV
    Public dwException As UInteger
    Public dwSendID As UInteger
    Public dwIndex As UInteger
End Class

Public Class SIMCONNECT_RECV_SIMOBJECT_DATA
    Inherits SIMCONNECT_RECV
    Public dwRequestID As UInteger
    Public dwObjectID As UInteger
    Public dwDefineID As UInteger
    Public dwentrynumber As UInteger
    Public dwoutof As UInteger
    ''' <summary>One element: the structure registered for the definition, filled from the data.</summary>
    Public dwData As Object()
End Class

Public Class SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE
    Inherits SIMCONNECT_RECV_SIMOBJECT_DATA
End Class

Public Class SIMCONNECT_RECV_WEATHER_OBSERVATION
    Inherits SIMCONNECT_RECV
    Public dwRequestID As UInteger
    Public szMetar As String
End Class

Public Class SIMCONNECT_RECV_EVENT
    Inherits SIMCONNECT_RECV
    Public uGroupID As UInteger
    Public uEventID As UInteger
    Public dwData As UInteger
End Class

Public Class SIMCONNECT_RECV_EVENT_FILENAME
    Inherits SIMCONNECT_RECV_EVENT
    Public szFileName As String
End Class

Public Class SIMCONNECT_RECV_ASSIGNED_OBJECT_ID
    Inherits SIMCONNECT_RECV
    Public dwRequestID As UInteger
    Public dwObjectID As UInteger
End Class

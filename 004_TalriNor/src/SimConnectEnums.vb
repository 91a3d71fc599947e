''' <summary>
''' Only nested enums live here; their numeric values are the definition, event and request IDs
''' passed to SimConnect.
''' </summary>
Public Class SimConnectEnums

#Region "enumerations"
    ' An enum for the different simulator definitions 
    Public Enum DEFINITIONS
        ''' <summary>
        ''' Members take implicit values from 0, so inserting or reordering one renumbers every
        ''' member after it and changes the IDs sent to SimConnect.
        ''' </summary>
        Struct1
        Struct3
        Struct5
        Struct9
        Struct10
        Struct11
        Struct12
        Struct13
        Struct14
    End Enum

    ' An enum for groups
    Public Enum GROUP_ID
        GROUP0
    End Enum

    ' An enum for mapped events
    Public Enum EVENT_ID
        ''' <summary>
        ''' Numbering starts at 16, so the members below run 17 to 26, with EVENT_FLIGHTLOADED at
        ''' 24.
        ''' </summary>
        EVENT_PAUSED = 16
        EVENT_UNPAUSED
        EVENT_TEXT
        EVENT_SIMSTART
        EVENT_LOCATIONCHANGED
        EVENT_SIM
        EVENT_CRASHRESET
        EVENT_SIMSTOP
        EVENT_FLIGHTLOADED
        EVENT_CRASHED
        EVENT_FLIGHTPLAN_ACTIVATED
    End Enum

    Public Enum GENERAL_EVENTS
        ' Client event IDs share one space with AIRCRAFT_EVENTS and EVENT_ID, so this starts past both.
        KEY_REFRESH_SCENERY = 32
    End Enum

    Public Enum AIRCRAFT_EVENTS
        KEY_TOGGLE_ENGINE1_FAILURE
        KEY_TOGGLE_ENGINE2_FAILURE
        KEY_TOGGLE_ENGINE3_FAILURE
        KEY_TOGGLE_ENGINE4_FAILURE
        KEY_TOGGLE_STATIC_PORT_BLOCKAGE
        KEY_TOGGLE_PITOT_BLOCKAGE
        KEY_TOGGLE_ELECTRICAL_FAILURE
        KEY_TOGGLE_VACUUM_FAILURE
        KEY_TOGGLE_HYDRAULIC_FAILURE
        KEY_TOGGLE_TOTAL_BRAKE_FAILURE
        KEY_TOGGLE_AIRCRAFT_EXIT
        KEY_TOGGLE_JETWAY
        KEY_SMOKE_ON
        KEY_SMOKE_OFF
        KEY_HEADING_BUG_INC
        KEY_HEADING_BUG_DEC
    End Enum

    ' light states
    Public Enum LIGHT_STATES
        None = 0
        Nav = 1
        Beacon = 2
        Landing = 4
        Taxi = 8
        Strobe = &H10
        Panel = &H20
        Recognition = &H40
        Wing = &H80
        Logo = &H100
        Cabin = &H200
    End Enum

    Public Enum CLIENT_DATA_IDS
        DWCWINDDIR
        DWCWINDSPEED
    End Enum
#End Region

#Region "Data request enumeration"
    ' An enum for the different data requests
    Public Enum DATA_REQUESTS
        ''' <summary>
        ''' REQUEST_WEATHER, REQUEST_PS and REQUEST_AMBIENT are used as request IDs by
        ''' SimConnect_Wx_Main, and their values follow declaration order from 0.
        ''' </summary>
        REQUEST_GENERAL
        REQUEST_INSTRUMENTS
        REQUEST_ENVIRONMENT
        REQUEST_WEATHER
        REQUEST_COMMS
        REQUEST_AIRCRAFT
        REQUEST_PS
        REQUEST_AMBIENT
        REQUEST_SENDTHERMAL
    End Enum
    ' end data request enumeration
#End Region

End Class

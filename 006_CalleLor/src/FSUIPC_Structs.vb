''' <summary>
''' Holds the shared constants and data layouts; the other files reach the nested structures through
''' Imports CalleLor.FSUIPC_Structs.
''' </summary>
Public Class FSUIPC_Structs
    ''' <summary>
    ''' NW_SET to NW_DYNAMICS are the consecutive codes 1 to 4. Nothing in this class ties them to
    ''' the structures below.
    ''' </summary>
    Public Const NW_SET As Integer = &H1
    Public Const NW_SETEXACT As Integer = &H2
    Public Const NW_CLEAR As Integer = &H3
    Public Const NW_DYNAMICS As Integer = &H4
    ''' <summary>
    ''' The two pending codes are the set codes with NW_ACTIVATE added: &amp;H100 + &amp;H1 =
    ''' &amp;H101 and &amp;H100 + &amp;H2 = &amp;H102. Masking either with &amp;HFF recovers NW_SET
    ''' or NW_SETEXACT.
    ''' </summary>
    Public Const NW_SET_PENDING As Integer = &H101
    Public Const NW_SETEXACT_PENDING As Integer = &H102
    Public Const NW_ACTIVATE As Integer = &H100


    ''' <summary>
    ''' Visual Basic structures get sequential layout by default, so the order of the Dim lines is
    ''' their order in memory when marshalled. Here that is three 4-byte fields, 12 bytes in all.
    ''' </summary>
    Public Structure SEC_ATTRIBUTES
        Dim nLength As Int32
        Dim lpSecurityDescriptor As Int32
        Dim bInheritHandle As Int32
    End Structure
    ''' <summary>
    ''' These structures hold values and have no logic. String fields start as Nothing and Booleans
    ''' as False until something fills them, so code reading a fresh copy must allow for a Nothing
    ''' title or ATCID.
    ''' </summary>
    Public Structure Struct1
        Dim title As String
        Dim gForce As Single
        Dim exitPctOpen As Int32
        Dim electronics As Boolean
        Dim avionics As Boolean
        Dim numStations As Int32
        Dim weight As Double
        Dim ATCID As String
        ''' <summary>
        ''' The simulator date and time come as four separate Int32 parts rather than one value, and
        ''' each part defaults to 0.
        ''' </summary>
        Dim simdatetime_day As Int32
        Dim simdatetime_month As Int32
        Dim simdatetime_year As Int32
        Dim simdatetime_time As Int32
        Dim simPaused As Boolean
    End Structure
    Public Structure Struct2
        Dim strobeOn As Boolean
        Dim panelOn As Boolean
        Dim landingOn As Boolean
        Dim taxiOn As Boolean
        Dim beaconOn As Boolean
        Dim navOn As Boolean
        Dim logoOn As Boolean
        Dim wingOn As Boolean
        Dim recognitionOn As Boolean
        Dim cabinOn As Boolean
        ''' <summary>
        ''' lightsStates sits beside the ten Booleans, and nothing here derives one from the other,
        ''' so a writer must keep them consistent itself.
        ''' </summary>
        Dim lightsStates As Int32
    End Structure
    Public Structure Struct3
        Dim groundSpeed As Single
        Dim airspeedTrue As Single
        Dim airspeedIndicated As Single
        Dim indicatedAltitude As Double
        Dim verticalSpeed As Single
        Dim stallWarning As Boolean
        Dim overspeedWarning As Boolean
        Dim simOnGround As Boolean
        Dim ParkingBrake As Boolean
    End Structure
    Public Structure Struct4
        ''' <summary>
        ''' The four per-engine running, hydraulic and throttle fields exist whatever numEngines
        ''' holds.
        ''' </summary>
        Dim numEngines As Int32
        Dim engineType As Int32
        Dim engine1Running As Boolean
        Dim engine2Running As Boolean
        Dim engine3Running As Boolean
        Dim engine4Running As Boolean
        Dim hydraulic1pressure As Int32
        Dim hydraulic2pressure As Int32
        Dim hydraulic3pressure As Int32
        Dim hydraulic4pressure As Int32
        Dim engineThrottleLeverPosn1 As Int32
        Dim engineThrottleLeverPosn2 As Int32
        Dim engineThrottleLeverPosn3 As Int32
        Dim engineThrottleLeverPosn4 As Int32
    End Structure
    Public Structure Struct5
        Dim latitude As Double
        Dim longitude As Double
        Dim altitude As Double
        Dim altitudeAboveGround As Double
        Dim heading As Single
        Dim pitch As Single
        Dim bank As Single
        Dim windSpeed As Single
        Dim windDirection As Single
        Dim magVar As Single
        Dim timeOfDay As Int32
        Dim trueheading As Single
        Dim groundaltitude As Int32
    End Structure
    Public Structure Struct6

        ''' <summary>
        ''' brakePosition is the only 64-bit integer in Struct1 to Struct11; every other integer
        ''' field there is Int32.
        ''' </summary>
        Dim brakePosition As Int64
        Dim numFlapSettings As Int32
        Dim flapsPosn As Int32
        Dim aileronDeflection As Double
        Dim rudderDeflection As Double
        Dim elevatorDeflection As Double
        Dim gearPosn As Boolean
        Dim gearRetractable As Boolean
        Dim flapsAvailable As Boolean
    End Structure
    Public Structure Struct7
        ''' <summary>
        ''' There are sixty-one Single fields, numbered 00 to 60, with no array, so code filling
        ''' them must name each field. The station count lives separately in Struct1.numStations.
        ''' </summary>
        Dim payloadStationweight00 As Single
        Dim payloadStationweight01 As Single
        Dim payloadStationweight02 As Single
        Dim payloadStationweight03 As Single
        Dim payloadStationweight04 As Single
        Dim payloadStationweight05 As Single
        Dim payloadStationweight06 As Single
        Dim payloadStationweight07 As Single
        Dim payloadStationweight08 As Single
        Dim payloadStationweight09 As Single
        Dim payloadStationweight10 As Single
        Dim payloadStationweight11 As Single
        Dim payloadStationweight12 As Single
        Dim payloadStationweight13 As Single
        Dim payloadStationweight14 As Single
        Dim payloadStationweight15 As Single
        Dim payloadStationweight16 As Single
        Dim payloadStationweight17 As Single
        Dim payloadStationweight18 As Single
        Dim payloadStationweight19 As Single
        Dim payloadStationweight20 As Single
        Dim payloadStationweight21 As Single
        Dim payloadStationweight22 As Single
        Dim payloadStationweight23 As Single
        Dim payloadStationweight24 As Single
        Dim payloadStationweight25 As Single
        Dim payloadStationweight26 As Single
        Dim payloadStationweight27 As Single
        Dim payloadStationweight28 As Single
        Dim payloadStationweight29 As Single
        Dim payloadStationweight30 As Single
        Dim payloadStationweight31 As Single
        Dim payloadStationweight32 As Single
        Dim payloadStationweight33 As Single
        Dim payloadStationweight34 As Single
        Dim payloadStationweight35 As Single
        Dim payloadStationweight36 As Single
        Dim payloadStationweight37 As Single
        Dim payloadStationweight38 As Single
        Dim payloadStationweight39 As Single
        Dim payloadStationweight40 As Single
        Dim payloadStationweight41 As Single
        Dim payloadStationweight42 As Single
        Dim payloadStationweight43 As Single
        Dim payloadStationweight44 As Single
        Dim payloadStationweight45 As Single
        Dim payloadStationweight46 As Single
        Dim payloadStationweight47 As Single
        Dim payloadStationweight48 As Single
        Dim payloadStationweight49 As Single
        Dim payloadStationweight50 As Single
        Dim payloadStationweight51 As Single
        Dim payloadStationweight52 As Single
        Dim payloadStationweight53 As Single
        Dim payloadStationweight54 As Single
        Dim payloadStationweight55 As Single
        Dim payloadStationweight56 As Single
        Dim payloadStationweight57 As Single
        Dim payloadStationweight58 As Single
        Dim payloadStationweight59 As Single
        Dim payloadStationweight60 As Single
    End Structure
    Public Structure Struct8

        Dim CofGPerc As Double
        Dim CofGPercLat As Double

    End Structure
    Public Structure Struct9

        ''' <summary>
        ''' The frequencies here are Doubles, while FSUIPC_Send_Event writes radio settings as Int16
        ''' digit codes. Nothing in this class converts one form into the other.
        ''' </summary>
        Dim com1frequency As Double
        Dim com2frequency As Double
        Dim comreceiveall As Boolean
        ''' <summary>
        ''' Each status is a single Byte, so it holds 0 to 255.
        ''' </summary>
        Dim com1status As Byte
        Dim com2status As Byte
        Dim com1transmit As Boolean
        Dim com2transmit As Boolean

    End Structure
    Public Structure Struct10
        Dim RotationZ As Double
    End Structure
    Public Structure Struct11
        ''' <summary>
        ''' These fields repeat the position, heading, altitude, on-ground, weight and ATC id fields
        ''' of Struct1 and Struct5 under the LAC_ prefix, with every number as Double.
        ''' </summary>
        Dim LAC_latitude As Double
        Dim LAC_longitude As Double
        Dim LAC_trueheading As Double
        Dim LAC_groundaltitude As Double
        Dim LAC_altitude As Double
        Dim LAC_simonground As Boolean
        Dim LAC_weight As Double
        Dim LAC_ATCID As String
    End Structure
    Public Structure StructWeather
        Dim METAR_Str As String
    End Structure

    ''' <summary>
    ''' The last field is pointer-sized, so the header's marshalled size depends on whether the
    ''' process is 32- or 64-bit. The three Integer fields stay 4 bytes each.
    ''' </summary>
    Public Structure FS6IPC_READSTATEDATA_HDR
        Dim dwId As Integer ' control request
        Dim dwOffset As Integer ' offset within the data
        Dim nBytes As Integer ' size of data requested or provided
        Dim pDest As System.IntPtr ' pointer to destination block (or NULL if unwanted)
    End Structure
    ''' <summary>
    ''' The first three fields match the read header, giving 12 bytes, and there is no pointer
    ''' member.
    ''' </summary>
    Public Structure FS6IPC_WRITESTATEDATA_HDR
        Dim dwId As Integer ' data control request
        Dim dwOffset As Integer ' offset within the data
        Dim nBytes As Integer ' size of data provides
        ' pSource points to data
    End Structure
    ''' <summary>
    ''' Four single-byte fields, 4 bytes in sequential layout, with Byt0 first in memory.
    ''' </summary>
    Public Structure DWORD
        Dim Byt0 As Byte
        Dim Byt1 As Byte
        Dim Byt2 As Byte
        Dim Byt3 As Byte
    End Structure
    ''' <summary>
    ''' 4 bytes: an unsigned pressure followed by a signed drift, so the drift may be negative.
    ''' </summary>
    Public Structure New_Pressure
        Dim Pressure As UInt16
        Dim Drift As Int16
    End Structure
    ''' <summary>
    ''' Four 16-bit fields, 8 bytes in all. Alt is unsigned; the other three are signed and may go
    ''' below zero.
    ''' </summary>
    Public Structure New_Temp
        Dim Alt As UInt16
        Dim Day As Int16
        Dim DayNightVar As Int16
        Dim DewPoint As Int16
    End Structure
    ''' <summary>
    ''' The offsets are UpperAlt 0, Speed 2, Gust 4, Direction 6, Turbulence 8, Shear 9, Variance
    ''' 10, SpeedFract 12 and Spare 14, 16 bytes in all. The two Byte fields together keep Variance
    ''' on an even offset.
    ''' </summary>
    Public Structure New_Wind
        Dim UpperAlt As UInt16
        Dim Speed As UInt16
        Dim Gust As UInt16
        Dim Direction As UInt16
        Dim Turbulence As Byte
        Dim Shear As Byte
        Dim Variance As UInt16
        Dim SpeedFract As UInt16
        Dim Spare As UInt16
    End Structure
    ''' <summary>
    ''' The offsets are UpperAlt 0, LowerAlt 2 and Deviation 4, then four Bytes at 6 to 9,
    ''' PrecipBase at 10 and four Bytes at 12 to 15, 16 bytes in all. PrecipBase is the only signed
    ''' field.
    ''' </summary>
    Public Structure New_Cloud
        Dim UpperAlt As UInt16
        Dim LowerAlt As UInt16
        Dim Deviation As UInt16
        Dim Coverage As Byte
        Dim Type As Byte
        Dim Turbulence As Byte
        Dim Icing As Byte
        Dim PrecipBase As Int16
        Dim PrecipType As Byte
        Dim PrecipRate As Byte
        Dim TopShape As Byte
        Dim Spare As Byte
    End Structure
    ''' <summary>
    ''' 8 bytes; LowerAlt is signed while UpperAlt is not.
    ''' </summary>
    Public Structure New_Vis
        Dim UpperAlt As UInt16
        Dim LowerAlt As Int16
        Dim Range As UInt16
        Dim Spare As UInt16
    End Structure

    Public Structure New_Weather_Type
        Dim uCommand As UInt16
        Dim uFlags As UInt16 'FSUIPC
        Dim ulSignature As UInt32
        ''' <summary>
        ''' chICAO is a String reference, not an 8-character buffer, so nothing here limits its
        ''' length to the size named in its trailing comment.
        ''' </summary>
        Dim chICAO As String 'CHAR chICAO[8];
        Dim uDynamics As UInt16
        Dim uSpare As UInt16
        Dim dLatitude As Double
        Dim dLongitude As Double
        Dim nElevation As Int32
        Dim ulTimeStamp As UInt32
        Dim Press As New_Pressure
        Dim Vis As New_Vis
        ''' <summary>
        ''' Each Ctr field comes before the array it counts. The arrays are declared without a size,
        ''' so they are Nothing until ReDim gives them elements, and a counter larger than its array
        ''' would index past the end in any loop bounded by it.
        ''' </summary>
        Dim nTempCtr As Int32
        Dim temp() As New_Temp
        Dim nWindsCtr As Int32
        Dim Wind() As New_Wind
        Dim nCloudsCtr As Int32
        Dim Cloud() As New_Cloud

    End Structure
    Public Structure Store_Type
        ''' <summary>
        ''' Wx_Data is held by value, so copying a Store_Type copies its scalar weather fields. The
        ''' temp, Wind and Cloud arrays inside remain shared between the copies.
        ''' </summary>
        Dim Wx_Data As New_Weather_Type
        Dim ID As String
        Dim METARDateTime As String
        Dim SUPPRESSED As Boolean                   'NOTE:  Don't write ANY In-Sim Weather
        ''' <summary>
        ''' Int16 caps Dist at 32767 NM.
        ''' </summary>
        Dim Dist As Int16                           'Distance to this Station in NM
        Dim QNH As Boolean                          'Pressure in HPa (TRUE) or Inhg (FALSE)
        Dim SaveMETARSTR As String                  'Save the String as Read from file for later processing
        Dim SaveWindSTR As String                   'Save the String twice in AFH format
        Dim RangeNM As Single                       'Range in NM
    End Structure

End Class

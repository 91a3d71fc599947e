' Declares the fixed-layout structures that SimConnect data definitions are marshaled into, plus a
' shared logging path and a plain METAR/ICAO pair. Each structure marked LayoutKind.Sequential
' with Pack:=1 keeps its fields in declaration order with no padding between them. Field order and
' sizes must therefore match the order and data types of the AddToDataDefinition calls registered
' under the same definition, as RegisterAmbient does for Struct12. Strings are declared as fixed
' inline buffers through ByValTStr so that each structure has a constant byte size.
Imports System.Runtime.InteropServices

Public Class SimConnectStructs
    ' this section defines and declares messages that can be sent between client and server
    'also defines data structures used to transmit data from FS^X to client

    ' change this path as necessary for your PC - NOTE - does not look for environment variables, so no %my files% or other path shortcuts!!!

    Public Shared mLoggingPath As String

    ' note - the key to ensuring that structures sent between client and server are interpreted correctly
    ' is that they contain the same byte sizes. Therefore, we declare integers as Int32 in 
    ' the 'shared' structure.

    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure Struct1
        ' this is how you declare a fixed length string within a structure in VB.NET
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=256)> _
        Public title As String                    '0

        ''' <summary>
        ''' With Pack:=1 this Single starts immediately after the 256-character title buffer, with
        ''' no alignment gap.
        ''' </summary>
        Public gForce As Single                 '1
        Public exitPctOpen As Int32             '2
        ''' <summary>
        ''' A Boolean field marshals by default as a 4-byte Win32 BOOL, not as a single byte, so
        ''' each Boolean here takes four bytes in the unmanaged layout and the matching definition
        ''' entry must supply a 32-bit value.
        ''' </summary>
        Public electronics As Boolean           '3
        Public avionics As Boolean              '4

        Public numStations As Int32             '5
        ''' <summary>
        ''' This Double would normally be aligned to 8 bytes, but Pack:=1 places it at whatever
        ''' offset the preceding fields end on.
        ''' </summary>
        Public weight As Double                 '6
        Public simdatetime_day As Int32         '7
        Public simdatetime_month As Int32       '8
        Public simdatetime_year As Int32        '9
        Public simdatetime_time As Int32        '10

        ''' <summary>
        ''' A ByValTStr buffer of 32 holds at most 31 characters plus the terminating null, and
        ''' longer text is truncated when marshaled.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> _
        Public ATCID As String                              '11
    End Structure

    ''' <summary>
    ''' Ten 4-byte Booleans followed by one Int32 give 44 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure Struct2
        Public strobeOn As Boolean
        Public panelOn As Boolean
        Public landingOn As Boolean
        Public taxiOn As Boolean
        Public beaconOn As Boolean
        Public navOn As Boolean
        Public logoOn As Boolean
        Public wingOn As Boolean
        Public recognitionOn As Boolean
        Public cabinOn As Boolean
        Public lightsStates As Int32
    End Structure

    ''' <summary>
    ''' The size works out as 4+4+4 for the three Singles, 8 for the Double, 4 for verticalSpeed and
    ''' 4×4 for the Booleans, which is 40 bytes. indicatedAltitude sits at offset 12, where default
    ''' packing would have padded it to 16.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure Struct3
        Public groundSpeed As Single
        Public airspeedTrue As Single
        Public airspeedIndicated As Single
        Public indicatedAltitude As Double
        Public verticalSpeed As Single
        Public stallWarning As Boolean
        Public overspeedWarning As Boolean
        Public simOnGround As Boolean

        Public ParkingBrake As Boolean
    End Structure

    ''' <summary>
    ''' Two Int32, four 4-byte Booleans and eight Int32 give 8+16+32 = 56 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure Struct4


        Public numEngines As Int32
        Public engineType As Int32
        Public engine1Running As Boolean
        Public engine2Running As Boolean
        Public engine3Running As Boolean
        Public engine4Running As Boolean
        Public hydraulic1pressure As Int32
        Public hydraulic2pressure As Int32
        Public hydraulic3pressure As Int32
        Public hydraulic4pressure As Int32
        Public engineThrottleLeverPosn1 As Int32
        Public engineThrottleLeverPosn2 As Int32
        Public engineThrottleLeverPosn3 As Int32
        Public engineThrottleLeverPosn4 As Int32


    End Structure


    ''' <summary>
    ''' Four Doubles (32 bytes), six Singles (24), three Int32 fields (12), one Double (8) and one
    ''' Single (4) total 80 bytes. groundaltitude is an Int32 here, unlike the Double in Struct11,
    ''' so its definition entry must use a 32-bit integer type.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure Struct5
        Public latitude As Double
        Public longitude As Double
        Public altitude As Double
        Public altitudeAboveGround As Double

        Public heading As Single
        Public pitch As Single
        Public bank As Single
        Public windSpeed As Single
        Public windDirection As Single
        Public magVar As Single


        Public timeOfDay As Int32

        Public groundaltitude As Int32

        Public trueheading As Double

        Public incloud As Int32

        Public ambtemperature As Single
    End Structure ' simdatastruct
    
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure Struct6
        ''' <summary>
        ''' An Int64 takes 8 bytes, so the matching definition entry must be a 64-bit integer or
        ''' every later field shifts.
        ''' </summary>
        Public brakePosition As Int64

        Public numFlapSettings As Int32
        Public flapsPosn As Int32

        Public aileronDeflection As Double
        Public rudderDeflection As Double
        Public elevatorDeflection As Double

        Public gearPosn As Boolean
        Public gearRetractable As Boolean

        Public flapsAvailable As Boolean
    End Structure

    ''' <summary>
    ''' There are 61 Singles, numbered 00 to 60, so the structure is 244 bytes. Each field takes the
    ''' next definition entry in order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
Public Structure Struct7

        Public payloadStationweight00 As Single
        Public payloadStationweight01 As Single
        Public payloadStationweight02 As Single
        Public payloadStationweight03 As Single
        Public payloadStationweight04 As Single
        Public payloadStationweight05 As Single
        Public payloadStationweight06 As Single
        Public payloadStationweight07 As Single
        Public payloadStationweight08 As Single
        Public payloadStationweight09 As Single
        Public payloadStationweight10 As Single
        Public payloadStationweight11 As Single
        Public payloadStationweight12 As Single
        Public payloadStationweight13 As Single
        Public payloadStationweight14 As Single
        Public payloadStationweight15 As Single
        Public payloadStationweight16 As Single
        Public payloadStationweight17 As Single
        Public payloadStationweight18 As Single
        Public payloadStationweight19 As Single
        Public payloadStationweight20 As Single
        Public payloadStationweight21 As Single
        Public payloadStationweight22 As Single
        Public payloadStationweight23 As Single
        Public payloadStationweight24 As Single
        Public payloadStationweight25 As Single
        Public payloadStationweight26 As Single
        Public payloadStationweight27 As Single
        Public payloadStationweight28 As Single
        Public payloadStationweight29 As Single
        Public payloadStationweight30 As Single
        Public payloadStationweight31 As Single
        Public payloadStationweight32 As Single
        Public payloadStationweight33 As Single
        Public payloadStationweight34 As Single
        Public payloadStationweight35 As Single
        Public payloadStationweight36 As Single
        Public payloadStationweight37 As Single
        Public payloadStationweight38 As Single
        Public payloadStationweight39 As Single
        Public payloadStationweight40 As Single
        Public payloadStationweight41 As Single
        Public payloadStationweight42 As Single
        Public payloadStationweight43 As Single
        Public payloadStationweight44 As Single
        Public payloadStationweight45 As Single
        Public payloadStationweight46 As Single
        Public payloadStationweight47 As Single
        Public payloadStationweight48 As Single
        Public payloadStationweight49 As Single
        Public payloadStationweight50 As Single
        Public payloadStationweight51 As Single
        Public payloadStationweight52 As Single
        Public payloadStationweight53 As Single
        Public payloadStationweight54 As Single
        Public payloadStationweight55 As Single
        Public payloadStationweight56 As Single
        Public payloadStationweight57 As Single
        Public payloadStationweight58 As Single
        Public payloadStationweight59 As Single
        Public payloadStationweight60 As Single


    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
       Public Structure Struct8
        Public CofGPerc As Double
        Public CofGPercLat As Double
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
       Public Structure Struct9
        Public com1frequency As Double
        Public com2frequency As Double

        Public comreceiveall As Boolean
        Public com1transmit As Boolean
        Public com2transmit As Boolean
        ''' <summary>
        ''' These Byte fields take one byte each, so the structure is 16+12+2 = 30 bytes.
        ''' </summary>
        Public com1status As Byte
        Public com2status As Byte
    End Structure


    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
       Public Structure Struct10
        Public RotationZ As Double

    End Structure


    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
      Public Structure Struct11

        Public LAC_latitude As Double
        Public LAC_longitude As Double
        Public LAC_trueheading As Double
        Public LAC_groundaltitude As Double
        Public LAC_altitude As Double

        Public LAC_simonground As Boolean
        ''' <summary>
        ''' With Pack:=1 this Double lands at offset 44: five Doubles make 40 bytes and the 4-byte
        ''' Boolean adds 4.
        ''' </summary>
        Public LAC_weight As Double

        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> _
        Public LAC_ATCID As String          '11
    End Structure ' simdatastruct


''' <summary>
''' This structure has no StructLayout attribute, but VB structures default to sequential layout and
''' two Int32 fields need no padding. It is therefore 8 bytes, direction then speed, matching the
''' two INT32 entries RegisterAmbient adds in that order.
''' </summary>
Public Structure Struct12
        Public AmbWindDir As Int32
        Public AmbWindSpd As Int32
    End Structure

    ' FS Weather
    Public Structure StructWeather
        ''' <summary>
        ''' Inside a Structure, Dim declares public fields. These are ordinary string references
        ''' with no marshaling attributes, so this structure has no fixed byte size.
        ''' </summary>
        Dim METAR_Str As String
        Dim ICAO As String
    End Structure
End Class

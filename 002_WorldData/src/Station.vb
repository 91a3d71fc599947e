Imports AvMath
Imports System.IO

''' <summary>
''' Holds all weather station (airports and dynamic) information
''' </summary>
''' <remarks></remarks>
Public Class Station
    'indexing will be.. 1 = ICAOID that starts with a $ for the others, numbers 0-9  = 2-11, letters A-Z = 12+
    'GA starting icaoid starts with a number, or a $ followed by a number.

    Public Enum StationTypes
        Airport
        WeatherReportingStation
        DynamicStation
        Runway
        ' Other names the callers use: a station under its ICAO id is an airport, a generated
        ' (virtual) station is a dynamic one.
        ICAO = Airport
        RemoteStation = DynamicStation
    End Enum

    ''' <summary>
    ''' A structure that stores Weather Station Data
    ''' </summary>
    ''' <remarks></remarks>
    Structure StationStruct
        ''' <summary>
        ''' ICAO ID of the Station
        ''' </summary>
        ''' <remarks></remarks>
        Dim ICAOID As String
        ''' <summary>
        ''' Latitude of the Station
        ''' </summary>
        ''' <remarks></remarks>
        Dim Latitude As Single
        ''' <summary>
        ''' Longitude of the Station
        ''' </summary>
        ''' <remarks></remarks>
        Dim Longitude As Single
        ''' <summary>
        ''' Friendly Name of the Station Name
        ''' </summary>
        ''' <remarks></remarks>
        Dim Name As String
        ''' <summary>
        ''' City the Station resides in
        ''' </summary>
        ''' <remarks></remarks>
        Dim City As String
        ''' <summary>
        ''' State, District or Province the Station resides on
        ''' </summary>
        ''' <remarks></remarks>
        Dim StateorProvice As String
        ''' <summary>
        ''' Country the Station resides in
        ''' </summary>
        ''' <remarks></remarks>
        Dim Country As String
        ''' <summary>
        ''' The Elevation in Meters of the Station
        ''' </summary>
        ''' <remarks></remarks>
        Dim ElevationM As Integer
        Dim MagVar As Single
        Dim StationType As StationTypes
        Dim LastWriteUpdate As Date
        Dim LastInterpUpdate As Date
        Dim LastSynthesisUpdate As Date
        Dim LastDrawRotation As Integer
        Dim Generated As Boolean
        Dim InterpSource As Integer
        ''' <summary>
        ''' Position of the entry inside its bucket, set only by AddStation.
        ''' </summary>
        Dim Index As Integer

    End Structure

    ''' <summary>
    ''' Used for both VOR and NDB records.
    ''' </summary>
    Structure VORNDBStruct
        Dim Ident As String 'The ICAO Code of the Station.
        Dim Name As String ' Station Name
        Dim Type As String 'The Type of Navaid
        Dim Lat As Single ' Latitude of Station
        Dim Lon As Single ' Longitude of Station
        Dim Elev As Single 'The Elevation of the Station in Meters
        Dim Freq As Single 'The main operating frequency of the Station
    End Structure

    ''' <summary>
    ''' Structure that stores all stations in an index array
    ''' </summary>
    ''' <remarks></remarks>
    Structure IndexStationStruct

        ''' <summary>
        ''' Array of StationStruct Data
        ''' </summary>
        ''' <remarks></remarks>
        Dim StationData() As StationStruct

    End Structure

    ''' <summary>
    ''' 147 buckets, indices 0..146, matching the range of GetIndexBasedonICAOID.
    ''' </summary>
    Public Shared IndexedStationData(146) As IndexStationStruct
    ''' <summary>
    ''' Stores this structure format of all the airports available from airports.dat
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared IndexedAirportData(146) As IndexStationStruct

    ''' <summary>
    ''' Struct used to hold pre-closest station data
    ''' </summary>
    ''' <remarks></remarks>
    Structure ClosestStationStructPre

        Dim ICAOID As String
        Dim StationDataIndex As Integer
        ''' <summary>
        ''' StationLIndex is the bucket number. StationDataIndex is set only by ScanClosestStations
        ''' and PointDataIndex only by ScanClosestDataStations; each scan leaves the other one at 0.
        ''' </summary>
        Dim StationLIndex As Integer
        Dim PointDataIndex As Integer
        Dim RangeNM As Single
        Dim LastRangeNM As Single
    End Structure

    ''' <summary>
    ''' Struct used to store an array that reserve stations or points that are within a given search range
    ''' </summary>
    ''' <remarks></remarks>
    Structure ClosestStationStruct
        ''' <summary>
        ''' The single most closest station from what is scanned
        ''' </summary>
        ''' <remarks></remarks>
        Dim Closest As ClosestStationStructPre
        ''' <summary>
        ''' Returns an array of all stations scanned that are within a specified range.
        ''' </summary>
        ''' <remarks></remarks>
        Dim WithinRange() As ClosestStationStructPre
        Dim LastUpdate As Date
    End Structure
    Public Shared ClosestStations As ClosestStationStruct
    Public Shared LastUpdate As Date

    Public Shared airportdatafolder As String

    ''' <summary>
    ''' Maps an ID to one of the 147 buckets 0..146 by its first character. Only IDs starting with
    ''' C, E or K are split further by their second character. For example "K0" gives 94, "KZ" gives
    ''' 129, and K followed by anything else gives 130. Matching is case-sensitive, so an ID
    ''' starting with a lowercase letter falls into 146. The range must stay in step with the array
    ''' bounds and the 0 To 146 scan loops.
    ''' </summary>
    Public Shared Function GetIndexBasedonICAOID(ByVal stationID As String) As Integer
        Dim sc As String
        Dim ss As String
        If stationID IsNot Nothing Then
            ' A one-character ID shares bucket 0 with Nothing.
            If stationID.Length > 1 Then

                sc = stationID.Substring(0, 1)
                Select Case sc
                    Case "$"
                        Return 1
                    Case "0"
                        Return 2
                    Case "1"
                        Return 3
                    Case "2"
                        Return 4
                    Case "3"
                        Return 5
                    Case "4"
                        Return 6
                    Case "5"
                        Return 7
                    Case "6"
                        Return 8
                    Case "7"
                        Return 9
                    Case "8"
                        Return 10
                    Case "9"
                        Return 11
                    Case "A"
                        Return 12
                    Case "B"
                        Return 13
                    Case "C"
                        ss = stationID.Substring(1, 1)
                        Select Case ss
                            Case "0"
                                Return 14

                            Case "1"
                                Return 15

                            Case "2"
                                Return 16

                            Case "3"
                                Return 17

                            Case "4"
                                Return 18

                            Case "5"
                                Return 19

                            Case "6"
                                Return 20

                            Case "7"
                                Return 21

                            Case "8"
                                Return 22

                            Case "9"
                                Return 23

                            Case "A"
                                Return 24

                            Case "B"
                                Return 25

                            Case "C"
                                Return 26

                            Case "D"
                                Return 27

                            Case "E"
                                Return 28

                            Case "F"
                                Return 29

                            Case "G"
                                Return 30

                            Case "H"
                                Return 31

                            Case "I"
                                Return 32

                            Case "J"
                                Return 33

                            Case "K"
                                Return 34

                            Case "L"
                                Return 35

                            Case "M"
                                Return 36

                            Case "N"
                                Return 37

                            Case "O"
                                Return 38

                            Case "P"
                                Return 39

                            Case "Q"
                                Return 40

                            Case "R"
                                Return 41

                            Case "S"
                                Return 42

                            Case "T"
                                Return 43

                            Case "U"
                                Return 44

                            Case "V"
                                Return 45

                            Case "W"
                                Return 46

                            Case "X"
                                Return 47

                            Case "Y"
                                Return 48

                            Case "Z"
                                Return 49

                            Case Else
                                Return 50

                        End Select
                    Case "D"
                        Return 51
                    Case "E"
                        ss = stationID.Substring(1, 1)
                        Select Case ss
                            Case "0"
                                Return 52
                            Case "1"
                                Return 53
                            Case "2"
                                Return 54
                            Case "3"
                                Return 55
                            Case "4"
                                Return 56
                            Case "5"
                                Return 57
                            Case "6"
                                Return 58
                            Case "7"
                                Return 59
                            Case "8"
                                Return 60
                            Case "9"
                                Return 61
                            Case "A"
                                Return 62
                            Case "B"
                                Return 63
                            Case "C"
                                Return 64
                            Case "D"
                                Return 65
                            Case "E"
                                Return 66
                            Case "F"
                                Return 67
                            Case "G"
                                Return 68
                            Case "H"
                                Return 69
                            Case "I"
                                Return 70
                            Case "J"
                                Return 71
                            Case "K"
                                Return 72
                            Case "L"
                                Return 73
                            Case "M"
                                Return 74
                            Case "N"
                                Return 75
                            Case "O"
                                Return 76
                            Case "P"
                                Return 77
                            Case "Q"
                                Return 78
                            Case "R"
                                Return 79
                            Case "S"
                                Return 80
                            Case "T"
                                Return 81
                            Case "U"
                                Return 82
                            Case "V"
                                Return 83
                            Case "W"
                                Return 84
                            Case "X"
                                Return 85
                            Case "Y"
                                Return 86
                            Case "Z"
                                Return 87
                            Case Else
                                Return 88
                        End Select

                    Case "F"
                        Return 89

                    Case "G"
                        Return 90

                    Case "H"
                        Return 91

                    Case "I"
                        Return 92

                    Case "J"
                        Return 93


                    Case "K"
                        ss = stationID.Substring(1, 1)
                        Select Case ss
                            Case "0"
                                Return 94
                            Case "1"
                                Return 95
                            Case "2"
                                Return 96
                            Case "3"
                                Return 97
                            Case "4"
                                Return 98
                            Case "5"
                                Return 99
                            Case "6"
                                Return 100
                            Case "7"
                                Return 101
                            Case "8"
                                Return 102
                            Case "9"
                                Return 103
                            Case "A"
                                Return 104
                            Case "B"
                                Return 105
                            Case "C"
                                Return 106
                            Case "D"
                                Return 107
                            Case "E"
                                Return 108
                            Case "F"
                                Return 109
                            Case "G"
                                Return 110
                            Case "H"
                                Return 111
                            Case "I"
                                Return 112
                            Case "J"
                                Return 113
                            Case "K"
                                Return 114
                            Case "L"
                                Return 115
                            Case "M"
                                Return 116
                            Case "N"
                                Return 117
                            Case "O"
                                Return 118
                            Case "P"
                                Return 119
                            Case "Q"
                                Return 120
                            Case "R"
                                Return 121
                            Case "S"
                                Return 122
                            Case "T"
                                Return 123
                            Case "U"
                                Return 124
                            Case "V"
                                Return 125
                            Case "W"
                                Return 126
                            Case "X"
                                Return 127
                            Case "Y"
                                Return 128
                            Case "Z"
                                Return 129
                            Case Else
                                Return 130
                        End Select

                    Case "L"
                        Return 131

                    Case "M"
                        Return 132

                    Case "N"
                        Return 133

                    Case "O"
                        Return 134

                    Case "P"
                        Return 135

                    Case "Q"
                        Return 136

                    Case "R"
                        Return 137

                    Case "S"
                        Return 138
                    Case "T"
                        Return 139

                    Case "U"
                        Return 140
                    Case "V"
                        Return 141

                    Case "W"
                        Return 142

                    Case "X"
                        Return 143

                    Case "Y"
                        Return 144

                    Case "Z"
                        Return 145
                    Case Else
                        Return 146
                End Select

            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Adds a StationStruct data to the Index for the Stations List
    ''' </summary>
    ''' <param name="insta"></param>
    ''' <remarks></remarks>
    Public Shared Sub AddStation(ByVal insta As StationStruct)
        If Not insta.ICAOID Is Nothing Then
            Dim indexval As Integer
            indexval = GetIndexBasedonICAOID(insta.ICAOID)
            If IndexedStationData(indexval).StationData Is Nothing Then
                ReDim IndexedStationData(indexval).StationData(0)
            Else
                ' Grows the bucket by one element. ReDim Preserve copies the existing array on
                ' every add.
                ReDim Preserve IndexedStationData(indexval).StationData(UBound(IndexedStationData(indexval).StationData) + 1)
            End If
            ' Index is the entry's position inside its bucket. Position-based lookups such as
            ' SIndex in ScanClosestDataStations rely on it. AddAirport does not set it.
            insta.Index = UBound(IndexedStationData(indexval).StationData)
            IndexedStationData(indexval).StationData(UBound(IndexedStationData(indexval).StationData)) = insta
        End If
    End Sub
    ''' <summary>
    ''' Adds a StationStruct data to the Index for the Airport List
    ''' </summary>
    ''' <param name="insta"></param>
    ''' <remarks></remarks>
    Public Shared Sub AddAirport(ByVal insta As StationStruct)
        If Not insta.ICAOID Is Nothing Then
            Dim indexval As Integer
            indexval = GetIndexBasedonICAOID(insta.ICAOID)
            If IndexedAirportData(indexval).StationData Is Nothing Then
                ReDim IndexedAirportData(indexval).StationData(0)
            Else
                ReDim Preserve IndexedAirportData(indexval).StationData(UBound(IndexedAirportData(indexval).StationData) + 1)
            End If
            IndexedAirportData(indexval).StationData(UBound(IndexedAirportData(indexval).StationData)) = insta
        End If
    End Sub
    ''' <summary>
    ''' Add or updates a Station to the Stations list return 0 if station exists, returns 1 if created
    ''' </summary>
    ''' <param name="insta"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddOrUpdateStation(ByVal insta As StationStruct) As Byte
        ' With a Nothing ICAOID nothing is stored, and the function falls through to the Byte
        ' default of 0, the same value as an update.
        If Not insta.ICAOID Is Nothing Then
            Dim Fnd As Boolean = False
            Dim indx As Long
            indx = -1
            Dim i As Long
            Dim indexval As Integer
            indexval = GetIndexBasedonICAOID(insta.ICAOID)
            If IndexedStationData(indexval).StationData Is Nothing Then
                Fnd = True
            Else
                ' Fnd stays True when no entry in the bucket has this ID, and True leads to an
                ' add.
                Fnd = True

                For i = 0 To UBound(IndexedStationData(indexval).StationData)
                    If IndexedStationData(indexval).StationData(i).ICAOID = insta.ICAOID Then

                        Fnd = False
                        indx = i
                        Exit For
                    End If
                Next
            End If
            If Fnd = True Then
                AddStation(insta)
                Return 1
            Else
                ' Only position and elevation are updated. Every other field of the stored entry,
                ' including Index and StationType, is kept.
                IndexedStationData(indexval).StationData(indx).Latitude = insta.Latitude
                IndexedStationData(indexval).StationData(indx).Longitude = insta.Longitude
                IndexedStationData(indexval).StationData(indx).ElevationM = insta.ElevationM
                Return 0
            End If
        End If
    End Function
    ''' <summary>
    ''' Search for the specified Weather Station and returns it
    ''' </summary>
    ''' <param name="ICAOID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property StationLookup(ByVal ICAOID As String, Optional ByVal LookupAirportsToo As Boolean = False) As StationStruct
        Get
            Dim indexval As Integer
            indexval = GetIndexBasedonICAOID(ICAOID)
            Dim ainx As Long
            ' Station entries are searched first, so a station wins over an airport with the same
            ' ID. If nothing is found, a default structure with ICAOID Nothing is returned;
            ' callers test ICAOID rather than Nothing.
            If ICAOID IsNot Nothing And IndexedStationData(indexval).StationData IsNot Nothing Then
                For ainx = 0 To UBound(IndexedStationData(indexval).StationData)
                    If IndexedStationData(indexval).StationData(ainx).ICAOID = ICAOID Then
                        Return IndexedStationData(indexval).StationData(ainx)
                    End If
                Next
            End If

            If LookupAirportsToo Then
                Dim returnval As StationStruct
                returnval = AirportLookup(ICAOID)
                If Not returnval.ICAOID Is Nothing Then
                    ' AddAirport stores whatever StationType it is given, so the type is forced
                    ' here.
                    returnval.StationType = StationTypes.Airport
                    Return returnval
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Scans all data points and returns the closest one and an array of all scanned points.
    ''' </summary>
    ''' <param name="reflat">Reference point Latitude</param>
    ''' <param name="reflon">Reference point Longitude</param>
    ''' <param name="withinrange">Distance in NM, limited to 1 - 10000</param>
    ''' <param name="pseudorange">Not used</param>
    ''' <returns>Closest point, and an array of all points that were scanned.</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property ScanClosestDataStations(ByVal reflat As Single, ByVal reflon As Single, ByVal withinrange As Long, Optional ByVal pseudorange As Long = 0) As ClosestStationStruct
        Get
            Dim i As Integer, j As Long
            Dim a As Boolean
            Dim dist As Single
            Dim indx1 As Integer, indx2 As Integer
            Dim closeststation As ClosestStationStruct
            closeststation = New ClosestStationStruct
            Dim closest As Single
            ' Any distance below 99999 replaces this starting value. The comparison is strict, so
            ' on a tie the earlier bucket and position are kept.
            closest = 99999
            Dim closestindx2 As Integer
            closestindx2 = 0
            If withinrange < 1 Then withinrange = 1 'at least 1 NM
            If withinrange > 10000 Then withinrange = 10000 'limit to 10k miles
            indx1 = 0
            indx2 = 0
            Dim tcount As Integer = 5
            Dim lastupdatectr As Integer = 0
            Dim wrindx As Integer
            a = False

            Try
                For i = 0 To 146

                    If Weather.IndexedPointData(i).PointData IsNot Nothing Then
                        For j = 0 To UBound(Weather.IndexedPointData(i).PointData)

                            If lastupdatectr > tcount Then
                                lastupdatectr = 0
                            Else
                                lastupdatectr += 1
                            End If


                            If IndexedStationData(i).StationData IsNot Nothing Then
                                ' SIndex is used as a position inside station bucket i, the same
                                ' bucket number as the point. Point bucket i must therefore follow
                                ' the same ICAOID bucketing as IndexedStationData, and SIndex must
                                ' be the position that AddStation stores in Index. An SIndex out
                                ' of range throws, and the catch returns an empty structure.
                                dist = AvMath.LLFuncs.Calculate_Distance(IndexedStationData(i).StationData(Weather.IndexedPointData(i).PointData(j).SIndex).Latitude, IndexedStationData(i).StationData(Weather.IndexedPointData(i).PointData(j).SIndex).Longitude, reflat, reflon)
                                If dist < closest Then
                                    indx1 = i
                                    closest = dist
                                    indx2 = j
                                End If
                                ' WithinRange stays Nothing until a point is added, so callers
                                ' must check it before calling UBound.
                                If closeststation.WithinRange Is Nothing Then
                                    ReDim closeststation.WithinRange(0)
                                Else
                                    ReDim Preserve closeststation.WithinRange(UBound(closeststation.WithinRange) + 1)
                                End If
                                wrindx = UBound(closeststation.WithinRange)
                                closeststation.WithinRange(wrindx).ICAOID = Weather.IndexedPointData(i).PointData(j).ICAOID
                                closeststation.WithinRange(wrindx).RangeNM = dist
                                closeststation.WithinRange(wrindx).PointDataIndex = j
                                closeststation.WithinRange(wrindx).StationLIndex = i
                                a = False

                            End If

                        Next
                    End If

                Next
                ' If no point was measured, indx1 and indx2 are still 0 and bucket 0 is read here.
                ' If that bucket is empty, this throws and the catch returns an empty structure.
                closeststation.Closest.ICAOID = Weather.IndexedPointData(indx1).PointData(indx2).ICAOID
                closeststation.Closest.RangeNM = closest
                closeststation.Closest.PointDataIndex = indx2
                closeststation.Closest.StationLIndex = indx1
                closeststation.LastUpdate = Now
                Return closeststation
            Catch ex As Exception
                ' Nothing for a structure is its default value: Closest.ICAOID and WithinRange are
                ' both Nothing, and LastUpdate is not set.
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Scans all stations within a specified range and returns and array of all stations within the range.
    ''' </summary>
    ''' <param name="reflat">Reference point Latitude</param>
    ''' <param name="reflon">Reference point Longitude</param>
    ''' <param name="withinrange">Distance in NM that all stations within this range will be returned</param>
    ''' <param name="pseudorange">Distance in NM that pseudostations will be returned. 0 for no pseudostations to be requested.</param>
    ''' <returns>Closest station, and an array of all stations that are within the specified range.</returns>
    ''' <remarks>WARNING: setting withinrange to very high values will slow performance!!</remarks>
    Public Shared ReadOnly Property ScanClosestStations(ByVal reflat As Single, ByVal reflon As Single, ByVal withinrange As Long, Optional ByVal pseudorange As Long = 0) As ClosestStationStruct
        Get
            Dim i As Integer, j As Long
            Dim dist As Single
            Dim indx1 As Integer, indx2 As Integer
            Dim closeststation As ClosestStationStruct
            closeststation = New ClosestStationStruct
            Dim closest As Single
            closest = 99999
            Dim closestindx2 As Integer
            closestindx2 = 0
            ' Only withinrange is clamped, to 1..10000. A pseudorange of 0 or below never admits a
            ' station.
            If withinrange < 1 Then withinrange = 1 'at least 1 NM
            If withinrange > 10000 Then withinrange = 10000 'limit to 10k miles
            indx1 = 0
            indx2 = 0
            Dim tcount As Integer = 5
            Dim lastupdatectr As Integer = 0

            Try

                For i = 0 To 146

                    If IndexedStationData(i).StationData IsNot Nothing Then
                        For j = 0 To UBound(IndexedStationData(i).StationData)

                            If lastupdatectr > tcount Then
                                lastupdatectr = 0
                            Else
                                lastupdatectr += 1
                            End If

                            dist = AvMath.LLFuncs.Calculate_Distance(IndexedStationData(i).StationData(j).Latitude, IndexedStationData(i).StationData(j).Longitude, reflat, reflon)
                            ' Closest is picked from every station, including those outside
                            ' withinrange, so Closest can be set while WithinRange is Nothing.
                            If dist < closest Then
                                indx1 = i
                                closest = dist
                                indx2 = j
                            End If
                            ' And binds tighter than Or, so this reads: within withinrange, or a
                            ' "$" station within pseudorange while pseudorange is not 0. And and
                            ' Or evaluate every operand, so StartsWith runs for every station, and
                            ' a station whose ICAOID is Nothing throws; the catch then turns the
                            ' whole scan into an empty result. Example: with withinrange 50 and
                            ' pseudorange 200, a "$" station at 120 NM is kept and any other
                            ' station at 120 NM is not.
                            If dist <= withinrange Or dist <= pseudorange And IndexedStationData(i).StationData(j).ICAOID.StartsWith("$") And pseudorange <> 0 Then
                                If closeststation.WithinRange Is Nothing Then
                                    ReDim closeststation.WithinRange(0)
                                Else
                                    ReDim Preserve closeststation.WithinRange(UBound(closeststation.WithinRange) + 1)
                                End If
                                closeststation.WithinRange(UBound(closeststation.WithinRange)).ICAOID = IndexedStationData(i).StationData(j).ICAOID
                                closeststation.WithinRange(UBound(closeststation.WithinRange)).RangeNM = dist
                                closeststation.WithinRange(UBound(closeststation.WithinRange)).StationDataIndex = j
                                closeststation.WithinRange(UBound(closeststation.WithinRange)).StationLIndex = i
                            End If
                        Next
                    End If

                Next
                ' With no stations loaded, this reads bucket 0. If that bucket is empty, it throws
                ' and the catch returns an empty structure.
                closeststation.Closest.ICAOID = IndexedStationData(indx1).StationData(indx2).ICAOID
                closeststation.Closest.RangeNM = closest
                closeststation.Closest.StationDataIndex = indx2
                closeststation.Closest.StationLIndex = indx1
                closeststation.LastUpdate = Now
                Return closeststation
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Calculates the Range from the station to the aircraft
    ''' </summary>
    ''' <param name="Stationlatitude">The station Latitude</param>
    ''' <param name="StationLongitude">The Station Longitude</param>
    ''' <param name="aclat">The aircraft latitude</param>
    ''' <param name="aclon">The Aircraft Longitude</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRangeFromStation(ByVal Stationlatitude As Single, ByVal StationLongitude As Single, ByVal aclat As Single, ByVal aclon As Single) As Single
        Dim dist As Single
        dist = AvMath.LLFuncs.Calculate_Distance(Stationlatitude, StationLongitude, aclat, aclon)
        Return dist
    End Function
    ''' <summary>
    ''' Searches for an Airport given the ICAO id of the Airport as a parameter.
    ''' </summary>
    ''' <param name="icaoid">ICAO Identifier of the Airport or Weather reporting Staion</param>
    ''' <returns>Structure of type StationStruct</returns>
    ''' <remarks>ICAO identifier is typically for 4 letters. but does not need to be.</remarks>
    Public Shared Function AirportLookup(ByVal icaoid As String) As StationStruct
        Dim ainx As Long
        Dim indexval As Integer
        ' An empty bucket 104 (IDs starting "KA") is taken to mean airports.dat has not been
        ' loaded. Populate_Airport_Data appends without clearing, so this check is the only guard
        ' against reading the file twice. While the file is missing, or holds no "KA" ID, every
        ' lookup runs the load again.
        indexval = GetIndexBasedonICAOID(icaoid)
        'airports.dat must be populated
        If IndexedAirportData(104).StationData Is Nothing Then 'need to populate the data
            Populate_Airport_Data()
        End If

        If icaoid IsNot Nothing And IndexedAirportData(indexval).StationData IsNot Nothing Then

            ' With no match, the function ends without a Return and gives a default structure with
            ' ICAOID Nothing.
            For ainx = 0 To UBound(IndexedAirportData(indexval).StationData)
                If IndexedAirportData(indexval).StationData(ainx).ICAOID = icaoid Then
                    Return IndexedAirportData(indexval).StationData(ainx)
                End If
            Next

        End If

    End Function
    Public Shared VORData As VORNDBStruct()
    Public Shared NDBData As VORNDBStruct()
    ''' <summary>
    ''' Searches for a VOR point given its ICAOID and if Latitude and Longitude is specified, that will also be searched for a match
    ''' </summary>
    ''' <param name="id">ICAOId of VOR to search</param>
    ''' <param name="bUseLatLon">If true use latitude and longitude to search for VOR</param>
    ''' <param name="latitude">Latitude of VOR</param>
    ''' <param name="longitude">Longitude of VOR</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function VORLookup(ByVal id As String, Optional ByVal bUseLatLon As Boolean = False, Optional ByVal latitude As Single = 0, Optional ByVal longitude As Single = 0) As VORNDBStruct
        'vorstations.dat must be populated
        If VORData Is Nothing Then 'need to populate data
            ' VORData stays Nothing only while the file is missing, so each lookup checks for the
            ' file again. An empty file still produces a one-element array and is not read again.
            Populate_VOR_Data()
        End If
        Dim inx As Long
        If id IsNot Nothing And VORData IsNot Nothing Then
            For inx = 0 To UBound(VORData)
                If VORData(inx).Ident = id Then
                    If bUseLatLon = True Then
                        ' CInt rounds to the nearest whole number, with halves going to the even
                        ' number, so this compares whole degrees only. 40.6 and 41.4 both give 41
                        ' and match. 40.5 gives 40 and 41.5 gives 42, so they do not. If the ident
                        ' matches but the coordinates don't, the search goes on. With no match at
                        ' all, a default structure with Ident Nothing is returned.
                        If CInt(VORData(inx).Lat) = CInt(latitude) And CInt(VORData(inx).Lon) = CInt(longitude) Then
                            Return VORData(inx)
                        End If
                    Else
                        Return VORData(inx)
                    End If

                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Searches for a NDB point given its ICAOID and if Latitude and Longitude is specified, that will also be searched for a match
    ''' </summary>
    ''' <param name="id">ICAOId of NDB to search</param>
    ''' <param name="bUseLatLon">If true use latitude and longitude to search for NDB</param>
    ''' <param name="latitude">Latitude of NDB</param>
    ''' <param name="longitude">Longitude of NDB</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NDBLookup(ByVal id As String, Optional ByVal bUseLatLon As Boolean = False, Optional ByVal latitude As Single = 0, Optional ByVal longitude As Single = 0) As VORNDBStruct
        'ndbstations.dat must be populated
        If NDBData Is Nothing Then 'need to populate data
            ' Same rule as for VORData: a missing file is looked for again on every call.
            Populate_NDB_Data()
        End If
        Dim inx As Long
        If id IsNot Nothing And NDBData IsNot Nothing Then
            For inx = 0 To UBound(NDBData)
                If NDBData(inx).Ident = id Then

                    If bUseLatLon = True Then
                        If CInt(NDBData(inx).Lat) = CInt(latitude) And CInt(NDBData(inx).Lon) = CInt(longitude) Then
                            Return NDBData(inx)
                        End If
                    Else
                        Return NDBData(inx)
                    End If

                End If
            Next
        End If


    End Function
    ''' <summary>
    ''' Loads airport data into memory and stores it in the IndexedAirportData array
    ''' </summary>
    ''' <remarks>Reads off of airports.dat</remarks>
    Public Shared Sub Populate_Airport_Data()
        'Vars for data streaming
        Dim filename As String = airportdatafolder & "airports.dat"
        ' airportdatafolder is joined to the file name as it stands, so it must end with a path
        ' separator. A missing file leaves the buckets empty and raises no error.
        If Dir(filename, vbNormal) = "" Then
            Exit Sub
        End If
        Dim fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read)
        Dim sr As New System.IO.StreamReader(fs)
        Dim s As String = sr.ReadLine
        Dim inx As Long
        inx = -1

        While Not s Is Nothing
            'parse it
            Dim parsed() As String
            Dim aStation As StationStruct

            Dim stationICAOID As String
            Dim Laa As Single
            Dim LLa As Single
            Dim AltFeet As Single

            parsed = s.Split(","c)
            If Not parsed Is Nothing Then
                ' Expected line: ID, latitude, longitude and elevation in feet, separated by
                ' commas. Lines with any other field count are skipped. Val gives 0 for text that
                ' does not start with a number, so a bad field becomes 0 instead of an error.
                If UBound(parsed) = 3 Then
                    ' Parse.
                    stationICAOID = CType(parsed(0), String)
                    Laa = CType(Val(parsed(1)), Single)
                    LLa = CType(Val(parsed(2)), Single)
                    AltFeet = CType(Val(parsed(3)), Single)

                    aStation = New StationStruct
                    aStation.StationType = StationTypes.Airport
                    aStation.ICAOID = stationICAOID
                    aStation.Latitude = Laa
                    aStation.Longitude = LLa
                    ' CInt rounds the feet to a whole number before the conversion, for example
                    ' 1234.6 becomes 1235.
                    aStation.ElevationM = AvMath.Conversion.FeetToMeters(CInt(AltFeet))
                    aStation.Name = "Airport"

                    ' Only four-character IDs are stored; others are parsed and dropped. Repeated
                    ' IDs are all appended, and lookups return the first one.
                    If stationICAOID.Length = 4 Then
                        Dim indexval As Integer
                        indexval = GetIndexBasedonICAOID(aStation.ICAOID)
                        If IndexedAirportData(indexval).StationData Is Nothing Then
                            ReDim IndexedAirportData(indexval).StationData(0)
                        Else
                            ReDim Preserve IndexedAirportData(indexval).StationData(UBound(IndexedAirportData(indexval).StationData) + 1)
                        End If
                        IndexedAirportData(indexval).StationData(UBound(IndexedAirportData(indexval).StationData)) = aStation
                    End If

                End If
            End If
            s = sr.ReadLine
        End While
        sr.Close()
        fs.Close()
    End Sub
    ''' <summary>
    ''' Loads VOR data into memory
    ''' </summary>
    ''' <remarks>Reads off of vorstations.dat</remarks>
    Public Shared Sub Populate_VOR_Data()
        Dim br As BinaryReader
        Dim fs As FileStream
        Dim i As Byte
        Dim j As Integer
        ' The buffer holds at most 10001 records (indices 0..10000). A file with more records
        ' makes VOR(Total - 1) go out of range.
        Dim VOR(10000) As VORNDBStruct
        Dim Total As Long
        Dim StationICAO As String
        Dim Frequency As Single
        Dim Type As String
        Dim Name As String
        Dim Latitude, Longitude As Single
        Dim Elevation As Single

        If Dir(airportdatafolder & "vorstations.dat", vbNormal) = "" Then
            Exit Sub
        End If

        fs = New FileStream(airportdatafolder & "vorstations.dat", FileMode.Open, FileAccess.Read, FileShare.Read)
        br = New BinaryReader(fs)
        Total = 0
        While fs.Position < fs.Length
            ' Record layout: one length byte, that many single-byte ident characters, one further
            ' byte, then Name and Type as BinaryReader length-prefixed strings, then four Singles
            ' in the order latitude, longitude, elevation, frequency.
            i = br.ReadByte
            StationICAO = Nothing
            ' A zero length byte leaves StationICAO as Nothing. Each byte goes through Chr, so
            ' values above 127 depend on the current code page.
            For j = 0 To i - 1
                StationICAO = StationICAO & Chr(br.ReadByte)
            Next
            ' This byte is not used, but it must be read to keep the following fields aligned.
            i = br.ReadByte

            Total = Total + 1
            Name = br.ReadString
            Type = br.ReadString
            Latitude = br.ReadSingle
            Longitude = br.ReadSingle
            Elevation = br.ReadSingle
            Frequency = br.ReadSingle
            VOR(Total - 1).Name = Name
            VOR(Total - 1).Type = Type
            VOR(Total - 1).Lon = Longitude
            VOR(Total - 1).Lat = Latitude
            VOR(Total - 1).Elev = Elevation
            VOR(Total - 1).Freq = Frequency
            VOR(Total - 1).Ident = StationICAO
        End While

        ' This keeps Total + 1 elements. With 3 records the indices run 0..3, and the last one is
        ' a default entry with Ident Nothing. UBound(VORData) therefore equals the record count.
        ReDim Preserve VOR(Total)
        VORData = VOR

        VOR = Nothing

        br.Close()
        fs.Close()
    End Sub
    ''' <summary>
    ''' Loads NDB data into memory
    ''' </summary>
    ''' <remarks>Reads off of ndbstations.dat</remarks>
    Public Shared Sub Populate_NDB_Data()
        Dim br As BinaryReader
        Dim fs As FileStream
        Dim i As Byte
        Dim j As Integer
        Dim NDB(10000) As VORNDBStruct
        Dim Total As Long
        Dim StationICAO As String
        Dim Frequency As Single
        Dim Type As String
        Dim Name As String
        Dim Latitude, Longitude As Single
        Dim Elevation As Single

        If Dir(airportdatafolder & "ndbstations.dat", vbNormal) = "" Then
            Exit Sub
        End If

        fs = New FileStream(airportdatafolder & "ndbstations.dat", FileMode.Open, FileAccess.Read, FileShare.Read)
        br = New BinaryReader(fs)
        Total = 0
        While fs.Position < fs.Length
            ' ndbstations.dat uses the same record layout and the same 10001-record limit as
            ' vorstations.dat.
            i = br.ReadByte
            StationICAO = Nothing
            For j = 0 To i - 1
                StationICAO = StationICAO & Chr(br.ReadByte)
            Next
            i = br.ReadByte

            Total = Total + 1
            Name = br.ReadString
            Type = br.ReadString
            Latitude = br.ReadSingle
            Longitude = br.ReadSingle
            Elevation = br.ReadSingle
            Frequency = br.ReadSingle
            NDB(Total - 1).Name = Name
            NDB(Total - 1).Type = Type
            NDB(Total - 1).Lon = Longitude
            NDB(Total - 1).Lat = Latitude
            NDB(Total - 1).Elev = Elevation
            NDB(Total - 1).Freq = Frequency
            NDB(Total - 1).Ident = StationICAO
        End While

        ' As with VOR data, this leaves one trailing default entry, so UBound(NDBData) equals the
        ' record count.
        ReDim Preserve NDB(Total)
        NDBData = NDB

        NDB = Nothing

        br.Close()
        fs.Close()
    End Sub

End Class

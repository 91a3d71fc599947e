' Turns the boundary references of loaded AIRMET and SIGMET records into coordinates. MetsStruct
' holds one advisory with its array of BoundariesStruct points. Decode_Positions walks the shared
' MetsList and resolves each point's RefString through the WorldData station lookups, then applies
' an optional leading range-and-bearing offset. Results are written back into MetsList in place,
' so the list must be filled before the call. PirepsList and sigmetLastupdatetime are shared
' storage kept alongside it.
Option Strict Off
Option Explicit On
Imports WorldData

Public Class ASA_Air_and_Sigmets
    ''' <summary>
    ''' One advisory. Boundaries may be Nothing, and Decode_Positions skips such records.
    ''' </summary>
    Public Structure MetsStruct
        Dim IssuedTime As Date
        Dim ValidUntilTime As Date
        Dim IsAirmet As Boolean
        Dim MetName As String
        Dim MetText As String
        Dim Boundaries() As BoundariesStruct
    End Structure

    ''' <summary>
    ''' One boundary point. RefString is either a bare identifier such as SEA, or a range and
    ''' bearing, a space, then the identifier, such as 20NNW SEA. Decode_Positions fills in Latitude
    ''' and Longitude.
    ''' </summary>
    Public Structure BoundariesStruct
        Dim Latitude As Single
        Dim Longitude As Single
        Dim RefString As String
    End Structure

    Public Structure PirepStruct
        Dim Latitude As Single
        Dim Longitude As Single
        Dim LocationText As String
        Dim AicraftType As String
        Dim PirepString As String
        Dim UpdateDate As Date
    End Structure

    ''' <summary>
    ''' Decode_Positions rewrites this shared list in place and returns at once while it is Nothing.
    ''' </summary>
    Public Shared MetsList() As MetsStruct = Nothing
    Public Shared PirepsList() As PirepStruct = Nothing
    Public Shared sigmetLastupdatetime As Date

    Public Shared Sub Decode_Positions()
        If MetsList Is Nothing Then
            Return
        Else
            ' For Each gives no index, so mlIndex and BdIndex count positions and are used to
            ' address MetsList when results are stored.
            Dim mlIndex As Int32 = 0
            For Each Met In MetsList
                If Not Met.Boundaries Is Nothing Then
                    Dim BdIndex As Int32 = 0

                    'Parse and replace misfomatted or undecodable boundaries
                    For Each Boundary In Met.Boundaries
                        Dim boundaryposition As WorldData.Station.VORNDBStruct
                        Dim distrefstring As String = Boundary.RefString
                        Dim rangestring As String = Nothing
                        ' InStr is 1-based, so firsthalf keeps the text up to and including the
                        ' first space, and secondhalf starts just after it. For 20NNW SEA, InStr
                        ' gives 6, firsthalf is "20NNW " and secondhalf is "SEA".
                        If InStr(Boundary.RefString, " ") > 0 Then
                            Dim firsthalf As String = Boundary.RefString.Substring(0, InStr(Boundary.RefString, " "))
                            Dim secondhalf As String = Boundary.RefString.Substring(InStr(Boundary.RefString, " "))
                            distrefstring = secondhalf
                            rangestring = firsthalf
                        End If
                        ' The lookups are tried in order: VOR, then NDB, then airport. The airport
                        ' lookup prefixes K, so SEA is tried as KSEA. A later hit overwrites the
                        ' coordinates written just below.
                        boundaryposition = WorldData.Station.VORLookup(distrefstring, False, 0, 0)
                        Met.Boundaries(BdIndex).Latitude = boundaryposition.Lat
                        Met.Boundaries(BdIndex).Longitude = boundaryposition.Lon

                        If boundaryposition.Ident IsNot Nothing Then
                            Met.Boundaries(BdIndex).Latitude = boundaryposition.Lat
                            Met.Boundaries(BdIndex).Longitude = boundaryposition.Lon
                        Else
                            Dim ndbposition As WorldData.Station.VORNDBStruct = WorldData.Station.NDBLookup(distrefstring, False, 0, 0)
                            If ndbposition.Ident IsNot Nothing Then
                                Met.Boundaries(BdIndex).Latitude = ndbposition.Lat
                                Met.Boundaries(BdIndex).Longitude = ndbposition.Lon
                            Else
                                Dim airportposition As WorldData.Station.StationStruct = WorldData.Station.AirportLookup("K" & distrefstring)
                                If airportposition.ICAOID IsNot Nothing Then
                                    Met.Boundaries(BdIndex).Latitude = airportposition.Latitude
                                    Met.Boundaries(BdIndex).Longitude = airportposition.Longitude
                                End If
                            End If
                        End If
                        If rangestring IsNot Nothing Then
                            Dim lonmod As Single = 0
                            Dim latmod As Single = 0
                            Dim directionstring As String = Nothing
                            Dim distance As Int32
                            ' Peels non-numeric characters off the end and prepends each to
                            ' directionstring, so their order is kept. For "20NNW ", the
                            ' characters come off as space, W, N, N, leaving directionstring "NNW
                            ' " and rangestring "20". The length check ends the loop on text with
                            ' no digits.
                            While rangestring.Length > 0 AndAlso IsNumeric(rangestring.Substring(rangestring.Length - 1)) = False
                                directionstring = rangestring.Substring(rangestring.Length - 1) & directionstring
                                rangestring = rangestring.Substring(0, rangestring.Length - 1)
                            End While
                            ' Val reads the leading number, or 0 if there is none, and Option
                            ' Strict Off lets the Double be rounded into the Int32. A distance of
                            ' 0 gives no offset.
                            distance = Val(rangestring)
                            ' Each of the 16 compass points maps to a pair of latitude and
                            ' longitude factors, with north and east positive. An unmatched
                            ' direction leaves both factors at 0.
                            Select Case Trim(directionstring)
                                Case "N"
                                    latmod = 1
                                    lonmod = 0
                                Case "NNW"
                                    latmod = 0.75
                                    lonmod = -0.25
                                Case "NW"
                                    latmod = 0.5
                                    lonmod = -0.5
                                Case "WNW"
                                    latmod = 0.25
                                    lonmod = -0.75
                                Case "W"
                                    latmod = 0
                                    lonmod = -1
                                Case "WSW"
                                    latmod = -0.25
                                    lonmod = -0.75
                                Case "SW"
                                    latmod = -0.5
                                    lonmod = -0.5
                                Case "SSW"
                                    latmod = -0.75
                                    lonmod = -0.25
                                Case "S"
                                    latmod = -1
                                    lonmod = 0
                                Case "SSE"
                                    latmod = -0.75
                                    lonmod = 0.25
                                Case "SE"
                                    latmod = -0.5
                                    lonmod = 0.5
                                Case "ESE"
                                    latmod = -0.25
                                    lonmod = 0.75
                                Case "E"
                                    latmod = 0
                                    lonmod = 1
                                Case "ENE"
                                    latmod = 0.25
                                    lonmod = 0.75
                                Case "NE"
                                    latmod = 0.5
                                    lonmod = 0.5
                                Case "NNE"
                                    latmod = 0.75
                                    lonmod = 0.25
                            End Select
                            ' Divides by 60, so 60 distance units make one degree. For 20NNW this
                            ' gives 0.75 / 60 * 20 = 0.25 degrees of latitude and -0.25 / 60 * 20
                            ' ≈ -0.083 degrees of longitude.
                            latmod = latmod / 60 * distance
                            lonmod = lonmod / 60 * distance

                            Met.Boundaries(BdIndex).Latitude = Met.Boundaries(BdIndex).Latitude + latmod
                            Met.Boundaries(BdIndex).Longitude = Met.Boundaries(BdIndex).Longitude + lonmod
                        End If
                        ' Stores the adjusted point in the shared list by index, so later readers
                        ' of MetsList see the decoded coordinates.
                        MetsList(mlIndex).Boundaries(BdIndex).Latitude = Met.Boundaries(BdIndex).Latitude
                        MetsList(mlIndex).Boundaries(BdIndex).Longitude = Met.Boundaries(BdIndex).Longitude
                        BdIndex = BdIndex + 1
                    Next
                End If
                mlIndex += 1
            Next
        End If
    End Sub

End Class

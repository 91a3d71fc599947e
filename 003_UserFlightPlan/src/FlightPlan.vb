Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Holds the user's flight plan for the program, and reads simulator flight plan files.
''' </summary>
Public Module FlightPlan

    Public Enum WPRouteTypes
        Departure
        Destination
        Alternate
        Enroute
    End Enum

    ''' <summary>
    ''' An airport of the plan: departure, destination or alternate.
    ''' </summary>
    Structure GenericStruct
        Dim AirportICAO As String
        Dim AirportDecimalLat As Single
        Dim AirportDecimalLon As Single
        Dim AirportName As String
    End Structure

    Structure Waypoint
        Dim ICAO As String
        Dim DecLat As Single
        Dim DecLon As Single
        Dim wpRouteTye As WPRouteTypes
        Dim wpType As WorldData.Station.StationTypes
    End Structure

    Structure FPStruct
        Dim Departure As GenericStruct
        Dim Destination As GenericStruct
        Dim Alternate As GenericStruct
        Dim Waypoints() As Waypoint
        ''' <summary>Cruise speed in knots</summary>
        Dim FPSpd As Integer
        ''' <summary>Cruise altitude in feet</summary>
        Dim FPAlt As Integer
    End Structure

    ''' <summary>
    ''' The plan last processed in the flight plan dialog.
    ''' </summary>
    Public FlightPlanData As FPStruct
    Public FlightPlanCancelled As Boolean

    ''' <summary>
    ''' Reads a simulator flight plan file: FSX (XML) or FS9 (INI style). Positions are taken from the file.
    ''' The files hold no cruise speed, so FPSpd stays 0.
    ''' </summary>
    ''' <param name="plnPath">Full path of the .pln file</param>
    ''' <param name="appPath">Program folder</param>
    Public Function importFlightPlan(ByVal plnPath As String, ByVal appPath As String) As FPStruct
        Dim fp As New FPStruct
        Dim wpIDs As New List(Of String)
        Dim wpTypes As New List(Of String)
        Dim wpPositions As New List(Of String)

        If File.ReadAllText(plnPath).TrimStart.StartsWith("<") Then
            'FSX
            Dim plan As XElement = XDocument.Load(plnPath).Root.Element("FlightPlan.FlightPlan")
            fp.FPAlt = CInt(Val(plan.Element("CruisingAlt").Value))
            fp.Departure = ToAirport(plan.Element("DepartureID").Value, plan.Element("DepartureLLA").Value, CStr(plan.Element("DepartureName")))
            fp.Destination = ToAirport(plan.Element("DestinationID").Value, plan.Element("DestinationLLA").Value, CStr(plan.Element("DestinationName")))
            For Each wp As XElement In plan.Elements("ATCWaypoint")
                wpIDs.Add(wp.Attribute("id").Value)
                wpTypes.Add(wp.Element("ATCWaypointType").Value)
                wpPositions.Add(wp.Element("WorldPosition").Value)
            Next
        Else
            'FS9: departure_id=KSEA, N47* 26.94', W122* 18.55', +000433.00
            fp.FPAlt = CInt(Val(PeldaTo.DraroFen_INIFile.ReadIni(plnPath, "flightplan", "cruising_altitude")))
            Dim dept() As String = Split(PeldaTo.DraroFen_INIFile.ReadIni(plnPath, "flightplan", "departure_id"), ",", 2)
            Dim dest() As String = Split(PeldaTo.DraroFen_INIFile.ReadIni(plnPath, "flightplan", "destination_id"), ",", 2)
            fp.Departure = ToAirport(dept(0), dept(1), PeldaTo.DraroFen_INIFile.ReadIni(plnPath, "flightplan", "departure_name"))
            fp.Destination = ToAirport(dest(0), dest(1), PeldaTo.DraroFen_INIFile.ReadIni(plnPath, "flightplan", "destination_name"))
            'waypoint.0=, KSEA, , KSEA, A, N47* 26.94', W122* 18.55', +000433.00,
            'the ident and the type are the two fields before the latitude
            Dim line As String = PeldaTo.DraroFen_INIFile.ReadIni(plnPath, "flightplan", "waypoint.0")
            While line IsNot Nothing
                Dim fields() As String = line.Split(","c)
                Dim latField As Integer = Array.FindIndex(fields, Function(f) Regex.IsMatch(f, "^\s*[NS]\d"))
                wpIDs.Add(fields(latField - 2).Trim)
                wpTypes.Add(fields(latField - 1).Trim)
                wpPositions.Add(fields(latField) & "," & fields(latField + 1))
                line = PeldaTo.DraroFen_INIFile.ReadIni(plnPath, "flightplan", "waypoint." & wpIDs.Count)
            End While
        End If

        If wpIDs.Count > 0 Then ReDim fp.Waypoints(wpIDs.Count - 1)
        For x As Integer = 0 To wpIDs.Count - 1
            fp.Waypoints(x).ICAO = wpIDs(x)
            fp.Waypoints(x).DecLat = ToDecimal(wpPositions(x), "NS")
            fp.Waypoints(x).DecLon = ToDecimal(wpPositions(x), "EW")
            If wpIDs(x) = fp.Departure.AirportICAO Then
                fp.Waypoints(x).wpRouteTye = WPRouteTypes.Departure
            ElseIf wpIDs(x) = fp.Destination.AirportICAO Then
                fp.Waypoints(x).wpRouteTye = WPRouteTypes.Destination
            Else
                fp.Waypoints(x).wpRouteTye = WPRouteTypes.Enroute
            End If
            'FSX names the type "Airport", FS9 "A"; navaids, fixes and user points are no stations
            If wpTypes(x).ToUpper.StartsWith("A") Then
                fp.Waypoints(x).wpType = WorldData.Station.StationTypes.Airport
            Else
                fp.Waypoints(x).wpType = WorldData.Station.StationTypes.DynamicStation
            End If
        Next

        Return fp
    End Function

    Private Function ToAirport(ByVal id As String, ByVal position As String, ByVal name As String) As GenericStruct
        Dim apt As New GenericStruct
        apt.AirportICAO = id.Trim
        apt.AirportDecimalLat = ToDecimal(position, "NS")
        apt.AirportDecimalLon = ToDecimal(position, "EW")
        apt.AirportName = name
        Return apt
    End Function

    ''' <summary>
    ''' Decimal degrees of the latitude (hemispheres "NS") or longitude ("EW") in a position such as
    ''' N47° 26' 56.33",W122° 18' 33.09" (FSX) or N47* 26.94', W122* 18.55' (FS9).
    ''' </summary>
    Private Function ToDecimal(ByVal position As String, ByVal hemispheres As String) As Single
        Dim m As Match = Regex.Match(position, "([" & hemispheres & "])([^,]*)")
        Dim parts As MatchCollection = Regex.Matches(m.Groups(2).Value, "\d+(\.\d+)?")
        Dim dec As Double = 0
        For x As Integer = 0 To parts.Count - 1
            dec = dec + Val(parts(x).Value) / 60 ^ x
        Next
        If m.Groups(1).Value = "S" Or m.Groups(1).Value = "W" Then dec = -dec
        Return dec
    End Function

End Module

' Stands in for a running FSX (Flight Simulator X) itself, the far side of the SimConnect link: its
' simulation variables for the user aircraft, its weather (mode, global observation, stations, station
' observations, thermals), the text it shows and the key events it carries out. Seeded from FSXSim.ini
' beside this assembly; one simulator per machine, so the state is shared by every connection.
Imports System.Globalization
Imports System.IO

Public NotInheritable Class FSXSim

    ''' <summary>While False no connection can be opened, and an open one receives Quit.</summary>
    Public Shared Running As Boolean
    ''' <summary>Simulation variables of the user aircraft by name, values in the client's units.</summary>
    Public Shared ReadOnly Vars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Shared WeatherMode As String = "Global"
    Public Shared GlobalMetar As String = "GLOB 000000Z 00000KT 100KM CLR 15/07 Q1013"
    ''' <summary>Weather stations by ICAO: latitude, longitude, elevation.</summary>
    Public Shared ReadOnly Stations As New Dictionary(Of String, Single())(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Stations a client created (only these can be removed).</summary>
    Public Shared ReadOnly CreatedStations As New List(Of String)
    ''' <summary>Observations set at single stations, by ICAO.</summary>
    Public Shared ReadOnly Observations As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Thermals by object ID: latitude, longitude, altitude, radius, height, core rate.</summary>
    Public Shared ReadOnly Thermals As New Dictionary(Of UInteger, Single())
    Public Shared DynamicUpdateRate As UInteger = 1
    ''' <summary>Text shown on the simulator screen, and the key events carried out, in order.</summary>
    Public Shared ReadOnly TextShown As New List(Of String)
    Public Shared ReadOnly EventsDone As New List(Of String)
    ''' <summary>System events the simulator fired, in order: name, data, file name (Nothing for a plain event).</summary>
    Public Shared ReadOnly SystemEvents As New List(Of Tuple(Of String, UInteger, String))

    ''' <summary>The simulator fires a system event ("Crashed", "Sim" with 1 or 0, "FlightPlanActivated" with the plan's file).</summary>
    Public Shared Sub Fire(ByVal name As String, Optional ByVal data As UInteger = 0, Optional ByVal fileName As String = Nothing)
        SystemEvents.Add(Tuple.Create(name, data, fileName))
    End Sub

    Friend Shared NextObjectID As UInteger = 1

    Shared Sub New()
        Dim ini As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FSXSim.ini")
        For Each line As String In File.ReadAllLines(ini)
            Dim eq As Integer = line.IndexOf("="c)
            If Not line.StartsWith("#") AndAlso eq > 0 Then Seed(line.Substring(0, eq).Trim(), line.Substring(eq + 1).Trim())
        Next
    End Sub

    ''' <summary>Sets one value as the settings file names it.</summary>
    Public Shared Sub Seed(ByVal name As String, ByVal value As String)
        Select Case name
            Case "Running" : Running = Boolean.Parse(value)
            Case "WeatherMode" : WeatherMode = value
            Case "GlobalMetar" : GlobalMetar = value
            Case Else
                If name.StartsWith("Station.") Then
                    Stations(name.Substring(8)) = Array.ConvertAll(value.Split(","c), Function(s) Single.Parse(s, CultureInfo.InvariantCulture))
                Else
                    Vars(name) = value
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The observation the simulator reports at a station: in custom mode the one set there, else the
    ''' global weather read at that station. Nothing for a station it doesn't know.
    ''' </summary>
    Friend Shared Function Observe(ByVal icao As String) As String
        Dim metar As String = Nothing
        If WeatherMode = "Custom" AndAlso Observations.TryGetValue(icao, metar) Then Return metar
        If Stations.ContainsKey(icao) OrElse Observations.ContainsKey(icao) Then Return icao.ToUpperInvariant() & GlobalMetar.Substring(4)
        Return Nothing
    End Function

    Friend Shared Function NearestStation(ByVal lat As Single, ByVal lon As Single) As String
        Dim best As String = Nothing, bestDist As Double = Double.MaxValue
        For Each s As KeyValuePair(Of String, Single()) In Stations
            Dim dx As Double = (s.Value(1) - lon) * Math.Cos(lat * Math.PI / 180), dy As Double = s.Value(0) - lat
            If dx * dx + dy * dy < bestDist Then bestDist = dx * dx + dy * dy : best = s.Key
        Next
        Return best
    End Function

End Class

''' <summary>
''' The briefing screen (index 3): the flight plan's departure, destination and alternate with
''' their current weather, and the route's stations. The plan is changed in the flight plan dialog;
''' the engine takes its route from FlightPlan.FlightPlanData.
''' </summary>
Public Class Briefing_Control

    Public Sub btn_ChangeFlightPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChangeFlightPlan.Click
        Dim prevPlan As User_FlightPlan.FlightPlan.FPStruct = User_FlightPlan.FlightPlan.FlightPlanData
        ' The dialog opens its plan files where it last imported one (it stores that folder).
        Dim planPath As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\HiFi\ASE", fsVersion & "LastPlanPath", Nothing)
        If planPath Is Nothing Then planPath = IIf(fsVersion = "FSX", FSXMyDocsPath, FS9MyDocsPath)
        Dim fpForm As New User_FlightPlan.Main_UI(autoScaleSize, fsVersion, ASAAppPath, planPath)
        fpForm.ShowDialog()
        ' A dialog closed without a processed plan leaves the previous plan.
        If User_FlightPlan.FlightPlan.FlightPlanCancelled Then User_FlightPlan.FlightPlan.FlightPlanData = prevPlan
        ShowBriefing()
    End Sub

    Private Sub Briefing_Control_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged, MyBase.Load
        If Me.Visible Then ShowBriefing()
    End Sub

    Private Sub ShowBriefing()
        Dim fp As User_FlightPlan.FlightPlan.FPStruct = User_FlightPlan.FlightPlan.FlightPlanData
        If fp.Departure.AirportICAO Is Nothing Then
            txt_briefing.Text = "No flight plan: use Change Flight Plan to enter or import one."
            Exit Sub
        End If
        Dim b As String = "Flight plan " & fp.Departure.AirportICAO & " - " & fp.Destination.AirportICAO & ", cruise " & fp.FPAlt & " ft at " & fp.FPSpd & " kt" & vbCrLf & vbCrLf
        b &= AirportWeather("Departure", fp.Departure) & AirportWeather("Destination", fp.Destination) & AirportWeather("Alternate", fp.Alternate)
        b &= "Route stations:" & vbCrLf
        If fp.Waypoints IsNot Nothing Then
            For Each w As User_FlightPlan.FlightPlan.Waypoint In fp.Waypoints
                If w.ICAO IsNot Nothing Then b &= "  " & w.ICAO.PadRight(8) & w.DecLat.ToString("0.00").PadLeft(8) & w.DecLon.ToString("0.00").PadLeft(9) & "  " & w.wpRouteTye.ToString & vbCrLf
            Next
        End If
        txt_briefing.Text = b
    End Sub

    ''' <summary>
    ''' The airport's own report, or else the weather interpolated at it.
    ''' </summary>
    Private Function AirportWeather(ByVal role As String, ByVal ap As User_FlightPlan.FlightPlan.GenericStruct) As String
        If ap.AirportICAO Is Nothing Then Return ""
        Dim metar As String = WorldData.Weather.GetPointData(ap.AirportICAO).SourceStrings.METAR
        If metar Is Nothing Then metar = GetInterpolatedWx(ap.AirportDecimalLat, ap.AirportDecimalLon, 0, False, ap.AirportICAO).SourceStrings.METAR
        Return role & ": " & ap.AirportICAO & " " & ap.AirportName & vbCrLf & "  " & If(metar, "No report") & vbCrLf & vbCrLf
    End Function

End Class

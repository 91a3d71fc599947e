Imports System.IO
Imports System.Reflection
Imports Xunit
Imports ASE
Imports WorldData
Imports User_FlightPlan

''' <summary>
''' The reports screen and the briefing screen with the flight plan dialog, over stations of their
''' own far from the other tests' (the collection keeps the shared plan and closest station apart).
''' </summary>
<Collection("FSXSim")>
Public Class ASE_ReportsTests

    ''' <summary>A Friend control of the program's screens.</summary>
    Private Shared Function F(ByVal o As Object, ByVal name As String) As Object
        ' Looks the member up as a property with instance, public and non-public flags, because VB
        ' exposes WithEvents controls as properties; if the name is not found, GetProperty gives
        ' Nothing and the GetValue call throws, so a misspelt control name fails the test.
        Return o.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(o)
    End Function

    ''' <summary>A station, and its weather decoded from the METAR when one is given.</summary>
    Private Shared Sub StationWx(ByVal id As String, ByVal lat As Single, ByVal lon As Single, ByVal metar As String)
        ' The station is added before the Nothing check, so a station given no METAR can still be
        ' looked up by its ID but carries no weather.
        Station.AddOrUpdateStation(New Station.StationStruct With {.ICAOID = id, .Latitude = lat, .Longitude = lon, .Name = "Field " & id, .StationType = Station.StationTypes.Airport})
        If metar Is Nothing Then Return
        Dim wx As New Weather.WeatherType With {.ICAOID = id}
        wx.SourceStrings.METAR = metar
        ' The TAF is built from the ID, so every station with weather has a "TAF " line the report
        ' assertions can match.
        wx.SourceStrings.TAF = "TAF " & id & " 151130Z 1512/1612 18012KT P6SM SCT020"
        Weather.SetPointData(ASA_Decoding.DecodeFromSourceStrings(wx))
    End Sub

    <Fact>
    Public Sub ASE_Reports_Report_StationDecodedUnknownAndSyncToClosest()
        ' The two stations share a longitude and are 2 degrees of latitude apart, so the
        ' closest-station scan below can tell them apart.
        StationWx("XRPA", 10.0F, 150.0F, "XRPA 151200Z 18010KT 3SM -RA BKN008 OVC020 12/10 A2990")
        StationWx("XRPB", 12.0F, 150.0F, "XRPB 151200Z 27020KT 9999 FEW030 M02/M05 Q1020")
        ' The closest-station value is shared with the other tests in the collection, so it is
        ' saved here and put back at the end.
        Dim keep As Station.ClosestStationStruct = Station.ClosestStations
        ' SeekStation is set before the control is made, and the loaded report below is XRPA's.
        ASA_Data.SeekStation = "XRPA"
        Using r As New Report_Control
            Dim id As TextBox = CType(F(r, "TextBox_ID"), TextBox)
            r.WeatherReport_UI_Load()
            Dim txt As String = CType(F(r, "txt_report"), TextBox).Text
            Assert.Contains("METAR:  XRPA 151200Z 18010KT 3SM -RA BKN008 OVC020 12/10 A2990", txt)
            Assert.Contains("TAF:  TAF XRPA", txt)
            ' IndexOf gives -1 when there is no "Decoded" heading, and Substring then throws, so
            ' this also fails if the decoded section is missing.
            Assert.Contains("XRPA 151200Z 18010KT 3SM", txt.Substring(txt.IndexOf("Decoded")))
            Assert.Contains("Visibility: 3 SM", txt)
            ' A2990 is 29.90 inHg, and 29.90 × 33.8639 ≈ 1012.5, which the report shows as 1013
            ' hPa.
            Assert.Contains("Pressure: 1013 hPa / 29.90 inHg", txt)
            Assert.Contains("Temperature: 12 C   Dewpoint: 10 C", txt)
            ' BKN008 gives a layer at 800 ft and OVC020 one at 2000 ft; 18010KT is the surface
            ' wind, shown as 0 ft 180/10 kt.
            Assert.Contains("at 800 ft", txt)
            Assert.Contains("at 2000 ft", txt)
            Assert.Contains("0 ft  180/10 kt", txt)

            ' Setting only the Text rebuilds the report, and an unknown ID replaces the whole text
            ' with the one message.
            id.Text = "ZZZZ"
            Assert.Equal("Station ZZZZ not recognized", CType(F(r, "txt_report"), TextBox).Text)

            ' The aircraft's closest station as the engine scans it.
            Station.ClosestStations = Station.ScanClosestStations(11.9F, 150.0F, 100)
            ' Checking the box copies the closest station into the ID box, so the report switches
            ' to XRPB, whose M02 temperature reads as -2 C.
            CType(F(r, "CheckBox_Synctoclosest"), CheckBox).Checked = True
            Assert.Equal("XRPB", id.Text)
            Assert.Contains("METAR:  XRPB 151200Z 27020KT", CType(F(r, "txt_report"), TextBox).Text)
            Assert.Contains("Temperature: -2 C", CType(F(r, "txt_report"), TextBox).Text)
        End Using
        ' Restores the closest stations saved before the control was made.
        Station.ClosestStations = keep
    End Sub

    ''' <summary>
    ''' Clicks Change Flight Plan and answers the dialog: each step clears and fills the boxes when
    ''' given, then clicks its button; message boxes are closed.
    ''' </summary>
    Private Shared Sub ChangePlan(ByVal b As Briefing_Control, ByVal ParamArray steps As String()())
        ' Counts the dialog openings answered so far; each time the flight plan dialog is found,
        ' it takes the next step.
        Dim n As Integer = 0
        ' A Windows Forms timer ticks through this thread's message loop, which keeps running
        ' inside the modal dialog opened by the click below.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' The open forms are copied to an array first, because closing a
                               ' form during the loop changes Application.OpenForms.
                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   If d.InvokeRequired Then Continue For
                                   If TypeOf d Is PeldaTo.HiFi_Util_Msg Then
                                       d.Close()
                                   ElseIf TypeOf d Is User_FlightPlan.Main_UI AndAlso n < steps.Length Then
                                       Dim s As String() = steps(n)
                                       n += 1
                                       ' A one-element step only clicks its button; a longer step
                                       ' is {button, departure, destination, alternate}, and the
                                       ' boxes are cleared before they are filled.
                                       If s.Length > 1 Then
                                           CType(d.Controls.Find("btn_Clear", True)(0), Button).PerformClick()
                                           d.Controls.Find("txtDeptID", True)(0).Text = s(1)
                                           d.Controls.Find("txtDestID", True)(0).Text = s(2)
                                           d.Controls.Find("txtAltID", True)(0).Text = s(3)
                                       End If
                                       ' Clicked after the tick, so the timer still ticks while a message box is open.
                                       d.BeginInvoke(New Action(AddressOf CType(d.Controls.Find(s(0), True)(0), Button).PerformClick))
                                   End If
                               Next
                           End Sub
        ' The timer starts before the click because the handler blocks in the modal dialog until a
        ' step closes it, and it is stopped once the handler returns.
        t.Start()
        b.btn_ChangeFlightPlan_Click(Nothing, EventArgs.Empty)
        t.Stop()
    End Sub

    <Fact>
    Public Sub ASE_Reports_Briefing_ChangeFlightPlan_EnteredAndCancelled()
        ProgramFolder.Prepare()
        ' Options are made in a fresh temp folder only when no other test has made them yet.
        If ASA_Data.ASAOptions Is Nothing Then
            Dim dir As String = Path.Combine(Path.GetTempPath(), "ase_brf_" & Guid.NewGuid().ToString("N"))
            ASA_Data.ASAOptions = New ASA_Options(dir & "/Options/", dir & "/ASE.cfg")
        End If
        StationWx("XBPA", 20.0F, 150.0F, "XBPA 151200Z 09005KT 9999 SCT040 25/18 Q1015")
        ' XBPB has no weather, so the destination line below has no METAR line after it, while the
        ' departure and alternate lines do.
        StationWx("XBPB", 21.0F, 151.0F, Nothing)
        StationWx("XBPC", 21.5F, 150.0F, "XBPC 151200Z 36008KT 9999 FEW025 24/17 Q1014")
        ' The plan is shared state, saved here so the end of the test can put it back.
        Dim keep As FlightPlan.FPStruct = FlightPlan.FlightPlanData
        Using b As New Briefing_Control
            ' The destination is typed in lower case, and the briefing still names XBPB.
            ChangePlan(b, {"btn_Process", "XBPA", "xbpb", "XBPC"})
            Dim txt As String = CType(F(b, "txt_briefing"), TextBox).Text
            Assert.Contains("Departure: XBPA Field XBPA" & vbCrLf & "  XBPA 151200Z 09005KT", txt)
            Assert.Contains("Destination: XBPB Field XBPB", txt)
            Assert.Contains("Alternate: XBPC Field XBPC" & vbCrLf & "  XBPC 151200Z 36008KT", txt)
            ' The station table lists the alternate's latitude and longitude to two decimals.
            Assert.Contains("  XBPC       21.50   150.00  Alternate", txt)
            ' The plan the engine takes its route, destination zone and route stations from.
            Assert.Equal({"XBPA", "XBPB", "XBPC"}, FlightPlan.FlightPlanData.Waypoints.Select(Function(w) w.ICAO))

            ' A destination not found, then Close: the previous plan stays; so it does after Close alone.
            ChangePlan(b, {"btn_Process", "XBPC", "NONE", ""}, {"btn_Close"})
            ' After a plan with an unknown destination and then Close, departure and destination
            ' are still the first plan's.
            Assert.Equal("XBPB", FlightPlan.FlightPlanData.Destination.AirportICAO)
            Assert.Equal("XBPA", FlightPlan.FlightPlanData.Departure.AirportICAO)
            ChangePlan(b, {"btn_Close"})
            Assert.Equal("XBPB", FlightPlan.FlightPlanData.Destination.AirportICAO)
            ' Close alone leaves the briefing text exactly as it was after the first plan.
            Assert.Equal(txt, CType(F(b, "txt_briefing"), TextBox).Text)
        End Using
        FlightPlan.FlightPlanData = keep
    End Sub

    <Fact>
    Public Sub ASE_Reports_Briefing_ShownAtFirstOpening()
        ' Runs the start steps; the main window is made once and shared by later tests, then shown
        ' so its briefing button can act.
        ASEStart.BehindLicence()
        If ASA_Data.mMainUI Is Nothing Then ASA_Data.mMainUI = New ASE.Main_UI
        ASA_Data.mMainUI.Show()
        Try
            ASA_Data.mMainUI.btn_briefing_Click(Nothing, EventArgs.Empty)
            ' The briefing screen opened by the click is reached through ASA_Data.mBriefing.
            Assert.StartsWith("No flight plan", CType(F(ASA_Data.mBriefing, "txt_briefing"), TextBox).Text)
        Finally
            ' The window is hidden in Finally so it is not left on screen for the other tests,
            ' whatever the assertion does.
            ASA_Data.mMainUI.Hide()
        End Try
    End Sub
End Class

Imports System.IO
Imports Xunit
Imports User_FlightPlan

''' <summary>
''' Drives the Main_UI form and FlightPlan directly. Results are read from FlightPlan's shared
''' fields after the form closes.
''' </summary>
Public Class UserFlightPlanTests
    ''' <summary>
    ''' A Shared ReadOnly initializer runs once before the class is first used, so the airport data
    ''' is loaded once for every test here.
    ''' </summary>
    Private Shared ReadOnly Dir As String = MakeData()

    ''' <summary>Airports in 002's airports.dat format (ID, lat, lon, feet), loaded into WorldData.</summary>
    Private Shared Function MakeData() As String
        ' The trailing separator is needed because file names are joined by plain concatenation,
        ' here and in the tests below.
        Dim d As String = Path.Combine(Path.GetTempPath(), "userfp_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(d)
        File.WriteAllLines(d & "airports.dat", {"LZFA,47.45,-122.31,433", "LZFB,45.59,-122.6,26", "LZFC,47.53,-122.3,21"})
        ' The folder must be set before Populate_Airport_Data reads airports.dat from it.
        WorldData.Station.airportdatafolder = d
        WorldData.Station.Populate_Airport_Data()
        Return d
    End Function

    ''' <summary>Fills the boxes, clicks a button and returns the texts of any dialog it opens (closing it).</summary>
    Private Shared Function Click(ByVal f As Main_UI, ByVal button As String, Optional ByVal dept As String = Nothing,
                                  Optional ByVal dest As String = Nothing, Optional ByVal alt As String = Nothing,
                                  Optional ByVal pickFile As String = Nothing) As String
        ' Nothing leaves a box untouched, while "" clears it, as the empty-departure check relies
        ' on.
        If dept IsNot Nothing Then f.Controls.Find("txtDeptID", True)(0).Text = dept
        If dest IsNot Nothing Then f.Controls.Find("txtDestID", True)(0).Text = dest
        If alt IsNot Nothing Then f.Controls.Find("txtAltID", True)(0).Text = alt
        ' Collects the texts of every dialog closed during the click. "" means no dialog appeared.
        Dim seen As String = ""
        ' PerformClick does not return while a modal dialog is open. The timer's ticks run in that
        ' dialog's message loop, so they can answer or close it.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' ToArray takes a snapshot, because closing a form changes
                               ' OpenForms while it is being walked.
                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   'only this thread's dialogs: other test classes open forms at the same time
                                   If d Is f OrElse d.InvokeRequired Then Continue For
                                   ' A file name is typed only once; any later dialog in the same
                                   ' click is read and closed as a message.
                                   If pickFile IsNot Nothing Then
                                       'the file dialog: type the name and open it
                                       Dim all = AllControls(d)
                                       ' The file-name box is taken to be the first editable combo
                                       ' box in the file dialog.
                                       all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pickFile
                                       ' The ampersand is removed because the button's text may
                                       ' carry an access-key marker, as in "&Open".
                                       all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                       pickFile = Nothing
                                   Else
                                       'the message is held in the dialog's own string fields
                                       seen &= String.Join("|", d.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                           Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) x.GetValue(d))) & "|"
                                       ' Closing the modal dialog lets the blocked PerformClick
                                       ' return.
                                       d.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        CType(f.Controls.Find(button, True)(0), Button).PerformClick()
        ' Stopped once the click returns, so the timer cannot touch dialogs opened by a later
        ' click.
        t.Stop()
        Return seen
    End Function

    ''' <summary>
    ''' Lists controls depth-first, each parent before its children.
    ''' </summary>
    Private Shared Function AllControls(ByVal c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each ch As Control In c.Controls
            l.Add(ch)
            l.AddRange(AllControls(ch))
        Next
        Return l
    End Function

    Private Shared Function NewForm() As Main_UI
        Dim f As New Main_UI(1, "FSX", Dir, Dir)
        f.Show()
        ' DoEvents lets the form finish showing and loading before its controls are set.
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub UserFlightPlan_ProcessByIds_RefusesEmptyAndUnknownAndFillsPlan()
        Dim f As Main_UI = NewForm()
        ' Clear empties the boxes so values left by other tests do not matter.
        Click(f, "btn_Clear")
        ' Each refusal shows a dialog and leaves the form open. "NONE" is not in airports.dat.
        Assert.Contains("you must enter as departure airport for this flight", Click(f, "btn_Process", "", "LZFB"))
        Assert.Contains("Please choose a proper Departure ICAO ID", Click(f, "btn_Process", "NONE", "LZFB"))
        Assert.Contains("Please choose a proper Destination ICAO ID", Click(f, "btn_Process", "LZFA", "NONE"))
        Assert.False(f.IsDisposed)

        ' Lower-case "lzfa" is accepted and stored as "LZFA". A successful run shows no dialog and
        ' closes the form.
        Assert.Equal("", Click(f, "btn_Process", "lzfa", "LZFB", "LZFC"))
        Assert.True(f.IsDisposed)
        Dim fp As FlightPlan.FPStruct = FlightPlan.FlightPlanData
        Assert.Equal("LZFA", fp.Departure.AirportICAO)
        Assert.Equal(47.45F, fp.Departure.AirportDecimalLat)
        Assert.Equal(-122.6F, fp.Destination.AirportDecimalLon)
        Assert.Equal({"LZFA", "LZFB", "LZFC"}, fp.Waypoints.Select(Function(w) w.ICAO))
        Assert.Equal(47.53F, fp.Waypoints(2).DecLat)
        ' The waypoints run departure, destination, alternate, and the third one is marked
        ' Alternate.
        Assert.Equal(FlightPlan.WPRouteTypes.Alternate, fp.Waypoints(2).wpRouteTye)
        ' With no imported plan, speed 200 and altitude 5000 are expected.
        Assert.Equal(200, fp.FPSpd)
        Assert.Equal(5000, fp.FPAlt)
    End Sub

    <Fact>
    Public Sub UserFlightPlan_ImportFsxAndFs9_ThenAddAlternate()
        Dim fsx As String = Dir & "fsx.pln"
        File.WriteAllText(fsx, "<?xml version=""1.0"" encoding=""UTF-8""?>
<SimBase.Document Type=""AceXML"" version=""1,0""><FlightPlan.FlightPlan>
<CruisingAlt>11000</CruisingAlt><DepartureID>LZFA</DepartureID><DepartureLLA>N47° 27' 0.00"",W122° 18' 36.00"",+000433.00</DepartureLLA>
<DestinationID>LZFB</DestinationID><DestinationLLA>N45° 35' 24.00"",W122° 36' 0.00"",+000026.00</DestinationLLA><DepartureName>Field A</DepartureName>
<ATCWaypoint id=""LZFA""><ATCWaypointType>Airport</ATCWaypointType><WorldPosition>N47° 27' 0.00"",W122° 18' 36.00"",+000433.00</WorldPosition></ATCWaypoint>
<ATCWaypoint id=""BTG""><ATCWaypointType>VOR</ATCWaypointType><WorldPosition>N45° 45' 0.00"",W122° 35' 24.00"",+000000.00</WorldPosition></ATCWaypoint>
<ATCWaypoint id=""LZFB""><ATCWaypointType>Airport</ATCWaypointType><WorldPosition>N45° 35' 24.00"",W122° 36' 0.00"",+000026.00</WorldPosition></ATCWaypoint>
</FlightPlan.FlightPlan></SimBase.Document>")
        Dim fs9 As String = Dir & "fs9.pln"
        ' FS9 positions use degrees and decimal minutes. The E and S hemispheres on waypoints 1
        ' and 2 test sign handling: 35.40' is 0.59°, so E122* 35.40' gives 122.59 and S45* 35.40'
        ' gives -45.59.
        File.WriteAllLines(fs9, {"[flightplan]", "cruising_altitude=9000", "departure_id=LZFA, N47* 27.00', W122* 18.60', +000433.00",
                                 "destination_id=LZFB, N45* 35.40', W122* 36.00', +000026.00",
                                 "waypoint.0=, LZFA, , LZFA, A, N47* 27.00', W122* 18.60', +000433.00, ",
                                 "waypoint.1=K1, BTG, , BTG, V, N45* 45.00', E122* 35.40', +000000.00, ",
                                 "waypoint.2=, LZFB, , LZFB, A, S45* 35.40', W122* 36.00', +000026.00, "})

        ' The import is called directly, with no form involved.
        Dim p As FlightPlan.FPStruct = FlightPlan.importFlightPlan(fs9, Dir)
        Assert.Equal({"LZFA", "BTG", "LZFB"}, p.Waypoints.Select(Function(w) w.ICAO))
        Assert.Equal(9000, p.FPAlt)
        ' W122* 18.60' is 122 + 18.6/60 = 122.31, and the W makes it negative.
        Assert.Equal(-122.31F, p.Departure.AirportDecimalLon)
        Assert.Equal(122.59F, p.Waypoints(1).DecLon)
        Assert.Equal(-45.59F, p.Waypoints(2).DecLat)
        ' BTG, a VOR absent from airports.dat, must come back typed as DynamicStation.
        Assert.Equal(WorldData.Station.StationTypes.DynamicStation, p.Waypoints(1).wpType)
        Assert.Equal(FlightPlan.WPRouteTypes.Destination, p.Waypoints(2).wpRouteTye)

        'FSX through the dialog's Import, then an alternate
        Dim f As Main_UI = NewForm()
        ' Import opens a file dialog. Click types the FSX path and presses Open, and the imported
        ' destination fills the box.
        Click(f, "btn_Import", pickFile:=fsx)
        Assert.Equal("LZFB", f.Controls.Find("txtDestID", True)(0).Text)
        ' Only the alternate is typed; departure and destination come from the imported plan.
        Assert.Equal("", Click(f, "btn_Process", alt:="LZFC"))
        p = FlightPlan.FlightPlanData
        Assert.Equal({"LZFA", "BTG", "LZFB", "LZFC"}, p.Waypoints.Select(Function(w) w.ICAO))
        ' Degrees, minutes and seconds become decimals. For example 45° 35' 24" is 45 + 35.4/60 =
        ' 45.59, and 45° 45' 0" is 45.75. LZFC's 47.53 comes from airports.dat.
        Assert.Equal({47.45F, 45.75F, 45.59F, 47.53F}, p.Waypoints.Select(Function(w) w.DecLat))
        Assert.Equal(-122.59F, p.Waypoints(1).DecLon)
        Assert.Equal("Field A", p.Departure.AirportName)
        Assert.Equal("LZFC", p.Alternate.AirportICAO)
        ' The imported 11000 ft cruise altitude is kept instead of the default.
        Assert.Equal(11000, p.FPAlt)
    End Sub

    <Fact>
    Public Sub UserFlightPlan_ImportCancelled_ProcessesTypedPlan()
        Dim f As Main_UI = NewForm()
        Click(f, "btn_Clear")
        ' With no pickFile, the timer closes the file dialog as if it were a message, cancelling
        ' the import. The typed IDs LZFC and LZFA stay and are then processed.
        Click(f, "btn_Import", "LZFC", "LZFA")
        Assert.Equal("", Click(f, "btn_Process"))
        Assert.Equal({"LZFC", "LZFA"}, FlightPlan.FlightPlanData.Waypoints.Take(2).Select(Function(w) w.ICAO))
    End Sub

    <Fact>
    Public Sub UserFlightPlan_CloseCancels()
        ' The flag is a shared field, so it is reset before the test proves that Close sets it.
        FlightPlan.FlightPlanCancelled = False
        Dim f As Main_UI = NewForm()
        Click(f, "btn_Close")
        Assert.True(FlightPlan.FlightPlanCancelled)
        Assert.True(f.IsDisposed)
    End Sub
End Class

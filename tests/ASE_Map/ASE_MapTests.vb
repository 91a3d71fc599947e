Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports ASE
Imports WorldData

''' <summary>
''' The map screen and the weather finder screen, on weather stored in WorldData.
''' </summary>
<Collection("ASE")>
Public Class ASE_MapTests
    ''' <summary>
    ''' Drives the map control and the weather finder control through reflection, because their
    ''' controls and handlers are reached by name rather than through public members, and checks
    ''' what they render and list. Start brings up the shared main window and map image once per
    ''' run, guarded by mStarted, so later tests reuse whatever state earlier ones left in ASA_Data.
    ''' OpenMapOn stores a decoded report for KSEA and loads the map centred on a chosen station.
    ''' Finder clears stored weather and stores five handmade reports; Found then sets the six
    ''' filter combos, runs the search and reads back sorted station ids through Rows.
    ''' </summary>
    Private Shared mStarted As Boolean

    ''' <summary>A Friend member (control or field) of the program's screens.</summary>
    Private Shared Function Ctl(ByVal o As Object, ByVal name As String) As Object
        ' Properties are tried first because controls declared WithEvents are exposed as
        ' properties. Any other member falls through to GetField. If neither exists, GetField
        ' returns Nothing and the GetValue call throws, which fails the test.
        Dim p As PropertyInfo = o.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(o)
    End Function

    Private Shared Sub Invoke(ByVal o As Object, ByVal name As String, ParamArray args() As Object)
        ' Calls a method by name whatever its access; the tests pass Nothing as the sender to
        ' event handlers. If two overloads share a name, GetMethod throws an ambiguous match.
        o.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(o, args)
    End Sub

    ''' <summary>
    ''' The start behind the licence check (as tests/ASE/ASE_StartTests.vb), the main window and
    ''' the map image; no key is made.
    ''' </summary>
    Private Shared Sub Start()
        ' Runs once per test run: the start through ASEStart.BehindLicence and the window and
        ' image creation are not repeated for later tests.
        If mStarted Then Return
        ASEStart.BehindLicence()
        ' Existing instances are kept, so a window or map image made by another test in the
        ' collection is reused rather than replaced.
        If ASA_Data.mMainUI Is Nothing Then ASA_Data.mMainUI = New Main_UI
        If ASA_Data.ASAMapImage Is Nothing Then ASA_Data.ASAMapImage = New ASA_Imagery
        mStarted = True
    End Sub

    ''' <summary>A station's stored report: METAR text, precipitation, surface wind, visibility, cloud layers (base, coverage, type).</summary>
    Private Shared Sub Store(ByVal id As String, ByVal ptype As Byte, ByVal prate As Byte, ByVal wind As Integer, ByVal vis As Single, ParamArray clouds As Integer()())
        ' The report is built by hand and stored without decoding, so only the fields set here
        ' take part in the finder's filters. Its METAR text carries just the id and a time group.
        Dim wx As New Weather.WeatherType
        wx.ICAOID = id
        wx.SourceStrings.METAR = id & " 150653Z AUTO"
        wx.PrecipType = ptype
        wx.PrecipRate = prate
        wx.VisibilitySM = vis
        ' A single wind layer holds the surface speed that the wind-filter assertions in this file
        ' rely on.
        wx.Layers = {New Weather.LayerType With {.SpeedKT = wind}}
        ' Each cloud is given as {base feet, coverage, type}. Coverage and type go through CByte,
        ' so a value over 255 would throw an overflow.
        wx.Clouds = clouds.Select(Function(c) New Weather.CloudType With {.BaseAltitudeFT = c(0), .Coverage = CByte(c(1)), .TypeCloud = CByte(c(2))}).ToArray()
        ' Puts the report into Weather's point data, which the finder searches.
        Weather.SetPointData(wx)
    End Sub

    Private Shared Function OpenMapOn(ByVal id As String) As Map_Control
        Start()
        ' Shows the main window and pumps pending window messages before the map control is
        ' loaded.
        ASA_Data.mMainUI.Show()
        Application.DoEvents()
        ' KSEA gets a decoded report on every call, so the popup test can check both the raw METAR
        ' and the decoded text.
        Dim wx As New Weather.WeatherType
        wx.ICAOID = "KSEA"
        wx.SourceStrings.METAR = "KSEA 150653Z 18010KT 3SM -RA BKN008 OVC020 12/10 A2990"
        Weather.SetPointData(ASA_Decoding.DecodeFromSourceStrings(wx))
        ' SeekStation is the station the map centres on when it loads; the tests check RefLat and
        ' RefLon against it.
        ASA_Data.SeekStation = id
        ' When a map control exists from an earlier test, the screen goes back to the main state
        ' first. It is then loaded and switched to the map state.
        If ASA_Data.mMap IsNot Nothing Then ASA_Engine.HideControls(EnumStates.Main)
        ASA_Engine.LoadMapControl(False)
        ASA_Engine.HideControls(EnumStates.Map)
        Return ASA_Data.mMap
    End Function

    <Fact>
    Public Sub ASE_Map_OpenOnStation_RendersItsTag_ToggleChangesImage()
        Dim m As Map_Control = OpenMapOn("KSEA")
        Dim sea As Station.StationStruct = Station.StationLookup("KSEA")
        ' The image's reference point is the looked-up station, so that station is drawn at the
        ' view's centre.
        Assert.Equal(sea.Latitude, ASA_Data.ASAMapImage.RefLat)
        Assert.Equal(sea.Longitude, ASA_Data.ASAMapImage.RefLon)
        ' The station's tag at the centre of the image, drawn as its dot.
        Dim tag As ASA_Imagery.DTIStruct = ASA_Data.ASAMapImage.ActiveDTL.Items.Single(Function(i) i.Label = "KSEA")
        ' (306, 248) is where the centred station is drawn at this image size. The click and
        ' double-click tests below rely on the same point.
        Assert.Equal(New Point(306, 248), tag.RenderedPosition)
        Dim pic As PictureBox = CType(Ctl(m, "pic_map"), PictureBox)
        ' Station dots are drawn in cyan, so the pixel under the tag is cyan while stations are
        ' shown.
        Assert.Equal(Color.Cyan.ToArgb(), CType(pic.Image, Bitmap).GetPixel(306, 248).ToArgb())
        ' Copied so the same pixel can be compared after the toggle goes off and on again.
        Dim before As Bitmap = New Bitmap(pic.Image)
        ' Setting Checked fires the checkbox's handler. The test expects it to clear
        ' Toggle_Stations and redraw without the dot.
        CType(Ctl(m, "chk_Stations"), CheckBox).Checked = False
        Assert.False(ASA_Data.ASAMapImage.Toggle_Stations)
        Assert.NotEqual(Color.Cyan.ToArgb(), CType(pic.Image, Bitmap).GetPixel(306, 248).ToArgb())
        CType(Ctl(m, "chk_Stations"), CheckBox).Checked = True
        ' Turning stations back on must give the same pixel as the first render.
        Assert.Equal(before.GetPixel(306, 248), CType(pic.Image, Bitmap).GetPixel(306, 248))
    End Sub

    <Fact>
    Public Sub ASE_Map_SeekUnknownStation_IsReported()
        Dim m As Map_Control = OpenMapOn("KSEA")
        ' ZZZZ matches no station. Go_ID reports this in the status label, and the map stays
        ' centred where it was.
        CType(Ctl(m, "txt_seek_station"), TextBox).Text = "ZZZZ"
        m.Go_ID()
        Assert.Equal("Selected Station not recognized", CType(Ctl(m, "lbl_status"), Label).Text)
        ' The lookup past the stations reads the shipped airports.dat once only.
        Assert.Single(Station.IndexedAirportData(Station.GetIndexBasedonICAOID("KSEA")).StationData, Function(a) a.ICAOID = "KSEA")
        Assert.Equal(Station.StationLookup("KSEA").Latitude, ASA_Data.ASAMapImage.RefLat)
        ' A known station after an unknown one recentres the map, showing that the failed seek
        ' left the control usable.
        CType(Ctl(m, "txt_seek_station"), TextBox).Text = "KOLM"
        m.Go_ID()
        Assert.Equal(Station.StationLookup("KOLM").Latitude, ASA_Data.ASAMapImage.RefLat)
    End Sub

    <Fact>
    Public Sub ASE_Map_ClickStation_OpensPopupWithReport()
        Dim m As Map_Control = OpenMapOn("KSEA")
        ' KBFI is drawn a few pixels from KSEA; the click takes the nearest.
        Invoke(m, "pic_map_MouseClick", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 306, 249, 0))
        Dim pop As MapPopUp_Dialog = CType(Ctl(m, "mPopUp"), MapPopUp_Dialog)
        Assert.True(pop.Visible)
        Assert.StartsWith("KSEA - ", pop.IDString)
        ' The expected decoded lines follow from the stored METAR: 18010KT gives wind 180 at 10
        ' KT, 12/10 gives temperature and dew point, and 3SM gives visibility.
        Assert.Equal("KSEA 150653Z 18010KT 3SM -RA BKN008 OVC020 12/10 A2990", pop.METARString)
        Assert.Contains("Wind 180 at 10 KT" & vbCrLf & "Temp 12 C, dew point 10 C" & vbCrLf & "Visibility 3 SM", pop.DecodedString)
        ' One tick of the popup's timer copies METARString into its visible label, which the next
        ' assert reads.
        Invoke(pop, "Timer1_Tick", Nothing, EventArgs.Empty)
        Assert.Equal(pop.METARString, CType(Ctl(pop, "Label_METAR"), Label).Text)
        ' A click away from every station closes it.
        Invoke(m, "pic_map_MouseClick", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.False(pop.Visible)
        ' Closed so the popup does not stay open for later tests in the same process.
        pop.Close()
    End Sub

    <Fact>
    Public Sub ASE_Map_ImageryPass_ClicksStillMatchTheView()
        ' The map is opened on KOLM while the aircraft is placed at KSEA, so the screen's view and
        ' the imagery pass have different centres.
        Dim m As Map_Control = OpenMapOn("KOLM")
        ' The gauge file is deleted first, so its existence afterwards shows that this pass wrote
        ' it.
        Dim gauge As String = ASA_FilesClass.GetFSPrivateDataPath(False) & "ASAMapImage.jpg"
        If File.Exists(gauge) Then File.Delete(gauge)
        ' The imagery thread's pass, with the aircraft at KSEA, renders the gauge image around it.
        Dim sea As Station.StationStruct = Station.StationLookup("KSEA")
        Dim d As Type = GetType(ASA_Data)
        ' The aircraft position and the connected flag are set on ASA_Data through reflection with
        ' ASEStart.Flags.
        d.GetField("FS_Latitude", ASEStart.Flags).SetValue(Nothing, CDbl(sea.Latitude))
        d.GetField("FS_Longitude", ASEStart.Flags).SetValue(Nothing, CDbl(sea.Longitude))
        d.GetField("FS_Connected", ASEStart.Flags).SetValue(Nothing, True)
        ' Connected is reset in Finally, so a failing pass does not leave later tests with the
        ' flag set.
        Try
            ASA_Engine.ImageProc_Pass()
        Finally
            d.GetField("FS_Connected", ASEStart.Flags).SetValue(Nothing, False)
        End Try
        Assert.True(File.Exists(gauge))
        ' A click at the centre of the screen's view still opens KOLM's popup.
        Invoke(m, "pic_map_MouseClick", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 306, 248, 0))
        Dim pop As MapPopUp_Dialog = CType(Ctl(m, "mPopUp"), MapPopUp_Dialog)
        Assert.StartsWith("KOLM - ", pop.IDString)
        pop.Close()
    End Sub

    ''' <summary>The finder's result list as station ids (each row is "n: METAR").</summary>
    Private Shared Function Found(ByVal f As Wx_Finder_Control, ByVal prefix As String, ByVal ParamArray combos() As Integer) As String()
        ' Combo i receives combos(i). Any combo beyond the given values is reset to index 0, which
        ' the tests use as no filter: with no values, all five stations are found.
        Dim names() As String = {"cbo_precip_type", "cbo_precip_intensity", "cbo_wind_speed", "cbo_visibility", "cbo_cloud_ceiling", "cbo_thunderstorms"}
        For i As Integer = 0 To 5
            ' With no values, UBound of the empty array is -1, so every combo gets 0. Found(f, "",
            ' 0, 0, 1) sets only the wind combo to 1.
            CType(Ctl(f, names(i)), ComboBox).SelectedIndex = If(i <= UBound(combos), combos(i), 0)
        Next
        CType(Ctl(f, "txt_limit_to_id_prefix"), TextBox).Text = prefix
        ' The prefix is set before FindWx is called directly rather than through a button.
        Invoke(f, "FindWx")
        Return Rows(f)
    End Function

    Private Shared Function Rows(ByVal f As Wx_Finder_Control) As String()
        ' Takes the third space-separated word of each row as the id and sorts the ids, so
        ' assertions do not depend on list order.
        Return CType(Ctl(f, "lst_Results"), ListBox).Items.Cast(Of String)().Select(Function(r) r.Split(" "c)(2)).OrderBy(Function(r) r).ToArray()
    End Function

    Private Shared Function Finder() As Wx_Finder_Control
        Start()
        ' Clears the point data, so only the five reports below are found, including dropping the
        ' decoded KSEA report from OpenMapOn.
        Weather.ClearPointData()
        ' KSEA has precip type 1, rate 2, 5 kt, 3 SM and 800 ft at coverage 6. KBFI has type 2,
        ' rate 3, 15 kt, 0.5 SM and 200 ft at coverage 8. KPAE is dry at 35 kt with layers at 4000
        ' (coverage 3) and 3000 (coverage 6, type 10). KOLM is calm at 6 SM with 5000 ft at
        ' coverage 7. CYVR has no cloud.
        Store("KSEA", 1, 2, 5, 3.0F, {800, 6, 8})
        Store("KBFI", 2, 3, 15, 0.5F, {200, 8, 8})
        Store("KPAE", 0, 0, 35, 10.0F, {4000, 3, 9}, {3000, 6, 10})
        Store("KOLM", 0, 0, 0, 6.0F, {5000, 7, 8})
        Store("CYVR", 0, 0, 2, 10.0F)
        ' popControls builds the finder control into ASA_Data.mWxFinder, which is returned to the
        ' tests.
        ASA_Engine.popControls("WxFinder")
        Return ASA_Data.mWxFinder
    End Function

    <Fact>
    Public Sub ASE_Map_Finder_EachFilterNarrows_PresetsAndReset()
        Dim f As Wx_Finder_Control = Finder()
        Assert.Equal({"CYVR", "KBFI", "KOLM", "KPAE", "KSEA"}, Found(f, ""))
        ' Precip index 1 keeps the dry CYVR, KOLM and KPAE. Index 2 keeps KSEA (type 1), index 3
        ' keeps KBFI (type 2), and index 4 keeps both.
        Assert.Equal({"CYVR", "KOLM", "KPAE"}, Found(f, "", 1))
        Assert.Equal({"KSEA"}, Found(f, "", 2))
        Assert.Equal({"KBFI"}, Found(f, "", 3))
        Assert.Equal({"KBFI", "KSEA"}, Found(f, "", 4))
        Assert.Empty(Found(f, "", 2, 2))
        Assert.Equal({"KBFI"}, Found(f, "", 3, 2))
        ' Wind index 1 keeps the stations at 0 and 2 kt; index 4 keeps only KPAE at 35 kt.
        Assert.Equal({"CYVR", "KOLM"}, Found(f, "", 0, 0, 1))
        Assert.Equal({"KPAE"}, Found(f, "", 0, 0, 4))
        ' Visibility index 1 keeps only KBFI at 0.5 SM.
        Assert.Equal({"KBFI"}, Found(f, "", 0, 0, 0, 1))
        ' The ceiling is the first layer over 4 oktas (KPAE's CB at 3000); no ceiling passes
        ' "Greater Than 3000", not "Less Than 1000".
        Assert.Equal({"KBFI"}, Found(f, "", 0, 0, 0, 0, 1))
        ' KSEA's ceiling is its 800 ft layer and KBFI's its 200 ft layer; index 7 takes both.
        ' Index 5 takes KOLM's 5000 ft ceiling and CYVR with none.
        Assert.Equal({"KSEA"}, Found(f, "", 0, 0, 0, 0, 3))
        Assert.Equal({"KPAE"}, Found(f, "", 0, 0, 0, 0, 4))
        Assert.Equal({"CYVR", "KOLM"}, Found(f, "", 0, 0, 0, 0, 5))
        Assert.Equal({"KBFI", "KSEA"}, Found(f, "", 0, 0, 0, 0, 7))
        ' KPAE is the only report with a type-10 layer.
        Assert.Equal({"KPAE"}, Found(f, "", 0, 0, 0, 0, 0, 5))
        ' The prefix match ignores case, so "kbf" finds KBFI.
        Assert.Equal({"KBFI"}, Found(f, "kbf"))
        ' A prefix longer than four characters is cut to four, and the box shows the cut value.
        Assert.Equal({"CYVR"}, Found(f, "CYVRX"))
        Assert.Equal("CYVR", CType(Ctl(f, "txt_limit_to_id_prefix"), TextBox).Text)
        ' The presets keep the id prefix.
        Invoke(f, "btn_find_rain_Click", Nothing, EventArgs.Empty)
        ' The preset keeps the CYVR prefix left in the box, so no raining station matches.
        Assert.Empty(Rows(f))
        CType(Ctl(f, "txt_limit_to_id_prefix"), TextBox).Text = ""
        Invoke(f, "btn_find_rain_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"KSEA"}, Rows(f))
        Invoke(f, "btn_find_snow_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"KBFI"}, Rows(f))
        Invoke(f, "btn_find_cbs_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"KPAE"}, Rows(f))
        Invoke(f, "btn_find_imc_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"KBFI"}, Rows(f))
        ' Reset puts the combos back to index 0 and empties the prefix. FindWx then lists all five
        ' stations again.
        Invoke(f, "btn_reset_filters_Click", Nothing, EventArgs.Empty)
        Assert.Equal(0, CType(Ctl(f, "cbo_visibility"), ComboBox).SelectedIndex)
        Assert.Equal("", CType(Ctl(f, "txt_limit_to_id_prefix"), TextBox).Text)
        Invoke(f, "FindWx")
        Assert.Equal(5, Rows(f).Length)
    End Sub

    <Fact>
    Public Sub ASE_Map_Finder_ResultCapHolds()
        Dim f As Wx_Finder_Control = Finder()
        Dim max As TextBox = CType(Ctl(f, "txt_max_results"), TextBox)
        ' With a limit of 2, two rows are listed and the message still reports all 5 found.
        max.Text = "2"
        Assert.Equal(2, Found(f, "").Length)
        Assert.StartsWith("5 total found but limited to 2 results", CType(Ctl(f, "lbl_message"), Label).Text)
        ' A limit above 500 is cut to 500 and written back to the box; the 5 rows fit under it.
        max.Text = "900"
        Assert.Equal(5, Found(f, "").Length)
        Assert.Equal("500", max.Text)
    End Sub

    <Fact>
    Public Sub ASE_Map_Finder_DoubleClickOpensMapOnStation()
        Dim f As Wx_Finder_Control = Finder()
        ' The main window is shown first, because the double click opens the map screen in it.
        ASA_Data.mMainUI.Show()
        Application.DoEvents()
        Found(f, "KOLM")
        Dim lst As ListBox = CType(Ctl(f, "lst_Results"), ListBox)
        ' A row must be selected. The handler takes its station, fills the map's seek box and
        ' centres the map on it.
        lst.SelectedIndex = 0
        Invoke(f, "lst_Results_DoubleClick", Nothing, EventArgs.Empty)
        Assert.Equal("KOLM", CType(Ctl(ASA_Data.mMap, "txt_seek_station"), TextBox).Text)
        Assert.Equal(Station.StationLookup("KOLM").Latitude, ASA_Data.ASAMapImage.RefLat)
        Assert.Equal(Station.StationLookup("KOLM").Longitude, ASA_Data.ASAMapImage.RefLon)
        Assert.True(ASA_Data.mMap.Visible)
        ' KOLM is drawn at the same centre point (306, 248) as KSEA when it was centred.
        Assert.Contains(ASA_Data.ASAMapImage.ActiveDTL.Items, Function(i) i.Label = "KOLM" And i.RenderedPosition = New Point(306, 248))
    End Sub
End Class

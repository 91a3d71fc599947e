Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports ASE
Imports WorldData

''' <summary>
''' The custom weather screen as the main screen's Wx Config button opens it, with its cloud and
''' wind layer dialogs answered by a timer, behind the licence check (no key is made).
''' </summary>
Public Class ASE_WxConfigTests
    ''' <summary>
    ''' Shared, so it outlives each test instance xUnit makes: the first test to call Start builds
    ''' the screens, and every later test in the run reuses that same main screen and options
    ''' screen.
    ''' </summary>
    Private Shared mStarted As Boolean

    ' The steps of tests/ASE/ASE_StartTests.vb up to the station data, the main and options screens.
    Private Shared Sub Start()
        ' Returns early so a second call does not run the licence step again or make a second main
        ' screen over the one ASA_Data already holds.
        If mStarted Then Return
        ASEStart.BehindLicence()
        ASA_Data.mMainUI = New Main_UI
        ASA_Data.mMainUI.Show()
        ' The options screen is made here because the apply test later reads its
        ' chk_automatic_downloads box through ASA_Data.mOptions.
        ASA_Engine.popControls("Options")
        mStarted = True
    End Sub

    ' One report decoded and stored for the stations around Seattle, as the downloads store them,
    ' so the interpolation at any of them gives this weather.
    Private Shared Sub Observe(ByVal report As String)
        ' Each station gets the same report behind its own ID, so the stored METAR starts with
        ' that station's ID. The apply test checks this for KBFI.
        For Each id As String In {"KSEA", "KBFI", "KOLM", "KPAE", "KBLI", "CYVR", "KEAT", "KYKM", "KPDX", "KGEG"}
            ' A new WeatherType per station, with only its METAR source string set;
            ' DecodeFromSourceStrings fills the rest before the result is stored.
            Dim wx As New Weather.WeatherType
            wx.SourceStrings.METAR = id & " " & report
            Weather.SetPointData(ASA_Decoding.DecodeFromSourceStrings(wx))
        Next
    End Sub

    ''' <summary>
    ''' Sets SeekStation first and then calls the button's click handler directly with no sender.
    ''' The handler is expected to open the screen for that station and leave it in mWxConfig, which
    ''' is returned. Tests that dispose and clear mWxConfig beforehand get a newly made screen.
    ''' </summary>
    Private Shared Function OpenScreen(ByVal id As String) As Wx_Config_Control
        ASA_Data.SeekStation = id
        ASA_Data.mMainUI.btn_wx_config_Click(Nothing, EventArgs.Empty)
        Return ASA_Data.mWxConfig
    End Function

    ' Runs act on the first shown form of type T (a dialog opened with ShowDialog).
    Private Shared Sub Answer(Of T As Form)(ByVal act As Action(Of T), Optional ByVal fits As Func(Of Form, Boolean) = Nothing)
        ' ShowDialog blocks the test until the dialog closes, so the answer must be armed before
        ' the click that opens it. This WinForms timer ticks on the UI thread inside the dialog's
        ' own message loop and polls the open forms every 50 ms.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    ' Matches the first visible open form of type T. The optional
                                    ' fits filter narrows this when T is as broad as Form.
                                    If TypeOf f Is T AndAlso f.Visible AndAlso (fits Is Nothing OrElse fits(f)) Then
                                        ' The timer stops before act runs, so a tick that comes
                                        ' while act is still working (for example while its OK
                                        ' click is handled) cannot answer the same form twice.
                                        tm.Stop()
                                        act(CType(f, T))
                                        Return
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ' Answers the open or save file dialog (a form of the run time) with a full file name.
    Private Shared Sub AnswerFile(ByVal fileName As String)
        ' With T as Form, every form matches, so the filter only excludes the main screen. The
        ' first other visible open form found on a tick is treated as the file dialog.
        Answer(Of Form)(Sub(f)
                            Dim all As New List(Of Control)
                            ' Walks the whole control tree depth first, because the file name box
                            ' and the buttons can sit inside nested containers rather than
                            ' directly on the form.
                            Dim walk As Action(Of Control) = Sub(c)
                                                                 all.Add(c)
                                                                 For Each k As Control In c.Controls : walk(k) : Next
                                                             End Sub
                            walk(f)
                            ' The editable combo box (DropDown style) is taken as the file name
                            ' box. If there is none, First throws and the test fails inside the
                            ' timer tick.
                            all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                            ' Accepts either caption, so one helper answers both the save dialog
                            ' and the open dialog.
                            all.OfType(Of Button).First(Function(b) b.Text = "Save" Or b.Text = "Open").PerformClick()
                        End Sub, Function(f) f IsNot ASA_Data.mMainUI)
    End Sub

    ''' <summary>
    ''' Find with searchAllChildren True reaches nested controls. Index 0 throws when no control has
    ''' that name, and CType throws when the control is not a T, so a renamed or retyped control
    ''' fails here.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' The arguments come in name/value pairs; an odd count would index past the end. Combo boxes
    ''' are set through SelectedItem, so the value has to match one of their items; other controls
    ''' get Text. Fields not named keep the dialog's own values, which the edit calls rely on.
    ''' </summary>
    Private Shared Sub Fill(ByVal f As Form, ByVal ParamArray nameValues() As String)
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            Dim c As Control = f.Controls.Find(nameValues(i), True)(0)
            If TypeOf c Is ComboBox Then
                CType(c, ComboBox).SelectedItem = nameValues(i + 1)
            Else
                c.Text = nameValues(i + 1)
            End If
        Next
        ' Clicking OK closes the modal dialog and returns control to the click that opened it.
        Ctl(Of Button)(f, "btn_Ok").PerformClick()
    End Sub

    ''' <summary>
    ''' Lists the item texts joined by commas. BKN025 and OVC080, given in hundreds of feet, appear
    ''' as "2500,8000".
    ''' </summary>
    Private Shared Function Items(ByVal c As ComboBox) As String
        Return String.Join(",", c.Items.Cast(Of Object).Select(Function(o) CStr(o)))
    End Function

    <Fact>
    Public Sub ASE_WxConfig_LoadsStationWeather_RefusesUnknownStation()
        Start()
        ' 27015KT gives the 270 and 15 below, and -RA gives Rain as the precipitation type.
        Observe("121853Z 27015KT 6SM -RA BKN025 OVC080 12/08 Q1005")
        ' A first opening: the screen is made anew, its unit boxes not chosen yet.
        If ASA_Data.mWxConfig IsNot Nothing Then ASA_Data.mWxConfig.Dispose()
        ASA_Data.mWxConfig = Nothing
        Dim w As Wx_Config_Control = OpenScreen("KSEA")
        Assert.Equal("KSEA", Ctl(Of Control)(w, "txt_StationID").Text)
        Assert.Equal("270", Ctl(Of Control)(w, "lbl_WindDir").Text)
        Assert.Equal("15", Ctl(Of Control)(w, "lbl_WindSpd").Text)
        Assert.Equal("2500,8000", Items(Ctl(Of ComboBox)(w, "cbo_CloudAlt")))
        Assert.Equal("Rain", Ctl(Of Control)(w, "cbo_PrecipType").Text)
        ' Only the part through the temperature and dew point is compared; whatever the screen
        ' writes after that is not checked.
        Assert.StartsWith("KSEA 121853Z 27015KT 6SM -RA BKN025 OVC080 12/08", Ctl(Of Control)(w, "txt_METAR_String").Text)

        ' Setting Text runs the screen's change handling at once. ZZZZ is not a known station, so
        ' the info label shows the refusal.
        Ctl(Of Control)(w, "txt_StationID").Text = "ZZZZ"
        Assert.Equal("Selected Station not recognized", Ctl(Of Control)(w, "lbl_StationInfo").Text)
    End Sub

    <Fact>
    Public Sub ASE_WxConfig_OpensWithNoWeatherHeld()
        Start()
        ' Before the first download (or with downloads off): no station holds a report.
        Array.Clear(Weather.IndexedPointData, 0, Weather.IndexedPointData.Length)
        If ASA_Data.mWxConfig IsNot Nothing Then ASA_Data.mWxConfig.Dispose()
        ASA_Data.mWxConfig = Nothing
        Dim w As Wx_Config_Control = OpenScreen("KSEA")
        ' With every stored point cleared, the screen must still open and show the station it was
        ' asked for.
        Assert.True(w.Visible)
        Assert.Equal("KSEA", Ctl(Of Control)(w, "txt_StationID").Text)
    End Sub

    <Fact>
    Public Sub ASE_WxConfig_CloudAndWindLayerDialogs_UpdateListsAndMetar()
        Start()
        Observe("121853Z 27015KT 10SM BKN025 OVC080 12/08 Q1005")
        Dim w As Wx_Config_Control = OpenScreen("KBFI")

        ' Armed before the Add click. The 4000 ft layer sorts between 2500 and 8000, and scattered
        ' Cumulonimbus at 4000 ft is written as SCT040CB between the report's two cloud groups.
        Answer(Of NewCloudLayer)(Sub(d) Fill(d, "txt_CloudAlt", "4000", "txt_CloudThickness", "1500", "cbo_CloudCover", "Sct", "cbo_CloudType", "Cumulonimbus"))
        Ctl(Of Button)(w, "btn_AddCloudLayer").PerformClick()
        Assert.Equal("2500,4000,8000", Items(Ctl(Of ComboBox)(w, "cbo_CloudAlt")))
        ' The layer just added is the selected one, so its 1500 ft thickness is shown.
        Assert.Equal("1500", Ctl(Of Control)(w, "lbl_CloudThickness").Text)
        Assert.Contains("BKN025 SCT040CB OVC080", Ctl(Of Control)(w, "txt_METAR_String").Text)

        ' The edit dialog starts from the selected 4000 ft layer. Only cover and icing are
        ' changed, so the altitude and CB type stay, giving OVC040CB.
        Answer(Of NewCloudLayer)(Sub(d) Fill(d, "cbo_CloudCover", "Ovc", "cbo_CloudIcing", "Light"))
        Ctl(Of Button)(w, "btn_EditCloudLayer").PerformClick()
        Assert.Equal("Ovc", Ctl(Of Control)(w, "lbl_CloudCoverage").Text)
        Assert.Equal("Light", Ctl(Of Control)(w, "lbl_CloudIcing").Text)
        Assert.Contains("OVC040CB", Ctl(Of Control)(w, "txt_METAR_String").Text)

        ' Delete opens no dialog; it removes the selected 4000 ft layer from both the list and the
        ' METAR text.
        Ctl(Of Button)(w, "btn_DeleteCloudLayer").PerformClick()
        Assert.Equal("2500,8000", Items(Ctl(Of ComboBox)(w, "cbo_CloudAlt")))
        Assert.DoesNotContain("040", Ctl(Of Control)(w, "txt_METAR_String").Text)

        Answer(Of NewWindLayer)(Sub(d) Fill(d, "txt_WindAlt", "6000", "txt_WindDir", "250", "txt_WindSpd", "30", "txt_WindTemp", "-5", "txt_WindDew", "-10", "cbo_WindTurb", "Light", "cbo_WindShear", "Severe"))
        Ctl(Of Button)(w, "btn_AddWindLayer").PerformClick()
        ' The new wind layer becomes the selected entry, and the labels show its values.
        Assert.Equal("6000", Ctl(Of Control)(w, "cbo_WindAlt").Text)
        Assert.Equal("250", Ctl(Of Control)(w, "lbl_WindDir").Text)
        Assert.Equal("Light", Ctl(Of Control)(w, "lbl_WindTurb").Text)
        ' A lower layer goes in below it.
        Answer(Of NewWindLayer)(Sub(d) Fill(d, "txt_WindAlt", "3000", "txt_WindDir", "200", "txt_WindSpd", "20", "txt_WindTemp", "5", "txt_WindDew", "1"))
        Ctl(Of Button)(w, "btn_AddWindLayer").PerformClick()
        ' "Surface" is the report's own wind. The 3000 ft layer is placed in altitude order and
        ' selected, which is why its 200 shows.
        Assert.Equal("Surface,3000,6000", Items(Ctl(Of ComboBox)(w, "cbo_WindAlt")))
        Assert.Equal("200", Ctl(Of Control)(w, "lbl_WindDir").Text)
        ' Changing the selection reloads the labels from that layer: index 2 is 6000 ft.
        Ctl(Of ComboBox)(w, "cbo_WindAlt").SelectedIndex = 2
        Assert.Equal("250", Ctl(Of Control)(w, "lbl_WindDir").Text)

        Ctl(Of ComboBox)(w, "cbo_WindAlt").SelectedIndex = 0
        Assert.Equal("270", Ctl(Of Control)(w, "lbl_WindDir").Text)
        ' Edits the surface entry, changing only direction and speed. The METAR wind group then
        ' reads 300 degrees at 22 knots; the spaces make sure the whole group is matched.
        Answer(Of NewWindLayer)(Sub(d) Fill(d, "txt_WindDir", "300", "txt_WindSpd", "22"))
        Ctl(Of Button)(w, "btn_EditWindLayer").PerformClick()
        Assert.Equal("Surface", Ctl(Of Control)(w, "cbo_WindAlt").Text)
        Assert.Equal("300", Ctl(Of Control)(w, "lbl_WindDir").Text)
        Assert.Contains(" 30022KT ", Ctl(Of Control)(w, "txt_METAR_String").Text)
    End Sub

    <Fact>
    Public Sub ASE_WxConfig_ParsesMetarIntoControls_RefusesEmptyOne()
        Start()
        Observe("121853Z 27015KT 10SM BKN025 12/08 Q1005")
        Dim w As Wx_Config_Control = OpenScreen("KSEA")
        Answer(Of NewWindLayer)(Sub(d) Fill(d, "txt_WindAlt", "6000", "txt_WindDir", "250", "txt_WindSpd", "30", "txt_WindTemp", "-5", "txt_WindDew", "-10"))
        ' An upper wind layer is added before parsing, so the test can show that parsing a report
        ' does not drop it.
        Ctl(Of Button)(w, "btn_AddWindLayer").PerformClick()

        Dim m As Control = Ctl(Of Control)(w, "txt_METAR_String")
        m.Text = "KPAE 051530Z 18005KT 3SM -SN BR SCT010 OVC030 M02/M04 A2992"
        Ctl(Of Button)(w, "btn_ParseMetar").PerformClick()
        Dim shown As String = String.Join(" ", {"txt_StationID", "txt_Time", "cbo_Date", "txt_VisRange", "cbo_PrecipType", "cbo_PrecipStrength", "lbl_WindDir", "lbl_WindSpd", "lbl_WindTemp"}.Select(Function(n) Ctl(Of Control)(w, n).Text))
        ' From the report: time 1530 and date 05 come from 051530Z, 3SM gives 3, -SN gives Snow
        ' and Light, 18005KT gives 180 and 05, and M02 gives -2.
        Assert.Equal("KPAE 1530 05 3 Snow Light 180 05 -2", shown)
        ' SCT010 and OVC030 replace the previous cloud list entirely.
        Assert.Equal("1000,3000", Items(Ctl(Of ComboBox)(w, "cbo_CloudAlt")))
        ' The upper wind layer stays with its own values.
        Assert.Equal("Surface,6000", Items(Ctl(Of ComboBox)(w, "cbo_WindAlt")))
        Ctl(Of ComboBox)(w, "cbo_WindAlt").SelectedIndex = 1
        Assert.Equal("250", Ctl(Of Control)(w, "lbl_WindDir").Text)

        m.Text = ""
        ' Parsing an empty METAR leaves the station and the cloud list as they were.
        Ctl(Of Button)(w, "btn_ParseMetar").PerformClick()
        Assert.Equal("KPAE", Ctl(Of Control)(w, "txt_StationID").Text)
        Assert.Equal("1000,3000", Items(Ctl(Of ComboBox)(w, "cbo_CloudAlt")))
    End Sub

    <Fact>
    Public Sub ASE_WxConfig_SavesTemplateAndLoadsItBack()
        Start()
        Observe("121853Z 27015KT 6SM -RA BKN025 OVC080 12/08 Q1005")
        Dim w As Wx_Config_Control = OpenScreen("KSEA")
        Dim m As Control = Ctl(Of Control)(w, "txt_METAR_String")
        Dim saved As String = m.Text
        ' A GUID in the name keeps runs from colliding in the temp folder.
        Dim f As String = Path.Combine(Path.GetTempPath(), "wxc_" & Guid.NewGuid().ToString("N") & ".ast")
        AnswerFile(f)
        Ctl(Of Button)(w, "btn_SaveMetar").PerformClick()
        ' The METAR text is written as the first line of the saved file.
        Assert.Equal(saved, File.ReadAllLines(f)(0))

        m.Text = "KPAE 051530Z 18005KT 3SM SCT010 M02/M04 A2992"
        ' The screen is moved to another station and report first, so the load has something to
        ' restore.
        Ctl(Of Button)(w, "btn_ParseMetar").PerformClick()
        AnswerFile(f)
        Ctl(Of Button)(w, "btn_LoadMetar").PerformClick()
        Assert.Equal(saved, m.Text)
        Assert.Equal("KSEA", Ctl(Of Control)(w, "txt_StationID").Text)
        Assert.Equal("2500,8000", Items(Ctl(Of ComboBox)(w, "cbo_CloudAlt")))
    End Sub

    <Fact>
    Public Sub ASE_WxConfig_AppliesToStationRadiusAndGlobally_DownloadsOff()
        Start()
        ' The global apply runs once the global data is in (its check looks at the KA.. stations).
        If Station.StationLookup("KALB", False).ICAOID Is Nothing Then Station.AddStation(New Station.StationStruct With {.ICAOID = "KALB", .Latitude = 42.75F, .Longitude = -73.8F})
        Dim wx As New Weather.WeatherType
        wx.SourceStrings.METAR = "KALB 121853Z 00000KT 10SM CLR 20/10 A3000"
        Weather.SetPointData(ASA_Decoding.DecodeFromSourceStrings(wx))
        Observe("121853Z 27015KT 10SM BKN025 12/08 Q1005")
        ' Downloads are switched on both in the option store and on the options screen's box, so
        ' the last two assertions show that applying weather turned both off.
        ASA_Data.ASAOptions.SetOption("AutomaticDownloads", True)
        Dim auto As CheckBox = Ctl(Of CheckBox)(ASA_Data.mOptions, "chk_automatic_downloads")
        auto.Checked = True

        ' Range index 0 is 10 NM: at Olympia that is Olympia alone; index 1 (20 NM) at Seattle
        ' takes Boeing Field too; the last one is global.
        For Each c In {New With {.Id = "KOLM", .Range = 0, .Vis = "4", .After = "4 10 10 10 10"},
                       New With {.Id = "KSEA", .Range = 1, .Vis = "3", .After = "4 3 3 10 10"},
                       New With {.Id = "KSEA", .Range = 10, .Vis = "2", .After = "2 2 2 2 2"}}
            Dim w As Wx_Config_Control = OpenScreen(c.Id)
            Ctl(Of Control)(w, "txt_VisRange").Text = c.Vis
            Ctl(Of ComboBox)(w, "cbo_PrecipType").SelectedItem = "Snow"
            Ctl(Of ComboBox)(w, "cbo_ApplicationRge").SelectedIndex = c.Range
            ' A message box comes up on each apply. The timer stops after one answer, so each pass
            ' arms a new one.
            Answer(Of PeldaTo.HiFi_Util_Msg)(Sub(d) Ctl(Of Button)(d, "btn_OK").PerformClick())
            Ctl(Of Button)(w, "btn_ApplyWeather").PerformClick()
            ' The order is KOLM, KSEA, KBFI, KPAE, KALB. The first pass changes only KOLM to 4.
            ' The second sets KSEA and KBFI to 3 while KOLM keeps its 4. The global pass sets all
            ' five to 2.
            Dim vis As String = String.Join(" ", {"KOLM", "KSEA", "KBFI", "KPAE", "KALB"}.Select(Function(id) Weather.GetPointData(id).VisibilitySM.ToString()))
            Assert.Equal(c.After, vis)
        Next
        ' After the applies, KBFI's source string still begins with its own ID, time and wind.
        Assert.StartsWith("KBFI 121853Z 27015KT ", Weather.GetPointData("KBFI").SourceStrings.METAR)
        ' The Snow choice from the global apply reached KALB as well.
        Assert.Equal(2, Weather.GetPointData("KALB").PrecipType)
        Assert.False(CBool(ASA_Data.ASAOptions("AutomaticDownloads")))
        Assert.False(auto.Checked)
    End Sub
End Class

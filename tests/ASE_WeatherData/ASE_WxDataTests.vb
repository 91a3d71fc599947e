Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports ASE
Imports WorldData

''' <summary>
''' Weather data: download from the weather server stand-in, decoding, synthesis as the
''' options say, .wx files, the automatic download thread and the history download screen.
''' </summary>
<Collection("ASE")>
Public Class ASE_WxDataTests
    ''' <summary>
    ''' Holds the data folder from the first Prepare call, so the start steps run only once for all
    ''' the tests in this class.
    ''' </summary>
    Private Shared mAppData As String

    ''' <summary>The start steps weather storage rests on: paths, options, stations and navaids, main window.</summary>
    Private Shared Function Prepare() As String
        If mAppData IsNot Nothing Then Return mAppData
        ' BehindLicence runs the start steps and returns the data folder; the main window and
        ' options screen are made only if no earlier test made them.
        mAppData = ASEStart.BehindLicence()
        If ASA_Data.mMainUI Is Nothing Then ASA_Data.mMainUI = New Main_UI
        If ASA_Data.mOptions Is Nothing Then ASA_Data.mOptions = New Options_Control
        Return mAppData
    End Function

    ''' <summary>The stand-in server on a free port, over a copy of its data set; the options point at it.</summary>
    Private Shared Function StartServer() As WxServer.WxServer
        ' The data set's .txt files are copied into a fresh temp folder, so a PIREP posted to the
        ' server changes only that copy and not the files next to the test build.
        Dim data As String = Path.Combine(Path.GetTempPath(), "wxsrv_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(data)
        For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data"), "*.txt")
            File.Copy(f, Path.Combine(data, Path.GetFileName(f)))
        Next
        ' Binding to port 0 lets the system choose a free port; the listener is stopped only to
        ' free that number for the server.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Dim srv As New WxServer.WxServer(port, data)
        srv.Start()
        ' Points the weather server URL option at this server, so the downloads in the test go to
        ' it.
        ASA_Data.ASAOptions.SetOption("WeatherServerURL", srv.Url)
        Return srv
    End Function

    Private Shared Function CloudBases(ByVal wx As Weather.WeatherType) As Integer()
        ' Gives the cloud base altitudes in layer order; Select throws when Clouds is Nothing,
        ' which the CAVOK case below has.
        Return wx.Clouds.Select(Function(c) c.BaseAltitudeFT).ToArray()
    End Function

    <Fact>
    Public Sub ASE_WxData_DownloadCurrent_StoresStationsSigmetsPireps_ServerDown()
        Prepare()
        Dim srv As WxServer.WxServer = StartServer()
        Try
            ' The download returns True when it succeeds and False when it fails, as the
            ' server-down case at the end shows.
            Assert.True(ASA_WxDownload.Download_Global_Wx())
            ' KPDX 151153Z 20015KT 7SM -RA BKN025 OVC045 12/09 A2988, six winds-aloft groups.
            Dim pdx As Weather.WeatherType = Weather.GetPointData("KPDX")
            ' 20015KT is 200 degrees at 15 kt, 7SM is 7 statute miles, and BKN025 and OVC045 are
            ' bases of 2500 and 4500 ft.
            Assert.Equal(200, pdx.Layers(0).DirectionT)
            Assert.Equal(15, pdx.Layers(0).SpeedKT)
            Assert.Equal(7.0F, pdx.VisibilitySM)
            Assert.Contains(2500, CloudBases(pdx))
            Assert.Contains(4500, CloudBases(pdx))
            Assert.Equal(12.0F, pdx.Layers(0).Temperature)
            Assert.Equal(9.0F, pdx.Layers(0).Dewpoint)
            ' A2988 is 29.88 × 33.8639 ≈ 1011.9 hPa, inside the range.
            Assert.InRange(pdx.AltimeterQNH, 1011.5F, 1012.2F)
            ' Seven layers: the surface layer from the METAR plus the six winds-aloft groups.
            Assert.Equal(7, pdx.Layers.Length)
            ' -RA gives precipitation type 1; -SN gives 2 further down.
            Assert.Equal(1, pdx.PrecipType)
            ' Stations the station list doesn't hold are not stored; all 21 of the data set are.
            Assert.Equal("EGHI", Weather.GetPointData("EGHI").ICAOID)

            Dim mets() As ASA_Air_and_Sigmets.MetsStruct = ASA_Air_and_Sigmets.MetsList
            ' The data set gives four entries, and the first is a SIGMET while the second is an
            ' AIRMET.
            Assert.Equal(4, mets.Length)
            Assert.False(mets(0).IsAirmet)
            Assert.True(mets(1).IsAirmet)
            ' "20NNW SEA": the SEA VOR moved 20 NM north-north-west; "OLM" the VOR itself.
            Dim sea As Station.VORNDBStruct = Station.VORLookup("SEA")
            ' The third argument of Assert.Equal is the number of decimal places compared, so the
            ' boundary must match within rounding to 3 places.
            Assert.Equal(sea.Lat + 0.25F, mets(0).Boundaries(0).Latitude, 3)
            Assert.Equal(Station.VORLookup("OLM").Lon, mets(0).Boundaries(1).Longitude, 3)
            ' The fourth boundary point of the third entry is placed on the EPM NDB's latitude.
            Assert.Equal(Station.NDBLookup("EPM").Lat, mets(2).Boundaries(3).Latitude, 3)
            ' There are two PIREPs before one is posted.
            Assert.Equal(2, ASA_Air_and_Sigmets.PirepsList.Length)

            ' A report posted through DLFileText comes back in the next download.
            Assert.StartsWith("0", ASA_WxDownload.DLFileText(srv.Url & "awas/pirep/post_pirep.php?latitude=047.500&longitude=-122.300&locationtext=TEST&aircrafttype=C172&pirepstring=UA%20TB%20LGT"))
            Assert.True(ASA_WxDownload.Download_Global_Wx())
            Assert.Equal("UA TB LGT", ASA_Air_and_Sigmets.PirepsList(2).PirepString)
        Finally
            ' The server is stopped in Finally so it does not keep listening if an assertion
            ' fails.
            srv.Stop()
        End Try
        ' Server down: the download reports failure, nothing stored changes.
        Dim before As String = Weather.GetPointData("KSEA").SourceStrings.METAR
        Assert.False(ASA_WxDownload.Download_Global_Wx())
        Assert.Null(ASA_WxDownload.DLFileText(srv.Url & "global"))
        Assert.Equal(before, Weather.GetPointData("KSEA").SourceStrings.METAR)
        Assert.Equal(0, ASA_Data.mMainUI.progDownload)
    End Sub

    Private Shared Function Dec(ByVal metar As String, Optional ByVal aloft As String = Nothing) As Weather.WeatherType
        ' No ICAOID is set here, so the ID each case checks comes from the METAR text.
        Dim wx As New Weather.WeatherType
        wx.SourceStrings.METAR = metar
        wx.SourceStrings.Aloft = aloft
        Return ASA_Decoding.DecodeFromSourceStrings(wx)
    End Function

    <Fact>
    Public Sub ASE_WxData_DecodingRules()

        ' CAVOK, metric hPa report, variable sector.
        Dim w As Weather.WeatherType = Dec("EGKK 151150Z 23010G25KT 200V260 CAVOK 15/06 Q1019 NOSIG")
        Assert.Equal("EGKK", w.ICAOID)
        Assert.True(w.SourceStrings.METAR_IsCAVOK)
        ' With CAVOK, the clouds flag is set but Clouds stays Nothing, and visibility is 10 SM.
        Assert.True(w.SourceStrings.METAR_Includes_Clouds)
        Assert.Equal(10.0F, w.VisibilitySM)
        Assert.Equal(25, w.Layers(0).GustingToKT)
        Assert.True(w.Layers(0).IsVariable)
        Assert.Equal(200, w.Layers(0).VariableTLow)
        Assert.Equal(260, w.Layers(0).VariableTHigh)
        ' Q1019 is read as hPa and marked as reported in QNH.
        Assert.Equal(1019.0F, w.AltimeterQNH)
        Assert.True(w.AltimeterReportingAsQNH)
        Assert.Null(w.Clouds)

        ' Metric visibility, fog with vertical visibility, calm wind.
        w = Dec("EGHI 151150Z 00000KT 0800 FG VV001 10/10 Q1019")
        ' 0800 metres ÷ 1609.344 ≈ 0.497 SM; VV001 becomes a layer at 100 ft with coverage 8.
        Assert.Equal(0.497F, w.VisibilitySM, 3)
        Assert.Equal({"FG"}, w.SourceStrings.METAR_Conditions)
        Assert.Equal(100, w.Clouds(0).BaseAltitudeFT)
        Assert.Equal(CByte(8), w.Clouds(0).Coverage)
        Assert.Equal(0, w.PrecipType)

        ' Thunderstorm with heavy rain, CB and TCU layers, gusts; inches altimeter; RMK ignored.
        w = Dec("KXYZ 151153Z 27018G32KT 1 1/2SM +TSRA SCT010 BKN025CB OVC040TCU 10/09 A2992 RMK SCT001")
        Assert.True(w.ThunderStorms)
        ' 1 1/2SM is 1.5; +TSRA gives type 1 and rate 5, compared with rate 1 for -SN below.
        Assert.Equal(1.5F, w.VisibilitySM)
        Assert.Equal(CByte(1), w.PrecipType)
        Assert.Equal(CByte(5), w.PrecipRate)
        ' The three bases are from SCT010, BKN025 and OVC040; SCT001 after RMK adds no layer.
        Assert.Equal({1000, 2500, 4000}, CloudBases(w))
        Assert.Equal(Weather.CloudType.CloudFeature.Cumulonimbus, CType(w.Clouds(1).TypeCloud, Weather.CloudType.CloudFeature))
        Assert.Equal(Weather.CloudType.CloudFeature.Cumulus, CType(w.Clouds(2).TypeCloud, Weather.CloudType.CloudFeature))
        Assert.False(w.AltimeterReportingAsQNH)
        ' A2992 is 29.92 × 33.8639 ≈ 1013.2 hPa, compared to one decimal place.
        Assert.Equal(1013.2F, w.AltimeterQNH, 1)
        Assert.True(w.SourceStrings.METAR_Includes_Altimeter)

        ' Light snow, negative temperatures, variable wind; winds aloft (100 kt rule, light and
        ' variable, unsigned temperature above 24000 ft, missing temperature from the lapse rate).
        w = Dec("METAR KGEG 151153Z VRB03KT 2SM -SN BR OVC012 M03/M05 A3012", "3000:9900 6000:3615-08 34000:780548")
        ' The leading "METAR" word is skipped, so the ID is still KGEG.
        Assert.Equal("KGEG", w.ICAOID)
        Assert.True(w.Layers(0).IsVariable)
        Assert.Equal(CByte(2), w.PrecipType)
        Assert.Equal(CByte(1), w.PrecipRate)
        Assert.Equal(-3.0F, w.Layers(0).Temperature)
        Assert.Equal(-5.0F, w.Layers(0).Dewpoint)
        ' The surface layer plus the three aloft groups makes four layers; 9900 is light and
        ' variable, and -9 C is derived because the group gives no temperature.
        Assert.Equal(4, w.Layers.Length)
        Assert.True(w.Layers(1).IsVariable)
        Assert.Equal(-9.0F, w.Layers(1).Temperature)
        ' 3615-08 is 360 degrees, 15 kt and -8 C.
        Assert.Equal(360, w.Layers(2).DirectionT)
        Assert.Equal(-8.0F, w.Layers(2).Temperature)
        ' In 780548, 78 is more than 36, so 50 is taken off the direction and 100 added to the
        ' speed: 280 degrees, 105 kt. Above 24000 ft the unsigned 48 becomes -48 C.
        Assert.Equal(280, w.Layers(3).DirectionT)
        Assert.Equal(105, w.Layers(3).SpeedKT)
        Assert.Equal(-48.0F, w.Layers(3).Temperature)

        ' A report with no visibility, clouds or temperature says so in its flags.
        w = Dec("KXYZ 151153Z AUTO 18005KT A2992")
        Assert.True(w.SourceStrings.METAR_IsAuto)
        ' The AUTO report has only wind and altimeter, so the visibility, cloud and temperature
        ' flags are all False.
        Assert.False(w.SourceStrings.METAR_Includes_Visibility Or w.SourceStrings.METAR_Includes_Clouds Or w.SourceStrings.METAR_Includes_Temperature)
    End Sub

    <Fact>
    Public Sub ASE_WxData_Synthesis_FollowsOptions()
        Prepare()
        ' Decodes and then synthesises, so each case sees the options as set at that moment in
        ' ASA_Data.ASAOptions.
        Dim Synth = Function(metar As String) As Weather.WeatherType
                        Dim wx As New Weather.WeatherType
                        wx.SourceStrings.METAR = metar
                        Return ASA_Synthesis.PostDecodeSynthesis(ASA_Decoding.DecodeFromSourceStrings(wx))
                    End Function
        Dim o As ASA_Options = ASA_Data.ASAOptions
        ' The default options file's values (FogLayerGeneration as the synthesis reads it).
        Assert.True(CBool(o("FogLayerGeneration")))
        ' Turning cirrus generation off first keeps high layers out of the fog cases.
        o.SetOption("CirrusCloudGenerationPercent", "0")
        ' Low visibility under a 1200 ft base: a fog layer from 100 ft up to just below the base.
        Dim w As Weather.WeatherType = Synth("KXYZ 151153Z 18005KT 1SM BR OVC012 10/09 A2992")
        ' Visibility of 1SM in mist under OVC012 gives a fog layer with base 100 ft and thickness
        ' 1099 ft, so its top is at 1199, one foot below the 1200 ft base.
        Assert.Equal(100, w.Clouds(0).BaseAltitudeFT)
        Assert.Equal(1099, w.Clouds(0).ThicknessFT)
        o.SetOption("FogLayerGeneration", False)
        w = Synth("KXYZ 151153Z 18005KT 1SM BR OVC012 10/09 A2992")
        ' With fog generation off, the first layer is the reported 1200 ft base.
        Assert.Equal(1200, w.Clouds(0).BaseAltitudeFT)
        ' Cloud thickness by type: a CB layer 10000 to 40000 ft thick.
        w = Synth("KXYZ 151153Z 18005KT 5SM BKN030CB 20/10 A2992")
        Assert.InRange(w.Clouds(0).ThicknessFT, 10000, 40000)
        ' Cirrus at 100 percent adds high layers; the layer cap (an upper index) trims to two.
        o.SetOption("CirrusCloudGenerationPercent", "100")
        ' A cap of 1 works as an upper index, so two layers remain, 2000 and 4000; BKN060 and any
        ' cirrus are cut off.
        o.SetOption("MaximumCloudLayers", "1")
        w = Synth("KXYZ 151153Z 18005KT 9SM FEW020 SCT040 BKN060 20/10 A2992")
        Assert.Equal({2000, 4000}, CloudBases(w))
        o.SetOption("MaximumCloudLayers", "10")
        w = Synth("KXYZ 151153Z 18005KT 9SM FEW020 20/10 A2992")
        ' With the cap at 10, the last layer is a cirrus layer above 20000 ft.
        Assert.True(w.Clouds.Length >= 2 AndAlso w.Clouds(w.Clouds.Length - 1).BaseAltitudeFT > 20000)
        ' Puts back the values these cases changed, which the comment above gives as the default
        ' file's values, for the other tests.
        o.SetOption("FogLayerGeneration", True)
        o.SetOption("CirrusCloudGenerationPercent", "50")
        o.SetOption("MaximumCloudLayers", "5")
    End Sub

    <Fact>
    Public Sub ASE_WxData_SaveOpenWxFile_AndRefreshDownloads()
        Dim appData As String = Prepare()
        Dim srv As WxServer.WxServer = StartServer()
        Try
            Assert.True(ASA_WxDownload.Download_Global_Wx())
            Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".wx")
            ' Writes all the stored weather to a temp .wx file, read back further down.
            ASA_FilesDB.Save_Weather_File(file)
            Assert.True(IO.File.Exists(file))
            Dim sea As String = Weather.GetPointData("KSEA").SourceStrings.METAR

            ' Other weather stored, then the file opened: automatic downloads off, its weather back.
            Assert.True(ASA_WxDownload.Download_Global_Wx(New Date(2025, 1, 20), "6"))
            Assert.Equal(0.5F, Weather.GetPointData("KSEA").VisibilitySM)
            ASA_Data.ASAOptions.SetOption("AutomaticDownloads", True)
            ' Loading the file turns automatic downloads off and puts KSEA's saved METAR back.
            Assert.True(ASA_FilesDB.Load_Weather_File(file))
            Assert.False(CBool(ASA_Data.ASAOptions("AutomaticDownloads")))
            Assert.Equal(sea, Weather.GetPointData("KSEA").SourceStrings.METAR)
            ' A file that does not exist makes Load_Weather_File give False.
            Assert.False(ASA_FilesDB.Load_Weather_File(file & ".none"))

            ' Refresh with automatic downloads on: the download thread fetches again at once.
            ASA_Data.ASAOptions.SetOption("AutomaticDownloads", True)
            ' Marks a download as just done, so the refetch the test waits for below has to come
            ' from the refresh.
            ASA_WxDownload.lastcomptime = Now
            ' The download thread is started only if no earlier test started it.
            If ASA_Data.dlt Is Nothing Then ASA_Engine.Start_DownloadThread()
            ASA_Synthesis.RefreshWx(False)
            ' RefreshWx marks the stored METAR with "RMK REFRESH" at once, before the thread
            ' fetches again.
            Assert.EndsWith("RMK REFRESH", Weather.GetPointData("KSEA").SourceStrings.METAR)
            Dim t As Date = Now.AddSeconds(20)
            ' Polls every 200 ms for up to 20 seconds until the marker is gone; the fetched METAR
            ' then equals the saved one, and ForceDownload has been cleared.
            Do While Weather.GetPointData("KSEA").SourceStrings.METAR.EndsWith("RMK REFRESH") And Now < t
                Threading.Thread.Sleep(200)
            Loop
            Assert.Equal(sea, Weather.GetPointData("KSEA").SourceStrings.METAR)
            Assert.False(ASA_Data.ForceDownload)
        Finally
            ' Automatic downloads are turned off in Finally, so the download thread does not keep
            ' fetching for later tests.
            ASA_Data.ASAOptions.SetOption("AutomaticDownloads", False)
            srv.Stop()
        End Try
    End Sub

    ''' <summary>A control's Friend/Private member (WithEvents controls are properties).</summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim f As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        ' Looks for a property first, since WithEvents controls are properties, and then for a
        ' field; if neither exists, GetField gives Nothing and the call throws.
        Dim p As PropertyInfo = o.GetType().GetProperty(name, f)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, f).GetValue(o)
    End Function

    Private Shared Sub Click(ByVal o As Object, ByVal handler As String)
        ' Invokes the non-public handler with the control itself as sender.
        o.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, {o, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ASE_WxData_HistoryDownloadScreen_OfflineOnlineAndRefusedRows()
        Dim appData As String = Prepare()
        Dim srv As WxServer.WxServer = StartServer()
        ' The titles list is written by the closer thread and read by the test, so it is guarded
        ' by SyncLock; setting closing to False ends the loop.
        Dim titles As New List(Of String)
        Dim closing As Boolean = True
        ' Answers the screen's message boxes with OK after a second, as a user reads them, noting
        ' their titles: the modal ones on this thread and on its download thread.
        Dim closer As New Threading.Thread(Sub()
                                               ' The thread is a background thread, so it cannot
                                               ' keep the process alive; exceptions are swallowed
                                               ' because a form can close while the loop is going
                                               ' through it.
                                               Do While closing
                                                   Try
                                                       For Each f As PeldaTo.HiFi_Util_Msg In Application.OpenForms.OfType(Of PeldaTo.HiFi_Util_Msg)().ToArray()
                                                           ' Only visible OK-only boxes that have a handle are
                                                           ' answered; each title is noted once, and
                                                           ' BeginInvoke closes the box on its own thread.
                                                           If f.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkOnly AndAlso f.IsHandleCreated AndAlso f.Visible Then
                                                               SyncLock titles
                                                                   If Not titles.Contains(f.Title) Then titles.Add(f.Title)
                                                               End SyncLock
                                                               Threading.Thread.Sleep(1000)
                                                               f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                                           End If
                                                       Next
                                                   Catch ex As Exception
                                                   End Try
                                                   Threading.Thread.Sleep(100)
                                               Loop
                                           End Sub) With {.IsBackground = True}
        closer.Start()
        Dim dc As New Download_Control
        Try
            dc.ConfigureDownloadScreen()
            Dim grid As DataGridView = CType(Member(dc, "dgDownload"), DataGridView)
            Dim wxFolder As String = appData & "/Weather/"
            ' Files left by an earlier run are deleted, so the checks below read only files this
            ' download wrote.
            For Each f As String In {"2025-01-20_06Z.wx", "2025-07-15_18Z.wx"}
                If File.Exists(wxFolder & f) Then File.Delete(wxFolder & f)
            Next

            ' Refused rows: before 2007, and an empty date; nothing is downloaded.
            grid.Item(0, 0).Value = New Date(2006, 5, 1)
            Click(dc, "btn_Download_Click")
            grid.Item(0, 0).Value = Nothing
            Click(dc, "btn_Download_Click")
            ' Two refusals give one title, because a title is noted only once; no download thread
            ' is made.
            Assert.Equal({"Invalid Date/Time selected"}, titles.ToArray())
            Assert.Null(Member(dc, "ManualDownloadThread"))

            ' Offline history: two rows, each downloaded and saved as Weather\yyyy-MM-dd_HHZ.wx.
            CType(Member(dc, "RadioButton2"), RadioButton).Checked = True
            ' A second row is added; column 0 holds the date and column 1 the time.
            Click(dc, "btn_add_row_Click")
            grid.Item(0, 0).Value = New Date(2025, 1, 20)
            grid.Item(1, 0).Value = "06:00"
            grid.Item(0, 1).Value = New Date(2025, 7, 15)
            grid.Item(1, 1).Value = "18:00"
            ' Automatic downloads are turned on so the test can see the offline download turn them
            ' off.
            ASA_Data.ASAOptions.SetOption("AutomaticDownloads", True)
            Click(dc, "btn_Download_Click")
            Dim worker As Threading.Thread = CType(Member(dc, "ManualDownloadThread"), Threading.Thread)
            Dim t As Date = Now.AddSeconds(60)
            ' Polls for up to 60 seconds with DoEvents, which lets the modal boxes on this thread
            ' be shown and answered.
            Do While worker.IsAlive And Now < t
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            Assert.False(worker.IsAlive)
            Assert.Contains("Historical Date/Time Activated", titles)
            ' Once that message is answered, the wait box is closed.
            Dim waitBox As Func(Of Boolean) = Function() Application.OpenForms.OfType(Of PeldaTo.HiFi_Util_Msg)().Any(Function(f) f.Title = "Please Wait" And f.Visible)
            t = Now.AddSeconds(3)
            Do While waitBox() And Now < t
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            Assert.False(waitBox())
            ' The files are read back through LoadFileBinaryCompressed_Bytearr; 200553Z is the
            ' 20th at 05:53Z, the report for the 06Z file.
            Assert.Contains("KSEA 200553Z", Text.Encoding.UTF8.GetString(ASA_WxDownload.LoadFileBinaryCompressed_Bytearr(wxFolder & "2025-01-20_06Z.wx")))
            Assert.Contains("KSEA 151753Z", Text.Encoding.UTF8.GetString(ASA_WxDownload.LoadFileBinaryCompressed_Bytearr(wxFolder & "2025-07-15_18Z.wx")))
            Assert.False(CBool(ASA_Data.ASAOptions("AutomaticDownloads")))
            ' The weather in use afterwards is that of the last row.
            Assert.StartsWith("KSEA 151753Z", Weather.GetPointData("KSEA").SourceStrings.METAR)

            ' Online history: the date/hour/minute become the time offset; automatic downloads
            ' fetch that hour's weather.
            If ASA_Data.dlt Is Nothing Then ASA_Engine.Start_DownloadThread()
            ' Date, hour "06" and minute "30" set a time of 2025-01-20 06:30.
            CType(Member(dc, "DateTimePicker1"), DateTimePicker).Value = New Date(2025, 1, 20)
            CType(Member(dc, "ComboBox1"), ComboBox).SelectedItem = "06"
            CType(Member(dc, "ComboBox2"), ComboBox).SelectedItem = "30"
            Click(dc, "HiFiButton1_Click")
            ' The modifier is the number of minutes from now in UTC to that time; the ±2 allows
            ' for the clock moving between the click and this line.
            Assert.InRange(ASA_Data.ActiveDateTime_Modifier - DateDiff(DateInterval.Minute, Now.ToUniversalTime, New Date(2025, 1, 20, 6, 30, 0)), -2, 2)
            Assert.True(CBool(ASA_Data.ASAOptions("AutomaticDownloads")))
            t = Now.AddSeconds(20)
            ' Waits up to 20 seconds for the download thread to fetch that hour's KSEA report.
            Do While Not Weather.GetPointData("KSEA").SourceStrings.METAR.StartsWith("KSEA 200553Z") And Now < t
                Threading.Thread.Sleep(100)
            Loop
            Assert.StartsWith("KSEA 200553Z", Weather.GetPointData("KSEA").SourceStrings.METAR)
        Finally
            ' Cleanup stops the closer loop, resets the options and time offset, and stops the
            ' server.
            closing = False
            ASA_Data.ASAOptions.SetOption("AutomaticDownloads", False)
            ASA_Data.ActiveDateTime_Modifier = 0
            dc.Dispose()
            srv.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ASE_WxData_HistoryDownloadScreen_DatePickedInTheGrid()
        Dim host As New Form
        Dim dc As New Download_Control
        ' The control is hosted on a shown form, so the grid has a handle and can start an edit.
        host.Controls.Add(dc)
        host.Show()
        Try
            dc.ConfigureDownloadScreen()
            Dim grid As DataGridView = CType(Member(dc, "dgDownload"), DataGridView)
            grid.CurrentCell = grid.Item(0, 0)
            ' Editing a date cell gives the calendar editing control.
            Assert.True(grid.BeginEdit(True))
            Dim cal As PeldaTo.HiFi_CalendarEditingControl = Assert.IsType(Of PeldaTo.HiFi_CalendarEditingControl)(grid.EditingControl)
            ' An empty cell starts the calendar at today's UTC date.
            Assert.Equal(Now.ToUniversalTime.Date, cal.Value.Date)
            cal.Value = New Date(2025, 7, 15)
            ' EndEdit writes the calendar's value into the cell.
            Assert.True(grid.EndEdit())
            Assert.Equal(New Date(2025, 7, 15), CDate(grid.Item(0, 0).Value))
        Finally
            host.Close()
        End Try
    End Sub
End Class

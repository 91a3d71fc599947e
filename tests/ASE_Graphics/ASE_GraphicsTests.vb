Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports ASE
Imports PeldaTo
Imports WorldData

''' <summary>
''' The graphics snapshots screen on a shown form, as Main_UI holds it, behind the licence check:
''' captures of a simulator folder the test makes, install and auto-select, and extended integration
''' with the stand-in graphics add-on (stubs/GraphicsAddon).
''' </summary>
<Collection("ASE")>
Public Class ASE_GraphicsTests
    ''' <summary>
    ''' Reflection flags covering shared and instance members, public or not, so the tests can reach
    ''' the screen's designer controls and the private shared fields of ASA_Data.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' Reads a control (or any property) by name from the screen and casts it to T; GetProperty
    ''' returns Nothing for an unknown name, so a misspelt name fails here with a
    ''' NullReferenceException.
    ''' </summary>
    Private Shared Function Ctl(Of T)(ByVal o As Object, ByVal name As String) As T
        Return CType(o.GetType().GetProperty(name, Flags).GetValue(o), T)
    End Function

    ''' <summary>
    ''' PerformClick runs the handler synchronously; if it opens a modal dialog the call returns
    ''' only once that dialog closes, which is why the Answer timer is started before the click.
    ''' DoEvents then drains the messages the handler queued.
    ''' </summary>
    Private Shared Sub Click(ByVal o As Object, ByVal name As String)
        Ctl(Of Button)(o, name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reads a shared field of ASA_Data; Nothing is passed as the target because the field is
    ''' static.
    ''' </summary>
    Private Shared Function Data(ByVal name As String) As Object
        Return GetType(ASA_Data).GetField(name, Flags).GetValue(Nothing)
    End Function

    ''' <summary>
    ''' Writes a shared field of ASA_Data, including private ones that have no public setter.
    ''' </summary>
    Private Shared Sub SetData(ByVal name As String, ByVal value As Object)
        GetType(ASA_Data).GetField(name, Flags).SetValue(Nothing, value)
    End Sub

    ''' <summary>
    ''' Answers each program dialog in turn: "title|button[|name text][|combo item]"; the titles
    ''' answered are kept in seen.
    ''' </summary>
    Private Shared Function Answer(ByVal seen As List(Of String), ParamArray answers() As String) As Timer
        ' Answers are consumed strictly in order: only the head of the queue is matched against
        ' open dialogs, so a second dialog with the same title gets the second answer.
        Dim q As New Queue(Of String)(answers)
        ' A forms timer ticks on the UI thread, and it keeps ticking inside a modal dialog's
        ' message loop, so it can answer dialogs that block the test thread. Disposing it, which
        ' the callers do through Using, stops the answering.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   ' Hidden forms are skipped because a dialog is created before
                                   ' it is shown; once the queue is empty nothing more is touched.
                                   If q.Count = 0 OrElse Not f.Visible Then Continue For
                                   ' Fields are title, button name, optional text and optional
                                   ' combo item; for example "Take Snapshot|btn_OK||Stormy" splits
                                   ' into four parts with an empty third, so no text is typed and
                                   ' "Stormy" is selected.
                                   Dim a() As String = q.Peek().Split("|"c)
                                   ' Message dialogs carry their heading in Title rather than in
                                   ' the window caption, so the title is read by form type.
                                   Dim title As String = If(TypeOf f Is HiFi_Util_Msg, CType(f, HiFi_Util_Msg).Title, f.Text)
                                   If title <> a(0) Then Continue For
                                   q.Dequeue()
                                   seen.Add(title)
                                   ' The text box differs by dialog: the message dialog's name
                                   ' box, or the set-count box on any other form (the
                                   ' extended-integration dialog takes "2" there).
                                   If a.Length > 2 AndAlso a(2) <> "" Then f.Controls.Find(IIf(TypeOf f Is HiFi_Util_Msg, "txt_NewName", "txt_NumberofSets"), True)(0).Text = a(2)
                                   If a.Length > 3 Then CType(f.Controls.Find("cbo_selection", True)(0), ComboBox).SelectedItem = a(3)
                                   ' Clicked after this tick: a dialog the click shows must not hold the timer.
                                   Dim b As Button = CType(f.Controls.Find(a(1), True)(0), Button)
                                   f.BeginInvoke(New Action(AddressOf b.PerformClick))
                                   ' At most one dialog is answered per tick, so a follow-up
                                   ' dialog is answered no sooner than the next tick, 100 ms
                                   ' later.
                                   Exit For
                               Next
                           End Sub
        t.Start()
        ' Returned already running so that it is live before the click that opens the first
        ' dialog.
        Return t
    End Function

    ''' <summary>
    ''' Writes a text file with a .bmp name; only its text is compared later, so the textures need
    ''' no real image data. sim must end in a separator.
    ''' </summary>
    Private Shared Sub Texture(ByVal sim As String, ByVal name As String, ByVal text As String)
        Directory.CreateDirectory(sim & "Texture")
        File.WriteAllText(sim & "Texture/" & name, text)
    End Sub

    ''' <summary>
    ''' A simulator folder with weather textures, the program's folders, options and snapshot data
    ''' files as the start makes them, and the graphics screen as ASA_Engine.LoadGraphicsControl
    ''' builds it, on a shown form.
    ''' </summary>
    Private Shared Function Start(ByRef host As Form, ByRef sim As String) As Graphics_Control
        ProgramFolder.Prepare()
        ' A fresh folder for each run keeps captures from other tests out; the trailing "/" is
        ' required because every later path is built by plain concatenation.
        sim = Path.Combine(Path.GetTempPath(), "ase_gfx_" & Guid.NewGuid().ToString("N")) & "/"
        Texture(sim, "cloud1.bmp", "cloud one")
        Texture(sim, "sky.bmp", "sky")
        ' haze.bmp is written as well, but the capture test asserts that it does not end up in the
        ' snapshot while cloud1.bmp and sky.bmp do.
        Texture(sim, "haze.bmp", "haze")
        ' All three simulator path values under the program's key are written before path loading
        ' runs, so it starts from the temporary folder.
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\DraroFen\ASE")
            For Each v As String In {"FSXPath", "FSXAppDataPath", "FSXMyDocsPath"}
                k.SetValue(v, sim)
            Next
        End Using
        ASA_Data.autoScaleSize = 1
        ASA_Paths.LoadASAPathInfo()
        ASA_Data.fsVersion = "FSX"
        ASA_Data.currOptionsFile = "FSXOptions"
        ' These fields are set again after LoadASAPathInfo so that snapshots land in sim &
        ' "Snapshots", where the tests read them.
        SetData("FSXPath", sim)
        SetData("FSXAppDataPath", sim)
        SetData("ASASnapshotPath", sim & "Snapshots")
        ' The program's data folder is read only after the paths are loaded; the config, options
        ' and snapshot records all live under it.
        Dim appData As String = CStr(Data("ASAAppData"))
        ASA_Paths.CreateDefaultConfigFile()
        ASA_Paths.CreateDefaultOptionsFile("FSXOptions")
        ASA_Data.ASAOptions = New ASA_Options(appData & "\Options\", appData & "\ASE.cfg")
        ' Removing the snapshot record folder keeps an installed snapshot from an earlier test out
        ' of this one before CheckCaptureFiles runs.
        If Directory.Exists(appData & "/Snapshot") Then Directory.Delete(appData & "/Snapshot", True)
        ASA_Paths.CheckCaptureFiles()
        Dim g As New Graphics_Control
        ' The screen is placed in the shared ASA_Data slot that Finish clears again.
        ASA_Data.mGraphics = g
        host = New Form With {.Width = 1000, .Height = 700}
        host.Controls.Add(g)
        ' The form is shown before LoadGraphicsControl so that the control has a handle and is
        ' visible when it loads.
        host.Show()
        g.LoadGraphicsControl()
        Application.DoEvents()
        Return g
    End Function

    ''' <summary>
    ''' Only the shared slot and the form are released; the temporary simulator folder and the
    ''' registry values remain.
    ''' </summary>
    Private Shared Sub Finish(ByVal host As Form)
        ASA_Data.mGraphics = Nothing
        host.Close()
    End Sub

    ''' <summary>
    ''' Tree nodes are keyed by name, and the searches use snapshot and category names ("Evening",
    ''' "Stormy"); Find searches every level, and FirstOrDefault gives Nothing when no node exists.
    ''' </summary>
    Private Shared Function Node(ByVal g As Graphics_Control, ByVal name As String) As TreeNode
        Return Ctl(Of TreeView)(g, "tv_capture").Nodes.Find(name, True).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Pumps messages every 20 ms for up to 60 s and returns quietly on timeout, leaving the
    ''' assertions that follow to report the failure.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal cond As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(60)
        Do Until cond() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub ASE_Graphics_Capture_TakeScreenshotReassignDelete()
        Dim host As Form = Nothing, sim As String = Nothing
        Dim g As Graphics_Control = Start(host, sim)
        Dim seen As New List(Of String)
        Try
            ' First dialog: name "Evening"; second: category "Stormy". The node can appear after
            ' the click returns, so the test waits for it inside the Using block while the timer
            ' is still alive.
            Using Answer(seen, "Take Snapshot|btn_OK|Evening", "Take Snapshot|btn_OK||Stormy")
                Click(g, "btn_capture")
                WaitFor(Function() Node(g, "Evening") IsNot Nothing)
            End Using
            Dim snap As String = sim & "Snapshots/Evening/"
            Assert.Equal("cloud one", File.ReadAllText(snap & "Texture/cloud1.bmp"))
            Assert.Equal("sky", File.ReadAllText(snap & "Texture/sky.bmp"))
            Assert.False(File.Exists(snap & "Texture/haze.bmp"))
            Assert.Equal("Stormy", DraroFen_INIFile.ReadIni(snap & "snapshot.cfg", "Snapshot Config", "WxInf"))
            ' Auto-select was never ticked, so the capture records False.
            Assert.Equal("False", DraroFen_INIFile.ReadIni(snap & "snapshot.cfg", "Snapshot Config", "WxInfAutoSelect"))
            ' A category node's text carries the count of snapshots it holds.
            Assert.Equal("Stormy (1 Snapshot)", Node(g, "Stormy").Text)
            Assert.Same(Node(g, "Evening"), Ctl(Of TreeView)(g, "tv_capture").SelectedNode)

            ' The screenshot is saved beside the capture and shown.
            Click(g, "btn_screenshot")
            ' The file is opened as a stream and disposed at the end of Using, so it is not left
            ' open; its size equals the primary screen's full bounds.
            Using fs As New FileStream(snap & "Screenshot.bmp", FileMode.Open), b As New Bitmap(fs)
                Assert.Equal(Screen.PrimaryScreen.Bounds.Size, b.Size)
            End Using
            Assert.NotNull(Ctl(Of PictureBox)(g, "pic_screenshot").Image)

            ' Auto-select ticked, then a new category: the flag is kept.
            Ctl(Of CheckBox)(g, "chk_autoselect").Checked = True
            ' With auto-select ticked before the reassign, both the new category and the True flag
            ' are written in one step.
            Using Answer(seen, "Reassign Weather Influence|btn_OK||Clear")
                Click(g, "btn_reassign_wxinf")
            End Using
            Assert.Equal("Clear", DraroFen_INIFile.ReadIni(snap & "snapshot.cfg", "Snapshot Config", "WxInf"))
            Assert.Equal("True", DraroFen_INIFile.ReadIni(snap & "snapshot.cfg", "Snapshot Config", "WxInfAutoSelect"))
            Assert.Equal("Clear", Node(g, "Evening").Parent.Name)
            ' The emptied category node stays in the tree, now with a zero count.
            Assert.Equal("Stormy (0 Snapshots)", Node(g, "Stormy").Text)

            ' Delete: declined keeps it, confirmed removes folder and node.
            Ctl(Of TreeView)(g, "tv_capture").SelectedNode = Node(g, "Evening")
            Using Answer(seen, "Delete Snapshot|btn_Cancel")
                Click(g, "btn_delete_capture")
            End Using
            Assert.True(Directory.Exists(snap))
            Using Answer(seen, "Delete Snapshot|btn_OK")
                Click(g, "btn_delete_capture")
            End Using
            Assert.False(Directory.Exists(snap))
            Assert.Null(Node(g, "Evening"))
            ' Five answered dialogs: two during capture, one for the reassign, two for the
            ' deletes.
            Assert.Equal(5, seen.Count)
        Finally
            Finish(host)
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Graphics_ReassignAfterDelete_WritesTheInstalledSnapshot()
        Dim host As Form = Nothing, sim As String = Nothing
        Dim g As Graphics_Control = Start(host, sim)
        Dim seen As New List(Of String)
        Try
            ' Two captures in the same category made without any dialogs; their cloud1.bmp holds
            ' their own names.
            Silent(sim, "Kept", "Stormy")
            Silent(sim, "Gone", "Stormy")
            Ctl(Of TreeView)(g, "tv_capture").SelectedNode = Node(g, "Kept")
            ' Unticked, so the reassign that follows writes False.
            Ctl(Of CheckBox)(g, "chk_autoselect").Checked = False
            Click(g, "btn_install_capture")
            Ctl(Of TreeView)(g, "tv_capture").SelectedNode = Node(g, "Gone")
            ' Both answers are queued on one timer: the delete is answered first and the reassign
            ' dialog later, after the screen has reloaded.
            Using Answer(seen, "Delete Snapshot|btn_OK", "Reassign Weather Influence|btn_OK||Clear")
                Click(g, "btn_delete_capture")
                ' The reloaded screen holds the installed snapshot, which cannot be deleted.
                Assert.False(Ctl(Of Button)(g, "btn_delete_capture").Enabled)
                Click(g, "btn_reassign_wxinf")
            End Using
            Assert.Equal("Clear", DraroFen_INIFile.ReadIni(sim & "Snapshots/Kept/snapshot.cfg", "Snapshot Config", "WxInf"))
            Assert.Equal("False", DraroFen_INIFile.ReadIni(sim & "Snapshots/Kept/snapshot.cfg", "Snapshot Config", "WxInfAutoSelect"))
            ' Exactly two dialogs, so the reassign on "Kept" opened no further message.
            Assert.Equal(2, seen.Count)
        Finally
            Finish(host)
        End Try
    End Sub

    ''' <summary>A capture taken as extended integration takes it, after the textures are set.</summary>
    Private Shared Sub Silent(ByVal sim As String, ByVal name As String, ByVal category As String)
        Texture(sim, "cloud1.bmp", name)
        ASA_Graphics_Capture.mSilentCategory = category
        ASA_Graphics_Capture.mSilentName = name
        ASA_Graphics_Capture.CaptureCurrentFSFiles()
        ASA_Graphics_Capture.CaptureTimerCode()
        ASA_Graphics_Capture.mSilentCategory = Nothing
    End Sub

    ''' <summary>The same weather at two stations either side of the aircraft.</summary>
    Private Shared Sub WeatherAtAircraft(ByVal thunder As Boolean, ByVal coverage As Byte)
        For Each id As String In {"YGFX", "YGFY"}
            Station.AddOrUpdateStation(New Station.StationStruct With {.ICAOID = id, .Latitude = -30.0F, .Longitude = If(id = "YGFX", 140.0F, 140.5F), .Name = id, .StationType = Station.StationTypes.Airport})
            Dim wx As New Weather.WeatherType With {.ICAOID = id, .AltimeterQNH = 1013, .VisibilitySM = 10, .LastSourceUpdate = Now, .ThunderStorms = thunder}
            ReDim wx.Layers(11)
            ' Twelve layers, 3000 ft apart; temperature falls by 2 per layer, so the top layer, at
            ' 33000 ft, is 15 - 22 = -7 with a dewpoint of -17.
            For i As Integer = 0 To 11
                wx.Layers(i) = New Weather.LayerType With {.AltitudeFT = i * 3000, .DirectionT = 180, .SpeedKT = 10, .Temperature = 15 - 2 * i, .Dewpoint = 5 - 2 * i}
            Next
            wx.Clouds = {New Weather.CloudType With {.BaseAltitudeFT = 4000, .ThicknessFT = 2000, .TypeCloud = 9, .Coverage = coverage}}
            wx.SourceStrings.METAR = id & " 151200Z 18010KT 10SM 15/05 Q1013"
            Weather.SetPointData(wx)
        Next
        ' The aircraft position is set through the private shared fields, as doubles.
        SetData("FS_Latitude", -30.0)
        SetData("FS_Longitude", 140.2)
    End Sub

    <Fact>
    Public Sub ASE_Graphics_Install_SelectedAndAutoSelectByWeather()
        Dim host As Form = Nothing, sim As String = Nothing
        Dim g As Graphics_Control = Start(host, sim)
        Dim appData As String = CStr(Data("ASAAppData"))
        Try
            Silent(sim, "StormA", "Stormy")
            Silent(sim, "ClearA", "Clear")
            ' Plain is captured as Universal, then its config is rewritten to Stormy with
            ' auto-select off: a Stormy snapshot that auto-select has to pass over.
            Silent(sim, "Plain", "Universal")
            PeldaTo.DraroFen_INIFile.WriteIni(sim & "Snapshots/Plain/snapshot.cfg", {"[Snapshot Config]", "WxInf=Stormy", "WxInfAutoSelect=False"})
            ' The simulator's own texture is changed after the captures so that every install
            ' visibly replaces it.
            Texture(sim, "cloud1.bmp", "flying")
            ' Reloaded so that the tree holds the three captures made outside the screen.
            g.LoadGraphicsControl()

            ' Install the selected one: its files replace the simulator's.
            Ctl(Of TreeView)(g, "tv_capture").SelectedNode = Node(g, "StormA")
            Click(g, "btn_install_capture")
            Assert.Equal("StormA", File.ReadAllText(sim & "Texture/cloud1.bmp"))
            ' The record keeps one installed snapshot per simulator version; the other version's
            ' entry stays "None".
            Assert.Equal("StormA", DraroFen_INIFile.ReadIni(appData & "/Snapshot/snapshots.cfg", "Snapshot Config", "InstalledSnapshotFSX"))
            Assert.Equal("None", DraroFen_INIFile.ReadIni(appData & "/Snapshot/snapshots.cfg", "Snapshot Config", "InstalledSnapshotFS9"))
            Assert.Equal("StormA", Ctl(Of Label)(g, "lbl_installed_capture").Text)
            Assert.True(File.Exists(appData & "/SnapshotInstall_Log.txt"))

            ' Auto-select: clear sky at the aircraft installs the auto-select Clear capture; a
            ' thunderstorm the Stormy one (not Plain, whose auto-select is off).
            WeatherAtAircraft(False, 1)
            ' With no name given, the capture is chosen from the weather at the aircraft: coverage
            ' 1 without thunder picks ClearA, while coverage 6 with thunder picks StormA.
            ASA_Graphics_Capture.InstallCapture(Nothing)
            Assert.Equal("ClearA", File.ReadAllText(sim & "Texture/cloud1.bmp"))
            WeatherAtAircraft(True, 6)
            ASA_Graphics_Capture.InstallCapture(Nothing)
            Assert.Equal("StormA", File.ReadAllText(sim & "Texture/cloud1.bmp"))
            Assert.Equal("StormA", DraroFen_INIFile.ReadIni(appData & "/Snapshot/snapshots.cfg", "Snapshot Config", "InstalledSnapshotFSX"))

            ' A missing capture leaves the installed one.
            Ctl(Of TreeView)(g, "tv_capture").SelectedNode = Node(g, "ClearA")
            ' The selected capture's folder is removed before the install, so the install has
            ' nothing to copy and the label keeps StormA.
            Directory.Delete(sim & "Snapshots/ClearA", True)
            Click(g, "btn_install_capture")
            Assert.Equal("StormA", Ctl(Of Label)(g, "lbl_installed_capture").Text)
        Finally
            Finish(host)
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Graphics_ExtendedIntegration_GeneratesSetsWithTheAddon()
        Dim host As Form = Nothing, sim As String = Nothing
        Dim g As Graphics_Control = Start(host, sim)
        Dim appData As String = CStr(Data("ASAAppData"))
        Dim seen As New List(Of String)
        Try
            ' Not installed: the code's message, and the dialog stays for Cancel.
            Registry.CurrentUser.DeleteSubKeyTree("Software\HiFi\XGraphics", False)
            ' The dialog is accepted, the not-found message is dismissed, and the same dialog,
            ' shown again, is cancelled.
            Using Answer(seen, "Extended Integration|btn_Ok", "XGraphics was not found|btn_OK", "Extended Integration|btn_Cancel")
                Click(g, "btn_Extended")
            End Using
            Assert.Equal({"Extended Integration", "XGraphics was not found", "Extended Integration"}, seen.ToArray())

            ' The stand-in installed as the FSX add-on: two sets, each from a run of it.
            Dim xg As String = sim & "XG/"
            Directory.CreateDirectory(xg)
            ' The engine executable is copied from the test output folder into the install path
            ' that the registry names next.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XGraphicsEngine.exe"), xg & "XGraphicsEngine.exe")
            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\HiFi\XGraphics")
                k.SetValue("Install_Path", xg)
                k.SetValue("Sim_Path", sim)
                k.SetValue("FSX_AppData_Path", sim)
            End Using
            ' The set counter file is removed so that counting starts afresh; File.Delete does not
            ' throw when the file is missing.
            File.Delete(appData & "/ei_ctr2.dat")
            seen.Clear()
            ' "2" goes into the set-count box of the extended-integration dialog, asking for two
            ' sets.
            Using Answer(seen, "Extended Integration|btn_Ok|2", "Processing Complete!|btn_OK")
                Click(g, "btn_Extended")
            End Using
            Assert.Equal({"Extended Integration", "Processing Complete!"}, seen.ToArray())
            Dim one As String = sim & "Snapshots/AutoSnapshot1/", two As String = sim & "Snapshots/AutoSnapshot2/"
            ' The first set is Universal; the second is Clear with auto-select on.
            Assert.Equal("Universal", DraroFen_INIFile.ReadIni(one & "snapshot.cfg", "Snapshot Config", "WxInf"))
            Assert.Equal("Clear", DraroFen_INIFile.ReadIni(two & "snapshot.cfg", "Snapshot Config", "WxInf"))
            Assert.Equal("True", DraroFen_INIFile.ReadIni(two & "snapshot.cfg", "Snapshot Config", "WxInfAutoSelect"))
            For Each f As String In {"cloud1.bmp", "cloud2.bmp", "sky.bmp"}
                ' Each run of the engine produces different textures, so the two sets must differ
                ' file by file.
                Assert.NotEqual(File.ReadAllBytes(one & "Texture/" & f), File.ReadAllBytes(two & "Texture/" & f))
            Next
            Assert.Contains("AvgCloudCover = 0", File.ReadAllText(sim & "asx-wx-info.dat"))
            ' The counter now holds the number of sets generated.
            Assert.Equal("2", File.ReadAllText(appData & "/ei_ctr2.dat").Trim())
            ' The new sets appear in the tree only after a reload.
            g.LoadGraphicsControl()
            Assert.NotNull(Node(g, "AutoSnapshot2"))
        Finally
            ' The add-on key is removed in Finally so that later tests see the add-on as not
            ' installed.
            Registry.CurrentUser.DeleteSubKeyTree("Software\HiFi\XGraphics", False)
            Finish(host)
        End Try
    End Sub

    ''' <summary>Take Snapshot asks the name, then the weather influence: the list never lies over the name box.</summary>
    <Fact>
    Public Sub ASE_Graphics_Capture_NameBoxSeen()
        Dim host As Form = Nothing, sim As String = Nothing
        Dim g As Graphics_Control = Start(host, sim)
        Dim shown As New List(Of String)
        ' Samples every 20 ms, faster than the 100 ms answer timer, so each dialog state is seen
        ' before it is answered.
        Dim look As New Timer With {.Interval = 20}
        AddHandler look.Tick, Sub()
                                  For Each f As HiFi_Util_Msg In Application.OpenForms.OfType(Of HiFi_Util_Msg)().Where(Function(x) x.Visible)
                                      ' Records, for each visible message dialog, whether the name
                                      ' box and the selection list are visible, as "True,False"
                                      ' and so on.
                                      shown.Add(f.Controls.Find("txt_NewName", True)(0).Visible & "," & f.Controls.Find("cbo_selection", True)(0).Visible)
                                  Next
                              End Sub
        Try
            look.Start()
            Using Answer(New List(Of String), "Take Snapshot|btn_OK|Night", "Take Snapshot|btn_OK||Clear")
                Click(g, "btn_capture")
                WaitFor(Function() Node(g, "Night") IsNot Nothing)
            End Using
            ' Distinct keeps first-seen order: the name box alone first, then the list alone, and
            ' never both visible at once.
            Assert.Equal({"True,False", "False,True"}, shown.Distinct().ToArray())
        Finally
            look.Dispose()
            Finish(host)
        End Try
    End Sub
End Class

Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports ASE
Imports PeldaTo
Imports HiFiSimControls
Imports WorldData

''' <summary>
''' The options screen on a shown form, as Main_UI holds it, behind the licence check: options
''' files, simulator switch, station data editor, thermals, haze texture and direct control switches.
''' </summary>
<Collection("ASE")>
Public Class ASE_OptionsTests
    ''' <summary>
    ''' Builds the options control on a plain host form with throwaway simulator and program
    ''' folders, then drives it through its controls by reflection, answering its message dialogs
    ''' with a timer. Each test then checks what ends up in options files, the config file, ASA_Data
    ''' and the station and weather stores. Start must run first in each test, because it writes
    ''' registry paths, default config and options files and a fresh ASA_Options before the control
    ''' reads them. Ctl, Click, Data and SetData reach members by name with one set of binding
    ''' flags. Each test closes its host in Finally, and some also reset shared ASA_Data fields
    ''' there.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Private Shared Function Ctl(Of T)(ByVal o As Object, ByVal name As String) As T
        ' Only properties are looked up, which reaches controls declared WithEvents. For an
        ' unknown name GetProperty returns Nothing, and the GetValue call throws.
        Return CType(o.GetType().GetProperty(name, Flags).GetValue(o), T)
    End Function

    Private Shared Sub Click(ByVal o As Object, ByVal name As String)
        Ctl(Of Button)(o, name).PerformClick()
        ' Lets queued messages run, including the answering timer, before the test continues.
        Application.DoEvents()
    End Sub

    Private Shared Function Data(ByVal name As String) As Object
        ' Reads a static field of ASA_Data by name, including non-public ones, with Nothing as the
        ' instance.
        Return GetType(ASA_Data).GetField(name, Flags).GetValue(Nothing)
    End Function

    Private Shared Sub SetData(ByVal name As String, ByVal value As Object)
        ' Writes a static field of ASA_Data by name, with Nothing as the instance.
        GetType(ASA_Data).GetField(name, Flags).SetValue(Nothing, value)
    End Sub

    ''' <summary>
    ''' Answers each program dialog in turn: "button" or "button|text for the name box".
    ''' </summary>
    Private Shared Function Answer(ParamArray answers() As String) As Timer
        ' Answers are used in order, one per dialog. Each form is answered only once, tracked in
        ' done, so a dialog still closing on the next tick is not answered twice.
        Dim q As New Queue(Of String)(answers)
        Dim done As New HashSet(Of Form)
        ' A Windows Forms timer ticks on the UI thread, so it runs inside the message loop that a
        ' modal dialog pumps, checking every 100 ms.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If TypeOf f Is HiFi_Util_Msg AndAlso f.Visible AndAlso q.Count > 0 AndAlso done.Add(f) Then
                                       Dim a() As String = q.Dequeue().Split("|"c)
                                       ' "btn_OK|OptTest" types OptTest into the name box before
                                       ' clicking OK.
                                       If a.Length > 1 Then f.Controls.Find("txt_NewName", True)(0).Text = a(1)
                                       ' Find with True searches nested controls. A missing name
                                       ' makes the (0) index throw inside the tick.
                                       CType(f.Controls.Find(a(0), True)(0), Button).PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        ' Returned already started, so a Using block stops and disposes it when the step ends; any
        ' answers still queued are dropped.
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' A simulator folder, the program's folders and default options as the start makes them, and
    ''' the options screen built as ASA_Engine.LoadOptionsControl does, on a shown form.
    ''' </summary>
    Private Shared Function Start(ByRef host As Form) As Options_Control
        ProgramFolder.Prepare()
        ' Each call gets a fresh temp folder. It ends in a slash because the paths below are
        ' joined to it by plain concatenation.
        Dim sim As String = Path.Combine(Path.GetTempPath(), "ase_opt_" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(sim & "Weather")
        ' The folder gets an empty executable and a copy of wxmapping.bin from the output folder's
        ' SimConnectFiles.
        File.WriteAllText(sim & "fsx.exe", "")
        File.Copy(Path.Combine(Application.StartupPath, "SimConnectFiles", "wxmapping.bin"), sim & "Weather/wxmapping.bin")
        ' All three simulator path values point at the temp folder under the current user's key,
        ' before LoadASAPathInfo reads them.
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\DraroFen\ASE")
            For Each v As String In {"FSXPath", "FSXAppDataPath", "FSXMyDocsPath"}
                k.SetValue(v, sim)
            Next
        End Using
        ' The simulator version, the options file name and the startup-choice flag are fixed
        ' before any config is written.
        ASA_Data.autoScaleSize = 1
        ASA_Paths.LoadASAPathInfo()
        ASA_Data.fsVersion = "FSX"
        ASA_Data.currOptionsFile = "FSXOptions"
        ASA_Data.chooseFSVersionatStartup = False
        ' Set after LoadASAPathInfo, so the temp folder is used whatever the loader found.
        SetData("FSXPath", sim)
        Dim appData As String = CStr(Data("ASAAppData"))
        ' Default config and options files are written before ASA_Options reads the options folder
        ' and config file under the program's data folder.
        ASA_Paths.CreateDefaultConfigFile()
        ASA_Paths.CreateDefaultOptionsFile("FSXOptions")
        ASA_Data.ASAOptions = New ASA_Options(appData & "\Options\", appData & "\ASE.cfg")
        If ASA_Data.mMainUI Is Nothing Then ASA_Data.mMainUI = New Main_UI
        Dim o As New Options_Control
        ' The control sits on its own shown 1000 by 600 form, so its controls have handles and can
        ' be clicked.
        host = New Form With {.Width = 1000, .Height = 600}
        host.Controls.Add(o)
        host.Show()
        ' Fills the options file list, the simulator version and the form from the current
        ' options, then pumps messages.
        o.PopOptionsFiles()
        o.GetFSVersion()
        o.Update_Form()
        Application.DoEvents()
        Return o
    End Function

    <Fact>
    Public Sub ASE_Options_OptionsFiles_SaveCancelCreateSwitchDelete()
        Dim host As Form = Nothing
        Dim o As Options_Control = Start(host)
        Dim appData As String = CStr(Data("ASAAppData"))
        Try
            Dim layers As HiFiTrackBar = Ctl(Of HiFiTrackBar)(o, "os_MaximumCloudLayers")
            ' Defaults have 5 cloud layers and nothing unsaved, so save starts disabled.
            Assert.Equal(5, layers.Value)
            Assert.False(Ctl(Of Button)(o, "btn_save").Enabled)
            layers.Value = 3
            Ctl(Of CheckBox)(o, "chk_disable_winds_aloft").Checked = True
            ' The value label follows the trackbar as it changes.
            Assert.Equal("3", Ctl(Of Label)(o, "ol_MaximumCloudLayers").Text)
            Click(o, "btn_save")
            ' A new ASA_Options read from disk shows the values were written: the layer count as
            ' text, the winds flag as a Boolean.
            Dim back As New ASA_Options(appData & "\Options\", appData & "\ASE.cfg")
            Assert.Equal("3", back("MaximumCloudLayers"))
            Assert.Equal(True, back("DisableWindsAloft"))
            ' Saving disables save again until the next change.
            Assert.False(Ctl(Of Button)(o, "btn_save").Enabled)

            ' Cancel puts the saved values back.
            layers.Value = 7
            Click(o, "btn_cancel")
            ' Cancel restores the saved 3 rather than the unsaved 7.
            Assert.Equal(3, layers.Value)

            ' A new options file from the current settings becomes the current one.
            If File.Exists(appData & "\Options\OptTest.cfg") Then File.Delete(appData & "\Options\OptTest.cfg")
            ' The create step shows a name dialog; Answer types OptTest and presses OK.
            Using Answer("btn_OK|OptTest")
                Click(o, "btn_create_new")
            End Using
            Assert.Equal("OptTest", ASA_Data.currOptionsFile)
            Assert.True(File.Exists(appData & "\Options\OptTest.cfg"))
            Dim files As ComboBox = Ctl(Of ComboBox)(o, "cbo_options_files")
            Assert.Contains("OptTest", files.Items.Cast(Of String))
            ' Delete stays disabled for the options file in use.
            Assert.False(Ctl(Of Button)(o, "btn_Delete").Enabled)

            ' Switch back to FSXOptions; then OptTest, no longer in use, can be deleted.
            files.SelectedItem = "FSXOptions"
            ' Loading shows one dialog, answered with OK, and writes the choice to the config
            ' file.
            Using Answer("btn_OK")
                Click(o, "btn_load_options")
            End Using
            Assert.Equal("FSXOptions", ASA_Data.currOptionsFile)
            Assert.Equal("FSXOptions", DraroFen_INIFile.ReadIni(appData & "\ASE.cfg", "ASE Settings", "CurrOptionsFile"))
            Assert.False(Ctl(Of Button)(o, "btn_Delete").Enabled)
            ' After a switch of tab the file in use stays protected.
            Click(o, "btn_cloud_options")
            Assert.False(Ctl(Of Button)(o, "btn_Delete").Enabled)
            files.SelectedItem = "OptTest"
            ' Selecting a file not in use enables Delete.
            Assert.True(Ctl(Of Button)(o, "btn_Delete").Enabled)
            Using Answer("btn_OK")
                Click(o, "btn_Delete")
            End Using
            Assert.False(File.Exists(appData & "\Options\OptTest.cfg"))
            Assert.DoesNotContain("OptTest", files.Items.Cast(Of String))
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Options_SimulatorSwitch_RequestsRestartAndChooseAtStartupIsSaved()
        Dim host As Form = Nothing
        Dim o As Options_Control = Start(host)
        Dim appData As String = CStr(Data("ASAAppData"))
        ' A second simulator folder, with its own three registry values, gives the version combo
        ' somewhere to switch to.
        Dim fs9 As String = Path.Combine(Path.GetTempPath(), "ase_fs9_" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(fs9 & "Weather")
        File.WriteAllText(fs9 & "fs9.exe", "")
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\DraroFen\ASE")
            For Each v As String In {"FS9Path", "FS9AppDataPath", "FS9MyDocsPath"}
                k.SetValue(v, fs9)
            Next
        End Using
        Try
            ' Ticking the box sets the flag at once; saving writes it to the config as the text
            ' True.
            Ctl(Of CheckBox)(o, "chk_chooseFS").Checked = True
            Assert.True(ASA_Data.chooseFSVersionatStartup)
            Click(o, "btn_save")
            Assert.Equal("True", DraroFen_INIFile.ReadIni(appData & "\ASE.cfg", "ASE Settings", "ChooseFSVersionatStartup"))

            ' Choosing the other version takes effect without a save. It sets the restart flag and
            ' writes that version and its default options file name to the config.
            Ctl(Of ComboBox)(o, "cbo_FSVersion").SelectedItem = "FS9"
            Assert.Equal("FS9", ASA_Data.fsVersion)
            Assert.True(ASA_Data.ASARestart)
            Assert.Equal("FS9", DraroFen_INIFile.ReadIni(appData & "\ASE.cfg", "ASE Settings", "fsVersion"))
            Assert.Equal("FS9Options", DraroFen_INIFile.ReadIni(appData & "\ASE.cfg", "ASE Settings", "CurrOptionsFile"))
        Finally
            ' Shared ASA_Data fields are put back and the default config rewritten, so later tests
            ' in the collection start with no restart or shutdown pending.
            ASA_Data.fsVersion = "FSX"
            ASA_Data.currOptionsFile = "FSXOptions"
            ASA_Data.chooseFSVersionatStartup = False
            ASA_Data.ASARestart = False
            ASA_Data.ForceShutDown = False
            SetData("ASA_ShuttingDown", False)
            ASA_Paths.CreateDefaultConfigFile()
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Options_Thermals_CreateDeleteClearSaveLoad()
        Dim host As Form = Nothing
        Dim o As Options_Control = Start(host)
        Dim appData As String = CStr(Data("ASAAppData"))
        ' Removed so the thermal list starts empty when Load_Thermal_File reads it.
        If File.Exists(appData & "\Thermals.dat") Then File.Delete(appData & "\Thermals.dat")
        Try
            o.Load_Thermal_File()
            Click(o, "btn_thermals")
            Dim grid As DataGridView = Ctl(Of DataGridView)(o, "DataGridViewThermals")
            ' New thermals are taken at the aircraft position from these ASA_Data fields; the
            ' second differs only in latitude, 48.0.
            SetData("FS_Latitude", 47.5)
            SetData("FS_Longitude", -122.3)
            SetData("FS_GroundAltitude", 400.0)
            Click(o, "btn_Create_New_Thermal")
            SetData("FS_Latitude", 48.0)
            Click(o, "btn_Create_New_Thermal")
            Assert.Equal(2, grid.Rows.Count)
            grid.ClearSelection()
            ' A selected cell in row 0 marks the 47.5 thermal for deletion.
            grid.Rows(0).Cells(2).Selected = True
            Click(o, "btn_Delete_Selected_Thermals")
            Assert.Equal(1, grid.Rows.Count)
            Click(o, "btn_Save_Thermal_Edits")
            ' Saving leaves one thermal in Weather.ThermalData at latitude 48.0. The test expects
            ' 1000 fpm and a base of 900, with the ground at 400.
            Assert.Equal(1, Weather.ThermalData.Length)
            Assert.Equal(48.0F, Weather.ThermalData(0).Lat)
            Assert.Equal(1000, Weather.ThermalData(0).FPM)
            Assert.Equal(900, Weather.ThermalData(0).BaseAlt)

            ' Cleared but not saved: cancel reads the thermal file again.
            Click(o, "btn_Clear_All_Thermals")
            Assert.Equal(0, grid.Rows.Count)
            Click(o, "but_Cancel_Thermal_Edits")
            Assert.Equal(1, grid.Rows.Count)
            ' The reread row has the longitude -122.3 set before the thermals were created.
            Assert.Equal(-122.3F, CSng(grid.Rows(0).Cells(1).Value))
        Finally
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Options_HazeTextureAndDirectControls_ReachWhatTheySet()
        Dim host As Form = Nothing
        Dim o As Options_Control = Start(host)
        Dim appData As String = CStr(Data("ASAAppData"))
        ' The haze texture sits in the Texture folder of the temp simulator folder. Its text
        ' "original" tells the restored file from a replacement.
        Dim tex As String = CStr(Data("FSXPath")) & "Texture/haze.bmp"
        Directory.CreateDirectory(Path.GetDirectoryName(tex))
        File.WriteAllText(tex, "original")
        If File.Exists(appData & "\Snapshot\haze.bmp") Then File.Delete(appData & "\Snapshot\haze.bmp")
        Try
            ' StartedInject is set for the switches below and cleared in Finally.
            ASA_Data.StartedInject = True
            Click(o, "btn_visibility_options")
            Dim haze As CheckBox = Ctl(Of CheckBox)(o, "chk_disable_haze_layer")
            ' Disabling haze answers one dialog and replaces the texture with a bitmap, whose
            ' first two bytes are BM.
            Using Answer("btn_OK")
                haze.Checked = True
            End Using
            Assert.Equal("BM", File.ReadAllText(tex).Substring(0, 2))
            ' Enabling haze again answers one dialog and restores the original content.
            Using Answer("btn_OK")
                haze.Checked = False
            End Using
            Assert.Equal("original", File.ReadAllText(tex))

            ' Direct wind control turns global mode on; off, the smoothing stops direct wind control.
            Dim wind As CheckBox = Ctl(Of CheckBox)(o, "chk_enable_direct_wind_control")
            ' Turning direct wind control on answers one dialog, switches to global mode and
            ' stores the option as True.
            Using Answer("btn_OK")
                wind.Checked = True
            End Using
            Assert.True(ASA_Data.bASASwitchtoGlobal)
            Assert.Equal(True, ASA_Data.ASAOptions("EnableDirectWindControl"))
            ' Turning it off needs no dialog and leaves global mode.
            wind.Checked = False
            Assert.False(ASA_Data.bASASwitchtoGlobal)
            ' With the option off, one smoothing pass clears the live EnableDWC flag.
            ASA_SCAccess.EnableDWC = True
            ASA_Smoothing.DWC_Process()
            Assert.False(ASA_SCAccess.EnableDWC)

            ' Visibility graduation needs direct wind control, which it turns on.
            Dim vis As CheckBox = Ctl(Of CheckBox)(o, "chk_enable_visibility_graduation")
            ' Unticked first, so the following tick is a real change.
            vis.Checked = False
            ' Two dialogs are answered with OK before the checks.
            Using Answer("btn_OK", "btn_OK")
                vis.Checked = True
            End Using
            Assert.True(wind.Checked)
            Assert.True(ASA_Data.bASASwitchtoGlobal)
        Finally
            ASA_Data.StartedInject = False
            ASA_Data.bASASwitchtoGlobal = False
            host.Close()
        End Try
    End Sub
    ''' <summary>A user's edit of a grid cell, as typed.</summary>
    Private Shared Sub Type(ByVal grid As DataGridView, ByVal id As String, ByVal column As String, ByVal text As String)
        ' Makes the cell current, edits it with its text replaced, marks it dirty and commits, so
        ' the grid takes the value through its normal edit path.
        grid.CurrentCell = Row(grid, id).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.NotifyCurrentCellDirty(True)
        grid.EndEdit()
    End Sub

    Private Shared Function Row(ByVal grid As DataGridView, ByVal id As String) As DataGridViewRow
        ' Rows are matched on column 0 as text. FirstOrDefault gives Nothing when none matches,
        ' and a caller's Cells then throws.
        Return grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells(0).Value) = id)
    End Function

    <Fact>
    Public Sub ASE_Options_StationEditor_EditSaveRefreshUpdateFromServerDelete()
        Dim host As Form = Nothing
        Dim o As Options_Control = Start(host)
        Dim appData As String = CStr(Data("ASAAppData"))
        ' Any edit copy of the VOR file is removed, so the grid starts from the shipped data.
        ASA_Paths.CheckDatFiles()
        If File.Exists(appData & "\StationsEdits\vorstations.dat") Then File.Delete(appData & "\StationsEdits\vorstations.dat")
        ' A temp folder serves a copy of the shipped vorstations.dat.
        Dim served As String = Path.Combine(Path.GetTempPath(), "ase_srv_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(served)
        File.Copy(Path.Combine(Application.StartupPath, "Data", "vorstations.dat"), Path.Combine(served, "vorstations.dat"))
        ' Binding to port 0 gets a free port from the system. The listener is stopped so the test
        ' server can bind it.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        ' The local server's URL becomes the weather server option, so the update button downloads
        ' from it.
        Dim srv As New Global.WxServer.WxServer(port, served)
        srv.Start()
        ASA_Data.ASAOptions.SetOption("WeatherServerURL", srv.Url)
        Try
            Click(o, "btn_station_edits")
            Ctl(Of ComboBox)(o, "cbo_station_edits").SelectedItem = "VOR"
            Dim grid As DataGridView = Ctl(Of DataGridView)(o, "dg_station_edit")
            ' SEA's shipped frequency is 116.8.
            Assert.Equal(116.8F, CSng(Row(grid, "SEA").Cells("Frequency").Value))

            ' An edit and a disabled station, saved: the station loader reads the edit copy.
            Type(grid, "SEA", "Frequency", "117.5")
            ' Typing the new value marks the row as edited.
            Assert.Equal(True, Row(grid, "SEA").Cells("Edited").Value)
            ' Disabled is set on the cell directly rather than typed.
            Row(grid, "BTG").Cells("Disabled").Value = True
            Assert.True(Ctl(Of Button)(o, "btn_save_edit").Enabled)
            Click(o, "btn_save_edit")
            ' After saving, the lookup sees 117.5, and BTG's lookup comes back with no Ident.
            Assert.Equal(117.5F, Station.VORLookup("SEA").Freq)
            Assert.Null(Station.VORLookup("BTG").Ident)
            ' Read again from the edit copy, as after a restart: the marks are kept with it.
            Click(o, "btn_refresh")
            Assert.Equal(117.5F, CSng(Row(grid, "SEA").Cells("Frequency").Value))
            Assert.Equal(True, Row(grid, "BTG").Cells("Disabled").Value)

            ' Update from the server, merged: with "None" the user's edit stays, the disabled station stays out.
            Ctl(Of RadioButton)(o, "opt_none").Checked = True
            Using Answer("btn_OK")
                Click(o, "btn_updatefile")
            End Using
            Assert.Equal(117.5F, Station.VORLookup("SEA").Freq)
            Assert.Null(Station.VORLookup("BTG").Ident)

            ' The server down: the copy stays as it is.
            srv.Stop()
            Using Answer("btn_OK")
                Click(o, "btn_updatefile")
            End Using
            Assert.Equal(117.5F, CSng(Row(grid, "SEA").Cells("Frequency").Value))

            ' Deleting the edit copy without a download reads the original again.
            Using Answer("btn_Cancel")
                Click(o, "btn_deleteEditFile")
            End Using
            Assert.Equal(116.8F, CSng(Row(grid, "SEA").Cells("Frequency").Value))
            Assert.Equal(116.8F, Station.VORLookup("SEA").Freq)
        Finally
            ' Stopped in Finally as well, so a failed assert does not leave it running.
            srv.Stop()
            host.Close()
        End Try
    End Sub
End Class

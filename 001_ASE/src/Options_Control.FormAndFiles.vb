Partial Public Class Options_Control

    ' The station data editor's copies of each data file; Nothing until the file is loaded.
    Dim airportsStructArray() As Station.StationStruct
    Dim downloadedStationsStructArray() As Station.StationStruct
    Dim vorStationsStructArray() As Station.VORNDBStruct
    Dim ndbStationsStructArray() As Station.VORNDBStruct
    Dim wxMappingStructArray() As Station.StationStruct

    ''' <summary>
    ''' A setting changed: save and cancel become available until it is saved or cancelled.
    ''' </summary>
    Private Sub Reset_Save()
        If bLoading Then Exit Sub
        isDirty = True
        btn_save.Enabled = True
        btn_cancel.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the panel of the selected tab (tabCurrIndex) and hides the others.
    ''' </summary>
    Private Sub ShowPanels()
        pnl_general.Visible = (tabCurrIndex = 0)
        pnl_clouds.Visible = (tabCurrIndex = 1)
        pnl_wind.Visible = (tabCurrIndex = 2)
        pnl_visibility.Visible = (tabCurrIndex = 3)
        pnl_station_edits.Visible = (tabCurrIndex = 5)
        pnl_thermals.Visible = (tabCurrIndex = 6)
    End Sub

    ''' <summary>
    ''' The shared options-file buttons serve the option tabs only; station edits and thermals have
    ''' their own.
    ''' </summary>
    Private Sub EnableButtons(ByVal enable As Boolean)
        btn_load_options.Enabled = enable
        btn_create_new.Enabled = enable
        btn_Delete.Enabled = enable And selectedFile <> currOptionsFile
        cbo_options_files.Enabled = enable
        btn_save.Enabled = enable And isDirty
        btn_cancel.Enabled = enable And isDirty
    End Sub

    ''' <summary>
    ''' The options file in use can't be deleted.
    ''' </summary>
    Private Sub DisableDelete()
        btn_Delete.Enabled = (selectedFile <> currOptionsFile)
    End Sub

    ''' <summary>
    ''' Save and cancel of the station data editor follow its unsaved edits.
    ''' </summary>
    Private Sub enableStationEditButtons(ByVal enable As Boolean)
        btn_save_edit.Enabled = enable
        btn_cancel_edit.Enabled = enable
    End Sub

    ''' <summary>
    ''' The option each setting control shows, in the order the form sets them (direct wind control
    ''' before visibility graduation, whose handler looks at it).
    ''' </summary>
    Private Function OptionControls() As Dictionary(Of String, Control)
        Return New Dictionary(Of String, Control) From {
            {"StartupWave", chk_play_startup_sound}, {"VoiceATIS", chk_voice_atis}, {"ShowInSimMessages", chk_Msgs},
            {"ForceDestinationWeatherZone", chk_force_destination_wx_zone}, {"ForceHighPriority", oc_ForceHighPriority},
            {"AutomaticDownloads", chk_automatic_downloads}, {"AutomaticDownloadInterval", os_AutomaticDownloadInterval},
            {"VATSIMDownloads", chk_Vatsim_Weather}, {"SupressOnGround", chk_disable_ground_updates},
            {"LocalSuppression", chk_local_Range_Suppression}, {"SuppressionRange", os_suppressionRange},
            {"DynamicRateofChangePercent", os_DynamicRateofChange}, {"CreateVirtualStations", oc_CreateVirtualStations},
            {"EnhanceRouteCoverage", oc_EnhanceRouteCoverage}, {"DepictHurricanes", oc_DepictHurricanes},
            {"MaximumCloudLayers", os_MaximumCloudLayers}, {"MinimumCloudTurbulencePercent", os_MinimumCloudTurbulence},
            {"MaximumCloudTurbulencePercent", os_MaximumCloudTurbulence}, {"MinimumCloudIcingPercent", os_MinimumCloudIcing},
            {"MaximumCloudIcingPercent", os_MaximumCloudIcing}, {"CAVOKCloudGenerationPercent", os_CAVOKCloudGeneration},
            {"NoDataCloudGenerationPercent", os_NoDataCloudGeneration}, {"CirrusCloudGenerationPercent", os_CirrusCloudGeneration},
            {"StratusCloudOccurrencePercent", os_stratuscloudoccurrence}, {"PreventCloudRedraws", cb_PreventCloudRedraws},
            {"DepictThunderstormsWithCB", cb_Depict_Tstorms_with_CB}, {"MaximumSurfaceWindSpeed", os_MaximumSurfaceWind},
            {"MinimumWindTurbulencePercent", os_MinimumWindTurbulence}, {"MaximumWindTurbulencePercent", os_MaximumWindTurbulence},
            {"MinimumWindShearPercent", os_MinimumWindShear}, {"MaximumWindShearPercent", os_MaximumWindShear},
            {"DisableWindsAloft", chk_disable_winds_aloft}, {"EnableDirectWindControl", chk_enable_direct_wind_control},
            {"WakeTurbulenceStrength", os_WakeStrength}, {"ThermalGenerationPercent", os_Thermal_Generation},
            {"DraftGenerationPercent", os_Draft_Generation}, {"MaximumUpdraftThermalRate", os_Maximum_Updraft_Thermal_Rate},
            {"MaximumDowndraftRate", os_Maximum_Downdraft_Rate}, {"MinimumVisibilitySM", os_MinimumVisibility},
            {"MaximumVisibilitySM", os_MaximumVisibility}, {"MaximumUpperVisibilitySM", os_MaximumUpperVisibility},
            {"EnableVisibilityGraduation", chk_enable_visibility_graduation}, {"DisableHazeLayer", chk_disable_haze_layer},
            {"FogLayerGeneration", chk_fog_layer_generation}}
    End Function

    ''' <summary>
    ''' Shows the current options file's values; an option the file doesn't hold leaves its control
    ''' as it is. Nothing is unsaved afterwards.
    ''' </summary>
    Public Sub Update_Form()
        bLoading = True
        For Each kv As KeyValuePair(Of String, Control) In OptionControls()
            Dim v As Object = ASAOptions(kv.Key)
            If TypeOf kv.Value Is CheckBox Then
                If v IsNot Nothing Then CType(kv.Value, CheckBox).Checked = CBool(v)
            Else
                ' Moved off and back, so its label (set by its handler) shows it too, also where the
                ' file holds no value or one past the slider's end.
                Dim s As HiFiSimControls.HiFiTrackBar = kv.Value
                Dim n As Integer = If(v Is Nothing, s.Value, CInt(Val(v)))
                s.Value = IIf(n <= s.Minimum, s.Maximum, s.Minimum)
                s.Value = n
            End If
        Next
        os_suppressionRange.Enabled = chk_local_Range_Suppression.Checked
        MergeData = CInt(Val(ASAOptions("DatFileOverwriteUserEdit")))
        opt_all.Checked = (MergeData = UpdateMergeAction.OVERWRITE_ALL)
        opt_none.Checked = (MergeData = UpdateMergeAction.OVERWRITE_NONE)
        opt_ask.Checked = (MergeData = UpdateMergeAction.OVERWRITE_ASK)
        bLoading = False
        isDirty = False
        btn_save.Enabled = False
        btn_cancel.Enabled = False
        ShowPanels()
    End Sub

    ''' <summary>
    ''' Lists the options files (Options\*.cfg) with the current one selected.
    ''' </summary>
    Public Sub PopOptionsFiles()
        RemoveHandler cbo_options_files.SelectedIndexChanged, AddressOf cbo_options_files_SelectedIndexChanged
        cbo_options_files.Items.Clear()
        If IO.Directory.Exists(ASAAppData & "\Options") Then
            For Each f As String In IO.Directory.GetFiles(ASAAppData & "\Options", "*.cfg")
                cbo_options_files.Items.Add(IO.Path.GetFileNameWithoutExtension(f))
            Next
        End If
        cbo_options_files.SelectedIndex = cbo_options_files.Items.IndexOf(currOptionsFile)
        AddHandler cbo_options_files.SelectedIndexChanged, AddressOf cbo_options_files_SelectedIndexChanged
        selectedFile = currOptionsFile
        DisableDelete()
    End Sub

    ''' <summary>
    ''' Shows the simulator in use and the startup choice without switching anything.
    ''' </summary>
    Public Sub GetFSVersion()
        bLoading = True
        cbo_FSVersion.SelectedIndex = cbo_FSVersion.Items.IndexOf(fsVersion)
        chk_chooseFS.Checked = chooseFSVersionatStartup
        bLoading = False
    End Sub

    ''' <summary>
    ''' The form's settings into the current options file and the configuration file, then applied.
    ''' </summary>
    Private Sub SaveOptions()
        For Each kv As KeyValuePair(Of String, Control) In OptionControls()
            If TypeOf kv.Value Is CheckBox Then
                ASAOptions.SetOption(kv.Key, CType(kv.Value, CheckBox).Checked)
            Else
                ASAOptions.SetOption(kv.Key, CType(kv.Value, HiFiSimControls.HiFiTrackBar).Value)
            End If
        Next
        ASAOptions.SetOption("DatFileOverwriteUserEdit", CInt(MergeData))
        ASAOptions.SaveOptions()
        Apply_Action()
        isDirty = False
        btn_save.Enabled = False
        btn_cancel.Enabled = False
    End Sub

    ''' <summary>
    ''' The configuration file names the options file in use; weather being injected is synthesised
    ''' again under the new options.
    ''' </summary>
    Private Sub Apply_Action()
        ASAOptions.SaveConfigFile()
        LogMessage(ASAAppData, currOptionsFile & " options applied", "ASE_Log.txt", True, True)
        If StartedInject Then ASA_Synthesis.RefreshWx(True)
    End Sub

#Region "Thermals"
    ' The thermals the user placed, one a line: latitude, longitude, base and upper altitude (ft),
    ' decay, strength (fpm), range (nm).
    Private Function ThermalFile() As String
        Return ASAAppData & "\Thermals.dat"
    End Function

    Private Sub AddThermalRow(ByVal t As Weather.ThermalType)
        If DataGridViewThermals.Columns.Count = 0 Then
            For Each c As String In {"Latitude", "Longitude", "Base Altitude", "Upper Altitude", "Decay", "FPM", "Range"}
                DataGridViewThermals.Columns.Add(c.Replace(" ", ""), c)
            Next
        End If
        DataGridViewThermals.Rows.Add(t.Lat, t.Lon, t.BaseAlt, t.UpperAlt, t.Decay, t.FPM, t.Range)
    End Sub

    ''' <summary>
    ''' The thermal file into the resident thermals (WorldData.Weather.ThermalData) and the grid.
    ''' </summary>
    Public Sub Load_Thermal_File()
        Dim list As New List(Of Weather.ThermalType)
        If IO.File.Exists(ThermalFile()) Then
            For Each ln As String In IO.File.ReadAllLines(ThermalFile())
                Dim f() As String = ln.Split(","c)
                If ln.StartsWith("//") Or f.Length < 7 Then Continue For
                list.Add(New Weather.ThermalType With {.Lat = Val(f(0)), .Lon = Val(f(1)), .BaseAlt = Val(f(2)), .UpperAlt = Val(f(3)), .Decay = Val(f(4)), .FPM = Val(f(5)), .Range = Val(f(6)), .Index = list.Count})
            Next
        End If
        Weather.ThermalData = IIf(list.Count = 0, Nothing, list.ToArray())
        DataGridViewThermals.Rows.Clear()
        For Each t As Weather.ThermalType In list
            AddThermalRow(t)
        Next
    End Sub

    ''' <summary>
    ''' The grid becomes the resident thermals (sent to the simulator again) and the thermal file.
    ''' </summary>
    Private Sub Save_Thermal_File()
        DataGridViewThermals.EndEdit()
        Dim list As New List(Of Weather.ThermalType)
        Dim lines As New List(Of String) From {"//latitude,longitude,base altitude,upper altitude,decay,fpm,range"}
        For Each r As DataGridViewRow In DataGridViewThermals.Rows
            Dim t As New Weather.ThermalType With {.Lat = Val(r.Cells(0).Value), .Lon = Val(r.Cells(1).Value), .BaseAlt = Val(r.Cells(2).Value), .UpperAlt = Val(r.Cells(3).Value), .Decay = Val(r.Cells(4).Value), .FPM = Val(r.Cells(5).Value), .Range = Val(r.Cells(6).Value), .Index = list.Count}
            list.Add(t)
            lines.Add(String.Join(",", Num(t.Lat), Num(t.Lon), t.BaseAlt, t.UpperAlt, Num(t.Decay), t.FPM, Num(t.Range)))
        Next
        Weather.ThermalData = IIf(list.Count = 0, Nothing, list.ToArray())
        IO.File.WriteAllLines(ThermalFile(), lines)
        LogMessage(ASAAppData, list.Count & " thermals saved", "ASE_Log.txt", True, True)
    End Sub

    ''' <summary>
    ''' A thermal at the aircraft's present position, as strong as the options allow.
    ''' </summary>
    Private Sub Create_Thermal()
        AddThermalRow(New Weather.ThermalType With {.Lat = FS_Latitude, .Lon = FS_Longitude, .BaseAlt = FS_GroundAltitude + 500, .UpperAlt = FS_GroundAltitude + 5500, .Decay = 1.0!, .FPM = CInt(Val(ASAOptions("MaximumUpdraftThermalRate"))), .Range = 2.0!})
    End Sub

    ''' <summary>
    ''' Removes the rows holding a selected cell.
    ''' </summary>
    Private Sub Delete_Thermals()
        Dim rows As New SortedSet(Of Integer)
        For Each c As DataGridViewCell In DataGridViewThermals.SelectedCells
            rows.Add(c.RowIndex)
        Next
        For Each i As Integer In rows.Reverse()
            DataGridViewThermals.Rows.RemoveAt(i)
        Next
    End Sub

    Private Sub Clear_Thermals()
        DataGridViewThermals.Rows.Clear()
    End Sub
#End Region

#Region "Station data editor"
    Private Shared Function Num(ByVal v As Single) As String
        Return v.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub PopStationCombo()
        cbo_station_edits.Items.Clear()
        cbo_station_edits.Items.AddRange(New Object() {"Airports", "Data Stations", "VOR", "NDB", "Physical Stations"})
    End Sub

    ''' <summary>
    ''' The selected data file in folder StationsEdits (the user's copy) or StationsBackup (the
    ''' original); wxmapping.bin is kept per simulator.
    ''' </summary>
    Private Function StationFilePath(ByVal folder As String) As String
        If selectedEditFile = "wxmapping.bin" Then folder &= "\" & fsVersion
        Return ASAAppData & "\" & folder & "\" & selectedEditFile
    End Function

    Private Function IsNavaidFile() As Boolean
        Return selectedEditFile = "vorstations.dat" Or selectedEditFile = "ndbstations.dat"
    End Function

    ''' <summary>
    ''' Reads a station file as the loaders do: airports.dat "ID,lat,lon,elevation ft",
    ''' DownloadStations.dat "ID::lat::lon::elevation m::name", wxmapping.bin binary records
    ''' (longitude 0-360 east there). Elevation is kept as the file holds it.
    ''' </summary>
    Private Function ReadStationFile(ByVal path As String) As Station.StationStruct()
        Dim list As New List(Of Station.StationStruct)
        If selectedEditFile = "wxmapping.bin" Then
            Using br As New IO.BinaryReader(IO.File.OpenRead(path))
                While br.BaseStream.Position < br.BaseStream.Length
                    Dim st As New Station.StationStruct With {.ICAOID = System.Text.Encoding.ASCII.GetString(br.ReadBytes(4)), .Latitude = br.ReadSingle(), .Longitude = br.ReadSingle(), .ElevationM = br.ReadSingle()}
                    If st.Longitude > 180 Then st.Longitude -= 360
                    st.Name = System.Text.Encoding.ASCII.GetString(br.ReadBytes(br.ReadByte()))
                    list.Add(st)
                End While
            End Using
        Else
            For Each ln As String In IO.File.ReadAllLines(path)
                Dim f() As String = IIf(selectedEditFile = "airports.dat", ln.Split(","c), Split(ln, "::"))
                If ln.StartsWith("//") Or f.Length < 4 Then Continue For
                list.Add(New Station.StationStruct With {.ICAOID = f(0), .Latitude = Val(f(1)), .Longitude = Val(f(2)), .ElevationM = Val(f(3)), .Name = IIf(f.Length > 4, f(f.Length - 1), Nothing)})
            Next
        End If
        Return list.ToArray()
    End Function

    ''' <summary>
    ''' vorstations.dat / ndbstations.dat records as Station.Populate_VOR_Data reads them.
    ''' </summary>
    Private Shared Function ReadNavaidFile(ByVal path As String) As Station.VORNDBStruct()
        Dim list As New List(Of Station.VORNDBStruct)
        Using br As New IO.BinaryReader(IO.File.OpenRead(path))
            While br.BaseStream.Position < br.BaseStream.Length
                Dim n As New Station.VORNDBStruct With {.Ident = System.Text.Encoding.ASCII.GetString(br.ReadBytes(br.ReadByte()))}
                br.ReadByte()
                n.Name = br.ReadString()
                n.Type = br.ReadString()
                n.Lat = br.ReadSingle()
                n.Lon = br.ReadSingle()
                n.Elev = br.ReadSingle()
                n.Freq = br.ReadSingle()
                list.Add(n)
            End While
        End Using
        Return list.ToArray()
    End Function

    ' A grid row: the values in the column order LoadEditFile makes, not disabled, not edited.
    Private Function StationRow(ByVal st As Station.StationStruct) As Object()
        If selectedEditFile = "airports.dat" Then Return New Object() {st.ICAOID, st.Latitude, st.Longitude, st.ElevationM, False, False}
        Return New Object() {st.ICAOID, st.Latitude, st.Longitude, st.ElevationM, st.Name, False, False}
    End Function

    Private Shared Function NavaidRow(ByVal n As Station.VORNDBStruct) As Object()
        Return New Object() {n.Ident, n.Lat, n.Lon, n.Elev, n.Freq, n.Name, n.Type, False, False}
    End Function

    ''' <summary>
    ''' Shows the user's copy of the selected data file (made from the original the first time).
    ''' The file is read once; refresh reads it again.
    ''' </summary>
    Private Sub LoadEditFile()
        If selectedEditFile = Nothing Then Exit Sub
        If Not IO.File.Exists(StationFilePath("StationsEdits")) Then
            CreateEditFile()
            Exit Sub
        End If
        Dim fn As String = StationFilePath("StationsEdits")
        Select Case selectedEditFile
            Case "airports.dat"
                If airportsStructArray Is Nothing Then airportsStructArray = ReadStationFile(fn)
                stationArray = airportsStructArray
            Case "DownloadStations.dat"
                If downloadedStationsStructArray Is Nothing Then downloadedStationsStructArray = ReadStationFile(fn)
                stationArray = downloadedStationsStructArray
            Case "wxmapping.bin"
                If wxMappingStructArray Is Nothing Then wxMappingStructArray = ReadStationFile(fn)
                stationArray = wxMappingStructArray
            Case "vorstations.dat"
                If vorStationsStructArray Is Nothing Then vorStationsStructArray = ReadNavaidFile(fn)
                vorndbArray = vorStationsStructArray
            Case "ndbstations.dat"
                If ndbStationsStructArray Is Nothing Then ndbStationsStructArray = ReadNavaidFile(fn)
                vorndbArray = ndbStationsStructArray
        End Select

        MergingData = True
        dg_station_edit.Rows.Clear()
        dg_station_edit.Columns.Clear()
        Dim cols As New List(Of String) From {"ID", "Latitude", "Longitude", "Elevation"}
        If IsNavaidFile() Then cols.AddRange({"Frequency", "Name", "Type"})
        If selectedEditFile = "DownloadStations.dat" Or selectedEditFile = "wxmapping.bin" Then cols.Add("Name")
        For Each c As String In cols
            dg_station_edit.Columns.Add(c, c)
        Next
        dg_station_edit.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "Disabled", .HeaderText = "Disabled"})
        dg_station_edit.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "Edited", .HeaderText = "Edited", .ReadOnly = True})
        If IsNavaidFile() Then
            For Each n As Station.VORNDBStruct In vorndbArray
                dg_station_edit.Rows.Add(NavaidRow(n))
            Next
        Else
            For Each st As Station.StationStruct In stationArray
                dg_station_edit.Rows.Add(StationRow(st))
            Next
        End If
        ' The rows the user edited or disabled, as saveStationEditChanges kept them with the copy.
        If IO.File.Exists(fn & ".marks") Then
            For Each ln As String In IO.File.ReadAllLines(fn & ".marks")
                Dim v() As String = Split(ln, "::")
                Dim row As DataGridViewRow = dg_station_edit.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells(0).Value) = v(0))
                If row Is Nothing Then row = dg_station_edit.Rows(dg_station_edit.Rows.Add())
                row.SetValues(v)
                row.Cells("Disabled").Value = CBool(v(v.Length - 2))
                row.Cells("Edited").Value = True
            Next
        End If
        MergingData = False
        enableStationEditButtons(False)
    End Sub

    ''' <summary>
    ''' A fresh user copy from the original data file, put in use and shown.
    ''' </summary>
    Private Sub CreateEditFile()
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(StationFilePath("StationsEdits")))
        IO.File.Copy(StationFilePath("StationsBackup"), StationFilePath("StationsEdits"), True)
        IO.File.Delete(StationFilePath("StationsEdits") & ".marks")
        UseEditFile()
        btn_refresh_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The station loaders read the user's copy of the selected file.
    ''' </summary>
    Private Sub UseEditFile()
        Select Case selectedEditFile
            Case "airports.dat" : ASA_DataFilesWorker.ReadAirportsEditFile()
            Case "DownloadStations.dat" : ASA_DataFilesWorker.ReadDownloadStationsEditFile()
            Case "vorstations.dat" : ASA_DataFilesWorker.ReadVORStationsEditFile()
            Case "ndbstations.dat" : ASA_DataFilesWorker.ReadNDBStationsEditFile()
            Case "wxmapping.bin" : ASA_DataFilesWorker.ReadwxmappingEditFile()
        End Select
    End Sub

    ''' <summary>
    ''' Writes the selected file's stations as the user's copy, in the file's own format, and puts it
    ''' in use.
    ''' </summary>
    Private Sub WriteNewDatFile()
        If selectedEditFile = Nothing Then Exit Sub
        Dim fn As String = StationFilePath("StationsEdits")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(fn))
        If IsNavaidFile() Then
            Using bw As New IO.BinaryWriter(IO.File.Create(fn))
                For Each n As Station.VORNDBStruct In vorndbArray
                    bw.Write(CByte(n.Ident.Length))
                    bw.Write(System.Text.Encoding.ASCII.GetBytes(n.Ident))
                    bw.Write(CByte(0))
                    bw.Write(n.Name & "")
                    bw.Write(n.Type & "")
                    bw.Write(n.Lat)
                    bw.Write(n.Lon)
                    bw.Write(n.Elev)
                    bw.Write(n.Freq)
                Next
            End Using
        ElseIf selectedEditFile = "wxmapping.bin" Then
            Using bw As New IO.BinaryWriter(IO.File.Create(fn))
                For Each st As Station.StationStruct In stationArray
                    bw.Write(System.Text.Encoding.ASCII.GetBytes((st.ICAOID & "ZZZZ").Substring(0, 4)))
                    bw.Write(st.Latitude)
                    bw.Write(CSng(IIf(st.Longitude < 0, st.Longitude + 360, st.Longitude)))
                    bw.Write(CSng(st.ElevationM))
                    bw.Write(CByte(Len(st.Name)))
                    bw.Write(System.Text.Encoding.ASCII.GetBytes(st.Name & ""))
                Next
            End Using
        Else
            Dim lines As New List(Of String)
            If selectedEditFile = "DownloadStations.dat" Then lines.Add("//ID::latitude::longitude::elevation (m)::name")
            For Each st As Station.StationStruct In stationArray
                If selectedEditFile = "airports.dat" Then
                    lines.Add(String.Join(",", st.ICAOID, Num(st.Latitude), Num(st.Longitude), st.ElevationM))
                Else
                    lines.Add(String.Join("::", st.ICAOID, Num(st.Latitude), Num(st.Longitude), st.ElevationM, st.Name))
                End If
            Next
            IO.File.WriteAllLines(fn, lines)
        End If
        UseEditFile()
        LogMessage(ASAAppData, "Station data file " & fn & " written", "ASE_Log.txt", True, True)
    End Sub

    ''' <summary>
    ''' The grid's rows, less the disabled ones, become the selected file's stations and its user copy;
    ''' the edited and disabled rows are kept beside it (.marks), one a line, for the merge.
    ''' </summary>
    Private Sub saveStationEditChanges()
        dg_station_edit.EndEdit()
        Dim sts As New List(Of Station.StationStruct)
        Dim navs As New List(Of Station.VORNDBStruct)
        Dim marks As New List(Of String)
        For Each r As DataGridViewRow In dg_station_edit.Rows
            Dim v(r.Cells.Count - 1) As Object
            For i As Integer = 0 To v.Length - 1
                v(i) = r.Cells(i).Value
            Next
            If CBool(r.Cells("Edited").Value) Or CBool(r.Cells("Disabled").Value) Then marks.Add(Join(v, "::"))
            If CBool(r.Cells("Disabled").Value) Then Continue For
            If IsNavaidFile() Then
                navs.Add(New Station.VORNDBStruct With {.Ident = v(0), .Lat = v(1), .Lon = v(2), .Elev = v(3), .Freq = v(4), .Name = v(5), .Type = v(6)})
            Else
                sts.Add(New Station.StationStruct With {.ICAOID = v(0), .Latitude = v(1), .Longitude = v(2), .ElevationM = v(3), .Name = IIf(selectedEditFile = "airports.dat", Nothing, v(4))})
            End If
        Next
        stationArray = sts.ToArray()
        vorndbArray = navs.ToArray()
        Select Case selectedEditFile
            Case "airports.dat" : airportsStructArray = stationArray
            Case "DownloadStations.dat" : downloadedStationsStructArray = stationArray
            Case "wxmapping.bin" : wxMappingStructArray = stationArray
            Case "vorstations.dat" : vorStationsStructArray = vorndbArray
            Case "ndbstations.dat" : ndbStationsStructArray = vorndbArray
        End Select
        WriteNewDatFile()
        IO.File.WriteAllLines(StationFilePath("StationsEdits") & ".marks", marks)
    End Sub

    ''' <summary>
    ''' Fetches fileName from the weather server (the WeatherServerURL option). Merged, the server's
    ''' stations update the grid, a station the user edited only as the overwrite choice says, and
    ''' the result is saved; otherwise the server's file becomes the user copy.
    ''' </summary>
    Private Sub DownloadDataFileFromServer(ByVal showMessages As Boolean, ByVal fileName As String, ByVal merge As Boolean)
        If fileName = Nothing Then Exit Sub
        Dim tmp As String = ASAAppData & "\" & fileName & ".download"
        Dim msg As New HiFi_Util_Msg(autoScaleSize)
        msg.StartPosition = FormStartPosition.CenterScreen
        msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
        msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgInformation
        msg.Title = "Update " & fileName
        msg.Message = fileName & " has been updated from the server."
        Try
            Cursor = Cursors.WaitCursor
            Using wc As New Net.WebClient
                wc.DownloadFile(ASA_WxDownload.ServerURL() & fileName, tmp)
            End Using
            If merge Then
                Dim rows As New List(Of Object())
                If IsNavaidFile() Then
                    For Each n As Station.VORNDBStruct In ReadNavaidFile(tmp)
                        rows.Add(NavaidRow(n))
                    Next
                Else
                    For Each st As Station.StationStruct In ReadStationFile(tmp)
                        rows.Add(StationRow(st))
                    Next
                End If
                MergingData = True
                For Each v As Object() In rows
                    Dim row As DataGridViewRow = Nothing
                    For Each r As DataGridViewRow In dg_station_edit.Rows
                        If CStr(r.Cells(0).Value) = CStr(v(0)) Then row = r : Exit For
                    Next
                    If row Is Nothing Then
                        dg_station_edit.Rows.Add(v)
                    ElseIf Not CBool(row.Cells("Edited").Value) OrElse MergeData = UpdateMergeAction.OVERWRITE_ALL OrElse (MergeData = UpdateMergeAction.OVERWRITE_ASK AndAlso AskOverwrite(CStr(v(0)))) Then
                        row.SetValues(v)
                    End If
                Next
                MergingData = False
                saveStationEditChanges()
            Else
                IO.File.Copy(tmp, StationFilePath("StationsEdits"), True)
                IO.File.Delete(StationFilePath("StationsEdits") & ".marks")
                UseEditFile()
                btn_refresh_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            MergingData = False
            LogMessage(ASAAppData, "Could not update " & fileName & " from the server: " & ex.Message, "ASE_Log.txt", True, True)
            msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
            msg.Message = "We could not download " & fileName & " from the server.  Please try again later."
        Finally
            Cursor = Cursors.Default
            If IO.File.Exists(tmp) Then IO.File.Delete(tmp)
        End Try
        If showMessages Then msg.ShowDialog()
        msg.Dispose()
    End Sub

    Private Function AskOverwrite(ByVal id As String) As Boolean
        Dim ask As New HiFi_Util_Msg(autoScaleSize)
        ask.StartPosition = FormStartPosition.CenterScreen
        ask.Title = "Overwrite your edit?"
        ask.Message = "You have edited " & id & ".  Do you wish to replace your edit with the server's data?"
        ask.ButtonStyle = HiFi_Util_Msg.eButtonStyle.YesNo
        ask.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgQuestion
        ask.ShowDialog()
        AskOverwrite = (ask.ButtonDialogResult = HiFi_Util_Msg.eResult.OK)
        ask.Dispose()
    End Function
#End Region

End Class

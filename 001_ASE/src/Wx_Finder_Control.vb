' Searches the loaded weather reports for stations whose conditions match the filters chosen in
' six combo boxes, lists the matching reports, and opens the map on a station when its result is
' double-clicked. Each combo's SelectedIndexChanged handler copies its selection into an index
' field, and FindWx reads only those fields. Any filter whose test fails rejects a report, so all
' active filters must pass. PopWxFinder must run first so the combos have items. FindWx fills
' hitresult in the same order as the list, and the double-click handler uses the list position to
' read the station ID from it.
Imports WorldData

Public Class Wx_Finder_Control
    ''' <summary>
    ''' Declared but never read or written by the code here.
    ''' </summary>
    Dim bLoading As Boolean
    ''' <summary>
    ''' The six index fields hold the selected combo positions. The Pop routines use them to restore
    ''' a selection after rebuilding items, and FindWx reads them instead of the controls.
    ''' </summary>
    Dim precipTypeIndex As Integer = 0
    Dim precipIntensityIndex As Integer = 0
    Dim WindSpeedIndex As Integer = 0
    Dim VisibilityIndex As Integer = 0
    Dim CloudCeilingIndex As Integer = 0
    Dim ThunderstormsIndex As Integer = 0
    ''' <summary>
    ''' Station IDs of every match, in list order, with one spare empty slot at the end. Its length
    ''' minus one is the total match count, which can exceed the number of rows shown.
    ''' </summary>
    Dim hitresult() As String
    Dim selectedIcao As String
    ''' <summary>
    ''' Entry point: sets the default result limit to 25 and builds all six combo lists with their
    ''' saved selections.
    ''' </summary>
    Public Sub PopWxFinder()
        txt_max_results.Text = "25"
        PopCombos()
    End Sub
    Private Sub PopCombos()
        PopPrecipType()
        PopPrecipIntensity()
        PopWindSpeed()
        PopVisibility()
        PopCloudCeiling()
        PopThunderstorms()
    End Sub
    Private Sub PopPrecipType()
        cbo_precip_type.Items.Clear()
        cbo_precip_type.Items.Add("Any")
        cbo_precip_type.Items.Add("None")
        cbo_precip_type.Items.Add("Rain")
        cbo_precip_type.Items.Add("Snow")
        cbo_precip_type.Items.Add("Rain Or Snow")
        ' Restores the saved position after the rebuild. Setting SelectedIndex raises
        ' SelectedIndexChanged, which writes the same value back to the field.
        cbo_precip_type.SelectedIndex = precipTypeIndex
    End Sub
    Private Sub PopPrecipIntensity()
        cbo_precip_intensity.Items.Clear()
        cbo_precip_intensity.Items.Add("Any")
        cbo_precip_intensity.Items.Add("Light")
        cbo_precip_intensity.Items.Add("Moderate")
        cbo_precip_intensity.Items.Add("Heavy")
        cbo_precip_intensity.SelectedIndex = precipIntensityIndex
    End Sub
    Private Sub PopWindSpeed()
        cbo_wind_speed.Items.Clear()
        cbo_wind_speed.Items.Add("Any")
        ' Despite the labels, FindWx treats Calm as below 3, Light as 3 up to but not including
        ' 10, Moderate as 10 up to but not including 20, and Significant as above 30.
        cbo_wind_speed.Items.Add("Calm  < 3kts")
        cbo_wind_speed.Items.Add("Light < 10kts")
        cbo_wind_speed.Items.Add("Moderate  < 20kts")
        cbo_wind_speed.Items.Add("Significant  > 30kts")
        cbo_wind_speed.SelectedIndex = WindSpeedIndex
    End Sub
    Private Sub PopVisibility()
        cbo_visibility.Items.Clear()
        cbo_visibility.Items.Add("Any")
        cbo_visibility.Items.Add("Less Than 1SM")
        cbo_visibility.Items.Add("Less Than 3SM")
        cbo_visibility.Items.Add("1 - 3SM")
        cbo_visibility.Items.Add("3.1 - 5SM")
        cbo_visibility.Items.Add("5.1 - 7SM")
        cbo_visibility.Items.Add("Greater Than 7SM")
        cbo_visibility.SelectedIndex = VisibilityIndex
    End Sub
    Private Sub PopCloudCeiling()
        cbo_cloud_ceiling.Items.Clear()
        cbo_cloud_ceiling.Items.Add("Any")
        ' FindWx adds margins to these bounds. For example, 200 Or Less keeps ceilings below 215,
        ' and 200 - 500 keeps ceilings above 215 and up to 550. Ceilings of 5 feet or more on
        ' either side of a boundary are treated differently from what the label says. Option 7
        ' keeps reports with a ceiling below 1000 and drops reports with no ceiling.
        cbo_cloud_ceiling.Items.Add("200 Or Less")
        cbo_cloud_ceiling.Items.Add("200 - 500")
        cbo_cloud_ceiling.Items.Add("501 - 1000")
        cbo_cloud_ceiling.Items.Add("1001 - 3000")
        cbo_cloud_ceiling.Items.Add("Greater Than 3000")
        cbo_cloud_ceiling.Items.Add("Greater Than 5000")
        cbo_cloud_ceiling.Items.Add("Less Than 1000")
        cbo_cloud_ceiling.SelectedIndex = CloudCeilingIndex
    End Sub
    Private Sub PopThunderstorms()
        cbo_thunderstorms.Items.Clear()
        cbo_thunderstorms.Items.Add("Any")
        ' These positions match the cumulonimbus level that FindWx computes: None is 0, Light is
        ' 1, Moderate is 2, Heavy is 3, and the last option accepts any non-zero level.
        cbo_thunderstorms.Items.Add("None")
        cbo_thunderstorms.Items.Add("Light")
        cbo_thunderstorms.Items.Add("Moderate")
        cbo_thunderstorms.Items.Add("Heavy")
        cbo_thunderstorms.Items.Add("Light, Moderate Or Heavy")
        cbo_thunderstorms.SelectedIndex = ThunderstormsIndex
    End Sub
    ''' <summary>
    ''' Scans every report, derives precipitation, wind, visibility, ceiling and cumulonimbus
    ''' values, and applies each active filter. A report counts as a match only if hit stays False.
    ''' Matches are appended to hitresult, but only the first max-results of them are added to the
    ''' list.
    ''' </summary>
    Private Sub FindWx()
        Dim cloudCoverBits, precipType, precipRate, windSpeed, i, m, q As Integer
        Dim cloudCeiling As Long
        Dim visibility As Single
        Dim hit As Boolean
        Dim maxResults As Integer
        Dim searchString As String
        Dim wx As New Weather.WeatherType
        ' Caps the limit at 500 in the text box itself. Later checks read the box with Val, so
        ' text that is not a number gives a limit of 0 and no rows are listed, although matches
        ' are still counted.
        If IsNumeric(txt_max_results.Text) Then
            If Val(txt_max_results.Text) > 500 Then
                txt_max_results.Text = "500"
            End If
            maxResults = CInt(txt_max_results.Text)
        End If
        searchString = ""
        Erase hitresult
        ' Starts the match array with a single empty slot. Each match fills that slot and then
        ' grows the array by one.
        ReDim hitresult(0)
        lbl_message.Text = "Searching.....  Please Wait!"
        lbl_message.Refresh()
        lst_Results.Items.Clear()
        lst_Results.Refresh()
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Walks indices 0 through 146 of Weather.IndexedPointData and skips any entry whose
            ' PointData is Nothing.
            For q = 0 To 146
                If Weather.IndexedPointData(q).PointData IsNot Nothing Then
                    For m = 0 To UBound(Weather.IndexedPointData(q).PointData)
                        precipType = 0
                        precipRate = 0
                        windSpeed = 0
                        visibility = 0
                        cloudCeiling = 0
                        cloudCoverBits = 0
                        hit = False
                        ' Plain And evaluates both sides, so StationLookup runs for every point. A
                        ' report is used only if it has METAR text and its ID resolves to a known
                        ' station.
                        If Weather.IndexedPointData(q).PointData(m).SourceStrings.METAR IsNot Nothing And Station.StationLookup(Weather.IndexedPointData(q).PointData(m).ICAOID, True).ICAOID IsNot Nothing Then
                            searchString = Weather.IndexedPointData(q).PointData(m).SourceStrings.METAR
                            If txt_limit_to_id_prefix.Text.Length > 4 Then
                                ' Trims the prefix box to four characters, and writes the trimmed
                                ' text back into the box.
                                txt_limit_to_id_prefix.Text = Microsoft.VisualBasic.Left(txt_limit_to_id_prefix.Text, 4)
                            End If
                            ' The prefix is uppercased and compared with the start of the raw
                            ' METAR text, not with the ICAOID field. An empty prefix accepts every
                            ' report, and a METAR that is exactly "*" is always skipped.
                            If (txt_limit_to_id_prefix.Text.Length = 0 Or Microsoft.VisualBasic.Left(searchString, txt_limit_to_id_prefix.Text.Length) = Microsoft.VisualBasic.Left(txt_limit_to_id_prefix.Text, txt_limit_to_id_prefix.Text.Length).ToUpper) And searchString <> "*" Then
                                wx = Weather.IndexedPointData(q).PointData(m)
                                cloudCoverBits = 0
                                ' Precip type and rate are read whether or not the report has
                                ' cloud layers.
                                If wx.PrecipType > 0 Then
                                    precipType = wx.PrecipType
                                End If
                                If wx.PrecipRate > 0 Then
                                    precipRate = wx.PrecipRate
                                End If
                                If wx.Clouds IsNot Nothing Then
                                    ' Records the cumulonimbus level from coverage: below 3 gives
                                    ' 1, 3 to 4 gives 2, and 5 or more gives 3. The loop does not
                                    ' exit early, so the last cumulonimbus layer in the array sets
                                    ' the value. Without any such layer the level stays 0.
                                    For i = 1 To wx.Clouds.Length
                                        If wx.Clouds(i - 1).TypeCloud = Weather.CloudType.CloudFeature.Cumulonimbus Then
                                            cloudCoverBits = 3
                                            If wx.Clouds(i - 1).Coverage < 5 Then
                                                cloudCoverBits = 2
                                            End If
                                            If wx.Clouds(i - 1).Coverage < 3 Then
                                                cloudCoverBits = 1
                                            End If
                                        End If
                                    Next
                                End If
                                ' Wind speed comes only from the first element of Layers, and
                                ' stays 0 when Layers is Nothing.
                                If wx.Layers IsNot Nothing Then windSpeed = wx.Layers(0).SpeedKT
                                visibility = wx.VisibilitySM
                                ' -1 means no ceiling. The first cloud layer in array order with
                                ' coverage above 4 sets it. For example, layers with coverage 3 at
                                ' 800 ft and then 6 at 1200 ft give a ceiling of 1200.
                                cloudCeiling = -1
                                If wx.Clouds IsNot Nothing Then
                                    For i = 1 To wx.Clouds.Length
                                        If wx.Clouds(i - 1).Coverage > 4 Then
                                            cloudCeiling = wx.Clouds(i - 1).BaseAltitudeFT
                                            Exit For
                                        End If
                                    Next
                                End If
                                ' Each line sets hit when the report fails the selected option.
                                ' For precipitation type, option 1 rejects any precipitation,
                                ' option 2 rejects types other than 1, option 3 rejects types
                                ' other than 2, and option 4 rejects reports with no
                                ' precipitation.
                                If precipTypeIndex = 1 And precipType > 0 Then hit = True
                                If precipTypeIndex = 2 And precipType <> 1 Then hit = True
                                If precipTypeIndex = 3 And precipType <> 2 Then hit = True
                                If precipTypeIndex = 4 And precipType <= 0 Then hit = True
                                ' Intensity is checked only when a precipitation type is chosen.
                                ' The rates kept are 1 to 2 for Light, exactly 3 for Moderate, and
                                ' above 3 for Heavy.
                                If precipTypeIndex > 0 Then
                                    If precipIntensityIndex = 1 And Not (precipRate > 0 And precipRate < 3) Then hit = True
                                    If precipIntensityIndex = 2 And precipRate <> 3 Then hit = True
                                    If precipIntensityIndex = 3 And precipRate <= 3 Then hit = True
                                End If
                                If WindSpeedIndex = 1 And windSpeed >= 3 Then hit = True
                                If WindSpeedIndex = 2 And Not (windSpeed >= 3 And windSpeed < 10) Then hit = True
                                If WindSpeedIndex = 3 And Not (windSpeed >= 10 And windSpeed < 20) Then hit = True
                                If WindSpeedIndex = 4 And windSpeed <= 30 Then hit = True
                                If VisibilityIndex = 1 And Not (visibility < 1.0F) Then hit = True
                                If VisibilityIndex = 2 And Not (visibility < 3.0F) Then hit = True
                                If VisibilityIndex = 3 And Not (visibility >= 1.0F And visibility <= 3.0F) Then hit = True
                                If VisibilityIndex = 4 And Not (visibility > 3.0F And visibility <= 5.0F) Then hit = True
                                If VisibilityIndex = 5 And Not (visibility > 5.0F And visibility <= 7.0F) Then hit = True
                                If VisibilityIndex = 6 And Not (visibility > 7.0F) Then hit = True
                                ' Reports with no ceiling (-1) fail options 1 through 4 and option
                                ' 7, but pass options 5 and 6. For example, a ceiling of 4000
                                ' passes option 5 but fails option 6, because option 6 needs a
                                ' ceiling above 5050.
                                If CloudCeilingIndex = 1 And (cloudCeiling >= 215 Or cloudCeiling < 0) Then hit = True
                                If CloudCeilingIndex = 2 And Not (cloudCeiling > 215 And cloudCeiling <= 550) Then hit = True
                                If CloudCeilingIndex = 3 And Not (cloudCeiling > 550 And cloudCeiling <= 1050) Then hit = True
                                If CloudCeilingIndex = 4 And Not (cloudCeiling > 1050 And cloudCeiling <= 3050) Then hit = True
                                If CloudCeilingIndex = 5 And (cloudCeiling <= 3050 And cloudCeiling >= 0) Then hit = True
                                If CloudCeilingIndex = 6 And (cloudCeiling <= 5050 And cloudCeiling >= 0) Then hit = True
                                If CloudCeilingIndex = 7 And (cloudCeiling >= 1000 Or cloudCeiling < 0) Then hit = True
                                ' Compares the selected option with the cumulonimbus level
                                ' computed above. For example, option 3 keeps only reports whose
                                ' level is exactly 2.
                                If ThunderstormsIndex = 1 And cloudCoverBits <> 0 Then hit = True
                                If ThunderstormsIndex = 2 And cloudCoverBits <> 1 Then hit = True
                                If ThunderstormsIndex = 3 And cloudCoverBits <> 2 Then hit = True
                                If ThunderstormsIndex = 4 And cloudCoverBits <> 3 Then hit = True
                                If ThunderstormsIndex = 5 And cloudCoverBits <= 0 Then hit = True
                                If Not hit Then
                                    ' The list row number comes from Str, which puts a leading
                                    ' space before the number. The row number is the array length
                                    ' before growth, so the first match is numbered 1 and is
                                    ' stored at hitresult(0).
                                    If Not lst_Results.Items.Count >= Val(txt_max_results.Text) Then
                                        lst_Results.Items.Add(Str(hitresult.Length) + ": " + searchString)
                                        lst_Results.Refresh()
                                    End If
                                    ' The ID is stored even when the row limit is reached, so the
                                    ' total count covers every match.
                                    hitresult(hitresult.Length - 1) = wx.ICAOID
                                    ReDim Preserve hitresult(hitresult.Length)
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            lbl_message.Text = ""
            lbl_message.Refresh()
            ' A length of 1 means only the spare slot exists, so nothing matched. The middle
            ' branch reports the full count when it exceeds the displayed limit.
            If hitresult.Length <= 1 Then
                lbl_message.Text = "No matches found.. please revise your search parameters!"
            ElseIf hitresult.Length - 1 > Val(txt_max_results.Text) Then
                lbl_message.Text = Format(hitresult.Length - 1, "0") + " total found but limited to " + Format(Val(txt_max_results.Text), "0") + " results.......  "
            Else
                lbl_message.Text = Format(hitresult.Length - 1, "0") + " results found.......  "
            End If
            lbl_message.Text += "Finished searching..."
            lbl_message.Refresh()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            lbl_message.Text = ex.Message
            lbl_message.Refresh()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub btn_find_now_Click(sender As System.Object, e As System.EventArgs) Handles btn_find_now.Click
        FindWx()
    End Sub
    Private Sub btn_find_rain_Click(sender As System.Object, e As System.EventArgs) Handles btn_find_rain.Click
        ' Setting SelectedIndex on each combo raises its change handler, which updates the index
        ' fields before FindWx reads them. Rain is position 2.
        cbo_precip_type.SelectedIndex = 2
        cbo_precip_intensity.SelectedIndex = 0
        cbo_wind_speed.SelectedIndex = 0
        cbo_visibility.SelectedIndex = 0
        cbo_cloud_ceiling.SelectedIndex = 0
        cbo_thunderstorms.SelectedIndex = 0
        FindWx()
    End Sub
    Private Sub btn_find_snow_Click(sender As System.Object, e As System.EventArgs) Handles btn_find_snow.Click
        ' Preset for position 3, Snow, with every other filter reset to Any.
        cbo_precip_type.SelectedIndex = 3
        cbo_precip_intensity.SelectedIndex = 0
        cbo_wind_speed.SelectedIndex = 0
        cbo_visibility.SelectedIndex = 0
        cbo_cloud_ceiling.SelectedIndex = 0
        cbo_thunderstorms.SelectedIndex = 0
        FindWx()
    End Sub
    Private Sub btn_find_cbs_Click(sender As System.Object, e As System.EventArgs) Handles btn_find_cbs.Click
        cbo_precip_type.SelectedIndex = 0
        cbo_precip_intensity.SelectedIndex = 0
        cbo_wind_speed.SelectedIndex = 0
        cbo_visibility.SelectedIndex = 0
        cbo_cloud_ceiling.SelectedIndex = 0
        ' Preset for position 5, which keeps any report with a cumulonimbus level above 0.
        cbo_thunderstorms.SelectedIndex = 5
        FindWx()
    End Sub
    Private Sub btn_find_imc_Click(sender As System.Object, e As System.EventArgs) Handles btn_find_imc.Click
        cbo_precip_type.SelectedIndex = 0
        cbo_precip_intensity.SelectedIndex = 0
        cbo_wind_speed.SelectedIndex = 0
        ' Both conditions must pass: visibility below 3 and a ceiling below 1000. Reports with no
        ' ceiling are dropped.
        cbo_visibility.SelectedIndex = 2
        cbo_cloud_ceiling.SelectedIndex = 7
        cbo_thunderstorms.SelectedIndex = 0
        FindWx()
    End Sub
    Private Sub cbo_precip_type_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_precip_type.SelectedIndexChanged
        precipTypeIndex = cbo_precip_type.SelectedIndex
    End Sub
    Private Sub cbo_precip_intensity_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_precip_intensity.SelectedIndexChanged
        precipIntensityIndex = cbo_precip_intensity.SelectedIndex
    End Sub
    Private Sub cbo_wind_speed_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_wind_speed.SelectedIndexChanged
        WindSpeedIndex = cbo_wind_speed.SelectedIndex
    End Sub
    Private Sub cbo_visibility_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_visibility.SelectedIndexChanged
        VisibilityIndex = cbo_visibility.SelectedIndex
    End Sub
    Private Sub cbo_cloud_ceiling_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_cloud_ceiling.SelectedIndexChanged
        CloudCeilingIndex = cbo_cloud_ceiling.SelectedIndex
    End Sub
    Private Sub cbo_thunderstorms_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_thunderstorms.SelectedIndexChanged
        ThunderstormsIndex = cbo_thunderstorms.SelectedIndex
    End Sub
    Private Sub btn_reset_filters_Click(sender As System.Object, e As System.EventArgs) Handles btn_reset_filters.Click
        ' Clears the saved positions and the prefix, then rebuilds the combos so each one shows
        ' Any.
        precipTypeIndex = 0
        precipIntensityIndex = 0
        WindSpeedIndex = 0
        VisibilityIndex = 0
        CloudCeilingIndex = 0
        ThunderstormsIndex = 0
        txt_limit_to_id_prefix.Text = ""
        PopCombos()
    End Sub
    Private Sub lst_Results_DoubleClick(sender As Object, e As System.EventArgs) Handles lst_Results.DoubleClick
        ' The list row index maps directly into hitresult, because the rows were added in the same
        ' order as the IDs. The row index never reaches the trailing empty slot.
        If hitresult IsNot Nothing AndAlso hitresult.Length >= 1 AndAlso lst_Results.SelectedIndex >= 0 Then
            selectedIcao = hitresult(lst_Results.SelectedIndex)
            ' An ID is used only if it is longer than two characters and the station lookup
            ' succeeds. Otherwise nothing happens.
            If selectedIcao.Length > 2 Then
                Dim sInfo As Station.StationStruct = Station.StationLookup(selectedIcao.ToUpper, True)
                If sInfo.ICAOID IsNot Nothing Then
                    ' Centres the map on the station's coordinates and sets it as the seek target.
                    ' The map control is then loaded, refreshed and switched to, and the main
                    ' buttons are enabled for the Map state.
                    ASA_Data.ASAMapImage.RefLat = sInfo.Latitude
                    ASA_Data.ASAMapImage.RefLon = sInfo.Longitude
                    ASA_Data.SeekStation = selectedIcao.ToUpper
                    ASA_Engine.LoadMapControl(False)
                    ASA_Data.mMap.txt_seek_station.Text = ASA_Data.SeekStation
                    ASA_Data.mMap.Refresh_Map()
                    ASA_Engine.HideControls(EnumStates.Map)
                    ASA_Data.mMainUI.EnableButtons(EnumStates.Map)
                End If
            End If
        End If
    End Sub

End Class

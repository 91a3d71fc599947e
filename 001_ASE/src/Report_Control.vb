''' <summary>
''' The reports screen (index 1): the weather of the station in TextBox_ID, as downloaded (METAR,
''' TAF, winds aloft) and as decoded, or of the station closest to the aircraft while
''' CheckBox_Synctoclosest is on.
''' </summary>
Public Class Report_Control
    ''' <summary>
    ''' Holds the weather update time that the shown text was built from, so the timer rebuilds the
    ''' report only after WorldData.Weather.LastUpdate changes.
    ''' </summary>
    Dim LastShownUpdate As Date

    Public Sub WeatherReport_UI_Load()
        ' Setting the text raises TextChanged, which shows the report when the trimmed id has 3 or
        ' 4 characters.
        TextBox_ID.Text = SeekStation
        Timer1.Enabled = True
    End Sub

    Private Sub TextBox_ID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_ID.TextChanged
        ' Like the weather configuration screen, only 3- or 4-character ids are looked up.
        If TextBox_ID.Text.Trim.Length >= 3 And TextBox_ID.Text.Trim.Length <= 4 Then ShowReport()
    End Sub

    ''' <summary>
    ''' Follows the closest station while sync is on, and shows the report again after new weather.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim closest As String = WorldData.Station.ClosestStations.Closest.ICAOID
        If CheckBox_Synctoclosest.Checked And closest IsNot Nothing AndAlso closest <> TextBox_ID.Text Then
            ' The new text raises TextChanged, which calls ShowReport, so this tick needs no
            ' separate redraw.
            TextBox_ID.Text = closest
        ElseIf WorldData.Weather.LastUpdate <> LastShownUpdate Then
            ShowReport()
        End If
    End Sub

    Private Sub CheckBox_Synctoclosest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Synctoclosest.CheckedChanged
        ' The box is read-only while sync is on, so typed ids do not compete with the timer.
        ' Calling the tick at once switches to the closest station without waiting for the
        ' interval.
        TextBox_ID.ReadOnly = CheckBox_Synctoclosest.Checked
        Timer1_Tick(sender, e)
    End Sub

    Private Sub ShowReport()
        ' This is recorded before any early exit, so a "not recognized" or "no weather" result
        ' also counts as shown until the weather updates.
        LastShownUpdate = WorldData.Weather.LastUpdate
        Dim id As String = TextBox_ID.Text.Trim.ToUpper
        Dim sd As WorldData.Station.StationStruct = WorldData.Station.StationLookup(id, True)
        If sd.ICAOID Is Nothing Then
            txt_report.Text = "Station " & id & " not recognized"
            Exit Sub
        End If
        ' Elevation is converted from metres to feet. For example, 100 m gives CInt(328.08), which
        ' is 328 ft.
        Dim r As String = sd.ICAOID & " - " & sd.Name & "   " & AvMath.LLFuncs.ConvertFromDecimal(sd.Latitude, "Lat") & " " & _
            AvMath.LLFuncs.ConvertFromDecimal(sd.Longitude, "Long") & "   " & CInt(sd.ElevationM * 3.2808) & " ft" & vbCrLf & vbCrLf
        Dim wx As WorldData.Weather.WeatherType = WorldData.Weather.GetPointData(sd.ICAOID)
        If wx.ICAOID Is Nothing Then
            txt_report.Text = r & "No weather report for this station"
            Exit Sub
        End If
        With wx.SourceStrings
            ' If(x, "none") puts "none" in place of any source string that is Nothing.
            r &= "METAR:  " & If(.METAR, "none") & vbCrLf & "TAF:  " & If(.TAF, "none") & vbCrLf & "Winds Aloft:  " & If(.Aloft, "none") & vbCrLf & vbCrLf
        End With
        r &= "Decoded (" & wx.ZuluValidTime.ToString("dd HH:mm") & "Z)" & vbCrLf
        If wx.Layers IsNot Nothing Then r &= "  " & ASA_Interpolation.CreateMetarString(wx, wx.AltimeterReportingAsQNH, Not wx.AltimeterReportingAsQNH) & vbCrLf
        r &= "  Visibility: " & wx.VisibilitySM.ToString("0.##") & " SM" & vbCrLf
        r &= "  Pressure: " & wx.AltimeterQNH.ToString("0") & " hPa / " & AvMath.Conversion.MillibarsToInches(wx.AltimeterQNH).ToString("0.00") & " inHg" & vbCrLf
        ' Layers(0) is treated as the surface layer for temperature and dewpoint.
        If wx.Layers IsNot Nothing Then r &= "  Temperature: " & wx.Layers(0).Temperature.ToString("0") & " C   Dewpoint: " & wx.Layers(0).Dewpoint.ToString("0") & " C" & vbCrLf
        r &= "  Clouds:" & If(wx.Clouds Is Nothing, " clear", "") & vbCrLf
        If wx.Clouds IsNot Nothing Then
            For Each c As WorldData.Weather.CloudType In wx.Clouds
                r &= "    " & c.Coverage & "/8 at " & c.BaseAltitudeFT & " ft, " & c.ThicknessFT & " ft thick" & If(c.TypeCloud = WorldData.Weather.CloudType.CloudFeature.Cumulonimbus, " CB", "") & vbCrLf
            Next
        End If
        r &= "  Wind and temperature layers:" & vbCrLf
        If wx.Layers IsNot Nothing Then
            For Each l As WorldData.Weather.LayerType In wx.Layers
                ' The direction is padded to three digits, and a gust is added only above zero.
                ' For example, 45° at 15 kt gusting 25 shows as "045/15 kt G25".
                r &= "    " & l.AltitudeFT & " ft  " & l.DirectionT.ToString("000") & "/" & l.SpeedKT & " kt" & If(l.GustingToKT > 0, " G" & l.GustingToKT, "") & "  " & l.Temperature.ToString("0") & " C" & vbCrLf
            Next
        End If
        txt_report.Text = r
    End Sub

End Class

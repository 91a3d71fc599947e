' Lets the user set up custom weather for one station. Typing a 3–4 character station ID looks the
' station up, shows its position and elevation, and rebuilds the METAR string, but only for user
' edits. The Apply button copies the form values and that METAR into currWeatherData and calls
' ApplyToSingleStation. The Map and Download buttons switch to other controls. The unit selectors
' re-show the stored METAR values in the chosen units.
Imports ZalnoBex
Imports WorldData

Partial Public Class Wx_Config_Control
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lbl_StationInfo As System.Windows.Forms.Label
    Friend WithEvents lbl_AirportName As System.Windows.Forms.Label

    ''' <summary>
    ''' Backs WxConfigCurrStation. It takes the upper-cased typed text before lookup, then the
    ''' looked-up ICAOID when no loading flag is set.
    ''' </summary>
    Private currStation As String
    Private sDMSLat As String
    Private sDMSLong As String
    ''' <summary>
    ''' Whole feet as text. CInt rounds the converted metres to the nearest integer, with halves
    ''' going to the even neighbour.
    ''' </summary>
    Private sElevFt As String
    Private sStationID As String
    Private sStationName As String

    'Conversion for meters to feet

    Private Sub txt_StationID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_StationID.TextChanged
        ' Only 3 or 4 characters trigger a lookup. For example, "KS" or "KSEAX" is ignored, so the
        ' labels keep showing the previous station.
        If txt_StationID.Text.Length >= 3 And txt_StationID.Text.Length <= 4 Then
            WxConfigCurrStation = txt_StationID.Text.ToUpper
            currStationData = Station.StationLookup(WxConfigCurrStation, True)
            ' A lookup result whose ICAOID is Nothing counts as an unknown station.
            If Not currStationData.ICAOID Is Nothing Then
                sStationID = currStationData.ICAOID
                sStationName = currStationData.Name
                sDMSLat = AvMath.LLFuncs.ConvertFromDecimal(currStationData.Latitude, "Lat")
                sDMSLong = AvMath.LLFuncs.ConvertFromDecimal(currStationData.Longitude, "Long")
                Me.sElevFt = CInt(currStationData.ElevationM * metersConvVal).ToString
                lbl_StationInfo.Text = "Station " & sStationID & " located at " & sDMSLat & " " & sDMSLong & " - " & sElevFt & "ft elevation"
                lbl_AirportName.Text = sStationName
                ' The METAR string is rebuilt only for user edits, not while text is filled from a
                ' METAR, while the module is loading or while current weather or a template reloads
                ' the boxes (RWLoading).
                If Not bFromMetarTxt Then
                    If Not Me.moduleLoading And Not RWLoading Then
                        WxConfigCurrStation = sStationID
                        ' Item 0 is reserved for "Surface". It is overwritten rather than added
                        ' again, so repeated keystrokes don't stack duplicate entries.
                        If cbo_WindAlt.Items.Count > 0 Then
                            cbo_WindAlt.Items(0) = "Surface"
                        Else
                            cbo_WindAlt.Items.Add("Surface")
                        End If
                        updateMetarString()
                    End If
                End If
            Else
                ' The cached s* fields keep the last recognised station, while WxConfigCurrStation
                ' already holds the unrecognised text.
                lbl_StationInfo.Text = "Selected Station not recognized"
                lbl_AirportName.Text = ""
            End If
        End If
    End Sub

    Private Sub btn_ApplyWeather_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ApplyWeather.Click
        currWeatherData.ICAOID = WxConfigCurrStation
        currWeatherData.VisibilitySM = CSng(PutVisInSelectedUnits(txt_VisRange.Text))
        currWeatherData.AltimeterQNH = CSng(PutPressInSelectedUnits(txt_Altimeter.Text))
        ' Index 1 means the altimeter is reported as QNH. Any other index, including -1 with no
        ' selection, gives False.
        If cb_pressunits.SelectedIndex = 1 Then
            currWeatherData.AltimeterReportingAsQNH = True
        Else
            currWeatherData.AltimeterReportingAsQNH = False
        End If
        currWeatherData.LastSourceUpdate = Today()
        currWeatherData.LastSynthesisUpdate = Today()
        ' Both precipitation combos need a selection, because Items.Item(-1) throws.
        currWeatherData.PrecipRate = returnPrecipRate(CStr(cbo_PrecipStrength.Items.Item(cbo_PrecipStrength.SelectedIndex)))
        currWeatherData.PrecipType = returnPrecipType(CStr(cbo_PrecipType.Items.Item(cbo_PrecipType.SelectedIndex)))
        currWeatherData.ThunderStorms = False
        ' Keeps only the UTC time of day on the minimum date. For example, 14:30 UTC becomes
        ' 01/01/0001 14:30.
        currWeatherData.ZuluValidTime = Date.MinValue.Add(DateTime.UtcNow.TimeOfDay)
        currWeatherData.SourceStrings.METAR = METAR_String
        ' These include-flags are only ever set to True here. A True from an earlier apply is
        ' never cleared.
        If cbo_CloudAlt.Items.Count > 0 Then
            currWeatherData.SourceStrings.METAR_Includes_Clouds = True
        End If

        If cbo_WindAlt.Items.Count > 0 Then
            currWeatherData.SourceStrings.METAR_Includes_SurfaceWinds = True
        End If
        ' Called only after every currWeatherData field above has been filled.
        ApplyToSingleStation()
        btn_Summary.Enabled = True

        'Log our action
        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Custom weather settings applied...", "ASE_Log.txt", False, True)

    End Sub

    Public Property WxConfigCurrStation() As String
        Get
            Return currStation
        End Get
        Set(ByVal value As String)
            currStation = value
        End Set
    End Property

    Private Sub btn_Map_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Map.Click
        LoadMapControl(False)

        'Now load the current station
        ASA_Data.mMap.txt_seek_station.Text = txt_StationID.Text
        ASA_Data.mMap.Go_ID()

        'Finally, hide others
        HideControls(EnumStates.Map)
        ASA_Data.mMainUI.EnableButtons(EnumStates.Map)
    End Sub

    Private Sub btn_Download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Download.Click
        LoadDownloadControl()

        'Finally, hide others
        HideControls(EnumStates.Download)
        ASA_Data.mMainUI.EnableButtons(EnumStates.Download)
    End Sub

    Private Sub btn_CurrentWeather_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CurrentWeather.Click
        ' The flag brackets loadCurrWeather so the TextChanged handler skips rebuilding the METAR
        ' while the boxes are filled.
        moduleLoading = True
        loadCurrWeather()
        moduleLoading = False
    End Sub

    Private Sub cb_visunits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_visunits.SelectedIndexChanged
        ' Val reads the leading number, keeping any fractional part.
        txt_VisRange.Text = Val(GetVisInSelectedUnits(METAR_Visibility)).ToString()
        updateMetarString()
    End Sub

    Private Sub cb_pressunits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_pressunits.SelectedIndexChanged
        ' Like visibility, pressure is re-derived from the stored METAR value before the string is
        ' rebuilt.
        txt_Altimeter.Text = GetPressInSelectedUnits(METAR_Pressure)
        updateMetarString()
    End Sub

    ''' <summary>
    ''' Owner-drawn tooltip that draws only the default background, border and text.
    ''' </summary>
    Private Sub ToolTip1_Draw(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawToolTipEventArgs) Handles ToolTip1.Draw
        e.DrawBackground()
        e.DrawBorder()
        e.DrawText()
    End Sub

End Class

Option Strict Off
Option Explicit On

''' <summary>
''' Turns a station's source strings (METAR, winds-aloft text, TAF) into the decoded fields of a
''' WeatherType. Layers(0) is the surface layer; the winds-aloft groups become Layers(1) and up.
''' The TAF text is kept as given: callers only pass it on.
''' </summary>
Public Class ASA_Decoding

    ''' <summary>
    ''' Wind group such as "24015G25KT": groups 1, 2, 4 and 5 are direction or VRB, speed, gust and
    ''' unit, and they feed the surface layer.
    ''' </summary>
    Private Shared ReadOnly rxWind As New System.Text.RegularExpressions.Regex("^(\d{3}|VRB)(\d{2,3})(G(\d{2,3}))?(KT|MPS|KMH)$")
    ''' <summary>
    ''' Variable wind sector such as "180V240", giving the low and high bearings.
    ''' </summary>
    Private Shared ReadOnly rxVarSector As New System.Text.RegularExpressions.Regex("^(\d{3})V(\d{3})$")
    ''' <summary>
    ''' Statute-mile visibility such as "P6SM", "1/2SM" or "M1/4SM"; the M or P prefix is matched
    ''' but not used in the value.
    ''' </summary>
    Private Shared ReadOnly rxVisSM As New System.Text.RegularExpressions.Regex("^(M|P)?(\d+)?(/(\d+))?SM$")
    ''' <summary>
    ''' Four-digit visibility in metres, with an optional NDV suffix.
    ''' </summary>
    Private Shared ReadOnly rxVisM As New System.Text.RegularExpressions.Regex("^(\d{4})(NDV)?$")
    ''' <summary>
    ''' Cloud group such as "BKN025CB": cover, base in hundreds of feet or "///", and an optional
    ''' type.
    ''' </summary>
    Private Shared ReadOnly rxCloud As New System.Text.RegularExpressions.Regex("^(FEW|SCT|BKN|OVC|VV)(\d{3}|///)(CB|TCU|///)?$")
    ''' <summary>
    ''' Temperature and dewpoint with M for minus; "05/" also matches, leaving the dewpoint empty.
    ''' </summary>
    Private Shared ReadOnly rxTemp As New System.Text.RegularExpressions.Regex("^(M?\d{2})/(M?\d{2})?$")
    ''' <summary>
    ''' Altimeter: A is hundredths of an inch of mercury, Q is hectopascals.
    ''' </summary>
    Private Shared ReadOnly rxAlt As New System.Text.RegularExpressions.Regex("^(A|Q)(\d{4})$")
    ''' <summary>
    ''' The ddhhmmZ observation time.
    ''' </summary>
    Private Shared ReadOnly rxTime As New System.Text.RegularExpressions.Regex("^(\d{2})(\d{2})(\d{2})Z$")
    ''' <summary>
    ''' Every part is optional, so strings such as a lone "+" also match. The caller's length guard
    ''' and DecodePresentWeather's empty check depend on this.
    ''' </summary>
    Private Shared ReadOnly rxWx As New System.Text.RegularExpressions.Regex("^(\+|-|VC)?(MI|PR|BC|DR|BL|SH|TS|FZ)?((DZ|RA|SN|SG|IC|PL|PE|GR|GS|UP)*)(BR|FG|FU|VA|DU|SA|HZ|PY|PO|SQ|FC|SS|DS)?$")
    ''' <summary>
    ''' Winds-aloft group "altitude:DDSS" with an optional signed or unsigned two-digit temperature.
    ''' </summary>
    Private Shared ReadOnly rxAloft As New System.Text.RegularExpressions.Regex("^(\d{3,5}):(\d{2})(\d{2})([+-]\d{2}|\d{2})?$")

    ''' <summary>
    ''' Decodes inwx.SourceStrings into the structure and returns it. A record without a METAR
    ''' comes back unchanged; an ICAOID that is not set is taken from the METAR.
    ''' </summary>
    Public Shared Function DecodeFromSourceStrings(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' With no METAR, nothing below is reset, so earlier decoded fields survive untouched.
        If inwx.SourceStrings.METAR Is Nothing Then Return inwx
        Dim metar As String = inwx.SourceStrings.METAR.Trim()
        If metar.Length = 0 Or metar = "*" Then Return inwx

        ' Each flag is cleared first, so a group missing from this METAR cannot keep a flag from
        ' an earlier decode.
        With inwx.SourceStrings
            .METAR_Includes_Altimeter = False
            .METAR_Includes_Temperature = False
            .METAR_Includes_Dewpoint = False
            .METAR_Includes_SurfaceWinds = False
            .METAR_Includes_Visibility = False
            .METAR_Includes_Clouds = False
            .METAR_IsAuto = False
            .METAR_IsCAVOK = False
            .METAR_Conditions = Nothing
        End With
        ' These are the defaults before parsing. ReDim without Preserve drops old aloft layers and
        ' old surface values. The other defaults are no clouds, standard pressure 1013.25 hPa, 10
        ' SM and no precipitation.
        inwx.Clouds = Nothing
        ReDim inwx.Layers(0)
        inwx.AltimeterQNH = 1013.25F
        inwx.AltimeterReportingAsQNH = False
        inwx.VisibilitySM = 10
        inwx.PrecipType = 0
        inwx.PrecipRate = 0
        inwx.ThunderStorms = False

        ' Empty entries are dropped, so double spaces do not produce blank groups.
        Dim parts() As String = metar.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim i As Integer = 0
        ' An optional report-type word is skipped. The next group is always skipped as the station
        ' ID, but it is only copied when ICAOID is empty.
        If i <= UBound(parts) AndAlso (parts(i) = "METAR" Or parts(i) = "SPECI") Then i += 1
        If i <= UBound(parts) Then
            If inwx.ICAOID Is Nothing OrElse inwx.ICAOID = "" Then inwx.ICAOID = parts(i)
            i += 1
        End If

        Dim m As System.Text.RegularExpressions.Match
        ' Each group goes to the first test that matches, and unrecognised groups are skipped. The
        ' catch-all present-weather pattern therefore comes last.
        Do While i <= UBound(parts)
            Dim p As String = parts(i)
            ' Remarks and trend groups describe other times; the observation ends here.
            If p = "RMK" Or p = "TEMPO" Or p = "BECMG" Or p = "NOSIG" Then Exit Do

            If p = "AUTO" Then
                inwx.SourceStrings.METAR_IsAuto = True
            ElseIf rxTime.IsMatch(p) Then
                m = rxTime.Match(p)
                inwx.ZuluValidTime = ObservationTime(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value), CInt(m.Groups(3).Value))
            ElseIf rxWind.IsMatch(p) Then
                m = rxWind.Match(p)
                Dim factor As Single = 1
                ' Both factors convert to knots: 10MPS gives CInt(19.44) = 19 kt, and 20KMH gives
                ' CInt(10.8) = 11 kt.
                If m.Groups(5).Value = "MPS" Then factor = 1.944F
                If m.Groups(5).Value = "KMH" Then factor = 0.54F
                ' VRB leaves DirectionT at its reset value of 0.
                If m.Groups(1).Value = "VRB" Then
                    inwx.Layers(0).IsVariable = True
                Else
                    inwx.Layers(0).DirectionT = CInt(m.Groups(1).Value)
                End If
                inwx.Layers(0).SpeedKT = CInt(CInt(m.Groups(2).Value) * factor)
                If m.Groups(4).Success Then inwx.Layers(0).GustingToKT = CInt(CInt(m.Groups(4).Value) * factor)
                inwx.SourceStrings.METAR_Includes_SurfaceWinds = True
            ElseIf rxVarSector.IsMatch(p) Then
                m = rxVarSector.Match(p)
                ' A sector marks the wind variable but keeps the direction from the wind group.
                inwx.Layers(0).IsVariable = True
                inwx.Layers(0).VariableTLow = CInt(m.Groups(1).Value)
                inwx.Layers(0).VariableTHigh = CInt(m.Groups(2).Value)
            ElseIf p = "CAVOK" Then
                inwx.SourceStrings.METAR_IsCAVOK = True
                inwx.SourceStrings.METAR_Includes_Visibility = True
                inwx.SourceStrings.METAR_Includes_Clouds = True
                ' CAVOK flags clouds as reported without adding any layer.
                inwx.VisibilitySM = 10
            ElseIf p.EndsWith("SM") AndAlso rxVisSM.IsMatch(p) Then
                m = rxVisSM.Match(p)
                Dim vis As Single = 0
                If m.Groups(3).Success Then
                    ' A fraction: "1/2SM", or "1 1/2SM" whose whole miles are the group before.
                    vis = CSng(Val(m.Groups(2).Value) / Val(m.Groups(4).Value))
                    ' For "1 1/2SM", the lone "1" matched nothing on its own pass because it is
                    ' too short for the weather test. Here it adds its whole mile: 0.5 + 1 = 1.5
                    ' SM.
                    If i > 0 AndAlso parts(i - 1).Length = 1 AndAlso IsNumeric(parts(i - 1)) Then vis += CSng(Val(parts(i - 1)))
                Else
                    ' "P6SM" gives 6.
                    vis = CSng(Val(m.Groups(2).Value))
                End If
                inwx.VisibilitySM = vis
                inwx.SourceStrings.METAR_Includes_Visibility = True
            ElseIf Not inwx.SourceStrings.METAR_Includes_Visibility AndAlso rxVisM.IsMatch(p) Then
                ' 9999 is "10 km or more", the report's top value, read like 10SM.
                Dim meters As Integer = CInt(rxVisM.Match(p).Groups(1).Value)
                ' This branch is only reached while no visibility is set yet. Later four-digit
                ' groups, or any after CAVOK or an SM value, are not read as visibility.
                If meters = 9999 Then
                    inwx.VisibilitySM = 10
                Else
                    ' For example, 1600 m converts to about 1 SM.
                    inwx.VisibilitySM = CSng(AvMath.Conversion.MetersToSM(meters))
                End If
                inwx.SourceStrings.METAR_Includes_Visibility = True
            ElseIf p = "SKC" Or p = "CLR" Or p = "NSC" Or p = "NCD" Then
                inwx.SourceStrings.METAR_Includes_Clouds = True
            ElseIf rxCloud.IsMatch(p) Then
                m = rxCloud.Match(p)
                inwx.SourceStrings.METAR_Includes_Clouds = True
                ' A "///" base is flagged as reported but adds no layer.
                If m.Groups(2).Value <> "///" Then
                    If inwx.Clouds Is Nothing Then
                        ReDim inwx.Clouds(0)
                    Else
                        ' Layers are appended one at a time in report order.
                        ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                    End If
                    With inwx.Clouds(UBound(inwx.Clouds))
                        ' "025" gives 2500 ft.
                        .BaseAltitudeFT = CInt(m.Groups(2).Value) * 100
                        Select Case m.Groups(1).Value
                            ' Coverage is in eighths of sky.
                            Case "FEW" : .Coverage = 2
                            Case "SCT" : .Coverage = 4
                            Case "BKN" : .Coverage = 6
                            Case "OVC" : .Coverage = 8
                            Case "VV"
                                ' An obscured sky: the vertical visibility is an overcast base.
                                .Coverage = 8
                                .TypeCloud = Weather.CloudType.CloudFeature.Stratus
                        End Select
                        ' CB or TCU overrides the type, including the Stratus set for VV.
                        If m.Groups(3).Value = "CB" Then .TypeCloud = Weather.CloudType.CloudFeature.Cumulonimbus
                        If m.Groups(3).Value = "TCU" Then .TypeCloud = Weather.CloudType.CloudFeature.Cumulus
                    End With
                End If
            ElseIf rxTemp.IsMatch(p) Then
                m = rxTemp.Match(p)
                inwx.Layers(0).Temperature = MetarNumber(m.Groups(1).Value)
                inwx.SourceStrings.METAR_Includes_Temperature = True
                ' For "05/", group 2 is empty, so the dewpoint and its flag stay unset.
                If m.Groups(2).Success AndAlso m.Groups(2).Value <> "" Then
                    inwx.Layers(0).Dewpoint = MetarNumber(m.Groups(2).Value)
                    inwx.SourceStrings.METAR_Includes_Dewpoint = True
                End If
            ElseIf rxAlt.IsMatch(p) Then
                m = rxAlt.Match(p)
                If m.Groups(1).Value = "A" Then
                    ' "A2992" becomes 29.92 inHg converted to millibars, marked as not reported as
                    ' QNH.
                    inwx.AltimeterQNH = CSng(AvMath.Conversion.InchesToMillibars(CInt(m.Groups(2).Value) / 100.0))
                    inwx.AltimeterReportingAsQNH = False
                Else
                    ' "Q1013" is stored directly in hPa.
                    inwx.AltimeterQNH = CInt(m.Groups(2).Value)
                    inwx.AltimeterReportingAsQNH = True
                End If
                inwx.SourceStrings.METAR_Includes_Altimeter = True
            ElseIf p.Length >= 2 AndAlso rxWx.IsMatch(p) Then
                DecodePresentWeather(inwx, rxWx.Match(p))
            End If
            ' Unmatched groups fall through to this step and are ignored.
            i += 1
        Loop

        ' Aloft layers are appended after the surface layer, so they need the surface temperature
        ' decoded first.
        inwx = DecodeAloft(inwx)
        Return inwx
    End Function

    ''' <summary>
    ''' One present-weather group: kept in METAR_Conditions; TS sets ThunderStorms; the first
    ''' precipitation sets PrecipType (1 rain kinds, 2 snow and ice kinds) and the heaviest
    ''' intensity sets PrecipRate (light 1, moderate 3, heavy 5).
    ''' </summary>
    Private Shared Sub DecodePresentWeather(ByRef inwx As Weather.WeatherType, ByVal m As System.Text.RegularExpressions.Match)
        ' An empty match, possible because every part of rxWx is optional, is not stored.
        If m.Value = "" Then Exit Sub
        If inwx.SourceStrings.METAR_Conditions Is Nothing Then
            ReDim inwx.SourceStrings.METAR_Conditions(0)
        Else
            ' Conditions are appended in report order.
            ReDim Preserve inwx.SourceStrings.METAR_Conditions(UBound(inwx.SourceStrings.METAR_Conditions) + 1)
        End If
        inwx.SourceStrings.METAR_Conditions(UBound(inwx.SourceStrings.METAR_Conditions)) = m.Value

        Dim intensity As String = m.Groups(1).Value
        ' Vicinity groups such as "VCTS" are stored but set neither thunderstorms nor
        ' precipitation.
        If intensity = "VC" Then Exit Sub
        If m.Groups(2).Value = "TS" Then inwx.ThunderStorms = True

        Dim precip As String = m.Groups(3).Value
        ' Groups without precipitation, such as "BR" or "TS", stop here after the thunderstorm
        ' check.
        If precip = "" Then Exit Sub
        If inwx.PrecipType = 0 Then
            ' Only the first two letters decide the type: "RASN" is rain (1) and "SNRA" is snow
            ' (2).
            Select Case precip.Substring(0, 2)
                Case "RA", "DZ", "GR", "UP"
                    inwx.PrecipType = 1
                Case Else
                    inwx.PrecipType = 2
            End Select
        End If
        ' No sign means moderate. The highest rate over all groups is kept, so "-RA +SN" gives
        ' type 1 and rate 5.
        Dim rate As Byte = 3
        If intensity = "-" Then rate = 1
        If intensity = "+" Then rate = 5
        If rate > inwx.PrecipRate Then inwx.PrecipRate = rate
    End Sub

    ''' <summary>
    ''' The winds-aloft text: groups "altitudeFT:DDSS[TT]" as in a winds and temperatures aloft
    ''' forecast (DD tens of degrees, SS knots; DD 51-86 adds 100 kt; 9900 light and variable;
    ''' TT signed, or unsigned and negative above 24000 ft). A group without a temperature takes
    ''' the surface temperature less 2 degrees per 1000 ft.
    ''' </summary>
    Private Shared Function DecodeAloft(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' Without aloft text, the layers stay as the METAR decode left them.
        If inwx.SourceStrings.Aloft Is Nothing Then Return inwx
        For Each g As String In inwx.SourceStrings.Aloft.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim m As System.Text.RegularExpressions.Match = rxAloft.Match(g)
            ' Groups that do not match the pattern are skipped without notice.
            If Not m.Success Then Continue For
            Dim lyr As New Weather.LayerType
            lyr.AltitudeFT = CLng(m.Groups(1).Value)
            Dim dd As Integer = CInt(m.Groups(2).Value)
            Dim ss As Integer = CInt(m.Groups(3).Value)
            ' "9900" is light and variable, with speed 0 and the direction left at its default.
            If dd = 99 Then
                lyr.IsVariable = True
                ss = 0
            Else
                ' For "34000:731060", DD 73 becomes 23, giving 230°, and the speed becomes 110 kt.
                ' The unsigned 60 above 24000 ft then becomes -60.
                If dd > 50 Then
                    dd -= 50
                    ss += 100
                End If
                lyr.DirectionT = dd * 10
            End If
            lyr.SpeedKT = ss
            If m.Groups(4).Value <> "" Then
                lyr.Temperature = CSng(Val(m.Groups(4).Value.Replace("+", "")))
                If Not m.Groups(4).Value.StartsWith("+") And Not m.Groups(4).Value.StartsWith("-") And lyr.AltitudeFT > 24000 Then lyr.Temperature = -lyr.Temperature
            Else
                ' At 6000 ft with a 15 °C surface, 15 − 12 gives 3 °C.
                lyr.Temperature = CSng(inwx.Layers(0).Temperature - lyr.AltitudeFT / 1000.0 * 2)
            End If
            ' Layers follow the text's order and are not sorted by altitude.
            ReDim Preserve inwx.Layers(UBound(inwx.Layers) + 1)
            inwx.Layers(UBound(inwx.Layers)) = lyr
        Next
        Return inwx
    End Function

    Private Shared Function MetarNumber(ByVal s As String) As Single
        ' "M05" gives -5 and "12" gives 12.
        If s.StartsWith("M") Then Return -CSng(Val(s.Substring(1)))
        Return CSng(Val(s))
    End Function

    ''' <summary>
    ''' The ddhhmmZ group as a UTC date in the month of the active weather time (the month before
    ''' when the day lies ahead of it).
    ''' </summary>
    Private Shared Function ObservationTime(ByVal dd As Integer, ByVal hh As Integer, ByVal mm As Integer) As Date
        ' The active time is UTC now shifted by ActiveDateTime_Modifier minutes.
        Dim active As Date = DateAdd(DateInterval.Minute, ASA_Data.ActiveDateTime_Modifier, Now.ToUniversalTime)
        Dim month As New Date(active.Year, active.Month, 1)
        ' With an active date of 2 March, a group day of 28 is taken as 28 February.
        If dd > active.Day Then month = month.AddMonths(-1)
        Try
            ' Hours and minutes wrap with Mod. A day past the month's end rolls into the next
            ' month through AddDays. A date outside the Date range returns Nothing, the Date
            ' default value.
            Return month.AddDays(dd - 1).AddHours(hh Mod 24).AddMinutes(mm Mod 60)
        Catch ex As ArgumentOutOfRangeException
            Return Nothing
        End Try
    End Function
End Class

' Produces a weather record for any latitude and longitude, or for a named station, from the
' shared WorldData station and point-weather tables. NewGetInterpolatedWx is the main path: it
' scans every stored point record, keeps the nearest qualifying station in each of four bearing
' quadrants, and blends those four by distance weight into winds aloft, surface values and cloud
' layers. CreateMetarString then writes METAR-style text for the result. When the requested
' station already reports altimeter, temperature and visibility, its own record is returned
' instead. Any exception drops to GetInterpolatedWx, which widens a radius by doubling until it
' finds sources and fills gaps from further searches or fixed defaults; GetInterpolatedWxBack is a
' caching variant of that search, and SetNonSpecific trims high clouds and caps visibility.
Imports User_FlightPlan

Public Class ASA_Interpolation


    ''' <summary>
    ''' For one bearing quadrant around the target point, holds the nearest station record found for
    ''' each of three needs, with its distance. Aloft accepts any indexed station with more than six
    ''' layers, Surface needs a METAR longer than ten characters, and Extended needs a METAR that
    ''' includes altimeter, temperature and visibility. Each range starts at 99999, so any nearer
    ''' candidate replaces it. A range still at 99999 after the scan means the quadrant had no such
    ''' station, and its data field stays at its default.
    ''' </summary>
    Structure quadwxtype
        Dim AloftData As WorldData.Weather.WeatherType
        Dim AloftRange As Long
        Dim SurfaceData As WorldData.Weather.WeatherType
        Dim SurfaceRange As Long
        Dim ExtendedData As WorldData.Weather.WeatherType
        Dim ExtendedRange As Long
    End Structure

    ''' <summary>
    ''' Works on the ByVal copy and hands it back, so callers must use the return value. Clouds
    ''' based at 20000 ft or higher are counted out. The array is then cut to the number of lower
    ''' layers by keeping that many entries from its start, so which layers survive depends on their
    ''' order in the array. With no layer under 20000 ft, the array is removed and CloudsAbove20K is
    ''' set.
    ''' </summary>
    Shared Function SetNonSpecific(ByVal tempwx As WorldData.Weather.WeatherType) As WorldData.Weather.WeatherType
        If tempwx.Clouds Is Nothing = False Then
            Dim CLCount As Integer = 0
            For t = 0 To UBound(tempwx.Clouds)
                If tempwx.Clouds(t).BaseAltitudeFT < 20000 Then
                    CLCount += 1
                End If
            Next
            ' Example: bases 3000, 12000 and 25000 ft give CLCount 2. The upper bound 2 is above
            ' 1, so ReDim Preserve keeps entries 0 and 1.
            If CLCount = 0 Then
                tempwx.Clouds = Nothing
                tempwx.CloudsAbove20K = True
            ElseIf UBound(tempwx.Clouds) > CLCount - 1 = True Then
                ReDim Preserve tempwx.Clouds(CLCount - 1)
            End If
        End If
        ' 10.1 rather than 10 marks a capped value. CreateMetarString compares against exactly
        ' 10.1 to print 9999 or 10SM instead of converting the number.
        If tempwx.VisibilitySM > 10.0F Then tempwx.VisibilitySM = 10.1F
        Return (tempwx)
    End Function
    ''' <summary>
    ''' Builds a weather record for a point by distance-weighted blending of the nearest stations in
    ''' four bearing quadrants. StationID becomes the result's ICAOID and selects the station's own
    ''' record when that record is complete. A non-Nothing StationID is also what enables the
    ''' surface blend of visibility, pressure, temperature, precipitation and clouds. slowflag only
    ''' adds short sleeps during the scan. Any exception in the body is logged and answered by
    ''' GetInterpolatedWx with its older search forced.
    ''' </summary>
    Shared Function NewGetInterpolatedWx(ByVal Latitude As Single, _
                        ByVal Longitude As Single, _
                        Optional ByVal StationID As String = Nothing, _
                        Optional ByVal NonSpecific As Boolean = False, _
                        Optional ByVal slowflag As Boolean = False) As WorldData.Weather.WeatherType
        Try
            ' infotext collects a readable account of how the result was built, and it is stored
            ' in InterpolationInformation on whichever record is returned.
            Dim infotext As String = ""

            Dim Forced As Boolean = False
            ' Forcing needs a destination in the flight plan and the ForceDestinationWeatherZone
            ' option. The point must also lie within 80 distance units of the destination. The
            ' StationID test keeps the destination station itself from being forced, so its own
            ' report stays its own.
            If FlightPlan.FlightPlanData.Destination.AirportICAO Is Nothing = False _
           AndAlso CBool(ASA_Data.ASAOptions("ForceDestinationWeatherZone")) = True Then
                Dim farcalc As Single = AvMath.LLFuncs.Calculate_Distance( _
                Latitude, Longitude, _
                FlightPlan.FlightPlanData.Destination.AirportDecimalLat, FlightPlan.FlightPlanData.Destination.AirportDecimalLon)
                If farcalc <= 80 _
                        AndAlso StationID <> FlightPlan.FlightPlanData.Destination.AirportICAO Then
                    Forced = True
                End If
            End If
            ' Moving the point onto the destination makes every distance and bearing below measure
            ' from the destination. Nearby points therefore inherit the destination's blend, and
            ' the METAR gets an extra forced remark at the end.
            If Forced Then
                Latitude = FlightPlan.FlightPlanData.Destination.AirportDecimalLat
                Longitude = FlightPlan.FlightPlanData.Destination.AirportDecimalLon
                infotext &= "Force to Destination Active, data inheriting destination: " & _
                             FlightPlan.FlightPlanData.Destination.AirportICAO & vbCrLf
            End If


            ' quadwx(0) to quadwx(3) hold bearings below 90, 90 to 180, above 180 to 270, and
            ' above 270. The report text later labels them NE, SE, SW and NW.
            Dim quadwx(3) As quadwxtype

            ' These hold the nearest TAF and nearest METAR found so far, with their distances.
            ' 99999 means none has been found yet, so the first string longer than five characters
            ' replaces it.
            Dim wxtaf As String = Nothing
            Dim Datataf As Long = 99999

            Dim wxmetar As String = Nothing
            Dim DataMetar As Long = 99999
            ' Usedsmetar and usedqnh carry the unit style of the nearest METAR into
            ' CreateMetarString. The synthesized text then uses statute miles or meters, and a Q
            ' or A pressure group, to match its neighbour.
            Dim Usedsmetar As Boolean = False
            Dim usedsTAF As Boolean = False
            Dim usedqnh As Boolean = False
            ' These are default times for the result. They are replaced by the nearest METAR
            ' station's synthesis and source update times when one is found. The source time
            ' defaults to 20 seconds before now.
            Dim Submetime As Date = Now()
            Dim SubAmetime As Date = DateAdd(DateInterval.Second, -20, Submetime)
            ' fakewx keeps a Nothing ICAOID unless the requested station itself turns up with a
            ' complete METAR. Once set, stations met later in the scan no longer enter the
            ' quadrants or the nearest-METAR choice.
            Dim fakewx As WorldData.Weather.WeatherType

            ' Every range starts at 99999 so that any real station distance is nearer.
            For x = 0 To 3
                quadwx(x).AloftRange = 99999
                quadwx(x).SurfaceRange = 99999
                quadwx(x).ExtendedRange = 99999
            Next

            ' These track the distance to the nearest qualifying station of any bearing, and that
            ' station's elevation in meters. Cloud bases are later re-leveled to that station's
            ' ground.
            Dim distance1 As Long = 99999
            Dim stationelevationm As Single = 0.0F
            ' Walks slots 0 through 146 of the point-weather table, where each slot is an array of
            ' station records. Empty slots are skipped.
            For PSI = 0 To 146
                If WorldData.Weather.IndexedPointData(PSI).PointData Is Nothing = False Then
                    Dim ccount As Integer = 0
                    Dim cstep As Integer = 100
                    For XPD = 0 To UBound(WorldData.Weather.IndexedPointData(PSI).PointData)
                        ' With slowflag set, this sleeps 1 ms once every 101 records. ccount
                        ' climbs from 0 to 100, and the next record triggers both the sleep and
                        ' the reset.
                        If ccount >= cstep Then
                            If slowflag Then System.Threading.Thread.Sleep(1)
                            ccount = 0
                        Else
                            ccount += 1
                        End If

                        Dim wxtest As WorldData.Weather.WeatherType = WorldData.Weather.IndexedPointData(PSI).PointData(XPD)
                        ' The requested station becomes its own source only when its METAR
                        ' includes altimeter, temperature and visibility and the point was not
                        ' forced to the destination.
                        If wxtest.ICAOID = StationID _
                                AndAlso wxtest.SourceStrings.METAR_Includes_Altimeter = True _
                                AndAlso wxtest.SourceStrings.METAR_Includes_Temperature = True _
                                AndAlso wxtest.SourceStrings.METAR_Includes_Visibility = True _
                                AndAlso Forced = False Then fakewx = wxtest

                        ' A record takes part only if it has an ICAO ID and more than six layers.
                        ' Its SIndex must also lie within the station list of the same slot. The
                        ' station's coordinates and elevation are then read through the record's
                        ' own LIndex and SIndex.
                        If wxtest.ICAOID Is Nothing = False Then
                            If wxtest.Layers Is Nothing = False Then
                                If UBound(wxtest.Layers) > 5 Then
                                    If WorldData.Station.IndexedStationData(PSI).StationData Is Nothing = False Then
                                        If UBound(WorldData.Station.IndexedStationData(PSI).StationData) >= wxtest.SIndex Then
                                            Dim stationtest As WorldData.Station.StationStruct = WorldData.Station.IndexedStationData(wxtest.LIndex).StationData(wxtest.SIndex)

                                            Dim importdiscalc As Single = AvMath.LLFuncs.Calculate_Distance(Latitude, Longitude, stationtest.Latitude, stationtest.Longitude)
                                            ' The nearest station is tracked for every bearing and
                                            ' stays tracked after fakewx is found. The elevation
                                            ' it supplies is used in both the own-record path and
                                            ' the cloud re-leveling.
                                            If importdiscalc < distance1 Then
                                                distance1 = CLng(importdiscalc)
                                                stationelevationm = stationtest.ElevationM
                                            End If

                                            ' The nearest TAF longer than five characters is kept
                                            ' whichever quadrant it lies in. It is attached to the
                                            ' returned record on both paths.
                                            If wxtest.SourceStrings.TAF Is Nothing = False Then
                                                If wxtest.SourceStrings.TAF.Length > 5 Then
                                                    If importdiscalc < Datataf Then
                                                        Datataf = CLng(importdiscalc)
                                                        wxtaf = wxtest.SourceStrings.TAF
                                                    End If
                                                End If
                                            End If

                                            ' Quadrant and METAR gathering stops once the
                                            ' requested station's complete record is found,
                                            ' because that record is returned nearly as is. The
                                            ' TAF and nearest-elevation tracking above it continue
                                            ' for every station.
                                            If fakewx.ICAOID Is Nothing Then
                                                Dim importbrgcalc As Single = AvMath.LLFuncs.Calculate_Bearing(Latitude, Longitude, stationtest.Latitude, stationtest.Longitude)
                                                If wxtest.SourceStrings.METAR Is Nothing = False Then
                                                    If wxtest.SourceStrings.METAR.Length > 5 Then
                                                        ' The nearest METAR also supplies the result's
                                                        ' times, its QNH style and its visibility unit
                                                        ' style.
                                                        If importdiscalc < DataMetar Then
                                                            DataMetar = CLng(importdiscalc)
                                                            wxmetar = wxtest.SourceStrings.METAR
                                                            usedqnh = wxtest.AltimeterReportingAsQNH
                                                            Submetime = wxtest.LastSynthesisUpdate
                                                            SubAmetime = wxtest.LastSourceUpdate
                                                            ' Checks only the first seven space-separated tokens
                                                            ' for a visibility group ending in SM. For text such
                                                            ' as 'XXXX 011200Z 27010KT 10SM ...', the fourth
                                                            ' token matches and sets Usedsmetar.
                                                            Dim Sparts() As String = Split(wxmetar, " ")
                                                            If Sparts Is Nothing = False Then
                                                                Dim UBsp As Integer = 6
                                                                If UBsp > UBound(Sparts) Then UBsp = UBound(Sparts)
                                                                For spx = 0 To UBsp
                                                                    If Sparts(spx).EndsWith("SM") Then
                                                                        Usedsmetar = True
                                                                        Exit For
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                End If

                                                ' Bearings from 0 up to, but not including, 90 go to
                                                ' quadrant 0. Within a quadrant each of the three
                                                ' slots keeps its own nearest station, so aloft,
                                                ' surface and extended data may come from different
                                                ' stations.
                                                If importbrgcalc < 90 Then
                                                    If importdiscalc < quadwx(0).AloftRange Then
                                                        quadwx(0).AloftRange = CLng(importdiscalc)
                                                        quadwx(0).AloftData = wxtest
                                                    End If
                                                    ' The length test is nested inside the null test, so
                                                    ' a missing METAR is never measured. A surface
                                                    ' candidate needs more than ten characters of METAR
                                                    ' text.
                                                    If importdiscalc < quadwx(0).SurfaceRange And wxtest.SourceStrings.METAR Is Nothing = False Then
                                                        If wxtest.SourceStrings.METAR.Length > 10 Then
                                                            quadwx(0).SurfaceRange = CLng(importdiscalc)
                                                            quadwx(0).SurfaceData = wxtest
                                                        End If
                                                    End If
                                                    ' The extended slot is the fallback for visibility,
                                                    ' pressure, temperature and precipitation when the
                                                    ' quadrant's surface station does not report them.
                                                    If importdiscalc < quadwx(0).ExtendedRange And _
                                                                wxtest.SourceStrings.METAR_Includes_Altimeter = True And _
                                                                wxtest.SourceStrings.METAR_Includes_Temperature = True And _
                                                                wxtest.SourceStrings.METAR_Includes_Visibility = True Then
                                                        quadwx(0).ExtendedRange = CLng(importdiscalc)
                                                        quadwx(0).ExtendedData = wxtest
                                                    End If
                                                End If

                                                ' Bearings of exactly 90 and exactly 180 both fall
                                                ' in quadrant 1. The three slot updates repeat the
                                                ' quadrant 0 rules.
                                                If importbrgcalc >= 90 And importbrgcalc <= 180 Then
                                                    If importdiscalc < quadwx(1).AloftRange Then
                                                        quadwx(1).AloftRange = CLng(importdiscalc)
                                                        quadwx(1).AloftData = wxtest
                                                    End If
                                                    If importdiscalc < quadwx(1).SurfaceRange And wxtest.SourceStrings.METAR Is Nothing = False Then
                                                        If wxtest.SourceStrings.METAR.Length > 10 Then
                                                            quadwx(1).SurfaceRange = CLng(importdiscalc)
                                                            quadwx(1).SurfaceData = wxtest
                                                        End If
                                                    End If
                                                    If importdiscalc < quadwx(1).ExtendedRange And _
                                                            wxtest.SourceStrings.METAR_Includes_Altimeter = True And _
                                                            wxtest.SourceStrings.METAR_Includes_Temperature = True And _
                                                            wxtest.SourceStrings.METAR_Includes_Visibility = True Then
                                                        quadwx(1).ExtendedRange = CLng(importdiscalc)
                                                        quadwx(1).ExtendedData = wxtest
                                                    End If
                                                End If

                                                ' Quadrant 2 takes bearings above 180 up to and
                                                ' including 270.
                                                If importbrgcalc > 180 And importbrgcalc <= 270 Then
                                                    If importdiscalc < quadwx(2).AloftRange Then
                                                        quadwx(2).AloftRange = CLng(importdiscalc)
                                                        quadwx(2).AloftData = wxtest
                                                    End If
                                                    If importdiscalc < quadwx(2).SurfaceRange And wxtest.SourceStrings.METAR Is Nothing = False Then
                                                        If wxtest.SourceStrings.METAR.Length > 10 Then
                                                            quadwx(2).SurfaceRange = CLng(importdiscalc)
                                                            quadwx(2).SurfaceData = wxtest
                                                        End If
                                                    End If
                                                    If importdiscalc < quadwx(2).ExtendedRange And _
                                                            wxtest.SourceStrings.METAR_Includes_Altimeter = True And _
                                                            wxtest.SourceStrings.METAR_Includes_Temperature = True And _
                                                            wxtest.SourceStrings.METAR_Includes_Visibility = True Then
                                                        quadwx(2).ExtendedRange = CLng(importdiscalc)
                                                        quadwx(2).ExtendedData = wxtest
                                                    End If
                                                End If

                                                ' Quadrant 3 takes every bearing above 270.
                                                If importbrgcalc > 270 Then
                                                    If importdiscalc < quadwx(3).AloftRange Then
                                                        quadwx(3).AloftRange = CLng(importdiscalc)
                                                        quadwx(3).AloftData = wxtest
                                                    End If
                                                    If importdiscalc < quadwx(3).SurfaceRange And wxtest.SourceStrings.METAR Is Nothing = False Then
                                                        If wxtest.SourceStrings.METAR.Length > 10 Then
                                                            quadwx(3).SurfaceRange = CLng(importdiscalc)
                                                            quadwx(3).SurfaceData = wxtest
                                                        End If
                                                    End If
                                                    If importdiscalc < quadwx(3).ExtendedRange And _
                                                            wxtest.SourceStrings.METAR_Includes_Altimeter = True And _
                                                            wxtest.SourceStrings.METAR_Includes_Temperature = True And _
                                                            wxtest.SourceStrings.METAR_Includes_Visibility = True Then
                                                        quadwx(3).ExtendedRange = CLng(importdiscalc)
                                                        quadwx(3).ExtendedData = wxtest
                                                    End If
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            ' The requested station's own complete report takes the place of interpolation. It
            ' still goes through the storm override, the NonSpecific trim, the nearest-TAF
            ' substitution and the cloud re-leveling below.
            If fakewx.ICAOID Is Nothing = False Then
                'already had METAR elements to create interpolated data
                Dim findhur As Integer = ASA_Hurricanes.IndexToHurricaneWithinRange(Latitude, Longitude, 150.0F)
                ' An index of 15 or less from ASA_Hurricanes.IndexToHurricaneWithinRange, searched
                ' within 150 units, replaces the whole record. The replacement is the point record
                ' keyed "5S" plus the two-digit index, so index 3 reads "5S03".
                If findhur <= 15 Then
                    fakewx = WorldData.Weather.GetPointData("5S" & findhur.ToString("00"))
                End If
                If NonSpecific = True Then fakewx = SetNonSpecific(fakewx)
                ' The nearest TAF overwrites the station's own TAF field. That TAF may belong to
                ' another station, or be Nothing when none was found.
                fakewx.SourceStrings.TAF = wxtaf
                ' Cloud bases are shifted from the reporting station's ground to the ground of the
                ' nearest station found in the scan. The base plus the old elevation gives feet
                ' MSL, and subtracting the new elevation gives height above that ground. Example:
                ' a 2000 ft base at a 300 m station (about 984 ft), re-leveled to a 100 m station
                ' (about 328 ft), becomes about 2656 ft. CInt rounds both elevations to whole
                ' meters before conversion.
                Dim wxoldelevationm As Single = WorldData.Station.IndexedStationData(fakewx.LIndex).StationData(fakewx.SIndex).ElevationM
                If fakewx.Clouds Is Nothing = False Then
                    ' The shift works on a copy of the layers, so the stored report stays as it is.
                    fakewx.Clouds = fakewx.Clouds.Clone()
                    For cl = 0 To UBound(fakewx.Clouds)
                        Dim cloudfeetmsl As Integer = fakewx.Clouds(cl).BaseAltitudeFT + AvMath.Conversion.MetersToFeet(CInt(wxoldelevationm))
                        Dim cloudfeetagl As Integer = cloudfeetmsl - AvMath.Conversion.MetersToFeet(CInt(stationelevationm))
                        fakewx.Clouds(cl).BaseAltitudeFT = cloudfeetagl
                    Next
                End If
                infotext &= "This station includes complete surface weather information, interpolation disabled." & vbCrLf
                fakewx.InterpolationInformation = infotext
                Return (fakewx)
            End If

            ' Adds one line per quadrant giving its surface distance and METAR. An empty quadrant
            ' shows 99999 and no report text.
            Dim infotext2 As String = ""
            For sc = 0 To 3
                Select Case sc
                    Case 0 : infotext2 = "NE"
                    Case 1 : infotext2 = "SE"
                    Case 2 : infotext2 = "SW"
                    Case 3 : infotext2 = "NW"
                End Select
                infotext2 &= ": "
                infotext &= infotext2 & " Dist: " & quadwx(sc).SurfaceRange.ToString("0")
                infotext &= " " & quadwx(sc).SurfaceData.SourceStrings.METAR & vbCrLf
            Next

            ' The four quadrants are blended from here. Each station weighs CInt(10 - range /
            ' distanceexp), the weight is multiplied by 10 when the station lies under 2 units
            ' away, and it is floored at 1. At range 42 the weight is CInt(5.8) = 6, and at range
            ' 1 it is 10 × 10 = 100. From about range 95 outwards, including an empty quadrant's
            ' 99999, the weight is 1.
            Dim FinalData As New WorldData.Weather.WeatherType
            Dim distanceexp As Integer = 10
            If wxtaf Is Nothing = False Then
                If wxtaf.Length > 5 Then
                    FinalData.SourceStrings.TAF = wxtaf
                End If
            End If
            ' The valid time is 20 minutes before ASA_Data.StoreActiveTime, and CreateMetarString
            ' prints it as ddHHmmZ.
            FinalData.ZuluValidTime = DateAdd(DateInterval.Minute, -20, ASA_Data.StoreActiveTime)
            Dim divcount As Integer = 0

            ' Twelve wind layers are built. Their altitudes are copied from the first record in
            ' point slot 104, so that record must exist and carry at least twelve layers.
            ReDim FinalData.Layers(11)
            For wl = 0 To 11
                FinalData.Layers(wl).AltitudeFT = WorldData.Weather.IndexedPointData(104).PointData(0).Layers(wl).AltitudeFT
                Dim adu As Double = 0.0R
                Dim adv As Double = 0.0R
                Dim vhu As Double = 0.0R
                Dim vlu As Double = 0.0R
                Dim vhv As Double = 0.0R
                Dim vlv As Double = 0.0R
                Dim turb As Integer = 0
                Dim iracc As Integer = 0
                Dim gustingcalc As Single = 0.0F
                Dim layeravtemp As Single = 0.0F
                Dim tempcalc As Single = 0.0F
                Dim tempcount As Integer = 0
                divcount = 0
                Dim layeravdp As Single = 0.0F
                ' Only quadrants whose aloft record has layers contribute. divcount, reset for
                ' each layer, sums their weights and divides every weighted total below.
                For wx = 0 To 3
                    Dim centerweight As Integer = CInt(10 - (quadwx(wx).AloftRange / distanceexp))
                    If quadwx(wx).AloftRange < 2 Then centerweight *= 10
                    If centerweight < 1 Then centerweight = 1

                    Dim udir As Double = 0.0R
                    Dim uspeed As Double = 0.0R

                    If quadwx(wx).AloftData.Layers Is Nothing = False Then
                        ' Winds are averaged as U/V vectors rather than as angles. Equal winds
                        ' from 350° and 010° therefore blend to about north instead of to 180°.
                        adu += (AvMath.DirectionFuncs.DirectionSpeed_to_UVector(quadwx(wx).AloftData.Layers(wl).DirectionT, quadwx(wx).AloftData.Layers(wl).SpeedKT) * centerweight)
                        adv += (AvMath.DirectionFuncs.DirectionSpeed_to_VVector(quadwx(wx).AloftData.Layers(wl).DirectionT, quadwx(wx).AloftData.Layers(wl).SpeedKT) * centerweight)
                        ' Variable-direction bounds are averaged the same way at the layer speed.
                        ' Non-variable layers add zero vectors, but their weight still counts in
                        ' divcount.
                        If quadwx(wx).AloftData.Layers(wl).IsVariable = True Then
                            vhu += (AvMath.DirectionFuncs.DirectionSpeed_to_UVector(quadwx(wx).AloftData.Layers(wl).VariableTHigh, quadwx(wx).AloftData.Layers(wl).SpeedKT) * centerweight)
                            vhv += (AvMath.DirectionFuncs.DirectionSpeed_to_VVector(quadwx(wx).AloftData.Layers(wl).VariableTHigh, quadwx(wx).AloftData.Layers(wl).SpeedKT) * centerweight)

                            vlu += (AvMath.DirectionFuncs.DirectionSpeed_to_UVector(quadwx(wx).AloftData.Layers(wl).VariableTLow, quadwx(wx).AloftData.Layers(wl).SpeedKT) * centerweight)
                            vlv += (AvMath.DirectionFuncs.DirectionSpeed_to_VVector(quadwx(wx).AloftData.Layers(wl).VariableTLow, quadwx(wx).AloftData.Layers(wl).SpeedKT) * centerweight)
                        Else
                            vhu += (0.0R * centerweight)
                            vhv += (0.0R * centerweight)

                            vlu += (0.0R * centerweight)
                            vlv += (0.0R * centerweight)
                        End If
                        turb += (quadwx(wx).AloftData.Layers(wl).Turbulence * centerweight)
                        iracc += (quadwx(wx).AloftData.Layers(wl).GustingToKT * centerweight)
                        tempcalc += (quadwx(wx).AloftData.Layers(wl).Temperature * centerweight)
                        ' layeravtemp is an unweighted sum and tempcount a plain count, giving the
                        ' simple mean that the clamp below compares against.
                        layeravtemp += quadwx(wx).AloftData.Layers(wl).Temperature
                        tempcount += 1
                        layeravdp += (quadwx(wx).AloftData.Layers(wl).Dewpoint * centerweight)
                        divcount += centerweight
                    End If

                Next
                ' UV_to_DirSpeedString returns direction and speed as comma-separated text, which
                ' is split and read back with Val. The direction is then held within 0 to 359.
                Dim ua As Double = adu / divcount
                Dim va As Double = adv / divcount
                Dim tvec As String = AvMath.DirectionFuncs.UV_to_DirSpeedString(ua, va)
                Dim vecparts() As String = Split(tvec, ",")
                FinalData.Layers(wl).DirectionT = Val(Trim(vecparts(0)))
                FinalData.Layers(wl).SpeedKT = Val(Trim(vecparts(1)))
                If FinalData.Layers(wl).DirectionT < 0 Then FinalData.Layers(wl).DirectionT = 0
                If FinalData.Layers(wl).DirectionT > 359 Then FinalData.Layers(wl).DirectionT = 359

                ' The layer counts as variable when either bound's U sum is non-zero. The V sums
                ' are not tested.
                If vhu = 0.0R And vlu = 0.0R Then
                    FinalData.Layers(wl).VariableTHigh = 0
                    FinalData.Layers(wl).VariableTLow = 0
                    FinalData.Layers(wl).IsVariable = False
                Else
                    ua = vhu / divcount
                    va = vhv / divcount
                    tvec = AvMath.DirectionFuncs.UV_to_DirSpeedString(ua, va)
                    vecparts = Split(tvec, ",")
                    FinalData.Layers(wl).VariableTHigh = Val(Trim(vecparts(0)))
                    ua = vlu / divcount
                    va = vlv / divcount
                    tvec = AvMath.DirectionFuncs.UV_to_DirSpeedString(ua, va)
                    vecparts = Split(tvec, ",")
                    FinalData.Layers(wl).VariableTLow = Val(Trim(vecparts(0)))
                    FinalData.Layers(wl).IsVariable = True
                End If

                ' CByte and CInt round the weighted averages to whole values, with halves going to
                ' the even number.
                FinalData.Layers(wl).Turbulence = CByte(turb / divcount)
                FinalData.Layers(wl).GustingToKT = CInt(iracc / divcount)

                ' Limits how much warmer the weighted mean may be than the plain mean on layers 3
                ' and up. The test can pass only when the plain mean is below zero, because a
                ' larger weighted mean over a positive plain mean makes the ratio exceed 1.
                ' Example: a plain mean of -40 and a weighted mean of -15 give 1 - 0.375 = 0.625,
                ' which is above 0.25. The layer is set to -40 + 10 = -30, and since 0.625 also
                ' exceeds 0.5, a notice is logged.
                Dim tempfinal As Single = tempcalc / divcount
                Dim tempal As Single = layeravtemp / tempcount
                Dim clamp As Single = 0.25F
                If tempfinal > tempal _
                        AndAlso wl > 2 _
                        AndAlso (1 - (tempfinal / tempal)) > clamp Then
                    tempfinal = tempal - (tempal * clamp)
                    If 1 - ((tempcalc / divcount) / tempal) > clamp * 2 Then
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, _
                        "Interpolation Notice: " & StationID & " - Max temp viariance in weighted data exceeded, setting layer " & wl.ToString & " to " & tempfinal.ToString("0.000") & " vs. " & (tempcalc / divcount).ToString("0.000"), "ASE_Log.txt", False, True)
                    End If
                End If
                FinalData.Layers(wl).Temperature = tempfinal
                FinalData.Layers(wl).Dewpoint = layeravdp / divcount

                ' Gusts not above the surface wind speed of layer 0 are dropped. Layer 0 is
                ' compared with its own averaged speed.
                If FinalData.Layers(wl).GustingToKT <= FinalData.Layers(0).SpeedKT Then
                    FinalData.Layers(wl).GustingToKT = 0
                End If

            Next

            ' Surface values are blended only when a station ID is given. Without one, layer 0
            ' keeps its aloft blend, and visibility, pressure, precipitation and clouds stay at
            ' their defaults.
            If StationID Is Nothing = False Then
                Dim vcount As Integer = 0
                Dim visital As Single = 0.0F
                ' Each quadrant's visibility comes from the surface station when its METAR reports
                ' visibility. Otherwise it comes from the extended station, weighted by the
                ' extended distance, while the 10× near boost still keys on the surface distance.
                ' Example: weights 6, 1, 1, 1 with visibilities 10, 5, 5, 5 give (60 + 15) / 9 ≈
                ' 8.3.
                For sx = 0 To 3
                    Dim visiin As Single = 0.0F
                    Dim visirang As Integer = 0
                    If quadwx(sx).SurfaceData.SourceStrings.METAR_Includes_Visibility Then
                        visiin = quadwx(sx).SurfaceData.VisibilitySM
                        visirang = CInt(10 - (quadwx(sx).SurfaceRange / distanceexp))
                    Else
                        visiin = quadwx(sx).ExtendedData.VisibilitySM
                        visirang = CInt(10 - (quadwx(sx).ExtendedRange / distanceexp))
                    End If
                    If quadwx(sx).SurfaceRange < 2 Then visirang *= 10
                    If visirang < 1 Then visirang = 1
                    visital += (visiin * visirang)
                    vcount += visirang
                Next
                FinalData.VisibilitySM = visital / vcount
                vcount = 0
                Dim baromital As Single = 0.0F
                ' Pressure uses the same source choice and weights, reading AltimeterQNH from the
                ' surface or extended record.
                For sx = 0 To 3
                    Dim baroin As Single = 0.0F
                    Dim barorang As Integer = 0
                    If quadwx(sx).SurfaceData.SourceStrings.METAR_Includes_Altimeter Then
                        baroin = quadwx(sx).SurfaceData.AltimeterQNH
                        barorang = CInt(10 - (quadwx(sx).SurfaceRange / distanceexp))
                    Else
                        baroin = quadwx(sx).ExtendedData.AltimeterQNH
                        barorang = CInt(10 - (quadwx(sx).ExtendedRange / distanceexp))
                    End If
                    If quadwx(sx).SurfaceRange < 2 Then barorang *= 10
                    If barorang < 1 Then barorang = 1
                    baromital += (baroin * barorang)
                    vcount += barorang
                Next
                FinalData.AltimeterQNH = (baromital / vcount)
                vcount = 0
                Dim tempitel As Single = 0.0F
                Dim tempetel As Single = 0.0F
                ' Surface temperature and dewpoint use the same rules, and they overwrite the
                ' layer 0 values left by the aloft blend.
                For sx = 0 To 3
                    Dim tempin As Single = 0.0F
                    Dim tempdin As Single = 0.0F
                    Dim temprang As Integer = 0
                    If quadwx(sx).SurfaceData.SourceStrings.METAR_Includes_Temperature Then
                        tempin = quadwx(sx).SurfaceData.Layers(0).Temperature
                        tempdin = quadwx(sx).SurfaceData.Layers(0).Dewpoint
                        temprang = CInt(10 - (quadwx(sx).SurfaceRange / distanceexp))
                    Else
                        tempin = quadwx(sx).ExtendedData.Layers(0).Temperature
                        tempdin = quadwx(sx).ExtendedData.Layers(0).Dewpoint
                        temprang = CInt(10 - (quadwx(sx).ExtendedRange / distanceexp))
                    End If
                    If quadwx(sx).SurfaceRange < 2 Then temprang *= 10
                    If temprang < 1 Then temprang = 1
                    tempitel += (tempin * temprang)
                    tempetel += (tempdin * temprang)
                    vcount += temprang
                Next
                FinalData.Layers(0).Dewpoint = tempetel / vcount
                FinalData.Layers(0).Temperature = (tempitel / vcount)
                vcount = 0
                Dim precipabv As Integer = 0
                Dim precipainteval As Integer = 0
                ' Precipitation is read from the surface station only when it reports a non-zero
                ' rate, and from the extended station otherwise. Type and rate are averaged as
                ' plain numbers: type 1 weighted 6 and type 2 weighted 3 give CByte(12 / 9) = 1.
                For sx = 0 To 3
                    Dim preciptin As Byte = 0
                    Dim precipraterin As Byte = 0
                    Dim preciprange As Integer = 0
                    If quadwx(sx).SurfaceData.PrecipRate > 0 Then
                        preciptin = quadwx(sx).SurfaceData.PrecipType
                        precipraterin = quadwx(sx).SurfaceData.PrecipRate
                        preciprange = CInt(10 - (quadwx(sx).SurfaceRange / distanceexp))
                    Else
                        preciptin = quadwx(sx).ExtendedData.PrecipType
                        precipraterin = quadwx(sx).ExtendedData.PrecipRate
                        preciprange = CInt(10 - (quadwx(sx).ExtendedRange / distanceexp))
                    End If
                    If quadwx(sx).SurfaceRange < 2 Then preciprange *= 10
                    If preciprange < 1 Then preciprange = 1
                    precipabv += (preciptin * preciprange)
                    precipainteval += (precipraterin * preciprange)
                    vcount += preciprange
                Next
                FinalData.PrecipType = CByte(precipabv / vcount)
                FinalData.PrecipRate = CByte(precipainteval / vcount)
                ' The target number of cloud layers is the weighted mean of each surface station's
                ' layer count. Cloudless quadrants add no layers but do add their weight. Example:
                ' counts 2, 3, 0, 1 with weights 6, 4, 1, 1 give (12 + 12 + 0 + 1) / 12 ≈ 2.08,
                ' which rounds to 2 layers.
                Dim cloudav As Integer = 0
                vcount = 0
                For sx = 0 To 3
                    Dim crange As Integer = CInt(10 - (quadwx(sx).SurfaceRange / distanceexp))
                    If quadwx(sx).SurfaceRange < 2 Then crange *= 10
                    If crange < 1 Then crange = 1
                    If quadwx(sx).SurfaceData.Clouds Is Nothing = False Then
                        cloudav += ((UBound(quadwx(sx).SurfaceData.Clouds) + 1) * crange)
                    End If
                    vcount += crange
                Next
                Dim cloudavlayers As Integer = CInt(cloudav / vcount)
                Dim cloudinter(3) As WorldData.Weather.WeatherType
                ' Each quadrant's cloud list is resampled to exactly cloudavlayers entries so that
                ' the quadrants can be averaged layer by layer. With zero layers nothing is built,
                ' and the result ends up with no clouds.
                If cloudavlayers > 0 Then
                    For ci = 0 To 3
                        Dim cloudinterwx As New WorldData.Weather.WeatherType
                        ReDim cloudinterwx.Clouds(cloudavlayers - 1)
                        ' A cloudless quadrant contributes a full set of default layers. These
                        ' enter the final blend with zero base and zero coverage.
                        If quadwx(ci).SurfaceData.Clouds Is Nothing = True Then
                            cloudinter(ci).Clouds = cloudinterwx.Clouds
                            Continue For
                        End If
                        ' Each output layer averages a run of source layers cloudslicer long, both
                        ' ends inclusive and clipped to the last index. Example: 5 source layers
                        ' into 2 give cloudslicer CInt(2.5) = 2, so output 0 averages sources 0 to
                        ' 2 and output 1 averages sources 2 to 4. One source into 2 gives
                        ' cloudslicer 0, so both outputs copy source 0.
                        Dim cloudslicer As Integer = CInt((UBound(quadwx(ci).SurfaceData.Clouds) + 1) / cloudavlayers)
                        For vcli = 0 To (cloudavlayers - 1)
                            Dim clstart As Integer = cloudslicer * vcli
                            If clstart > UBound(quadwx(ci).SurfaceData.Clouds) Then clstart = UBound(quadwx(ci).SurfaceData.Clouds)
                            Dim clend As Integer = clstart + cloudslicer
                            If clend > UBound(quadwx(ci).SurfaceData.Clouds) Then clend = UBound(quadwx(ci).SurfaceData.Clouds)
                            Dim typec As Integer = 0
                            Dim bascal As Integer = 0
                            Dim thickcal As Integer = 0
                            Dim covcal As Integer = 0
                            Dim turbcal As Integer = 0
                            Dim icecal As Integer = 0
                            Dim shearcal As Integer = 0
                            Dim targcount As Integer = 0
                            ' When the counts are equal, the layers map one to one.
                            If UBound(quadwx(ci).SurfaceData.Clouds) = cloudavlayers - 1 Then
                                clstart = vcli
                                clend = vcli
                            End If
                            vcount = 0
                            For ccl = clstart To clend
                                ' Cloud types are averaged as numbers, with type 1 counted as 7
                                ' and unlisted types as 9. An average under 8 becomes type 1
                                ' again. Example: types 1 and 10 give (7 + 10) / 2 = 8.5, which
                                ' CInt rounds to 8.
                                Select Case quadwx(ci).SurfaceData.Clouds(ccl).TypeCloud
                                    Case 1 : typec += 7
                                    Case 8 : typec += 8
                                    Case 9 : typec += 9
                                    Case 10 : typec += 10
                                    Case Else
                                        typec += 9
                                End Select
                                ' Bases and thicknesses are summed in hundreds of feet, with each
                                ' running total rounded by CInt, and the average is scaled back
                                ' up. Example: 2400 and 3100 ft sum to 24 + 31 = 55, and 55 / 2 ×
                                ' 100 gives 2750.
                                bascal = CInt(bascal + quadwx(ci).SurfaceData.Clouds(ccl).BaseAltitudeFT / 100)
                                thickcal = CInt(thickcal + quadwx(ci).SurfaceData.Clouds(ccl).ThicknessFT / 100)
                                covcal += quadwx(ci).SurfaceData.Clouds(ccl).Coverage
                                turbcal += quadwx(ci).SurfaceData.Clouds(ccl).Turbulence
                                icecal += quadwx(ci).SurfaceData.Clouds(ccl).IcingRate
                                shearcal += quadwx(ci).SurfaceData.Clouds(ccl).Shear
                                vcount += 1
                            Next
                            ' Within one quadrant, the run of source layers is averaged without
                            ' weights.
                            Dim typedcal As Integer = CInt(typec / vcount)
                            If typedcal < 8 Then typedcal = 1
                            Dim basedcal As Integer = CInt((bascal / vcount * 100))
                            Dim thickcaldone As Integer = CInt((thickcal / vcount) * 100)
                            Dim coverdcal As Integer = CInt(covcal / vcount)
                            Dim turbcaldone As Integer = CInt(turbcal / vcount)
                            Dim icecaldone As Integer = CInt(icecal / vcount)
                            Dim sheardone As Integer = CInt(shearcal / vcount)
                            cloudinterwx.Clouds(vcli).TypeCloud = CByte(typedcal)
                            cloudinterwx.Clouds(vcli).BaseAltitudeFT = basedcal
                            cloudinterwx.Clouds(vcli).ThicknessFT = thickcaldone
                            cloudinterwx.Clouds(vcli).Coverage = CByte(coverdcal)
                            cloudinterwx.Clouds(vcli).Turbulence = CByte(turbcaldone)
                            cloudinterwx.Clouds(vcli).IcingRate = CByte(icecaldone)
                            cloudinterwx.Clouds(vcli).Shear = CByte(sheardone)
                        Next
                        cloudinter(ci).Clouds = cloudinterwx.Clouds
                    Next
                End If

                'one last do to delevel the altitudes
                If cloudinter(0).Clouds Is Nothing = False Then
                    ' The final layer count follows quadrant 0's resampled list. Every quadrant
                    ' has a list of that same length once cloudavlayers is above zero.
                    ReDim FinalData.Clouds(UBound(cloudinter(0).Clouds))
                    For cl = 0 To UBound(cloudinter(0).Clouds)
                        Dim typec As Integer = 0
                        Dim bascal As Integer = 0
                        Dim thickcal As Integer = 0
                        Dim covcal As Integer = 0
                        Dim turbcal As Integer = 0
                        Dim icecal As Integer = 0
                        Dim shearcal As Integer = 0
                        vcount = 0

                        ' setoncocheck records a quadrant whose surface station lies under 2 units
                        ' away. If several do, the last one in quadrant order is used.
                        Dim setoncocheck As Integer = -1

                        For sx = 0 To 3
                            Dim dolevel As Boolean = False
                            If dolevel = False Then
                                Dim crange As Integer = CInt(10 - (quadwx(sx).SurfaceRange / distanceexp))
                                If quadwx(sx).SurfaceRange < 2 Then
                                    crange *= 10
                                    setoncocheck = sx
                                End If
                                If crange < 1 Then crange = 1
                                ' Each layer is averaged across the four quadrants with the same
                                ' distance weights as the surface values, using the type coding
                                ' above.
                                Select Case cloudinter(sx).Clouds(cl).TypeCloud
                                    Case 1 : typec += 7 * crange
                                    Case 8 : typec += 8 * crange
                                    Case 9 : typec += 9 * crange
                                    Case 10 : typec += 10 * crange
                                    Case Else : typec += 9 * crange
                                End Select
                                bascal = CInt(bascal + cloudinter(sx).Clouds(cl).BaseAltitudeFT / 100 * crange)
                                thickcal = CInt(thickcal + cloudinter(sx).Clouds(cl).ThicknessFT / 100 * crange)
                                covcal += (cloudinter(sx).Clouds(cl).Coverage * crange)
                                turbcal += (cloudinter(sx).Clouds(cl).Turbulence * crange)
                                icecal += (cloudinter(sx).Clouds(cl).IcingRate * crange)
                                shearcal += (cloudinter(sx).Clouds(cl).Shear * crange)
                                vcount += crange
                            End If
                        Next
                        ' The same conversions as in the per-quadrant pass turn the weighted
                        ' totals back into a type code, feet and byte values.
                        Dim typedcal As Integer = CInt(typec / vcount)
                        If typedcal < 8 Then typedcal = 1
                        Dim basedcal As Integer = CInt((bascal / vcount * 100))
                        Dim thickcaldone As Integer = CInt((thickcal / vcount * 100))
                        Dim coverdcal As Integer = CInt(covcal / vcount)
                        Dim turbcaldone As Integer = CInt(turbcal / vcount)
                        Dim icecaldone As Integer = CInt(icecal / vcount)
                        Dim sheardone As Integer = CInt(shearcal / vcount)

                        'correction for level and non-level stations entering finaldata at level 0 

                        Dim tx As Single = AvMath.Conversion.MetersToFeet(CInt(stationelevationm))
                        Dim level0 As Integer = CInt(Int(tx / 100) * 100)

                        ' Near a very close station, the layer's type, coverage and base are
                        ' copied straight from that station's report instead of the blend.
                        ' Thickness, turbulence, icing and shear stay blended. The station's
                        ' clouds are indexed by cl, so that station needs at least as many layers
                        ' as the result.
                        If setoncocheck > -1 Then
                            FinalData.Clouds(cl).TypeCloud = quadwx(setoncocheck).SurfaceData.Clouds(cl).TypeCloud
                            FinalData.Clouds(cl).Coverage = quadwx(setoncocheck).SurfaceData.Clouds(cl).Coverage
                            FinalData.Clouds(cl).BaseAltitudeFT = quadwx(setoncocheck).SurfaceData.Clouds(cl).BaseAltitudeFT
                            FinalData.Clouds(cl).ThicknessFT = thickcaldone
                            FinalData.Clouds(cl).Turbulence = CByte(turbcaldone)
                            FinalData.Clouds(cl).IcingRate = CByte(icecaldone)
                            FinalData.Clouds(cl).Shear = CByte(sheardone)
                        Else
                            FinalData.Clouds(cl).TypeCloud = CByte(typedcal)
                            ' A blended base below 1 ft is logged with the station ID but still
                            ' stored. The cloud pass after the override drops negative bases and
                            ' lifts 0 to 1.
                            If basedcal < 1 Then
                                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Interpolation Notice: " & StationID & " - negative or null average cloud base altitude detected: " & basedcal.ToString & vbCrLf & "Quadwx: " & quadwx.ToString, "ASE_Log.txt", True, True)

                            End If
                            FinalData.Clouds(cl).BaseAltitudeFT = basedcal
                            FinalData.Clouds(cl).ThicknessFT = thickcaldone
                            FinalData.Clouds(cl).Coverage = CByte(coverdcal)
                            FinalData.Clouds(cl).Turbulence = CByte(turbcaldone)
                            FinalData.Clouds(cl).IcingRate = CByte(icecaldone)
                            FinalData.Clouds(cl).Shear = CByte(sheardone)
                        End If

                    Next
                Else
                    FinalData.Clouds = Nothing
                End If

                'thunder logic
                If FinalData.Clouds Is Nothing = False Then
                    ' ThunderStorms is set when any blended layer has the cumulonimbus type.
                    ' CreateMetarString then writes a TSRA group if precipitation is present.
                    For tl = 0 To UBound(FinalData.Clouds)
                        If FinalData.Clouds(tl).TypeCloud = Weather.CloudType.CloudFeature.Cumulonimbus Then
                            FinalData.ThunderStorms = True
                            Exit For
                        End If
                    Next
                End If

                ' The blended record goes through ASA_Synthesis.Adjust_Cloud_Conflicts and then
                ' Apply_Cloud_Types. The record each call returns is the one used afterwards.
                FinalData = ASA_Synthesis.Adjust_Cloud_Conflicts(FinalData)
                FinalData = ASA_Synthesis.Apply_Cloud_Types(FinalData)
            End If

            ' The times come from the nearest METAR station, or from the defaults set before the
            ' scan.
            FinalData.LastSynthesisUpdate = Submetime
            FinalData.LastSourceUpdate = SubAmetime
            ' Every METAR element is flagged as included on the result, even when no station ID
            ' was given and the surface blend did not run.
            FinalData.SourceStrings.METAR_Includes_Altimeter = True
            FinalData.SourceStrings.METAR_Includes_Clouds = True
            FinalData.SourceStrings.METAR_Includes_Dewpoint = True
            FinalData.SourceStrings.METAR_Includes_SurfaceWinds = True
            FinalData.SourceStrings.METAR_Includes_Temperature = True
            FinalData.SourceStrings.METAR_Includes_Visibility = True


            ' The storm override replaces the whole blended record, including the times and flags
            ' just set. The station ID, remarks and METAR text are then written onto the
            ' replacement.
            Dim findhur2 As Integer = ASA_Hurricanes.IndexToHurricaneWithinRange(Latitude, Longitude, 150.0F)
            If findhur2 <= 15 Then
                FinalData = WorldData.Weather.GetPointData("5S" & findhur2.ToString("00"))
            End If

            ' NonSpecific runs after the override, so it trims whichever record is kept.
            If NonSpecific = True Then FinalData = SetNonSpecific(FinalData)


            ' The QNH flag is only raised here, never cleared, so a record that already has it set
            ' keeps it.
            If usedqnh Then FinalData.AltimeterReportingAsQNH = True
            FinalData.ICAOID = StationID
            ' Rebuilds the cloud list, keeping only layers with a base of 0 ft or more, and lifts
            ' a base of 0 to 1. Each kept layer is appended by growing the array by one entry.
            If FinalData.Clouds Is Nothing = False Then
                Dim Cloudagl As New WorldData.Weather.WeatherType
                For Each J As WorldData.Weather.CloudType In FinalData.Clouds
                    If J.BaseAltitudeFT = 0 Then J.BaseAltitudeFT = 1
                    If J.BaseAltitudeFT >= 0 Then
                        If Cloudagl.Clouds Is Nothing Then
                            ReDim Cloudagl.Clouds(0)
                        Else
                            ReDim Preserve Cloudagl.Clouds(UBound(Cloudagl.Clouds) + 1)
                        End If
                        Cloudagl.Clouds(UBound(Cloudagl.Clouds)) = J
                    End If
                Next
                FinalData.Clouds = Cloudagl.Clouds
            End If
            ' The METAR text is generated from the final fields in the nearest METAR's unit styles
            ' and tagged with an interpolation remark. Forcing appends a second remark.
            FinalData.SourceStrings.METAR = CreateMetarString(FinalData, usedqnh, Usedsmetar) & " RMK ADVANCED INTERPOLATION"

            If Forced Then FinalData.SourceStrings.METAR &= " RMK FORCED TO DESTINATION"

            FinalData.InterpolationInformation = infotext

            Return FinalData

        Catch ex As Exception

            ' Any exception is logged, and the point is then answered by GetInterpolatedWx with
            ' Type 0, StationID as DirectID and ForceOldInterp set. Slow and NonSpecific are
            ' passed as False.
            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Interpolation Notice: " & StationID & " - defaulted to nearest neighbor", "ASE_Log.txt", False, True)
            Return GetInterpolatedWx(Latitude, Longitude, 0, False, StationID, False, False, True) ' default to nearest neighbor interpolation

        End Try

    End Function
    ''' <summary>
    ''' Nearest-station weather for a point. Unless ForceOldInterp is set, it only forwards
    ''' Latitude, longitude, DirectID, NonSpecific and Slow to NewGetInterpolatedWx. Otherwise it
    ''' checks the storm index first, then DirectID's own record, and for Type 0 it searches outward
    ''' for a surface METAR and aloft layers. Finally it fills missing surface elements from further
    ''' searches or defaults and rewrites the station field of the METAR.
    ''' </summary>
    Shared Function GetInterpolatedWx(ByVal Latitude As Single, _
                                        ByVal longitude As Single, _
                                        ByVal Type As Integer, _
                                        Optional ByVal Slow As Boolean = False, _
                                        Optional ByVal DirectID As String = Nothing, _
                                        Optional ByVal forceupdate As Boolean = False, _
                                        Optional ByVal NonSpecific As Boolean = False, _
                                        Optional ByVal ForceOldInterp As Boolean = False) As WorldData.Weather.WeatherType

        If ForceOldInterp = False Then Return (NewGetInterpolatedWx(Latitude, longitude, DirectID, NonSpecific, Slow))

        Dim tempwx As New WorldData.Weather.WeatherType
        Dim wx As New WorldData.Weather.WeatherType
        Dim source As String = Nothing
        Dim range As Long = 100
        Dim istheresauseableaircraft As Boolean = False
        Dim irds As Boolean = True
        ' The storm check here searches within 100 units, against 150 in NewGetInterpolatedWx. It
        ' takes effect only when the stored storm record has an ID.
        Dim hurircaneindex As Integer = ASA_Hurricanes.IndexToHurricaneWithinRange(Latitude, longitude, 100.0F)
        If hurircaneindex <= 15 Then
            '5S00-15 - storm 16-30 
            tempwx = WorldData.Weather.GetPointData("5S" & hurircaneindex.ToString("00"))
            If tempwx.ICAOID Is Nothing = False Then
                If DirectID Is Nothing = False Then tempwx.ICAOID = DirectID
                ' The first four characters of the METAR are replaced by the record's ICAOID,
                ' which assumes the text begins with a four-character ID. 'XXXX 011200Z ...'
                ' becomes ICAOID followed by ' 011200Z ...'.
                tempwx.SourceStrings.METAR = tempwx.ICAOID & tempwx.SourceStrings.METAR.Substring(4)
                Return (tempwx)
            End If
        End If
        ' DirectID's own record is used as it is when it has layers and a METAR other than "*".
        ' irds then goes False, so no INTERPOLATED remark is added.
        If DirectID Is Nothing = False Then
            tempwx = (WorldData.Weather.GetPointData(DirectID))
            If Not tempwx.Layers Is Nothing AndAlso Not tempwx.SourceStrings.METAR Is Nothing And tempwx.SourceStrings.METAR <> "*" Then
                istheresauseableaircraft = True
                irds = False
            End If
        End If

        ' Only Type 0 runs the outward search. Other types without a usable DirectID record go
        ' straight to the fill-ins with tempwx as it stands.
        If istheresauseableaircraft = False Then

            Dim closest As WorldData.Station.ClosestStationStruct = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)

            If Type = 0 Then   'surface interpolation

                tempwx = WorldData.Weather.GetPointData(closest.Closest.ICAOID)
                source = closest.Closest.ICAOID
                ' The nearest station's record supplies aloft layers at once only if it has an
                ' aloft string other than "*" and an ID not starting with 5 or 4.
                If tempwx.SourceStrings.Aloft Is Nothing = False And tempwx.SourceStrings.Aloft <> "*" Then
                    If tempwx.ICAOID Is Nothing = False Then
                        If tempwx.ICAOID.StartsWith("5") = False And tempwx.ICAOID.StartsWith("4") = False Then
                            wx = tempwx
                        End If
                    End If
                End If
                ' Records whose ID starts with 5 or 4 have their METAR and aloft strings marked
                ' "*", so they cannot end the search as the surface source.
                If tempwx.ICAOID Is Nothing = False Then
                    If tempwx.ICAOID.StartsWith("5") Or tempwx.ICAOID.StartsWith("4") Then
                        tempwx.SourceStrings.METAR = "*"
                        tempwx.SourceStrings.Aloft = "*"
                    End If
                End If

                ' The radius doubles each pass (100, 200, 400 …) until a METAR and an aloft source
                ' are both found. Once it spans the globe there is nothing to interpolate.
                While tempwx.SourceStrings.METAR Is Nothing _
                        Or tempwx.SourceStrings.METAR = "*" _
                        Or wx.Layers Is Nothing

                    ' The within-range list is sorted by RangeNM through Array.Sort with a
                    ' parallel key array, and walked from its second entry. The first record
                    ' visited becomes the aloft source if none has been found yet. Passes run at
                    ' ranges 100, 200 and so on up to 6400, then once more at 12800, before the
                    ' empty record is returned.
                    If closest.WithinRange Is Nothing = False Then
                        source = closest.Closest.ICAOID
                        Dim altsort(0 To UBound(closest.WithinRange)) As Single
                        For alloc = 0 To UBound(closest.WithinRange)
                            altsort(alloc) = closest.WithinRange(alloc).RangeNM
                        Next
                        Array.Sort(altsort, closest.WithinRange)
                        For av1 = 1 To UBound(closest.WithinRange)

                            tempwx = WorldData.Weather.GetPointData(closest.WithinRange(av1).ICAOID)
                            If wx.Layers Is Nothing Then wx = tempwx

                            If tempwx.ICAOID Is Nothing = False Then
                                If tempwx.ICAOID.StartsWith("5") _
                                    Or tempwx.ICAOID.StartsWith("4") Then
                                    tempwx.SourceStrings.METAR = "*"
                                End If
                            End If
                            If tempwx.SourceStrings.METAR Is Nothing = False Then
                                If tempwx.SourceStrings.METAR <> "*" Then
                                    If Not wx.Layers Is Nothing Then
                                        Exit While
                                    End If
                                End If
                            End If
                            If Slow = True Then
                                Threading.Thread.Sleep(1)
                            End If
                        Next
                    End If
                    If range >= 10800 Then Return New WorldData.Weather.WeatherType
                    range = range * 2
                    closest = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
                    If Slow = True Then Threading.Thread.Sleep(100)
                End While

                ' The result is labelled with the nearest station of the last scan, which need not
                ' be the station whose METAR ended the search.
                tempwx.ICAOID = source

                ' Layer 0 keeps the surface station's values, and layers 1 and up are copied from
                ' the aloft source. The surface record is resized to the aloft source's layer
                ' count, capped at twelve layers with a log entry.
                If tempwx.Layers Is Nothing = False Then
                    If wx.Layers Is Nothing = False Then
                        Dim layertothresh As Integer = UBound(wx.Layers)
                        If layertothresh > 11 Then
                            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Maxed layer count for debug trigger...", "ASE_Log.txt", False, True)
                            layertothresh = 11
                        End If
                        ReDim Preserve tempwx.Layers(layertothresh)
                        If UBound(wx.Layers) > 0 Then
                            For ti = 1 To layertothresh
                                tempwx.Layers(ti) = wx.Layers(ti)
                            Next
                        End If
                    End If
                End If
            End If


        End If
        ' From here every path has at least layer 0, so the surface fill-ins below can write to
        ' it.
        If tempwx.Layers Is Nothing Then
            ReDim tempwx.Layers(0)
        End If

        ' Missing surface wind becomes calm, and missing visibility becomes 10.
        If tempwx.SourceStrings.METAR_Includes_SurfaceWinds = False Then
            tempwx.Layers(0).DirectionT = 0
            tempwx.Layers(0).SpeedKT = 0
        End If

        If tempwx.SourceStrings.METAR_Includes_Visibility = False Then tempwx.VisibilitySM = 10.0F

        ' Missing temperature is copied from the nearest station that reports one. The search
        ' starts from the current range and doubles it after each pass, and after six passes
        ' without a match 15.0 is used. The initial nearest station is checked first, so if it
        ' reports temperature the loop does not run and its value is copied.
        If tempwx.SourceStrings.METAR_Includes_Temperature = False Then
            Dim iterations2 As Integer = 0
            Dim closest2 As WorldData.Station.ClosestStationStruct = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
            Dim wxt As WorldData.Weather.WeatherType = WorldData.Weather.GetPointData(closest2.Closest.ICAOID)
            While wxt.SourceStrings.METAR_Includes_Temperature = False
                If closest2.WithinRange Is Nothing = False Then
                    Dim altsort(0 To UBound(closest2.WithinRange)) As Single
                    For alloc = 0 To UBound(closest2.WithinRange)
                        altsort(alloc) = closest2.WithinRange(alloc).RangeNM
                    Next
                    Array.Sort(altsort, closest2.WithinRange)

                    For av1 = 0 To UBound(closest2.WithinRange)

                        wxt = WorldData.Weather.GetPointData(closest2.WithinRange(av1).ICAOID)

                        If wxt.SourceStrings.METAR_Includes_Temperature = True Then
                            Exit While
                        End If
                        If Slow = True Then
                            Threading.Thread.Sleep(1)
                        End If
                    Next
                End If
                range = range * 2
                closest2 = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
                iterations2 += 1

                If iterations2 > 5 Then
                    tempwx.Layers(0).Temperature = 15.0F
                    Exit While
                End If

                If Slow = True Then
                    Threading.Thread.Sleep(10)
                End If
            End While
            If iterations2 <= 5 Then
                tempwx.Layers(0).Temperature = wxt.Layers(0).Temperature
            End If
        End If

        ' Without a reported dewpoint, it is set 7 degrees below the temperature, so 15.0 gives
        ' 8.0.
        If tempwx.SourceStrings.METAR_Includes_Dewpoint = False Then tempwx.Layers(0).Dewpoint = tempwx.Layers(0).Temperature - 7.0F

        ' Pressure follows the same search. After six passes without a match it falls back to
        ' 1013.0 with the QNH flag cleared; otherwise the found station's value and flag are
        ' copied.
        If tempwx.SourceStrings.METAR_Includes_Altimeter = False Then
            Dim iterations As Integer = 0
            Dim closest3 As WorldData.Station.ClosestStationStruct = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
            Dim wxa As WorldData.Weather.WeatherType = WorldData.Weather.GetPointData(closest3.Closest.ICAOID)
            While wxa.SourceStrings.METAR_Includes_Altimeter = False
                If closest3.WithinRange Is Nothing = False Then
                    Dim altsort(0 To UBound(closest3.WithinRange)) As Single
                    For alloc = 0 To UBound(closest3.WithinRange)
                        altsort(alloc) = closest3.WithinRange(alloc).RangeNM
                    Next
                    Array.Sort(altsort, closest3.WithinRange)

                    For av1 = 0 To UBound(closest3.WithinRange)

                        wxa = WorldData.Weather.GetPointData(closest3.WithinRange(av1).ICAOID)

                        If wxa.SourceStrings.METAR_Includes_Altimeter = True Then
                            Exit While
                        End If
                        If Slow = True Then
                            Threading.Thread.Sleep(1)
                        End If
                    Next
                End If
                range = range * 2
                closest3 = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
                iterations += 1
                If iterations > 5 Then
                    tempwx.AltimeterQNH = 1013.0F
                    tempwx.AltimeterReportingAsQNH = False
                    Exit While
                End If
                If Slow = True Then
                    Threading.Thread.Sleep(10)
                End If
            End While
            If iterations <= 5 Then
                tempwx.AltimeterQNH = wxa.AltimeterQNH
                tempwx.AltimeterReportingAsQNH = wxa.AltimeterReportingAsQNH
            End If

        End If

        ' This writes the final ICAOID into the first four characters of the METAR, the same way
        ' as for the storm record.
        If tempwx.SourceStrings.METAR.Length >= 4 Then
            tempwx.SourceStrings.METAR = tempwx.ICAOID & tempwx.SourceStrings.METAR.Substring(4)
        End If

        If NonSpecific = True Then tempwx = SetNonSpecific(tempwx)

        ' The remark is added only when the result did not come straight from DirectID's own
        ' record.
        If irds Then tempwx.SourceStrings.METAR = tempwx.SourceStrings.METAR & " RMK INTERPOLATED"

        Return (tempwx)

    End Function
    ''' <summary>
    ''' A nearest-station search that also reads and writes cached interpolated data. A storm record
    ''' within 100 units is returned without further checks. DirectID's own record is returned when
    ''' usable, and otherwise, unless forceupdate is set, the cached record from
    ''' WorldData.Weather.GetInterpData is returned when usable. If neither is, the Type 0 and Type
    ''' 9 searches run and surface gaps are filled as in GetInterpolatedWx.
    ''' </summary>
    Shared Function GetInterpolatedWxBack(ByVal Latitude As Single, _
                                            ByVal longitude As Single, _
                                            ByVal Type As Integer, _
                                            Optional ByVal Slow As Boolean = False, _
                                            Optional ByVal DirectID As String = Nothing, _
                                            Optional ByVal forceupdate As Boolean = False, _
                                            Optional ByVal NonSpecific As Boolean = False) As WorldData.Weather.WeatherType
        Dim tempwx As New WorldData.Weather.WeatherType
        Dim wx As New WorldData.Weather.WeatherType
        Dim source As String = Nothing
        Dim range As Long = 100
        Dim hurircaneindex As Integer = ASA_Hurricanes.IndexToHurricaneWithinRange(Latitude, longitude, 100.0F)
        If hurircaneindex <= 15 Then
            '5S00-15 - storm 16-30 
            tempwx = WorldData.Weather.GetPointData("5S" & hurircaneindex.ToString("00"))
            If DirectID Is Nothing = False Then tempwx.ICAOID = DirectID
            tempwx.SourceStrings.METAR = tempwx.ICAOID & tempwx.SourceStrings.METAR.Substring(4)
            Return (tempwx)
        End If

        If DirectID Is Nothing = False Then
            tempwx = (WorldData.Weather.GetPointData(DirectID))
            If Not tempwx.Layers Is Nothing AndAlso Not tempwx.SourceStrings.METAR Is Nothing And tempwx.SourceStrings.METAR <> "*" Then
                If NonSpecific = True Then tempwx = SetNonSpecific(tempwx)
                Return (tempwx)
            Else
                If forceupdate = False Then
                    tempwx = (WorldData.Weather.GetInterpData(DirectID))
                    If Not tempwx.Layers Is Nothing AndAlso Not tempwx.SourceStrings.METAR Is Nothing And tempwx.SourceStrings.METAR <> "*" Then
                        If NonSpecific = True Then tempwx = SetNonSpecific(tempwx)
                        Return (tempwx)
                    End If
                End If
            End If
        End If

        Dim closest As WorldData.Station.ClosestStationStruct = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)

        If Type = 0 Then   'surface interpolation

            tempwx = WorldData.Weather.GetPointData(closest.Closest.ICAOID)
            source = closest.Closest.ICAOID
            If tempwx.SourceStrings.Aloft Is Nothing = False And tempwx.SourceStrings.Aloft <> "*" Then
                If tempwx.ICAOID Is Nothing = False Then
                    If tempwx.ICAOID.StartsWith("5") = False And tempwx.ICAOID.StartsWith("4") = False Then
                        wx = tempwx
                    End If
                End If
            End If
            If tempwx.ICAOID Is Nothing = False Then
                If tempwx.ICAOID.StartsWith("5") Or tempwx.ICAOID.StartsWith("4") Then
                    tempwx.SourceStrings.METAR = "*"
                    tempwx.SourceStrings.Aloft = "*"
                End If
            End If
            ' This loop also requires an aloft string. It resets the aloft source to the nearest
            ' station of each new scan and walks the sorted list from index 0. The radius keeps
            ' doubling until a METAR other than "*" is found.
            While tempwx.SourceStrings.METAR Is Nothing _
                    Or tempwx.SourceStrings.METAR = "*" _
                    Or (tempwx.SourceStrings.Aloft Is Nothing Or tempwx.SourceStrings.Aloft = "*")

                If Slow = True Then
                    Threading.Thread.Sleep(10)
                End If

                If closest.WithinRange Is Nothing = False Then
                    wx = WorldData.Weather.GetPointData(closest.Closest.ICAOID)
                    source = closest.Closest.ICAOID
                    Dim altsort(0 To UBound(closest.WithinRange)) As Single
                    For alloc = 0 To UBound(closest.WithinRange)
                        altsort(alloc) = closest.WithinRange(alloc).RangeNM
                    Next
                    Array.Sort(altsort, closest.WithinRange)
                    For av1 = 0 To UBound(closest.WithinRange)

                        tempwx = WorldData.Weather.GetPointData(closest.WithinRange(av1).ICAOID)

                        If tempwx.ICAOID Is Nothing = False Then
                            If tempwx.ICAOID.StartsWith("5") _
                                Or tempwx.ICAOID.StartsWith("4") Then
                                tempwx.SourceStrings.METAR = "*"
                            End If
                        End If
                        If tempwx.SourceStrings.METAR Is Nothing = False Then
                            If tempwx.SourceStrings.METAR <> "*" Then
                                Exit While
                            End If
                        End If
                        If Slow = True Then
                            Threading.Thread.Sleep(10)
                        End If
                    Next
                End If
                range = range * 2
                closest = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
            End While

            tempwx.ICAOID = source

            If tempwx.Layers Is Nothing = False Then
                If wx.Layers Is Nothing = False Then
                    ' A layer count above 13 shows a message box but does not stop the splice. The
                    ' surface record is resized to the aloft source's full layer count.
                    If UBound(wx.Layers) > 12 Then
                        MsgBox("errorhit")
                    End If
                    If UBound(tempwx.Layers) > 12 Then
                        MsgBox("errorhit")
                    End If
                    ReDim Preserve tempwx.Layers(UBound(wx.Layers))
                    If UBound(wx.Layers) > 0 Then
                        For ti = 1 To UBound(wx.Layers)
                            tempwx.Layers(ti) = wx.Layers(ti)
                        Next
                    End If
                End If
            End If

        End If

        'look for sequencial data matching RDS (reported data source search

        If Type = 9 Then        'data source match
            ' Type 9 restarts at range 100 and looks only for a METAR other than "*". The result
            ' is labelled with the nearest station known before this loop started.
            range = 100
            tempwx = WorldData.Weather.GetPointData(closest.Closest.ICAOID)
            source = closest.Closest.ICAOID
            While tempwx.SourceStrings.METAR Is Nothing _
                    Or tempwx.SourceStrings.METAR = "*"

                closest = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
                If Slow = True Then
                    Threading.Thread.Sleep(10)
                End If
                If closest.WithinRange Is Nothing = False Then
                    Dim altsort(0 To UBound(closest.WithinRange)) As Single
                    For x = 0 To UBound(closest.WithinRange)
                        altsort(x) = closest.WithinRange(x).RangeNM
                    Next
                    Array.Sort(altsort, closest.WithinRange)
                    For av1 = 0 To UBound(closest.WithinRange)
                        tempwx = WorldData.Weather.GetPointData(closest.WithinRange(av1).ICAOID)
                        If tempwx.SourceStrings.METAR Is Nothing = False Then
                            If tempwx.SourceStrings.METAR <> "*" Then
                                Exit While
                            End If
                        End If
                        If Slow = True Then
                            Threading.Thread.Sleep(10)
                        End If
                    Next
                End If
                range = range * 2
            End While
            tempwx.ICAOID = source
        End If

        If tempwx.Layers Is Nothing Then
            ReDim tempwx.Layers(0)
        End If

        If tempwx.SourceStrings.METAR_Includes_SurfaceWinds = False Then
            tempwx.Layers(0).DirectionT = 0
            tempwx.Layers(0).SpeedKT = 0
        End If

        If tempwx.SourceStrings.METAR_Includes_Visibility = False Then tempwx.VisibilitySM = 10.0F

        ' The temperature and pressure fill-ins work as in GetInterpolatedWx, with 10 ms sleeps
        ' when Slow is set.
        If tempwx.SourceStrings.METAR_Includes_Temperature = False Then
            Dim iterations2 As Integer = 0
            Dim closest2 As WorldData.Station.ClosestStationStruct = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
            Dim wxt As WorldData.Weather.WeatherType = WorldData.Weather.GetPointData(closest2.Closest.ICAOID)
            While wxt.SourceStrings.METAR_Includes_Temperature = False
                If Slow = True Then
                    Threading.Thread.Sleep(10)
                End If
                If closest2.WithinRange Is Nothing = False Then
                    Dim altsort(0 To UBound(closest2.WithinRange)) As Single
                    For alloc = 0 To UBound(closest2.WithinRange)
                        altsort(alloc) = closest2.WithinRange(alloc).RangeNM
                    Next
                    Array.Sort(altsort, closest2.WithinRange)

                    For av1 = 0 To UBound(closest2.WithinRange)

                        wxt = WorldData.Weather.GetPointData(closest2.WithinRange(av1).ICAOID)

                        If wxt.SourceStrings.METAR_Includes_Temperature = True Then
                            Exit While
                        End If
                        If Slow = True Then
                            Threading.Thread.Sleep(10)
                        End If
                    Next
                End If
                range = range * 2
                closest2 = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)

                iterations2 += 1

                If iterations2 > 5 Then
                    tempwx.Layers(0).Temperature = 15.0F
                    Exit While
                End If

            End While
            If iterations2 <= 5 Then
                tempwx.Layers(0).Temperature = wxt.Layers(0).Temperature
            End If
        End If

        If tempwx.SourceStrings.METAR_Includes_Dewpoint = False Then tempwx.Layers(0).Dewpoint = tempwx.Layers(0).Temperature - 7.0F

        If tempwx.SourceStrings.METAR_Includes_Altimeter = False Then
            Dim iterations As Integer = 0
            Dim closest3 As WorldData.Station.ClosestStationStruct = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
            Dim wxa As WorldData.Weather.WeatherType = WorldData.Weather.GetPointData(closest3.Closest.ICAOID)
            While wxa.SourceStrings.METAR_Includes_Altimeter = False
                If Slow = True Then
                    Threading.Thread.Sleep(10)
                End If
                If closest3.WithinRange Is Nothing = False Then
                    Dim altsort(0 To UBound(closest3.WithinRange)) As Single
                    For alloc = 0 To UBound(closest3.WithinRange)
                        altsort(alloc) = closest3.WithinRange(alloc).RangeNM
                    Next
                    Array.Sort(altsort, closest3.WithinRange)

                    For av1 = 0 To UBound(closest3.WithinRange)

                        wxa = WorldData.Weather.GetPointData(closest3.WithinRange(av1).ICAOID)

                        If wxa.SourceStrings.METAR_Includes_Altimeter = True Then
                            Exit While
                        End If
                        If Slow = True Then
                            Threading.Thread.Sleep(10)
                        End If
                    Next
                End If
                range = range * 2
                closest3 = WorldData.Station.ScanClosestStations(Latitude, longitude, range, 0)
                iterations += 1
                If iterations > 5 Then
                    tempwx.AltimeterQNH = 1013.0F
                    tempwx.AltimeterReportingAsQNH = False
                    Exit While
                End If
            End While
            If iterations <= 5 Then
                tempwx.AltimeterQNH = wxa.AltimeterQNH
                tempwx.AltimeterReportingAsQNH = wxa.AltimeterReportingAsQNH
            End If

        End If

        If tempwx.SourceStrings.METAR.Length >= 4 Then
            tempwx.SourceStrings.METAR = tempwx.ICAOID & tempwx.SourceStrings.METAR.Substring(4)
        End If

        'sets interpolated variables for synthesis
        WorldData.Weather.SetInterpData(tempwx)

        ' NonSpecific is applied after SetInterpData, so only the returned copy is trimmed.
        If NonSpecific = True Then tempwx = SetNonSpecific(tempwx)

        Return (tempwx)

    End Function

    ''' <summary>
    ''' Formats a record as METAR-style text, with the groups joined by spaces. qnh selects a Q
    ''' group in the stored pressure units or an A group in inches, and sm selects statute miles or
    ''' four-digit meters. Layers(0) is read, so the record needs at least one layer. A record
    ''' without an ID is written as WIND.
    ''' </summary>
    Public Shared Function CreateMetarString(ByVal inwx As WorldData.Weather.WeatherType, _
                                               ByVal qnh As Boolean, _
                                               ByVal sm As Boolean) As String


        Dim MetarString As String = Nothing

        If inwx.ICAOID Is Nothing Then
            inwx.ICAOID = "WIND"
        End If
        Dim Icao As String = inwx.ICAOID.ToUpper

        Dim Cloud As String
        Dim PresentWx As String
        Dim Barometer As String
        Dim Temperatures As String
        'ddHHmmZ, dddff(Gff)KT ddd Vddd, VSM, CLR, FEWpphhtt, SHSN, /MM/MM, AMSLE
        Dim Time As String = inwx.ZuluValidTime.ToString("ddHHmm") & "Z"

        ' Example: direction 270, speed 12 and gust 20 give 27012G20KT. A variable layer adds '
        ' 240V300' after it.
        Dim Wind As String = inwx.Layers(0).DirectionT.ToString("000") & inwx.Layers(0).SpeedKT.ToString("00")
        If inwx.Layers(0).GustingToKT > 0 Then
            Wind = Wind & "G" & inwx.Layers(0).GustingToKT.ToString("00")
        End If
        Wind = Wind & "KT"

        If inwx.Layers(0).IsVariable Then
            Wind = Wind & " " & inwx.Layers(0).VariableTLow.ToString("000") & "V" & inwx.Layers(0).VariableTHigh.ToString("000")
        End If

        Dim Visibility As String = Nothing
        ' In meters, a capped 10.1 prints 9999, and any other value is converted and padded to
        ' four digits.
        If sm = False Then
            If inwx.VisibilitySM = 10.1F Then 'setting nonspecific on weather type returns 10.1 to trigger this
                Visibility = "9999"
            Else
                Visibility = AvMath.Conversion.SMToMeters(inwx.VisibilitySM).ToString("0000")
            End If
        Else
            If inwx.VisibilitySM = 10.1F Then
                Visibility = "10"
            ElseIf inwx.VisibilitySM Mod 1 > 0 Then
                Dim whole As Integer = CInt(Math.Truncate(inwx.VisibilitySM))
                If whole > 0 Then Visibility &= whole.ToString("0") & " "
                Dim fraction As Single = inwx.VisibilitySM Mod 1
                Select Case fraction
                    Case Is < 0.2F : Visibility &= "1/8"
                    Case 0.2F To 0.3F : Visibility &= "1/4"
                    Case 0.45F To 0.55F : Visibility &= "1/2"
                    Case 0.7F To 0.8F : Visibility &= "3/4"
                    Case Else : Visibility &= "1/2"
                End Select
            Else
                Visibility &= inwx.VisibilitySM.ToString("0")
            End If
            Visibility &= "SM"
        End If

        PresentWx = ""
        ' Obstruction codes depend on the temperature-dewpoint spread. Under a 3 degree spread,
        ' visibility below 3 gives BR and below 1 gives FG. Otherwise, visibility below 5 with a
        ' surface wind under 4 kt gives HZ.
        If inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint < 3.0F Then
            If inwx.VisibilitySM < 3.0F Then PresentWx = "BR"
            If inwx.VisibilitySM < 1.0F Then PresentWx = "FG"
        Else
            If inwx.VisibilitySM < 5.0F And inwx.Layers(0).SpeedKT < 4 Then PresentWx = "HZ"
        End If

        Dim Weather As String = ""
        ' Precipitation is coded only when PrecipType is above zero. With thunderstorms, the
        ' intensity follows the first cloud layer's coverage: under 3 light, 3 to 5 moderate,
        ' above 5 heavy. Without them, type 1 is rain and any other type is snow, with rate under
        ' 2 light, 2 moderate and above 2 heavy.
        If inwx.PrecipType > 0 Then
            If inwx.ThunderStorms = True Then
                Select Case inwx.Clouds(0).Coverage
                    Case Is < 3 : Weather = "-TSRA"
                    Case 3 To 5 : Weather = "TSRA"
                    Case Is > 5 : Weather = "+TSRA"
                End Select
            Else
                If inwx.PrecipType = 1 Then
                    Select Case inwx.PrecipRate
                        Case Is < 2 : Weather = "-RA"
                        Case 2 : Weather = "RA"
                        Case Is > 2 : Weather = "+RA"
                    End Select
                Else
                    Select Case inwx.PrecipRate
                        Case Is < 2 : Weather = "-SN"
                        Case 2 : Weather = "SN"
                        Case Is > 2 : Weather = "+SN"
                    End Select
                End If
            End If
        End If

        Cloud = ""
        If inwx.Clouds Is Nothing = False Then
            ' Coverage maps to FEW under 3, SCT for 3 to 4, BKN for 5 to 7 and OVC for 8. Each
            ' group carries the base in hundreds of feet as three digits, so 2500 ft at coverage 6
            ' gives BKN025. A cumulonimbus layer gets CB appended.
            For cl = 0 To UBound(inwx.Clouds)
                Select Case inwx.Clouds(cl).Coverage
                    Case Is < 3 : Cloud &= " FEW" & (inwx.Clouds(cl).BaseAltitudeFT / 100).ToString("000")
                    Case 3 To 4 : Cloud &= " SCT" & (inwx.Clouds(cl).BaseAltitudeFT / 100).ToString("000")
                    Case 5 To 7 : Cloud &= " BKN" & (inwx.Clouds(cl).BaseAltitudeFT / 100).ToString("000")
                    Case 8 : Cloud &= " OVC" & (inwx.Clouds(cl).BaseAltitudeFT / 100).ToString("000")
                End Select
                If inwx.Clouds(cl).TypeCloud = WorldData.Weather.CloudType.CloudFeature.Cumulonimbus Then Cloud &= "CB"
            Next
            Cloud = Trim(Cloud)
        Else
            Cloud = "CLR"
        End If

        Temperatures = ""
        ' Negative values get an M prefix and lose their minus sign, so -3.4 and -6 give M03/M06.
        If inwx.Layers(0).Temperature < 0.0F Then Temperatures &= "M"
        Temperatures &= Replace(inwx.Layers(0).Temperature.ToString("00"), "-", "") & "/"
        If inwx.Layers(0).Dewpoint < 0.0F Then Temperatures &= "M"
        Temperatures &= Replace(inwx.Layers(0).Dewpoint.ToString("00"), "-", "")

        Barometer = ""
        ' A Q group prints the stored value to whole units, so 1013.2 gives Q1013. An A group
        ' converts to inches, formats two decimals and strips the separator, so 29.92 gives A2992
        ' whichever separator the culture uses.
        If qnh = True Then
            Barometer = "Q" & inwx.AltimeterQNH.ToString("000")
        Else
            Dim inhgcalc As String = AvMath.Conversion.MillibarsToInches(inwx.AltimeterQNH).ToString("00.00")
            inhgcalc = Replace(inhgcalc, ".", "")
            inhgcalc = Replace(inhgcalc, ",", "")
            Barometer &= "A" & inhgcalc

        End If

        MetarString = Icao & " " & Time & " " & Wind & " " & Visibility & " " & PresentWx & " " & Cloud & " " & Weather & " " & Temperatures & " " & Barometer
        ' Replace turns each pair of spaces left where a field is empty into a single space.
        MetarString = Replace(MetarString, "  ", " ")

        Return (MetarString)

    End Function

End Class

' Converts one WeatherType record into two simulator formats: EncodeforFSX builds a single
' METAR-style text line with extra ampersand fields, and EncodeforFS9 fills a fixed-size FSUIPC
' Store_Type record. Both are Shared, keep no state between calls and read the same parts of the
' record: the surface layer at Layers(0), the upper layers above it, the cloud list, visibility,
' precipitation and QNH. EncodeforFSX appends its fields in a fixed order (station, time, winds,
' visibility, clouds, temperatures, altimeter). Its optional fsx_dwc and fsx_dvc arguments let the
' caller replace wind, temperature, pressure and visibility from the record. EncodeforFS9 converts
' feet to meters and angles to 16-bit fractions of a circle, and any failure inside it yields a
' default record.
Imports WorldData
Imports CalleLor
Imports AvMath.Conversion

''' <summary>
''' Holds only Shared encoders, so each call depends only on its arguments, plus Random for some
''' cloud choices.
''' </summary>
Public Class Sim_Encoding

    ''' <summary>
    ''' Encodes a Metar String from the WxStruct.  A newly styled version.
    ''' </summary>
    ''' <param name="inwx"></param>
    ''' <param name="elev">in meters</param>
    ''' <param name="MaximumUpperVisibilitySM">in SM (typical)</param>
    ''' <param name="SendGlobal"></param>
    ''' <param name="DisableWindsAloft"></param>
    ''' <param name="ICAOIsCloseToEye"></param>
    ''' <param name="fsx_dwcdir">wind direction for the winds aloft stack</param>
    ''' <param name="fsx_dvcvis">an optional visibility in SM that supercedes the wx visibility</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EncodeforFSX(ByVal inwx As WorldData.Weather.WeatherType, _
                                        ByVal elev As Integer, _
                                        ByVal MaximumUpperVisibilitySM As Integer, _
                                        ByVal SendGlobal As Boolean, _
                                        ByVal DisableWindsAloft As Boolean, _
                                        ByVal ICAOIsCloseToEye As Boolean, _
                                        Optional ByVal fsx_dwcenabled As Boolean = False, _
                                        Optional ByVal fsx_dwcdir As Integer = 0, _
                                        Optional ByVal fsx_dwcspeed As Integer = 0, _
                                        Optional ByVal fsx_dwctemp As Single = 0.0, _
                                        Optional ByVal fsx_dwcbaro As Single = 0.0, _
                                        Optional ByVal fsx_dvcenabled As Boolean = False, _
                                        Optional ByVal fsx_dvcvis As Single = 0.0, _
                                        Optional ByVal currAltitude As Integer = 0, _
                                        Optional ByVal overpmdg As Boolean = False) As String


        ' Output grows left to right, and most fields end with a space so the next one can be
        ' appended directly.
        Dim Output As String

        ' Leaving before Output is assigned returns Nothing, so a missing station or layer array
        ' gives no string; Layers(0) is read without a check further down.
        If inwx.ICAOID Is Nothing Then Exit Function
        If inwx.Layers Is Nothing Then Exit Function

        Output = inwx.ICAOID + " "

        ' A set valid time becomes day, hour and minute with two digits each, so day 5 at 14:07
        ' gives "051407Z ". The default value gives the all-zero group instead.
        If inwx.ZuluValidTime <> Nothing Then
            Output &= inwx.ZuluValidTime.Day.ToString("00")
            Output &= inwx.ZuluValidTime.Hour.ToString("00")
            Output &= inwx.ZuluValidTime.Minute.ToString("00")
            Output &= "Z "
        Else
            Output &= "000000Z "
        End If

        Dim UpperVisibilitySM As Single
        Dim MaxVisibilitySM As Integer

        'winds aloft
        Dim topnum As Integer = 0 'top layer
        ' With winds aloft disabled only Layers(0) is encoded; otherwise every layer up to the top
        ' index is written, surface first.
        If DisableWindsAloft Then
            topnum = 0
        Else
            topnum = UBound(inwx.Layers)
        End If

        For u = 0 To topnum
            Dim WindAloftBad As Boolean = False

            If inwx.Layers(u).AltitudeFT - MetersToFeet(elev) < 1500 Then
                'layer near surface
            End If

            ' Each layer starts with a three-digit true direction. A negative direction is first
            ' set to 0 in the layer itself, and with fsx_dwcenabled the caller's fsx_dwcdir
            ' replaces every layer's direction.
            If WindAloftBad = False Or u = 0 Then
                'first layer or non-bad layers
                If inwx.Layers(u).DirectionT < 0 Then inwx.Layers(u).DirectionT = 0
                If fsx_dwcenabled Then
                    Output &= fsx_dwcdir.ToString("000")
                Else
                    Output &= inwx.Layers(u).DirectionT.ToString("000")
                End If
                ' The surface layer gets the &D suffix with its altitude in meters and may carry
                ' gusts; higher layers get &A with an altitude. Example: 270 at 12 gusting 20
                ' gives "27012G20KT&D" followed by the converted altitude.
                If u = 0 Then
                    If fsx_dwcenabled Then
                        Output &= fsx_dwcspeed.ToString("00")
                    Else
                        Output &= inwx.Layers(u).SpeedKT.ToString("00")
                    End If
                    If inwx.Layers(u).GustingToKT > 0 Then
                        ' Gusts are dropped when the wind override is on and currAltitude exceeds
                        ' elev by more than 6000; otherwise a two-digit G group follows the speed.
                        If fsx_dwcenabled And (currAltitude - elev) > 6000 Then 'disable gusts if in autoweather aloft mode and 6000ft off of ground
                            'nothing
                        Else
                            Output &= "G" + inwx.Layers(u).GustingToKT.ToString("00")
                        End If
                    End If
                    Output &= "KT&D" & FeetToMeters(inwx.Layers(u).AltitudeFT).ToString("0")
                Else
                    If fsx_dwcenabled Then
                        Output &= fsx_dwcspeed.ToString("00") + "KT&A"
                    Else
                        Output &= inwx.Layers(u).SpeedKT.ToString("00") + "KT&A"
                    End If
                    ' Upper-layer altitudes are written as converted MSL meters only when the
                    ' override is on and overpmdg is off. In every other case elev is subtracted,
                    ' giving height above the station. Example: a layer converting to 914 m over a
                    ' 300 m station is written as "&A614".
                    If fsx_dwcenabled And Not overpmdg Then
                        Output &= FeetToMeters(inwx.Layers(u).AltitudeFT).ToString("0") 'are given as MSL if master enabled
                    Else
                        Output &= (FeetToMeters(inwx.Layers(u).AltitudeFT) - elev).ToString("0") 'are always given in AGL
                    End If
                End If

                Dim Turb As String
                Dim ShearStr As String

                Turb = Nothing

                ' Turbulence codes 0 to 4 map to N, O, L, M, S and shear codes 0 to 3 map to G, M,
                ' S, I. Out-of-range values fall back to N and G, so both letters are always
                ' present; turbulence 2 with shear 1 yields "LM ".
                Select Case inwx.Layers(u).Turbulence
                    Case 0
                        Turb = "N"
                    Case 1
                        Turb = "O"
                    Case 2
                        Turb = "L"
                    Case 3
                        Turb = "M"
                    Case 4
                        Turb = "S"
                    Case Else
                        Turb = "N"
                End Select

                ShearStr = Nothing

                Select Case inwx.Layers(u).Shear
                    Case 0
                        ShearStr = "G"
                    Case 1
                        ShearStr = "M"
                    Case 2
                        ShearStr = "S"
                    Case 3
                        ShearStr = "I"
                    Case Else
                        ShearStr = "G"
                End Select

                Output &= Turb + ShearStr + " "

                ' Variable wind adds a low-V-high group after the layer, skipped under the same
                ' override-and-height test that drops gusts.
                If inwx.Layers(u).IsVariable Then
                    If fsx_dwcenabled And (currAltitude - elev) > 6000 Then
                        'disable variability if in autoweather aloft mode and 6000ft off of ground
                    Else

                        Dim TmpTHigh As Integer
                        Dim TmpTLow As Integer

                        TmpTLow = inwx.Layers(u).VariableTLow
                        TmpTHigh = inwx.Layers(u).VariableTHigh

                        ' Both bounds at 0 are treated as fully variable and written as "000V359
                        ' ".
                        If TmpTLow = 0 And TmpTHigh = 0 Then
                            TmpTLow = 0
                            TmpTHigh = 359
                        End If

                        Output &= TmpTLow.ToString("000") + "V" + TmpTHigh.ToString("000") + " "

                    End If
                End If

            End If

        Next u

        'add shading at 30000 ft to hide kluge during altitude jump if disablewindsaloft is true
        If DisableWindsAloft = True And fsx_dwcenabled = False Then
            ' This fixed layer is added only when winds aloft are disabled and no wind override is
            ' set, placing one extra near-calm &A30000 layer after the surface wind.
            Output &= "00101KT&A30000NG "
        End If

        Dim Shade As Integer

        ' The branch depends only on the first character of the station identifier. For those
        ' stations the visibility fields are fixed strings, and only ICAOIsCloseToEye chooses
        ' between them.
        If inwx.ICAOID.StartsWith("4") Or inwx.ICAOID.StartsWith("5") Then
            'near poles, use standard visibility stuff
            If ICAOIsCloseToEye Then
                Output &= "30KM&B-2027&D10000 "
            Else
                Output &= "1000&B-2027&D10000 "
            End If
        Else
            'not near poles, use increadibly delicate visibility structure
            UpperVisibilitySM = inwx.VisibilitySM

            ' The 0.05 SM floor applies to the record's visibility only; fsx_dvcvis is applied
            ' afterwards and replaces the value without that floor.
            If UpperVisibilitySM < 0.05 Then UpperVisibilitySM = 0.05 'this is the lowest we can go

            If fsx_dvcenabled Then
                UpperVisibilitySM = fsx_dvcvis
            End If

            ' Below 5 SM the value is written as four-digit meters; from 5 SM up it is whole
            ' kilometres with a KM suffix, so 10 SM gives "16KM".
            If UpperVisibilitySM < 5 Then
                Output &= SMToMeters(UpperVisibilitySM).ToString("0000") & ""
            Else
                Output &= SMToKM(UpperVisibilitySM).ToString("0") & "KM"
            End If

            ' Shade is the top of the lower visibility band in meters. It is the visibility
            ' ceiling converted from feet when that exceeds 2000 m, otherwise 2000, and then 2000
            ' more is added. Example: a 10000 ft ceiling (about 3048 m) gives 5048.
            Shade = 2000

            If FeetToMeters(inwx.VisibilityCeilingFT) > 2000 Then
                Shade = FeetToMeters(inwx.VisibilityCeilingFT)
            End If

            'OK, hide it guy. gO!
            Shade += 2000

            ' With the visibility override the lower band always tops out at 30000, and the second
            ' band below is never written.
            If fsx_dvcenabled Then
                Output &= "&B-2000&D30000 "
            Else
                Output &= "&B-2000&D" + Shade.ToString("0") + " "
            End If

            ' Without the override, a second band from Shade - 2000 up to 28000 is written only
            ' when MaximumUpperVisibilitySM is below 200, capped at 99. Example: 150 is written as
            ' "99SM", and 250 writes nothing. The band's base equals the larger of the converted
            ' ceiling and 2000.
            MaxVisibilitySM = MaximumUpperVisibilitySM

            If Not fsx_dvcenabled Then
                If MaxVisibilitySM < 200 Then
                    If MaxVisibilitySM > 99 Then MaxVisibilitySM = 99
                    Output += MaxVisibilitySM.ToString("0") & "SM&B" + (Shade - 2000).ToString("0") & "&D28000 "
                End If
            End If

        End If

        'clouds
        Dim layer As Integer
        ' These strings are rebuilt for each cloud layer, and ThicknessS stays "000" on every
        ' layer.
        Dim [ctype], CloudS, ThicknessS, ThicknessCalcS, PrecipS, PrecipTypeS, PrecipRS, TurbS, IcingS As String

        ' Clouds are encoded only when the list exists and the station is not close to the eye
        ' point; any other case writes "CLR ".
        If Not inwx.Clouds Is Nothing And Not ICAOIsCloseToEye Then
            For layer = 0 To UBound(inwx.Clouds)

                ' Coverage is written with no padding, so a value of 5 gives "5".
                CloudS = inwx.Clouds(layer).Coverage.ToString("0")

                [ctype] = Nothing

                PrecipS = Nothing

                ' TypeCloud chooses the type letters and precipitation flag. Type 8 splits by base
                ' height into ST, AS or CI, and type 9 into CU or CI. Type 10 gives CB with flag A
                ' unless the base is above 25000 ft, and every other value gives CI with F.
                Select Case inwx.Clouds(layer).TypeCloud
                    Case 1
                        ' Every draw from this Random, including the unlisted 4 that reaches Case
                        ' Else, ends in CI with F, so type 1 always encodes as cirrus.
                        Select Case New Random().Next(1, 11)
                            Case 1
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case 2
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case 3
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case 5
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case 6
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case 7
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case 8
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case 9
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case 10
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case Else
                                [ctype] = "CI"
                                PrecipS = "F"
                        End Select

                    Case 8
                        ' Bases are rounded to whole feet, and negative bases fall through to Case
                        ' Else, keeping the low-level type.
                        Select Case CInt(inwx.Clouds(layer).BaseAltitudeFT)
                            Case 0 To 7999
                                [ctype] = "ST"
                                PrecipS = "F"
                            Case 8000 To 25000
                                [ctype] = "AS"
                                PrecipS = "F"
                            Case Is > 25000
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case Else
                                [ctype] = "ST"
                                PrecipS = "F"
                        End Select

                    Case 9
                        Select Case CInt(inwx.Clouds(layer).BaseAltitudeFT)
                            Case 0 To 7999
                                [ctype] = "CU"
                                PrecipS = "F"
                            Case 8000 To 25000
                                [ctype] = "CU"
                                PrecipS = "F"
                            Case Is > 25000
                                [ctype] = "CI"
                                PrecipS = "F"
                            Case Else
                                [ctype] = "CU"
                                PrecipS = "F"
                        End Select

                        Dim result As Integer
                        ' A fresh Random draws 1 to 10 and gives flag R on 1 or 2, about one layer
                        ' in five, replacing the F set above.
                        result = New Random().Next(1, 11)

                        If result <= 2 Then
                            PrecipS = "R"
                        Else
                            PrecipS = "F"
                        End If


                    Case 10
                        If inwx.Clouds(layer).BaseAltitudeFT > 25000 Then
                            [ctype] = "CI" 'cirrus thing
                            PrecipS = "F"
                        Else
                            [ctype] = "CB" 'turret bozo
                            PrecipS = "A"
                        End If

                    Case 2, 4, 5, 6, 7
                        [ctype] = "CI"
                        PrecipS = "F"

                    Case Else
                        [ctype] = "CI"
                        PrecipS = "F"
                End Select

                ' Stratus below 12000 ft with any reported precipitation becomes NS with flag F.
                ' The type folding further down turns NS back into ST, so the written type stays
                ' ST.
                If inwx.PrecipType > 0 And inwx.Clouds(layer).BaseAltitudeFT < 12000 Then
                    If inwx.Clouds(layer).TypeCloud = WorldData.Weather.CloudType.CloudFeature.Stratus Then
                        [ctype] = "NS"
                        PrecipS = "F"
                    End If
                End If

                Dim Bases As String = ""

                ' Bases are written in hundreds of feet with three digits. With the override on
                ' and overpmdg off, the station elevation in feet is added first; otherwise the
                ' record's value is used as is. Example: 3500 gives "035".
                If fsx_dwcenabled And Not overpmdg Then
                    Bases = ((inwx.Clouds(layer).BaseAltitudeFT + MetersToFeet(elev)) / 100).ToString("000")
                Else
                    Bases = (inwx.Clouds(layer).BaseAltitudeFT / 100).ToString("000")
                End If

                TurbS = Nothing

                Select Case inwx.Clouds(layer).Turbulence
                    Case 0
                        TurbS = "N"
                    Case 1
                        TurbS = "O"
                    Case 2
                        TurbS = "L"
                    Case 3
                        TurbS = "M"
                    Case 4
                        TurbS = "S"
                    Case Else
                        TurbS = "N"
                End Select

                PrecipRS = Nothing
                ' Layers based at 25000 ft or higher always get rate V and type N. Lower layers
                ' take the station-wide PrecipRate and PrecipType, so every low layer shares the
                ' same precipitation.
                If inwx.Clouds(layer).BaseAltitudeFT < 25000 Then
                    Select Case inwx.PrecipRate
                        Case 0
                            PrecipRS = "V"
                        Case 1
                            PrecipRS = "V"
                        Case 2
                            PrecipRS = "L"
                        Case 3
                            PrecipRS = "M"
                        Case 4
                            PrecipRS = "H"
                        Case 5
                            PrecipRS = "D"
                        Case Else
                            PrecipRS = "V"
                    End Select
                Else
                    PrecipRS = "V"
                End If

                PrecipTypeS = Nothing

                If inwx.Clouds(layer).BaseAltitudeFT < 25000 Then
                    Select Case inwx.PrecipType
                        Case 0
                            PrecipTypeS = "N"
                        Case 1
                            PrecipTypeS = "R"
                        Case 2
                            PrecipTypeS = "S" 'snow
                        Case 3
                            PrecipTypeS = "F" 'freezing rain
                        Case 4
                            PrecipTypeS = "H"
                        Case Else
                            PrecipTypeS = "N"
                    End Select
                Else
                    PrecipTypeS = "N"
                End If

                ThicknessS = "000"

                ThicknessCalcS = (inwx.Clouds(layer).ThicknessFT / 100).ToString("000")

                IcingS = Nothing

                ' Icing codes 0 to 4 map to N, T, L, M, S, with N for any other value.
                Select Case inwx.Clouds(layer).IcingRate
                    Case 0
                        IcingS = "N"
                    Case 1
                        IcingS = "T"
                    Case 2
                        IcingS = "L"
                    Case 3
                        IcingS = "M"
                    Case 4
                        IcingS = "S"
                    Case Else
                        IcingS = "N"
                End Select

                ' AS, ST and NS collapse to ST, and CC or CS to CI, before writing; other codes
                ' pass through unchanged.
                Select Case [ctype]
                    Case "AS", "ST", "NS"
                        [ctype] = "ST"
                    Case "CC", "CS"
                        [ctype] = "CI"
                End Select

                ' The type appears twice around an ampersand, followed by a fixed 000 and then the
                ' flag, turbulence, rate, type, thickness and icing letters. Example: coverage 5,
                ' CU at 3500 ft, flag F, turbulence 0, rate 0, no precipitation and no icing give
                ' "5CU035&CU000FNVN000N ".
                Output &= CloudS + [ctype] + Bases + "&" + [ctype] + "000" + PrecipS + TurbS + PrecipRS + PrecipTypeS + ThicknessS + IcingS + " "

            Next layer
        Else
            Output &= "CLR "
        End If

        Dim CurrentTDisplay As Single = 0.0
        Dim CurrentTDP As Single = 0.0

        'temperature and dewpoint
        If fsx_dwcenabled Then
            ' With the override, the surface temperature comes from fsx_dwctemp while the dewpoint
            ' still comes from Layers(0). A dewpoint above that temperature is pulled to 10 below
            ' it, so 12 with 15 becomes 12/02.
            CurrentTDisplay = fsx_dwctemp
            CurrentTDP = inwx.Layers(0).Dewpoint

            If CurrentTDisplay < CurrentTDP Then
                CurrentTDP = CurrentTDisplay - 10
            End If

            'done in automatic mode
        Else

            CurrentTDisplay = inwx.Layers(0).Temperature
            CurrentTDP = inwx.Layers(0).Dewpoint

        End If

        ' Formatting rounds to whole degrees with two digits, and a leading minus is replaced by
        ' M, so -5.4 becomes "M05".
        Dim TStrDisplay As String = CurrentTDisplay.ToString("00")
        Dim TStr As String = CurrentTDP.ToString("00")

        If TStrDisplay.StartsWith("-") Then TStrDisplay = "M" + TStrDisplay.Substring(1)
        If TStr.StartsWith("-") Then TStr = "M" + TStr.Substring(1)

        Output &= TStrDisplay + "/" + TStr + " "

        '*************************************************************
        ' Add ability for temperatures at altitude.
        '*************************************************************

        For u As Integer = 1 To UBound(inwx.Layers)


            Dim WindAloftBad As Boolean = False

            If inwx.Layers(u).AltitudeFT - MetersToFeet(elev) < 1500 And 0 Then
                WindAloftBad = True
            End If

            If WindAloftBad = False Then

                Dim CurrentT As Single
                Dim CurrentTDP1 As Single
                Dim TStr1 As String
                Dim TStrDisplay1 As String
                Dim altstr As String

                ' Layers from index 1 upward each add one temperature group, and the override
                ' replaces every layer's temperature with fsx_dwctemp.
                CurrentT = inwx.Layers(u).Temperature
                CurrentTDP1 = inwx.Layers(u).Dewpoint

                If fsx_dwcenabled Then
                    CurrentT = fsx_dwctemp
                End If

                TStrDisplay1 = CurrentT.ToString("00")
                TStr1 = CurrentTDP1.ToString("00")

                ' The comparison uses the already rounded strings. A dewpoint at or above the
                ' temperature is set 10 below it, so -20 with -18 becomes "M20/M30".
                If Val(TStr1) >= Val(TStrDisplay1) Then
                    TStr1 = (Val(TStrDisplay1) - 10).ToString("00")
                End If

                If TStrDisplay1.StartsWith("-") Then TStrDisplay1 = "M" + TStrDisplay1.Substring(1)
                If TStr1.StartsWith("-") Then TStr1 = "M" + TStr1.Substring(1)

                altstr = Nothing
                ' Altitudes follow the same MSL-or-above-station rule as the wind layers, so a
                ' layer's wind and temperature groups carry the same number.
                If fsx_dwcenabled And Not overpmdg Then
                    altstr = FeetToMeters(inwx.Layers(u).AltitudeFT).ToString("0")
                Else
                    altstr = (FeetToMeters(inwx.Layers(u).AltitudeFT) - elev).ToString("0")
                End If

                Output &= TStrDisplay1 + "/" + TStr1 + "&A" + altstr + " "

            End If

        Next u


        'altimeter
        If fsx_dwcenabled Then
            ' Pressures converting to under 25 or over 40 inHg are replaced with 29.99 inHg before
            ' writing.
            Dim baro As Single = fsx_dwcbaro

            If MillibarsToInches(baro) < 25 Or MillibarsToInches(baro) > 40 Then
                baro = InchesToMillibars(29.99#)
            End If

            ' The record's reporting flag chooses the unit: Q with four-digit millibars, so 1013
            ' gives "Q1013", or A with inches times 100, so 29.92 gives "A2992".
            If inwx.AltimeterReportingAsQNH Then
                Output += "Q" + baro.ToString("0000")
            Else
                Output += "A" + (MillibarsToInches(baro) * 100).ToString("0000")
            End If
        Else
            ' Uses the same range check and unit choice as the override branch, applied to the
            ' record's QNH.
            Dim baro As Single = inwx.AltimeterQNH

            If MillibarsToInches(baro) < 25 Or MillibarsToInches(baro) > 40 Then
                baro = InchesToMillibars(29.99#)
            End If

            If inwx.AltimeterReportingAsQNH Then
                Output += "Q" + baro.ToString("0000")
            Else
                Output += "A" + (MillibarsToInches(baro) * 100).ToString("0000")
            End If
        End If

        ' A global write replaces the first four characters, so a four-letter station followed by
        ' its space becomes "GLOB ". Output is always longer than four characters here because the
        ' time group has already been appended.
        If SendGlobal Then Output = "GLOB" + Output.Substring(4)

        Return Output

    End Function

    ''' <summary>
    ''' Encodes Data for FS9, turns a WxStruct into a Store_Type, which is ready to be sent via FSUIPC.
    ''' </summary>
    ''' <param name="WxStruct"></param>
    ''' <param name="GlobalWrite"></param>
    ''' <param name="elev">in meters</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EncodeforFS9(ByVal WxStruct As WorldData.Weather.WeatherType, ByVal GlobalWrite As Boolean, ByVal elev As Single, ByVal MagVar As Single, Optional ByVal DisableHaze As Boolean = False) As FSUIPC_Structs.Store_Type

        ' Any exception here, including missing Layers, ends in the empty Catch, so the function
        ' returns a default Store_Type. A clear sky (no Clouds) is encoded with no cloud layers.
        If WxStruct.Clouds Is Nothing Then WxStruct.Clouds = New WorldData.Weather.CloudType() {}
        Try
            Dim Rtn As New FSUIPC_Structs.Store_Type, i As Integer
            Dim WindDir As Integer
            Dim Cls As String


            ' Each of the three arrays holds 24 entries, so more than 24 clouds or layers raises
            ' an index error that ends in the Catch.
            Rtn.Wx_Data.temp = New FSUIPC_Structs.New_Temp(23) {}
            Rtn.Wx_Data.Wind = New FSUIPC_Structs.New_Wind(23) {}
            Rtn.Wx_Data.Cloud = New FSUIPC_Structs.New_Cloud(23) {}

            Rtn.ID = WxStruct.ICAOID
            Rtn.QNH = WxStruct.AltimeterReportingAsQNH
            Rtn.SaveMETARSTR = WxStruct.SourceStrings.METAR

            ' A global write labels the record GLOB instead of the station identifier.
            If Not GlobalWrite Then
                Rtn.Wx_Data.chICAO = WxStruct.ICAOID
            Else
                Rtn.Wx_Data.chICAO = "GLOB"
            End If

            ' The cloud count starts as the list length and is overwritten to 1 for thunderstorms.
            Rtn.Wx_Data.nCloudsCtr = WxStruct.Clouds.Length

            If WxStruct.ThunderStorms Then
                Rtn.Wx_Data.nCloudsCtr = 1
                If WxStruct.SourceStrings.METAR_Conditions IsNot Nothing Then
                    ' Coverage comes from the intensity prefix of any condition containing TS: +
                    ' gives 8, - gives 4 and anything else 6. With several matches the last one
                    ' wins, and with none the coverage keeps its default.
                    For Each Cls In WxStruct.SourceStrings.METAR_Conditions
                        If InStr(Cls, "TS") > 0 Then
                            Select Case Cls.Substring(0, 1)
                                Case "+"
                                    Rtn.Wx_Data.Cloud(0).Coverage = 8
                                Case "-"
                                    Rtn.Wx_Data.Cloud(0).Coverage = 4
                                Case Else
                                    Rtn.Wx_Data.Cloud(0).Coverage = 6
                            End Select
                        End If
                    Next
                End If

                Dim Opt As New Random
                ' Next excludes its upper bound, so the storm is 15000 to 24999 ft thick. The
                ' thickness is stored into Clouds(0) before the top is computed from it; with an
                ' empty cloud list this index fails and the Catch returns the default record.
                Dim ThickFt As Long = Opt.Next(15000, 25000)
                WxStruct.Clouds(0).ThicknessFT = ThickFt
                Rtn.Wx_Data.Cloud(0).Turbulence = WxStruct.Clouds(0).Turbulence
                ' The storm layer is fixed as type 10 with precipitation type 1 at rate 4,
                ' whatever the record's own precipitation says.
                Rtn.Wx_Data.Cloud(0).Type = 10
                Rtn.Wx_Data.Cloud(0).Icing = WxStruct.Clouds(0).IcingRate
                ' Altitudes are converted to meters and raised by elev, so both bounds are above
                ' sea level. CUShort throws for results outside 0 to 65535, which also ends in the
                ' Catch.
                Rtn.Wx_Data.Cloud(0).LowerAlt = CUShort(FeetToMeters(WxStruct.Clouds(0).BaseAltitudeFT) + elev)
                Rtn.Wx_Data.Cloud(0).UpperAlt = CUShort(FeetToMeters(WxStruct.Clouds(0).BaseAltitudeFT + WxStruct.Clouds(0).ThicknessFT) + elev)
                Rtn.Wx_Data.Cloud(0).PrecipType = 1
                Rtn.Wx_Data.Cloud(0).PrecipRate = 4
                Rtn.Wx_Data.Cloud(0).TopShape = 0
                Rtn.Wx_Data.Cloud(0).Deviation = 50

            Else

                For i = 0 To WxStruct.Clouds.Length - 1
                    Rtn.Wx_Data.Cloud(i).Coverage = WxStruct.Clouds(i).Coverage
                    Rtn.Wx_Data.Cloud(i).Turbulence = WxStruct.Clouds(i).Turbulence
                    Rtn.Wx_Data.Cloud(i).Type = WxStruct.Clouds(i).TypeCloud
                    Rtn.Wx_Data.Cloud(i).Icing = WxStruct.Clouds(i).IcingRate
                    ' Uses the same meters-above-sea-level conversion as the storm layer, applied
                    ' to each cloud in turn.
                    Rtn.Wx_Data.Cloud(i).LowerAlt = CUShort(FeetToMeters(WxStruct.Clouds(i).BaseAltitudeFT) + elev)
                    Rtn.Wx_Data.Cloud(i).UpperAlt = CUShort(FeetToMeters(WxStruct.Clouds(i).BaseAltitudeFT + WxStruct.Clouds(i).ThicknessFT) + elev)

                    ' Precipitation is attached only to layers whose base is under 3300 m above
                    ' sea level, with the precipitation base set 50 m below the station elevation.
                    If WxStruct.PrecipType > 0 And Rtn.Wx_Data.Cloud(i).LowerAlt < 3300 Then
                        Rtn.Wx_Data.Cloud(i).PrecipType = WxStruct.PrecipType
                        Rtn.Wx_Data.Cloud(i).PrecipRate = WxStruct.PrecipRate
                        Rtn.Wx_Data.Cloud(i).PrecipBase = elev - 50
                    End If

                    Rtn.Wx_Data.Cloud(i).TopShape = 0
                    Rtn.Wx_Data.Cloud(i).Deviation = 50
                Next
            End If

            Rtn.Wx_Data.nWindsCtr = WxStruct.Layers.Length

            'Here is where we play the dangerous card
            For i = 0 To WxStruct.Layers.Length - 1

                ' A single wraparound step each way maps directions from -360 to 719 into 0 to
                ' 359, which keeps the scaled value below 65536.
                WindDir = WxStruct.Layers(i).DirectionT

                If WindDir > 359 Then WindDir -= 360
                If WindDir < 0 Then WindDir += 360

                ' Direction is stored as a 16-bit fraction of a full circle, so 90 gives 16384 and
                ' 270 gives 49152.
                Rtn.Wx_Data.Wind(i).Direction = CUShort((WindDir / 360) * 65536) 'Turn wind direction from integer to binary
                Rtn.Wx_Data.Wind(i).Speed = CUShort(WxStruct.Layers(i).SpeedKT)
                ' Only the surface wind is raised to a minimum of 2 kt.
                If Rtn.Wx_Data.Wind(i).Speed < 2 And i = 0 Then Rtn.Wx_Data.Wind(i).Speed = 2

                If WxStruct.Layers(i).IsVariable And i = 0 Then
                    ' Variance is the clockwise span from low to high as a 16-bit fraction; 200 to
                    ' 280 spans 80 degrees, about 14564.
                    Rtn.Wx_Data.Wind(i).Variance = CUShort(((((WxStruct.Layers(i).VariableTHigh - WxStruct.Layers(i).VariableTLow + 360) Mod 360) / 360) * 65536))
                End If

                ' When the gust exceeds the mean speed, the surface record stores the difference,
                ' so 12 gusting 20 gives 8. Otherwise the raw gust value is stored, and upper
                ' layers get no gust.
                If WxStruct.Layers(i).GustingToKT > WxStruct.Layers(i).SpeedKT Then
                    If i = 0 Then Rtn.Wx_Data.Wind(i).Gust = CUShort(WxStruct.Layers(i).GustingToKT - WxStruct.Layers(i).SpeedKT)
                Else
                    If i = 0 Then Rtn.Wx_Data.Wind(i).Gust = CUShort(WxStruct.Layers(i).GustingToKT)
                End If

                Rtn.Wx_Data.Wind(i).Turbulence = WxStruct.Layers(i).Turbulence
                Rtn.Wx_Data.Wind(i).Shear = WxStruct.Layers(i).Shear

                ' Each layer's top is halfway to the next layer, so 3000 and 6000 ft give 4500 ft
                ' converted to meters. The last layer extends 2000 ft above its own altitude.
                If i <> WxStruct.Layers.Length - 1 Then
                    Rtn.Wx_Data.Wind(i).UpperAlt = CUShort(FeetToMeters(WxStruct.Layers(i + 1).AltitudeFT - ((WxStruct.Layers(i + 1).AltitudeFT - WxStruct.Layers(i).AltitudeFT) / 2)))
                Else
                    Rtn.Wx_Data.Wind(i).UpperAlt = CUShort(FeetToMeters(WxStruct.Layers(i).AltitudeFT + 2000))
                End If

            Next

            Rtn.Wx_Data.nTempCtr = WxStruct.Layers.Length

            ' CShort rounds temperatures and dewpoints to whole degrees.
            For i = 0 To WxStruct.Layers.Length - 1
                Rtn.Wx_Data.temp(i).DewPoint = CShort(WxStruct.Layers(i).Dewpoint)
                Rtn.Wx_Data.temp(i).Day = CShort(WxStruct.Layers(i).Temperature)
            Next

            ' Temperature slots 0 to 11 get fixed altitudes, each converted from feet plus 200 m,
            ' no matter what altitudes the layers themselves carry.
            Rtn.Wx_Data.temp(0).Alt = 200
            Rtn.Wx_Data.temp(1).Alt = CUShort(FeetToMeters(3000) + 200)
            Rtn.Wx_Data.temp(2).Alt = CUShort(FeetToMeters(6000) + 200)
            Rtn.Wx_Data.temp(3).Alt = CUShort(FeetToMeters(9000) + 200)
            Rtn.Wx_Data.temp(4).Alt = CUShort(FeetToMeters(12000) + 200)
            Rtn.Wx_Data.temp(5).Alt = CUShort(FeetToMeters(18000) + 200)
            Rtn.Wx_Data.temp(6).Alt = CUShort(FeetToMeters(24000) + 200)
            Rtn.Wx_Data.temp(7).Alt = CUShort(FeetToMeters(30000) + 200)
            Rtn.Wx_Data.temp(8).Alt = CUShort(FeetToMeters(34000) + 200)
            Rtn.Wx_Data.temp(9).Alt = CUShort(FeetToMeters(39000) + 200)
            Rtn.Wx_Data.temp(10).Alt = CUShort(FeetToMeters(44000) + 200)
            Rtn.Wx_Data.temp(11).Alt = CUShort(FeetToMeters(49000) + 200)

            ' Pressure is stored in sixteenths of the QNH value, truncated, so 1013.25 gives
            ' 16212.
            Rtn.Wx_Data.Press.Pressure = CUShort(Int(WxStruct.AltimeterQNH * 16))

            ' Disabling haze lifts the visibility layer top to 70000 ft; otherwise the top is the
            ' visibility ceiling in meters.
            If DisableHaze Then
                Rtn.Wx_Data.Vis.UpperAlt = CUShort(FeetToMeters(70000))
            Else
                Rtn.Wx_Data.Vis.UpperAlt = CUShort(FeetToMeters(WxStruct.VisibilityCeilingFT))
            End If

            ' Visibility is floored at 0.05 SM and stored in hundredths, so 10 SM gives 1000 and
            ' the floor gives 5.
            If WxStruct.VisibilitySM < 0.05 Then WxStruct.VisibilitySM = 0.05

            Rtn.Wx_Data.Vis.Range = CUShort(WxStruct.VisibilitySM * 100)

            Rtn.Wx_Data.uCommand = 257
            Rtn.Wx_Data.ulSignature = 8580

            Return Rtn
        Catch ex As Exception


        End Try

    End Function

End Class

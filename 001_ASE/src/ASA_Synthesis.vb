' Builds the final cloud, wind, visibility, turbulence and icing picture for each reporting point,
' and starts full refreshes of the stored point data. SynthPoint decodes a point's source strings
' with ASA_Decoding, sends the result through PostDecodeSynthesis and stores it with
' Weather.SetPointData. PostDecodeSynthesis runs the other public functions in a fixed order: each
' takes a WeatherType and returns it, and the caller reassigns inwx from every result so that each
' step sees the previous step's changes. Limits and percentages are read from ASA_Data.ASAOptions
' on every call, and one shared random generator drives every random choice.
Imports PeldaTo.DraroFen_Logging
Imports WorldData
Imports WorldData.Weather
Imports WorldData.Weather.WindLayerType
Imports WorldData.Weather.CloudType
Imports WorldData.Weather.WeatherType
Imports WorldData.TimeStamp
''' <summary>
''' All members are Shared, so the class keeps no per-instance state and its fields are seen by
''' every caller at once.
''' </summary>
Public Class ASA_Synthesis

#Region "Variable Declarations and Public Property Access"
    ''' <summary>
    ''' One generator for the whole class; helpers that name a local subrand assign this same object
    ''' to it, so they all draw from one sequence. Random.Next(a, b) never returns b, which is why
    ''' most calls below add 1 to the upper limit.
    ''' </summary>
    Public Shared SynRand As New System.Random() 'need a public randomiser
    ''' <summary>
    ''' Incremented by Adjust_3DCloud_Doubling each time a layer matches the one below it; nothing
    ''' in this class resets it.
    ''' </summary>
    Public Shared dubcount As Integer = 0
    ''' <summary>
    ''' RefreshWx sets this flag and ResetGlobMark to True on every refresh that is not deferred;
    ''' nothing in this class sets them back to False.
    ''' </summary>
    Public Shared ResetFS9Mark As Boolean = False
    Public Shared ResetGlobMark As Boolean = False
#End Region

#Region "Public Interfaces"
    ''' <summary>
    ''' Starts a refresh in one of two ways. With automatic downloads on and compulsary False, it
    ''' clears every point's timestamps and sets ForceDownload so that the data is fetched again.
    ''' Otherwise it keeps the downloaded data and only marks each point for re-synthesis. A call
    ''' made while a run is in progress does neither and only sets SynthResetForce.
    ''' </summary>
    Public Shared Sub RefreshWx(Optional ByVal compulsary As Boolean = False)
        ' A run that is already under way is not interrupted; SynthResetForce records that a
        ' refresh was asked for, and nothing else changes.
        If ASA_Data.SynthRunInProgress Then
            LogMessage(ASA_Data.ASAAppData, "Synthesis/refresh in progress...", "ASE_Log.txt", False, True)
            ASA_Data.SynthResetForce = True

            Exit Sub
        End If
        If compulsary Then
            LogMessage(ASA_Data.ASAAppData, "Fine tuning weather synthesis...", "ASE_Log.txt", True, True)
        Else
            LogMessage(ASA_Data.ASAAppData, "Refreshing Weather....", "ASE_Log.txt", False, True)
        End If

        ' Set before either branch, so both kinds of refresh raise the flags.
        ResetFS9Mark = True
        ResetGlobMark = True

        ' Marks a location change only when progDepict is positive and fsVersion is exactly "FS9";
        ' the flag is never cleared here. Both operands of And are evaluated, so progDepict is
        ' read even when the version differs.
        If ASA_Data.mMainUI.progDepict > 0 And ASA_Data.fsVersion = "FS9" And Not ASA_Data.FS_LocationChanged Then ASA_Data.FS_LocationChanged = True

        Dim j As Integer
        Dim k As Integer
        ' The option value is used directly as a Boolean; compulsary True always takes the
        ' re-synthesis branch, whatever the option says.
        If ASA_Data.ASAOptions("AutomaticDownloads") And Not compulsary Then
            'if auto downloads are selected and user is pressing synthesize completely, reset cache
            For j = 0 To 146
                ' IndexedPointData slots 0 through 146 are visited; a slot with no PointData array
                ' is skipped, and a slot whose array is present has each entry visited.
                If Not Weather.IndexedPointData(j).PointData Is Nothing Then

                    For k = 0 To UBound(Weather.IndexedPointData(j).PointData)
                        ' Clearing both timestamps leaves no source or synthesis time on the
                        ' point.
                        Weather.IndexedPointData(j).PointData(k).LastSourceUpdate = Nothing
                        Weather.IndexedPointData(j).PointData(k).LastSynthesisUpdate = Nothing

                        If Not Weather.IndexedPointData(j).PointData(k).SourceStrings.METAR Is Nothing Then
                            ' The suffix is added only to a METAR that exists, so a point with no
                            ' METAR text keeps Nothing. Each refresh of this kind adds one more
                            ' copy of the suffix.
                            Weather.IndexedPointData(j).PointData(k).SourceStrings.METAR &= " RMK REFRESH"
                        End If

                    Next
                End If
            Next
            ' Clearing the global update time together with ForceDownload makes this branch
            ' request new source data instead of reusing the cache.
            Weather.LastUpdate = Nothing
            ASA_Data.ForceDownload = True

        Else
            'we just re-run the synthesis
            ASA_Data.offloadtoggle = False  'turn off the traffic offload
            ' Same slot range and null check as above, but the source data is kept.
            For j = 0 To 146
                If Not Weather.IndexedPointData(j).PointData Is Nothing Then
                    For k = 0 To UBound(Weather.IndexedPointData(j).PointData)
                        ' Clearing only the synthesis time while stamping the source time with Now
                        ' marks each point as having current source data that has not yet been
                        ' synthesized.
                        Weather.IndexedPointData(j).PointData(k).LastSynthesisUpdate = Nothing
                        Weather.IndexedPointData(j).PointData(k).LastSourceUpdate = Now
                    Next
                End If
            Next
            ' Stamping the global update time with Now, instead of clearing it, is what separates
            ' this branch from the download branch.
            Weather.LastUpdate = Now
        End If


    End Sub

    ''' <summary>
    ''' Handles one point end to end. It stops as soon as either the input or the decoded result has
    ''' no ICAOID, so an entry without one is never stored and nothing is written for it.
    ''' </summary>
    Public Shared Sub SynthPoint(ByVal inwx As WeatherType)
        If inwx.ICAOID Is Nothing Then Exit Sub
        ' Decoding works from inwx.SourceStrings and returns a new WeatherType; inwx is not used
        ' again after this.
        Dim mpwx As WeatherType = ASA_Decoding.DecodeFromSourceStrings(inwx)
        ' Skipped when decoding returned no ICAOID, so PostDecodeSynthesis always receives an
        ' identified point when it is called from here.
        If Not mpwx.ICAOID Is Nothing Then mpwx = PostDecodeSynthesis(mpwx)

        ' Yields the thread for one millisecond between points only while injection is running.
        If ASA_Data.StartedInject Then System.Threading.Thread.Sleep(1)
        If Not mpwx.ICAOID Is Nothing Then Weather.SetPointData(mpwx)
    End Sub

    ''' <summary>
    ''' Runs the whole post-decode chain and returns the adjusted weather. With raw True, only the
    ''' basic corrections, sorting, typing and thickness steps run; the generators, the conflict and
    ''' doubling checks, turbulence, icing, wind and visibility limits and the thunderstorm preset
    ''' are all skipped. The order matters: layers are generated before sorting, types are set
    ''' before thicknesses, and thicknesses are set before conflicts are checked.
    ''' </summary>
    Public Shared Function PostDecodeSynthesis(ByVal inwx As WeatherType, Optional ByVal raw As Boolean = False) As WeatherType
        ' A point with no METAR, or with a METAR of exactly "*", is returned unchanged, without
        ' even the dewpoint or altitude corrections.
        If inwx.SourceStrings.METAR Is Nothing Then Return inwx
        If inwx.SourceStrings.METAR = "*" Then Return inwx

        ' These limits are passed to the helpers below. Apply_Cloud_Thicknesses uses the thickness
        ' values as given; the CAVOK, unspecified, cirrus and maximum-layer helpers replace the
        ' value they receive with the matching option, so for them only the option counts.
        Dim to_CumulusThicknessMinFT As Integer = CInt(1000)
        Dim to_CumulusThicknessMaxFT As Integer = CInt(15000)
        Dim to_CBThicknessMinFT As Integer = CInt(10000)
        Dim to_CBThicknessMaxFT As Long = CLng(40000)

        Dim to_CloudLayersMax As Integer = CInt(10)

        Dim to_StratusThicknessMinFT As Integer = CInt(1)
        Dim to_StratusThicknessMaxFT As Integer = CInt(9000)
        Dim to_CloudTurbulenceMin As Integer = CInt(3)
        Dim to_FinetuneHighCirrus As Integer = CInt(1)    'boolean
        Dim to_CloudTurbulenceMax As Integer = CInt(4)
        Dim to_UnSpecifiedCloudGeneration As Integer = CInt(1)
        Dim to_CirrusCloudGeneration As Integer = CInt(2)
        Dim to_CloudDoublingLimit As Integer = CInt(2)
        Dim to_CAVOKCloudGeneration As Integer = CInt(30)


        Dim inlayer As Integer
        Dim inLoop As Long
        Dim tempstring As String


        ' A reported dewpoint above the temperature is reset to 5 degrees below the temperature;
        ' for example, temperature 10 and dewpoint 12 become dewpoint 5. Layers(0) is read only
        ' when Layers exists and the METAR includes a temperature.
        If Not (inwx.Layers Is Nothing) And inwx.SourceStrings.METAR_Includes_Temperature AndAlso inwx.Layers(0).Dewpoint > inwx.Layers(0).Temperature Then inwx.Layers(0).Dewpoint = inwx.Layers(0).Temperature - 5
        ' With thunderstorms, a negative precipitation type becomes 1 and a rate of 0, 1 or 2
        ' becomes 4. A rate of 3 or more is kept.
        If inwx.ThunderStorms Then
            If inwx.PrecipType < 0 Then inwx.PrecipType = 1
            If inwx.PrecipRate < 3 Then inwx.PrecipRate = 4
        End If

        If Not (inwx.Layers Is Nothing) Then
            ' A first wind layer with an altitude below 1 ft is moved to 1500 ft.
            If inwx.Layers(0).AltitudeFT < 1 Then
                inwx.Layers(0).AltitudeFT = 1500

            End If
        End If

        If Not raw Then
            ' The generators run in this order. Fog inserts a low layer into the existing list;
            ' CAVOK and unspecified generation replace the list; cirrus generation then adds high
            ' layers to whatever remains. The layers they add are not yet in altitude order.
            inwx = Fog_Layer_Generation(inwx)
            inwx = CAVOK_Cloud_Generation(inwx, to_CAVOKCloudGeneration)
            inwx = UnSpecified_Cloud_Generation(inwx, to_UnSpecifiedCloudGeneration)
            inwx = Cirrus_Cloud_Generation(inwx, to_CirrusCloudGeneration)
        End If
        ' Sorting here gives the typing, conflict, doubling and layer-limit steps their ascending
        ' order by base altitude; they compare neighbouring entries and assume that order.
        inwx = Sort_Cloud_Layers(inwx)
        ' Types must be set first, because Apply_Cloud_Thicknesses picks its range by type and
        ' leaves untyped layers at their current thickness.
        inwx = Apply_Cloud_Types(inwx)
        inwx = Apply_Cloud_Thicknesses(inwx, to_StratusThicknessMinFT, to_StratusThicknessMaxFT, to_CumulusThicknessMinFT, to_CumulusThicknessMaxFT, to_CBThicknessMinFT, to_CBThicknessMaxFT)

        If Not raw Then
            ' Conflicts are checked only after thicknesses exist, because overlap is measured from
            ' each layer's top.
            inwx = Adjust_Cloud_Conflicts(inwx)
            inwx = Adjust_Cirrus_Doubling(inwx)
            inwx = Adjust_3DCloud_Doubling(inwx)
            ' Hurricane_Force replaces the cloud list for ICAOIDs starting with "5", after the
            ' doubling checks and before the layer limit, so its four layers can still be cut by
            ' Apply_Cloud_Max_Layers.
            inwx = Hurricane_Force(inwx)
            inwx = Apply_Cloud_Max_Layers(inwx, to_CloudLayersMax)



            ' Turbulence and icing run after the layer limit, so only the layers that are kept
            ' receive values, and they can overwrite the Turbulence and IcingRate that
            ' Hurricane_Force set.
            inwx = Apply_Cloud_Turbulence(inwx)
            inwx = Apply_Cloud_Icing(inwx)

            ' This runs after turbulence and icing, so the layer it can add gets neither from
            ' those steps.
            inwx = Apply_Cloud_Precipitation(inwx)

            ' These three steps work on the wind layers, not on clouds, so their order among
            ' themselves does not depend on the cloud steps.
            inwx = Apply_Layer_Turbulence(inwx)
            inwx = Apply_Max_Surface_Wind(inwx)
            inwx = Apply_Wind_Shear(inwx)


            ' Must come before Apply_Min_Max_Visibility, so that the 20 to 50 mile value it can
            ' set is still clamped by the visibility options.
            inwx = Extend_Metar_Maximum(inwx)

            inwx = Apply_Min_Max_Visibility(inwx)
            ' The ceiling is computed from the cloud list as it stands here; the thunderstorm
            ' preset that may replace that list afterwards does not recompute it.
            inwx = Apply_Vis_Ceiling(inwx)


            ' Last step, so a thunderstorm preset's clouds, icing and turbulence are returned
            ' exactly as set.
            inwx = Apply_Thunderstorm_Depiction(inwx)
        End If


        Return inwx


    End Function

    ''' <summary>
    ''' When the FogLayerGeneration option is on and visibility is below 2.1 miles, makes sure a
    ''' full-coverage cumulus layer sits at 100 ft at index 0. If the first existing layer is based
    ''' below 500 ft, nothing is added.
    ''' </summary>
    Public Shared Function Fog_Layer_Generation(ByVal inwx As WeatherType) As WeatherType
        If CBool(ASA_Data.ASAOptions("FogLayerGeneration")) = False Then Return inwx
        If inwx.VisibilitySM < 2.1 Then
            ' With no clouds at all, a single layer from 100 ft to 3100 ft is created.
            If inwx.Clouds Is Nothing Then
                ReDim inwx.Clouds(0)
                inwx.Clouds(0).BaseAltitudeFT = 100
                inwx.Clouds(0).ThicknessFT = 3000
                inwx.Clouds(0).Coverage = 8
                inwx.Clouds(0).TypeCloud = CloudFeature.Cumulus
            ElseIf inwx.Clouds(0).BaseAltitudeFT >= 500 Then
                Dim newheight As Integer = inwx.Clouds(0).BaseAltitudeFT
                ' The fog layer grows up to just below the first layer but never goes past 3000 ft
                ' of thickness; a first base of 800 ft gives thickness 790, and a base of 5000 ft
                ' gives 2990.
                If newheight > 3000 Then newheight = 3000

                ' The array grows by one, and each layer is shifted up one slot from the top down
                ' so that none is overwritten before it has been copied; this frees index 0.
                ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                Dim inlayer As Integer
                For inlayer = UBound(inwx.Clouds) To 1 Step -1
                    inwx.Clouds(inlayer) = inwx.Clouds(inlayer - 1)
                Next

                inwx.Clouds(0).BaseAltitudeFT = 100
                inwx.Clouds(0).Coverage = 8
                inwx.Clouds(0).ThicknessFT = newheight - 10
                inwx.Clouds(0).TypeCloud = CloudFeature.Cumulus

            End If
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' When the point is CAVOK and the CAVOKCloudGenerationPercent option is above zero, replaces
    ''' any clouds with a few random layers of coverage 1 to 4. Whatever the option, every CAVOK
    ''' point then gets a visibility floor, loses its thunderstorm flag and has its condition text
    ''' cleared.
    ''' </summary>
    Public Shared Function CAVOK_Cloud_Generation(ByVal inwx As WeatherType, ByVal to_CAVOKCloudGeneration As Integer) As WeatherType
        ' The argument is overwritten by the option, so the value passed by PostDecodeSynthesis
        ' has no effect.
        to_CAVOKCloudGeneration = CInt(ASA_Data.ASAOptions("CAVOKCloudGenerationPercent"))
        If to_CAVOKCloudGeneration > 0 AndAlso inwx.SourceStrings.METAR_IsCAVOK Then
            ' Any decoded clouds are discarded before generation starts.
            inwx.Clouds = Nothing
            Dim cloudmin As Integer = 0
            Dim cloudmax As Integer = 4
            ' The percentage chooses the range for the random count; values above 100 keep the
            ' defaults of 0 and 4. The loop below runs count + 1 times; for example, 60 gives a
            ' count of 0 to 2 and so 1 to 3 attempts.
            Select Case to_CAVOKCloudGeneration
                Case 0
                    cloudmin = 0
                    cloudmax = 0
                Case 1 To 25
                    cloudmin = 0
                    cloudmax = 1
                Case 26 To 50
                    cloudmin = 0
                    cloudmax = 1
                Case 51 To 75
                    cloudmin = 0
                    cloudmax = 2
                Case 76 To 100
                    cloudmin = 1
                    cloudmax = 3
            End Select
            ' The second argument of Random.Next is exclusive, so the + 1 makes cloudmax itself
            ' reachable.
            Dim cloudcount As Integer = SynRand.Next(cloudmin, cloudmax + 1)

            Dim inlayer As Integer
            For inlayer = 0 To cloudcount
                Dim CloudAlt As Long = 0
                Dim outofroom As Boolean = False
                ' Height is estimated from the temperature and dewpoint spread only when both were
                ' reported and wind layers exist; otherwise each layer gets an independent random
                ' base.
                If Not (inwx.Layers Is Nothing) And inwx.SourceStrings.METAR_Includes_Temperature And inwx.SourceStrings.METAR_Includes_Dewpoint Then
                    If inlayer = 0 Then
                        ' The spread in degrees is halved and turned into thousands of feet: 22
                        ' and 8 give 7000 ft.
                        CloudAlt = CLng((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2 * 1000)
                        ' A base under 5000 ft is raised to between 5001 and 6000 ft; a base above
                        ' 24000 ft is brought down to between 19000 and 19999 ft.
                        If CloudAlt < 5000 Then CloudAlt = 5000 + SynRand.Next(1, 1001)
                        If CloudAlt > 24000 Then CloudAlt = 20000 - SynRand.Next(1, 1001)
                        ' Random.Next(-5, 5) yields -5 to 4, so the base is moved by -500 to +400
                        ' ft.
                        CloudAlt += SynRand.Next(-5, 5) * 100
                    ElseIf inlayer - 1 > UBound(inwx.Clouds) Then
                        outofroom = True
                    ElseIf (inwx.Clouds(inlayer - 1).BaseAltitudeFT / 100) + 10 >= 250 Then
                        outofroom = True
                    Else
                        ' Each later layer is placed in 100 ft steps from 1000 ft above the
                        ' previous one up to 24900 ft; a previous base of 7000 ft allows 8000 to
                        ' 24900 ft.
                        CloudAlt = SynRand.Next((inwx.Clouds(inlayer - 1).BaseAltitudeFT / 100) + 10, 250) * 100
                    End If
                Else
                    ' Without a spread the bases are drawn from 5000 to 20000 ft in 100 ft steps
                    ' with no ordering; Sort_Cloud_Layers orders them later.
                    CloudAlt = SynRand.Next(50, 201) * 100
                End If
                If Not outofroom Then
                    If inwx.Clouds Is Nothing Then
                        ReDim inwx.Clouds(0)
                    Else
                        ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                    End If
                    inwx.Clouds(UBound(inwx.Clouds)).BaseAltitudeFT = CInt(CloudAlt)
                    ' Coverage is drawn from 1 to 4.
                    inwx.Clouds(UBound(inwx.Clouds)).Coverage = CByte(SynRand.Next(1, 5))
                End If
            Next
        End If
        ' These fixes apply to every CAVOK point, including when generation is switched off.
        If inwx.SourceStrings.METAR_IsCAVOK Then
            ' Raises a reported visibility below 5 miles to 5 only when the METAR actually carried
            ' a visibility.
            If inwx.VisibilitySM < 5 And inwx.SourceStrings.METAR_Includes_Visibility Then inwx.VisibilitySM = 5
            If inwx.ThunderStorms Then inwx.ThunderStorms = False
            inwx.SourceStrings.METAR_Conditions = Nothing 'just in case
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' When the NoDataCloudGenerationPercent option is above zero and the METAR reported no clouds,
    ''' replaces the cloud list with random layers of coverage 1 to 8. The argument is overwritten
    ''' by the option, so the value passed in has no effect.
    ''' </summary>
    Public Shared Function UnSpecified_Cloud_Generation(ByVal inwx As WeatherType, ByVal to_UnSpecifiedCloudGeneration As Integer) As WeatherType
        to_UnSpecifiedCloudGeneration = CInt(ASA_Data.ASAOptions("NoDataCloudGenerationPercent"))
        If to_UnSpecifiedCloudGeneration > 0 Then
            If Not inwx.SourceStrings.METAR_Includes_Clouds Then
                inwx.Clouds = Nothing
                Dim cloudmin As Integer = 0
                Dim cloudmax As Integer = 4

                ' Same count scheme as CAVOK generation but allowing more layers: 80 gives a count
                ' of 1 to 4, and the loop below runs count + 1 times, giving 2 to 5 layers.
                Select Case to_UnSpecifiedCloudGeneration
                    Case 0
                        cloudmin = 0
                        cloudmax = 0
                    Case 1 To 25
                        cloudmin = 0
                        cloudmax = 1
                    Case 26 To 50
                        cloudmin = 0
                        cloudmax = 2
                    Case 51 To 75
                        cloudmin = 0
                        cloudmax = 3
                    Case 76 To 100
                        cloudmin = 1
                        cloudmax = 4
                End Select
                Dim cloudcount As Integer = SynRand.Next(cloudmin, cloudmax + 1)

                Dim inlayer As Integer
                ' Unlike CAVOK generation, every pass appends a layer; there is no out-of-room
                ' check.
                For inlayer = 0 To cloudcount
                    If inwx.Clouds Is Nothing Then
                        ReDim inwx.Clouds(0)
                    Else
                        ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                    End If
                    Dim CloudAlt As Long = 0
                    ' The spread-based path needs wind layers plus a reported temperature and
                    ' dewpoint; otherwise bases are random.
                    If Not (inwx.Layers Is Nothing) And inwx.SourceStrings.METAR_Includes_Temperature And inwx.SourceStrings.METAR_Includes_Dewpoint Then
                        If inlayer = 0 Then
                            CloudAlt = CLng((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2 * 1000)
                            ' The first base comes from the spread with a 1000 ft floor; a 1
                            ' degree spread gives 500 ft, which is raised to 1000 ft before 0 to
                            ' 400 ft is added.
                            If CloudAlt < 1000 Then CloudAlt = 1000
                            ' A spread-based base above 20000 ft is brought down to between 19000
                            ' and 19999 ft.
                            If CloudAlt > 20000 Then CloudAlt = 20000 - SynRand.Next(1, 1001)
                            CloudAlt += SynRand.Next(0, 5) * 100

                        Else

                            ' Later bases run from 100 ft above the previous layer up to an upper
                            ' limit that grows with the index; a previous base of 3000 ft at index
                            ' 1 gives 3100 to 20900 ft.
                            CloudAlt = SynRand.Next((inwx.Clouds(inlayer - 1).BaseAltitudeFT / 100) + 1, 200 + (inlayer * 10)) * 100

                        End If
                    Else
                        ' Without a spread each base is an independent 1000 to 25000 ft in 100 ft
                        ' steps.
                        CloudAlt = SynRand.Next(10, 251) * 100

                    End If

                    inwx.Clouds(UBound(inwx.Clouds)).BaseAltitudeFT = CInt(CloudAlt)
                    ' Coverage is drawn from 1 to 8.
                    inwx.Clouds(UBound(inwx.Clouds)).Coverage = CByte(SynRand.Next(1, 9))

                Next
            End If
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Adds high cirrus-height layers when the CirrusCloudGenerationPercent option is positive.
    ''' With no clouds it builds count + 1 layers; with existing clouds it adds count layers, and
    ''' only if no existing layer is already typed as cirrus. New layers have no type here;
    ''' Apply_Cloud_Types later types them by altitude.
    ''' </summary>
    Public Shared Function Cirrus_Cloud_Generation(ByVal inwx As WeatherType, ByVal to_CirrusCloudGeneration As Integer) As WeatherType
        to_CirrusCloudGeneration = CInt(ASA_Data.ASAOptions("CirrusCloudGenerationPercent"))
        ' Zero or a negative option returns the input untouched.
        If to_CirrusCloudGeneration <= 0 Then Return inwx

        If inwx.Clouds Is Nothing Then
            inwx.Clouds = Nothing
            Dim cloudmin As Integer = 0
            Dim cloudmax As Integer = 4
            ' For an empty sky, 80 gives a count of 1 to 2 and so 2 to 3 layers, while 30 gives 0
            ' to 1 and so 1 to 2 layers.
            Select Case to_CirrusCloudGeneration
                Case 0
                    cloudmin = 0
                    cloudmax = 0
                Case 1 To 25
                    cloudmin = 0
                    cloudmax = 1
                Case 26 To 50
                    cloudmin = 0
                    cloudmax = 1
                Case 51 To 75
                    cloudmin = 1
                    cloudmax = 1
                Case 76 To 100
                    cloudmin = 1
                    cloudmax = 2
            End Select
            Dim cloudcount As Integer = SynRand.Next(cloudmin, cloudmax + 1)
            If cloudcount > cloudmax Then cloudcount = cloudmax
            If cloudcount > 1 And to_CirrusCloudGeneration < 76 Then If SynRand.Next(1, 11) <= 7 Then cloudcount = 1

            Dim inlayer As Integer
            For inlayer = 0 To cloudcount
                If inwx.Clouds Is Nothing Then
                    ReDim inwx.Clouds(0)
                Else
                    ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                End If
                Dim CloudAlt As Long = 0
                If Not (inwx.Layers Is Nothing) And inwx.SourceStrings.METAR_Includes_Temperature And inwx.SourceStrings.METAR_Includes_Dewpoint Then
                    If inlayer = 0 Then
                        ' The spread-based base is the halved spread in thousands of feet plus
                        ' 20000 to 25000 ft; 20 and 12 give 24001 to 29000 ft. Anything under
                        ' 25000 ft is redrawn as 25001 to 30000 ft, and anything over 50000 ft is
                        ' brought down to between 45000 and 49999 ft.
                        CloudAlt = CLng((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2 * 1000)
                        CloudAlt += 20000 + SynRand.Next(1, 5001)
                        If CloudAlt < 25000 Then CloudAlt = 25000 + SynRand.Next(1, 5001)
                        If CloudAlt > 50000 Then CloudAlt = 50000 - SynRand.Next(1, 5001)
                    Else
                        CloudAlt = CLng((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2 * 1000)
                        CloudAlt += 20000 + SynRand.Next(1, 5001)
                        If CloudAlt < 25000 Then CloudAlt = 25000 + SynRand.Next(1, 5001)
                        If CloudAlt > 50000 Then CloudAlt = 50000 - SynRand.Next(1, 5001)
                        ' A layer that does not come out above the previous one is placed 1 to
                        ' 1000 ft above it, so the layers built here rise with their index.
                        If CloudAlt <= inwx.Clouds(inlayer - 1).BaseAltitudeFT Then CloudAlt = inwx.Clouds(inlayer - 1).BaseAltitudeFT + SynRand.Next(1, 1001)

                    End If
                Else
                    ' Without a spread the base is any whole foot from 25000 to 50000.
                    CloudAlt = SynRand.Next(25000, 50001)
                End If
                inwx.Clouds(UBound(inwx.Clouds)).BaseAltitudeFT = CInt(CloudAlt)
                ' Coverage is drawn from 1 to 7 here but from 1 to 8 in the branch that adds to
                ' existing clouds.
                inwx.Clouds(UBound(inwx.Clouds)).Coverage = CByte(SynRand.Next(1, 8))
            Next
        Else
            ' The type check sees only types set during decoding, because Apply_Cloud_Types has
            ' not run yet.
            Dim CirrusExists As Boolean = False
            If Not inwx.Clouds Is Nothing Then
                Dim inlayer As Integer
                For inlayer = 0 To UBound(inwx.Clouds)
                    If inwx.Clouds(inlayer).TypeCloud = Weather.CloudType.CloudFeature.Cirrus Then CirrusExists = True
                Next
            End If
            ' In this branch a count of 0 adds nothing; 80 adds 1 or 2 layers, and 30 adds 0 or 1.
            If Not CirrusExists Then
                Dim cloudmin As Integer = 0
                Dim cloudmax As Integer = 4
                Select Case to_CirrusCloudGeneration
                    Case 0
                        cloudmin = 0
                        cloudmax = 0
                    Case 1 To 25
                        cloudmin = 0
                        cloudmax = 1
                    Case 26 To 50
                        cloudmin = 0
                        cloudmax = 1
                    Case 51 To 75
                        cloudmin = 0
                        cloudmax = 2
                    Case 76 To 100
                        cloudmin = 1
                        cloudmax = 2
                End Select
                Dim cloudcount As Integer = SynRand.Next(cloudmin, cloudmax + 1)
                If cloudcount > cloudmax Then cloudcount = cloudmax

                ' New layers go after the existing ones, so addLayer equals the number of layers
                ' already present.
                Dim addLayer As Integer = UBound(inwx.Clouds) + 1

                Dim inlayer As Integer
                ' Because addLayer is at least 1 here, each added layer takes the second altitude
                ' branch and is kept above the entry just below it in the array; for the first
                ' one, that entry is the last existing layer.
                For inlayer = addLayer To addLayer + cloudcount - 1
                    If inwx.Clouds Is Nothing Then
                        ReDim inwx.Clouds(0)
                    Else
                        ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                    End If
                    Dim CloudAlt As Long = 0
                    If Not (inwx.Layers Is Nothing) And inwx.SourceStrings.METAR_Includes_Temperature And inwx.SourceStrings.METAR_Includes_Dewpoint Then
                        If inlayer = 0 Then
                            CloudAlt = CLng((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2 * 1000)
                            CloudAlt += 20000 + SynRand.Next(1, 5001)
                            If CloudAlt < 25000 Then CloudAlt = 25000 + SynRand.Next(1, 5001)
                            If CloudAlt > 50000 Then CloudAlt = 50000 - SynRand.Next(1, 5001)
                        Else
                            CloudAlt = CLng((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2 * 1000)
                            CloudAlt += 20000 + SynRand.Next(1, 5001)
                            If CloudAlt < 25000 Then CloudAlt = 25000 + SynRand.Next(1, 5001)
                            If CloudAlt > 50000 Then CloudAlt = 50000 - SynRand.Next(1, 5001)
                            If CloudAlt <= inwx.Clouds(inlayer - 1).BaseAltitudeFT Then CloudAlt = inwx.Clouds(inlayer - 1).BaseAltitudeFT + SynRand.Next(1, 1001)

                        End If
                    Else
                        CloudAlt = SynRand.Next(25000, 50001)
                    End If
                    inwx.Clouds(UBound(inwx.Clouds)).BaseAltitudeFT = CInt(CloudAlt)
                    inwx.Clouds(UBound(inwx.Clouds)).Coverage = CByte(SynRand.Next(1, 9))
                Next
            End If
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Orders the cloud list by ascending base altitude. A list of zero or one layer is returned as
    ''' is.
    ''' </summary>
    Public Shared Function Sort_Cloud_Layers(ByVal inwx As WeatherType) As WeatherType
        If inwx.Clouds Is Nothing = False Then
            If UBound(inwx.Clouds) > 0 Then

                Dim inlayer As Long
                ' The key array is a copy of the bases, because Array.Sort with a key array
                ' reorders the items to match the sorted keys.
                Dim CloudHulk(UBound(inwx.Clouds)) As Long
                For inlayer = 0 To UBound(inwx.Clouds)
                    CloudHulk(inlayer) = inwx.Clouds(inlayer).BaseAltitudeFT
                Next

                ' Array.Sort is not a stable sort, so two layers with the same base may come out
                ' in either order.
                Array.Sort(CloudHulk, inwx.Clouds)
            End If
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Gives each layer a type. Every layer of a point whose ICAOID starts with "4" or "5" becomes
    ''' cumulus whatever its previous type; for other points only layers with a type below 1 are
    ''' chosen, and layers that already have a type keep it.
    ''' </summary>
    Public Shared Function Apply_Cloud_Types(ByVal inwx As WeatherType) As WeatherType
        If Not inwx.Clouds Is Nothing Then
            Dim subrand As New Random
            Dim inlayer As Long
            For inlayer = 0 To UBound(inwx.Clouds)
                Dim ICAO As String = Nothing

                If Not inwx.ICAOID Is Nothing Then
                    ICAO = inwx.ICAOID
                Else
                    ICAO = ""
                End If

                ' A missing ICAOID is treated as an empty string, so it never matches the
                ' prefixes.
                If ICAO.StartsWith("4") Or ICAO.StartsWith("5") Then
                    inwx.Clouds(inlayer).TypeCloud = CloudFeature.Cumulus
                ElseIf inwx.Clouds(inlayer).TypeCloud < 1 Then

                    ' StratusCloudOccurrencePercent is the chance of a stratus guess; an option of
                    ' 0 always gives cumulus.
                    Dim stratlimit As Integer = CInt(ASA_Data.ASAOptions("StratusCloudOccurrencePercent"))
                    Dim stratthresh As Integer = SynRand.Next(0, 101)
                    If stratlimit <> 100 Then
                        ' Unless the option is exactly 100, the roll is stretched to 0 to 130,
                        ' which lowers the real chance; with 50, a roll of 40 becomes 52 and gives
                        ' cumulus.
                        stratthresh = CInt(stratthresh * 1.3)
                    End If
                    Dim cloudTypeGuess As Integer = Weather.CloudType.CloudFeature.Cumulus
                    If stratthresh <= stratlimit And stratlimit <> 0 Then cloudTypeGuess = Weather.CloudType.CloudFeature.Stratus
                    ' When UseSkyScapeforStratus is on, a stratus guess is turned into cirrus
                    ' instead.
                    If ASA_Data.ASAOptions("UseSkyScapeforStratus") And cloudTypeGuess = Weather.CloudType.CloudFeature.Stratus Then cloudTypeGuess = Weather.CloudType.CloudFeature.Cirrus
                    inwx.Clouds(inlayer).TypeCloud = CByte(cloudTypeGuess)

                    ' The cirrus cut-off is redrawn for each layer between 25000 and 28000 ft, so
                    ' a base of 26500 ft becomes cirrus about half the time.
                    Dim potentialCirrus As Integer = SynRand.Next(25000, 28001)

                    If inwx.Clouds(inlayer).BaseAltitudeFT > potentialCirrus Then inwx.Clouds(inlayer).TypeCloud = Weather.CloudType.CloudFeature.Cirrus

                    ' With thunderstorms the first layer, which is the lowest after sorting,
                    ' becomes cumulonimbus, but only when it went through this branch.
                    If inwx.ThunderStorms And inlayer = 0 Then inwx.Clouds(inlayer).TypeCloud = Weather.CloudType.CloudFeature.Cumulonimbus
                End If

            Next
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Sets each layer's thickness from a range chosen by its type; layers of other type values
    ''' keep their existing thickness. Each upper limit is exclusive in Random.Next, so cumulus
    ''' comes out at 1000 to 14999 ft. For a stratus or cumulus layer ICAOID is read with
    ''' StartsWith, so it must not be Nothing.
    ''' </summary>
    Public Shared Function Apply_Cloud_Thicknesses(ByVal inwx As WeatherType, _
    ByVal to_StratusThicknessMinFT As Integer, _
    ByVal to_StratusThicknessMaxFT As Integer, _
    ByVal to_CumulusThicknessMinFT As Integer, _
    ByVal to_CumulusThicknessMaxFT As Integer, _
    ByVal to_CBThicknessMinFT As Integer, _
    ByVal to_CBThicknessMaxFT As Long) As WeatherType
        If inwx.Clouds Is Nothing = False Then
            Dim subrand As Random = SynRand
            Dim inlayer As Long
            For inlayer = 0 To UBound(inwx.Clouds)
                Select Case inwx.Clouds(inlayer).TypeCloud
                    Case CloudFeature.Cirrus
                        ' Cirrus is always 20 to 200 ft thick, whatever limits are passed.
                        inwx.Clouds(inlayer).ThicknessFT = CInt(subrand.Next(20, 201))
                    Case CloudFeature.Stratus
                        inwx.Clouds(inlayer).ThicknessFT = CInt(subrand.Next(to_StratusThicknessMinFT, to_StratusThicknessMaxFT))
                        ' For ICAOIDs starting with "4" or "5", the random value is replaced by
                        ' the maximum.
                        If inwx.ICAOID.StartsWith("5") Or inwx.ICAOID.StartsWith("4") Then inwx.Clouds(inlayer).ThicknessFT = to_StratusThicknessMaxFT
                    Case CloudFeature.Cumulus
                        inwx.Clouds(inlayer).ThicknessFT = CInt(subrand.Next(to_CumulusThicknessMinFT, to_CumulusThicknessMaxFT))
                        If inwx.ICAOID.StartsWith("5") Or inwx.ICAOID.StartsWith("4") Then inwx.Clouds(inlayer).ThicknessFT = to_CumulusThicknessMaxFT
                    Case CloudFeature.Cumulonimbus
                        ' The cumulonimbus maximum arrives as a Long and is narrowed with CInt
                        ' before the call.
                        inwx.Clouds(inlayer).ThicknessFT = CInt(subrand.Next(to_CBThicknessMinFT, CInt(to_CBThicknessMaxFT)))
                End Select
            Next
        End If


        Return inwx
    End Function

    ''' <summary>
    ''' Walks the sorted layers from the bottom and removes overlaps. A layer whose top passes the
    ''' next base is trimmed to end 1 ft below it; if that layer is cumulonimbus, the layer is kept
    ''' unchanged and every layer above it is dropped instead.
    ''' </summary>
    Public Shared Function Adjust_Cloud_Conflicts(ByVal inwx As WeatherType) As WeatherType
        If inwx.Clouds Is Nothing = False Then
            Dim inlayer As Integer
            For inlayer = 0 To UBound(inwx.Clouds)
                ' The last layer has no layer above it and is never checked.
                If inlayer < UBound(inwx.Clouds) Then
                    If inwx.Clouds(inlayer).BaseAltitudeFT + inwx.Clouds(inlayer).ThicknessFT > inwx.Clouds(inlayer + 1).BaseAltitudeFT Then
                        If inwx.Clouds(inlayer).TypeCloud <> CloudFeature.Cumulonimbus Then
                            ' A base of 2000 ft with 5000 ft of thickness under a layer at 4000 ft
                            ' is trimmed to 1999 ft.
                            inwx.Clouds(inlayer).ThicknessFT = CInt(inwx.Clouds(inlayer + 1).BaseAltitudeFT - inwx.Clouds(inlayer).BaseAltitudeFT - 1)
                        Else
                            ' ReDim Preserve keeps indices 0 through inlayer, so the cumulonimbus
                            ' layer stays and every higher layer is removed; the loop ends because
                            ' those indices no longer exist.
                            ReDim Preserve inwx.Clouds(inlayer)
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Limits the cloud list to the MaximumCloudLayers option, clamped to 0 to 100, and ignores the
    ''' passed value. The option is an upper bound index, so a value of 3 keeps four layers; because
    ''' the list is sorted, the highest layers are the ones removed.
    ''' </summary>
    Public Shared Function Apply_Cloud_Max_Layers(ByVal inwx As WeatherType, _
    ByVal to_CloudLayersMax As Integer) As WeatherType
        to_CloudLayersMax = CInt(ASA_Data.ASAOptions("MaximumCloudLayers"))
        If to_CloudLayersMax < 0 Then to_CloudLayersMax = 0
        If to_CloudLayersMax > 100 Then to_CloudLayersMax = 100

        If Not (inwx.Clouds Is Nothing) Then
            If UBound(inwx.Clouds) > to_CloudLayersMax Then
                ReDim Preserve inwx.Clouds(to_CloudLayersMax)
            End If
        End If


        Return inwx
    End Function

    ''' <summary>
    ''' Gives precipitation a cloud to fall from: with a positive rate and no clouds at all, one
    ''' stratus layer is created with a base of 5000 to 20000 ft, thickness of 3000 to 10000 ft and
    ''' coverage of 7 or 8. An existing cloud list is never changed.
    ''' </summary>
    Public Shared Function Apply_Cloud_Precipitation(ByVal inwx As WeatherType) As WeatherType
        If inwx.PrecipRate > 0 Then
            Dim subrand As Random = SynRand
            If inwx.Clouds Is Nothing Then
                ReDim inwx.Clouds(0)
                inwx.Clouds(0).BaseAltitudeFT = subrand.Next(5000, 20001)
                inwx.Clouds(0).ThicknessFT = subrand.Next(3000, 10001)
                inwx.Clouds(0).TypeCloud = CloudFeature.Stratus
                inwx.Clouds(0).Coverage = CByte(subrand.Next(7, 9))

            End If
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Gives cloud layers random turbulence. The chance per layer is the type's value in tenths
    ''' against a roll of 1 to 10: cirrus 10%, stratus 50%, cumulus 70% and cumulonimbus every time,
    ''' while other types never pass. A layer that passes gets a level inside both its type's range
    ''' and the option range; a layer that fails keeps its previous Turbulence.
    ''' </summary>
    Public Shared Function Apply_Cloud_Turbulence(ByVal inwx As WeatherType) As WeatherType
        If inwx.Clouds Is Nothing = False Then
            Dim subrand As Random = SynRand
            Dim inlayer As Long
            For inlayer = 0 To UBound(inwx.Clouds)
                Dim TurbulencePercent As Integer = 0
                Select Case inwx.Clouds(inlayer).TypeCloud
                    Case CloudFeature.Cirrus
                        TurbulencePercent = 1
                    Case CloudFeature.Stratus
                        TurbulencePercent = 5
                    Case CloudFeature.Cumulus
                        TurbulencePercent = 7
                    Case CloudFeature.Cumulonimbus
                        TurbulencePercent = 10
                End Select
                If TurbulencePercent >= subrand.Next(1, 11) Then

                    Dim MinLevel As Integer = 0
                    Dim MaxLevel As Integer = 0
                    Select Case inwx.Clouds(inlayer).TypeCloud
                        Case CloudFeature.Cirrus
                            MinLevel = 1
                            MaxLevel = 1
                        Case CloudFeature.Stratus
                            MinLevel = 1
                            MaxLevel = 2
                        Case CloudFeature.Cumulus
                            MinLevel = 1
                            MaxLevel = 3
                        Case CloudFeature.Cumulonimbus
                            MinLevel = 3
                            MaxLevel = 4
                        Case Else
                            MinLevel = 1
                            MaxLevel = 2

                    End Select
                    ' An option percentage is turned into a level 0 to 4 by halving it, dividing
                    ' by 10 and subtracting 1: 100 gives 4, 60 gives 2, and 20 or less gives 0
                    ' after the clamp.
                    Dim MinTurbulence As Integer = CInt(((ASA_Data.ASAOptions("MinimumCloudTurbulencePercent") / 2) / 10) - 1)
                    Dim MaxTurbulence As Integer = CInt(((ASA_Data.ASAOptions("MaximumCloudTurbulencePercent") / 2) / 10) - 1)

                    If MinTurbulence < 0 Then MinTurbulence = 0
                    If MinTurbulence > 4 Then MinTurbulence = 4
                    If MaxTurbulence < 0 Then MaxTurbulence = 0
                    If MaxTurbulence > 4 Then MaxTurbulence = 4
                    ' The type range is narrowed to the option range. If that leaves the minimum
                    ' above the maximum, the maximum is raised to match, so Random.Next always
                    ' gets a valid range; a cumulonimbus layer (3 to 4) with an option maximum of
                    ' 40 ends at level 3.
                    If MinLevel < MinTurbulence Then MinLevel = MinTurbulence
                    If MaxLevel > MaxTurbulence Then MaxLevel = MaxTurbulence
                    If MinLevel > MaxLevel Then MaxLevel = MinLevel

                    inwx.Clouds(inlayer).Turbulence = CByte(subrand.Next(MinLevel, MaxLevel + 1))

                End If
            Next
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Gives wind layers random turbulence. The chance depends on speed and gusts, falls by one
    ''' tenth for every 5000 ft of altitude, and is always full with thunderstorms. A layer that
    ''' passes gets a level from the speed range and the option range; a layer that fails keeps its
    ''' previous Turbulence.
    ''' </summary>
    Public Shared Function Apply_Layer_Turbulence(ByVal inwx As WeatherType) As WeatherType
        If inwx.Layers Is Nothing = False Then
            Dim subrand As Random = SynRand
            Dim inLayer As Long
            For inLayer = 0 To UBound(inwx.Layers)
                Dim turbpercent As Integer = 0
                ' Base chance in tenths: 1 up to 5 kt, 3 up to 10 kt, 5 up to 15 kt and 7 above 15
                ' kt; any gust overrides it with 10.
                Select Case inwx.Layers(inLayer).SpeedKT
                    Case 0 To 5
                        turbpercent = 1
                    Case 6 To 10
                        turbpercent = 3
                    Case 11 To 15
                        turbpercent = 5
                    Case Is > 15
                        turbpercent = 7
                End Select
                If inwx.Layers(inLayer).GustingToKT > 0 Then turbpercent = 10

                ' A 12 kt layer at 10000 ft has 5 - 2 = 3, a 30% chance; with no gusts, layers
                ' high enough fall to 0 and never get turbulence.
                turbpercent = CInt(turbpercent - (inwx.Layers(inLayer).AltitudeFT / 1000 / 5))
                If inwx.ThunderStorms Then turbpercent = 10
                If turbpercent < 0 Then turbpercent = 0
                If turbpercent > 10 Then turbpercent = 10

                If turbpercent >= subrand.Next(1, 11) Then

                    Dim MinLevel As Integer = 0
                    Dim MaxLevel As Integer = 0
                    ' Gusting layers start at level 2 from 10 kt upward; steady winds always start
                    ' at 1. Both allow up to 4 above 20 kt.
                    If inwx.Layers(inLayer).GustingToKT > 0 Then
                        Select Case inwx.Layers(inLayer).SpeedKT
                            Case 0 To 9
                                MinLevel = 1
                                MaxLevel = 3
                            Case 10 To 15
                                MinLevel = 2
                                MaxLevel = 3
                            Case 16 To 20
                                MinLevel = 2
                                MaxLevel = 3
                            Case Is > 20
                                MinLevel = 2
                                MaxLevel = 4
                        End Select
                    Else
                        Select Case inwx.Layers(inLayer).SpeedKT
                            Case 0 To 9
                                MinLevel = 1
                                MaxLevel = 2
                            Case 10 To 15
                                MinLevel = 1
                                MaxLevel = 2
                            Case 16 To 20
                                MinLevel = 1
                                MaxLevel = 3
                            Case Is > 20
                                MinLevel = 1
                                MaxLevel = 4
                        End Select
                    End If
                    ' Thunderstorms override the speed ranges with 2 to 4 before the option limits
                    ' apply.
                    If inwx.ThunderStorms Then
                        MinLevel = 2
                        MaxLevel = 4
                    End If
                    ' Same conversion and clamping as Apply_Cloud_Turbulence, but driven by the
                    ' wind turbulence options.
                    Dim MinTurbulence As Integer = CInt(((ASA_Data.ASAOptions("MinimumWindTurbulencePercent") / 2) / 10) - 1)
                    Dim MaxTurbulence As Integer = CInt(((ASA_Data.ASAOptions("MaximumWindTurbulencePercent") / 2) / 10) - 1)

                    If MinTurbulence < 0 Then MinTurbulence = 0
                    If MinTurbulence > 4 Then MinTurbulence = 4
                    If MaxTurbulence < 0 Then MaxTurbulence = 0
                    If MaxTurbulence > 4 Then MaxTurbulence = 4
                    If MinLevel < MinTurbulence Then MinLevel = MinTurbulence
                    If MaxLevel > MaxTurbulence Then MaxLevel = MaxTurbulence
                    If MinLevel > MaxLevel Then MaxLevel = MinLevel
                    inwx.Layers(inLayer).Turbulence = CByte(subrand.Next(MinLevel, MaxLevel + 1))

                End If
            Next
        End If


        Return inwx
    End Function

    ''' <summary>
    ''' Caps the speed and the gust of the first wind layer at MaximumSurfaceWindSpeed; higher
    ''' layers are not limited.
    ''' </summary>
    Public Shared Function Apply_Max_Surface_Wind(ByVal inwx As WeatherType) As WeatherType
        If inwx.Layers Is Nothing = False Then
            If inwx.Layers(0).SpeedKT > ASA_Data.ASAOptions("MaximumSurfaceWindSpeed") Then
                inwx.Layers(0).SpeedKT = CInt(ASA_Data.ASAOptions("MaximumSurfaceWindSpeed"))
            End If
            If inwx.Layers(0).GustingToKT > ASA_Data.ASAOptions("MaximumSurfaceWindSpeed") Then
                inwx.Layers(0).GustingToKT = CInt(ASA_Data.ASAOptions("MaximumSurfaceWindSpeed"))
            End If
        End If
        Return inwx
    End Function

    ''' <summary>
    ''' Sets shear on the first two wind layers only, and only when at least two exist. The range
    ''' comes from the gust speed and is then limited by the wind shear options, whose levels are
    ''' clamped to 0 to 3 instead of 0 to 4. Every call rewrites Shear on both layers.
    ''' </summary>
    Public Shared Function Apply_Wind_Shear(ByVal inwx As WeatherType) As WeatherType
        If inwx.Layers Is Nothing = False Then
            If UBound(inwx.Layers) >= 1 Then
                Dim subrand As Random = SynRand
                Dim inLayer As Long
                For inLayer = 0 To 1
                    Dim MinLevel As Integer = 0
                    Dim MaxLevel As Integer = 0

                    ' A gust of 15 kt gives 1 to 2; with an option maximum of 100, the option
                    ' level is 4, clamped to 3, so the result stays 1 or 2.
                    Select Case inwx.Layers(inLayer).GustingToKT
                        Case 0
                            MinLevel = 0
                            MaxLevel = 1
                        Case 1 To 10
                            MinLevel = 0
                            MaxLevel = 2
                        Case 11 To 20
                            MinLevel = 1
                            MaxLevel = 2
                        Case Is > 20
                            MinLevel = 1
                            MaxLevel = 3
                    End Select
                    Dim MinTurbulence As Integer = CInt(((ASA_Data.ASAOptions("MinimumWindShearPercent") / 2) / 10) - 1)
                    Dim MaxTurbulence As Integer = CInt(((ASA_Data.ASAOptions("MaximumWindShearPercent") / 2) / 10) - 1)

                    If MinTurbulence < 0 Then MinTurbulence = 0
                    If MinTurbulence > 3 Then MinTurbulence = 3
                    If MaxTurbulence < 0 Then MaxTurbulence = 0
                    If MaxTurbulence > 3 Then MaxTurbulence = 3
                    If MinLevel < MinTurbulence Then MinLevel = MinTurbulence
                    If MaxLevel > MaxTurbulence Then MaxLevel = MaxTurbulence
                    If MinLevel > MaxLevel Then MaxLevel = MinLevel
                    inwx.Layers(inLayer).Shear = CByte(subrand.Next(MinLevel, MaxLevel + 1))

                Next
            End If
        End If


        Return inwx
    End Function


    ''' <summary>
    ''' Gives cloud layers random icing. Cumulonimbus always passes the chance, cirrus never does,
    ''' and other types depend on the estimated base temperature described below. A layer that
    ''' passes gets a level inside its type's range and the icing options; a layer that fails keeps
    ''' its previous IcingRate.
    ''' </summary>
    Public Shared Function Apply_Cloud_Icing(ByVal inwx As WeatherType) As WeatherType

        If inwx.Clouds Is Nothing = False Then
            Dim subrand As Random = SynRand
            Dim inlayer As Long
            For inlayer = 0 To UBound(inwx.Clouds)
                ' Estimates the temperature at the cloud base as the surface temperature minus 2
                ' degrees per 1000 ft. For example, 10 degrees at a 3000 ft base gives 4, which is
                ' a 50 percent chance. With no wind layers there is no estimate and no
                ' temperature-based chance.
                Dim icingtemp As Single = Single.NaN
                If Not inwx.Layers Is Nothing Then icingtemp = inwx.Layers(0).Temperature - ((inwx.Clouds(inlayer).BaseAltitudeFT / 1000) * 2)
                Dim icingpercent As Integer = 0
                ' Values below -5 match no range and get no icing.
                Select Case icingtemp
                    Case Is > 5
                        icingpercent = 0
                    ' The ranges overlap at 0, and the first matching Case wins, so exactly 0
                    ' degrees gets 5 rather than 7.
                    Case 0 To 5
                        icingpercent = 5
                    Case -5 To 0
                        icingpercent = 7
                    Case Else
                        icingpercent = 0
                End Select

                If inwx.Clouds(inlayer).TypeCloud = CloudFeature.Cumulonimbus Then icingpercent = 10 'Thunderstorms and icing go hand in hand, with supercooled water porcupining in the updrafts and extreme thermal cooling

                If inwx.Clouds(inlayer).TypeCloud = CloudFeature.Cirrus Then icingpercent = 0 'cirrus of any kind is ice
                ' A roll of 1 to 10 is compared with the chance in tenths, so a chance of 7 passes
                ' seven times in ten.
                If icingpercent >= subrand.Next(1, 11) Then

                    Dim MinLevel As Integer = 0
                    Dim MaxLevel As Integer = 0
                    Select Case inwx.Clouds(inlayer).TypeCloud
                        Case CloudFeature.Cirrus
                            MinLevel = 0
                            MaxLevel = 0
                        Case CloudFeature.Stratus
                            MinLevel = 1
                            MaxLevel = 2
                        Case CloudFeature.Cumulus
                            MinLevel = 1
                            MaxLevel = 2
                        Case CloudFeature.Cumulonimbus
                            MinLevel = 3
                            MaxLevel = 4
                        Case Else
                            MinLevel = 1
                            MaxLevel = 2

                    End Select
                    ' Same percentage-to-level conversion as the turbulence helpers, applied to
                    ' the icing options.
                    Dim MinTurbulence As Integer = CInt((ASA_Data.ASAOptions("MinimumCloudIcingPercent") / 2 / 10) - 1)
                    Dim MaxTurbulence As Integer = CInt((ASA_Data.ASAOptions("MaximumCloudIcingPercent") / 2 / 10) - 1)

                    If MinTurbulence < 0 Then MinTurbulence = 0
                    If MinTurbulence > 4 Then MinTurbulence = 4
                    If MaxTurbulence < 0 Then MaxTurbulence = 0
                    If MaxTurbulence > 4 Then MaxTurbulence = 4
                    If MinLevel < MinTurbulence Then MinLevel = MinTurbulence
                    If MaxLevel > MaxTurbulence Then MaxLevel = MaxTurbulence
                    If MinLevel > MaxLevel Then MaxLevel = MinLevel
                    inwx.Clouds(inlayer).IcingRate = CByte(subrand.Next(MinLevel, MaxLevel + 1))
                    ' A maximum icing option of 0 always gives no icing, even for cumulonimbus,
                    ' whose type minimum of 3 would otherwise win over the option limit.
                    If ASA_Data.ASAOptions("MaximumCloudIcingPercent") = 0 Then inwx.Clouds(inlayer).IcingRate = 0
                End If
            Next
        End If


        Return inwx
    End Function

    ''' <summary>
    ''' A CAVOK visibility under 9 miles becomes 9.9 before the option clamps. The minimum is
    ''' applied before the maximum, so if MinimumVisibilitySM is above MaximumVisibilitySM the
    ''' maximum is what remains. Both options are rounded to whole miles.
    ''' </summary>
    Public Shared Function Apply_Min_Max_Visibility(ByVal inwx As WeatherType) As WeatherType
        If inwx.SourceStrings.METAR_IsCAVOK AndAlso inwx.VisibilitySM < 9 Then inwx.VisibilitySM = 9.9F

        Dim to_VisibilityMinimumSM As Integer = CInt(ASA_Data.ASAOptions("MinimumVisibilitySM"))
        Dim to_VisibilityMaximumSM As Integer = CInt(ASA_Data.ASAOptions("MaximumVisibilitySM"))

        If inwx.VisibilitySM < to_VisibilityMinimumSM Then inwx.VisibilitySM = to_VisibilityMinimumSM
        If inwx.VisibilitySM > to_VisibilityMaximumSM Then inwx.VisibilitySM = to_VisibilityMaximumSM

        Return inwx
    End Function

    ''' <summary>
    ''' Sets VisibilityCeilingFT from the sorted cloud list, defaulting to 2999 ft. A layer based
    ''' below 3000 ft sets the value to 4000 ft above its base, and a next layer based between 3000
    ''' and 8000 ft sets it to 1 ft below that next layer's base. Later layers overwrite earlier
    ''' ones. With bases at 1000 and 5000 ft, the first gives 5000 and the second then gives 4999.
    ''' </summary>
    Public Shared Function Apply_Vis_Ceiling(ByVal inwx As WeatherType) As WeatherType
        Dim to_VisibilityCeilingFT As Integer = 2999
        If inwx.Clouds Is Nothing = False Then
            Dim inlayer As Integer
            For inlayer = 0 To UBound(inwx.Clouds)
                If inwx.Clouds(inlayer).BaseAltitudeFT < 3000 Then

                    to_VisibilityCeilingFT = inwx.Clouds(inlayer).BaseAltitudeFT + 4000


                End If
                ' The next-layer test does not depend on the current layer being low, so bases at
                ' 4000 and 6000 ft give 5999. AndAlso keeps index inlayer + 1 from being read past
                ' the end.
                If UBound(inwx.Clouds) >= (inlayer + 1) AndAlso (inwx.Clouds(inlayer + 1).BaseAltitudeFT < 8000 And inwx.Clouds(inlayer + 1).BaseAltitudeFT > 3000) Then
                    to_VisibilityCeilingFT = inwx.Clouds(inlayer + 1).BaseAltitudeFT - 1
                End If
            Next
        End If
        inwx.VisibilityCeilingFT = to_VisibilityCeilingFT
        Return inwx
    End Function


    ''' <summary>
    ''' Keeps each cirrus layer in a different coverage band: 1 to 2, 3 to 4, 5 to 7 and 8. Layers
    ''' are visited bottom up, and the coverages already given to cirrus are recorded. A cirrus
    ''' layer whose band is already used moves to the lowest free band. When all four bands are
    ''' used, that layer and every layer above it are removed.
    ''' </summary>
    Public Shared Function Adjust_Cirrus_Doubling(ByVal inwx As WeatherType) As WeatherType
        If inwx.Clouds Is Nothing = False Then
            ' Records the coverage each cirrus layer ends up with, so later layers are checked
            ' against adjusted values.
            Dim cirruslayers() As Byte = Nothing
            Dim inlayer As Integer
            For inlayer = 0 To UBound(inwx.Clouds)
                If inwx.Clouds(inlayer).TypeCloud = CloudFeature.Cirrus Then
                    If Not cirruslayers Is Nothing Then
                        Dim SingleCirrusAvail As Boolean = False
                        Dim TwinCirrusAvail As Boolean = False
                        Dim TripleCirrusAvail As Boolean = False
                        Dim QuadCirrusAvail As Boolean = False
                        Dim incirruslayer As Integer
                        For incirruslayer = 0 To UBound(cirruslayers)
                            Select Case cirruslayers(incirruslayer)
                                Case 1, 2
                                    SingleCirrusAvail = True
                                Case 3, 4
                                    TwinCirrusAvail = True
                                Case 5, 6, 7
                                    TripleCirrusAvail = True
                                Case 8
                                    QuadCirrusAvail = True
                            End Select
                        Next

                        Dim moveup As Boolean = False
                        ' A layer is moved only when its own band is taken; a coverage of 8 with
                        ' band 1 to 2 free becomes 2, so coverage can go down as well as up. Two
                        ' cirrus layers of coverage 3 and 4 leave the second at 2.
                        Select Case inwx.Clouds(inlayer).Coverage
                            Case 1, 2
                                If SingleCirrusAvail Then moveup = True
                            Case 3, 4
                                If TwinCirrusAvail Then moveup = True
                            Case 5, 6, 7
                                If TripleCirrusAvail Then moveup = True
                            Case 8
                                If QuadCirrusAvail Then moveup = True
                        End Select
                        If moveup Then
                            If Not SingleCirrusAvail Then
                                inwx.Clouds(inlayer).Coverage = 2
                            ElseIf Not TwinCirrusAvail Then
                                inwx.Clouds(inlayer).Coverage = 4
                            ElseIf Not TripleCirrusAvail Then
                                inwx.Clouds(inlayer).Coverage = 7
                            ElseIf Not QuadCirrusAvail Then
                                inwx.Clouds(inlayer).Coverage = 8
                            Else
                                ' A cirrus layer was seen earlier, so inlayer is at least 1 here;
                                ' ReDim keeps only the layers below the current one.
                                ReDim Preserve inwx.Clouds(inlayer - 1)
                                Exit For
                            End If
                        End If

                    End If
                    If cirruslayers Is Nothing Then
                        ReDim cirruslayers(0)
                    Else
                        ReDim Preserve cirruslayers(UBound(cirruslayers) + 1)
                    End If
                    cirruslayers(UBound(cirruslayers)) = CByte(inwx.Clouds(inlayer).Coverage)
                End If

            Next

        End If

        Return inwx
    End Function


    ''' <summary>
    ''' Stops two neighbouring stratus or cumulus layers from being identical: if a layer has the
    ''' same type and coverage as the one just below, its coverage is changed (1↔2, 3↔4, 5→6, 6→7,
    ''' 7→6), or, at coverage 8, its type is swapped between cumulus and stratus. Each layer is
    ''' compared with the layer below as already adjusted, so coverages 4, 4, 4 become 4, 3, 4.
    ''' </summary>
    Public Shared Function Adjust_3DCloud_Doubling(ByVal inwx As WeatherType) As WeatherType


        ' ICAOID is read with StartsWith whenever clouds exist, because And does not
        ' short-circuit, so it must not be Nothing. Points with a single layer or an ICAOID
        ' starting with "4" or "5" are left unchanged.
        If Not inwx.Clouds Is Nothing AndAlso (UBound(inwx.Clouds) > 0 And Not inwx.ICAOID.StartsWith("5") And Not inwx.ICAOID.StartsWith("4")) Then
            Dim inlayer As Integer
            For inlayer = 1 To UBound(inwx.Clouds)

                If inwx.Clouds(inlayer).TypeCloud = CloudFeature.Stratus Or inwx.Clouds(inlayer).TypeCloud = CloudFeature.Cumulus Then

                    Dim Double3dcloud As Boolean = False
                    If inwx.Clouds(inlayer).Coverage = inwx.Clouds(inlayer - 1).Coverage And inwx.Clouds(inlayer).TypeCloud = inwx.Clouds(inlayer - 1).TypeCloud Then Double3dcloud = True


                    If Double3dcloud Then
                        dubcount += 1
                        Select Case inwx.Clouds(inlayer).Coverage
                            Case 1
                                inwx.Clouds(inlayer).Coverage = 2
                            Case 2
                                inwx.Clouds(inlayer).Coverage = 1
                            Case 3
                                inwx.Clouds(inlayer).Coverage = 4
                            Case 4
                                inwx.Clouds(inlayer).Coverage = 3
                            Case 5
                                inwx.Clouds(inlayer).Coverage = 6
                            Case 6
                                inwx.Clouds(inlayer).Coverage = 7
                            Case 7
                                inwx.Clouds(inlayer).Coverage = 6
                            Case 8

                                If inwx.Clouds(inlayer).TypeCloud = CloudFeature.Cumulus Then
                                    inwx.Clouds(inlayer).TypeCloud = CloudFeature.Stratus
                                Else
                                    inwx.Clouds(inlayer).TypeCloud = CloudFeature.Cumulus
                                End If

                        End Select
                    End If
                End If
            Next
        End If

        Return inwx
    End Function


    ''' <summary>
    ''' A visibility of exactly 10 miles is replaced by a whole number from 20 to 50 miles; any
    ''' other value, including 9.9 or 10.5, is kept.
    ''' </summary>
    Public Shared Function Extend_Metar_Maximum(ByVal inwx As WeatherType) As WeatherType
        Dim subrand As Random = SynRand

        If inwx.VisibilitySM = 10 Then
            Dim Min As Integer = 20
            Dim Max As Integer = 50
            inwx.VisibilitySM = CSng(subrand.Next(Min, Max + 1))

        End If


        Return inwx
    End Function

    ''' <summary>
    ''' For an ICAOID starting with "5", replaces everything with a fixed sky: visibility of 1 mile
    ''' and four stacked 8000 ft layers from 3000 to 20000 ft, the lowest being cumulonimbus. Other
    ''' points pass through unchanged, but ICAOID must not be Nothing.
    ''' </summary>
    Public Shared Function Hurricane_Force(ByVal inwx As WeatherType) As WeatherType
        If inwx.ICAOID.StartsWith("5") Then
            inwx.Clouds = Nothing
            inwx.VisibilitySM = 1
            ' The clouds are marked as reported, just as for a METAR that contains clouds.
            inwx.SourceStrings.METAR_Includes_Clouds = True
            ReDim inwx.Clouds(3)

            inwx.Clouds(0).BaseAltitudeFT = 3000
            inwx.Clouds(0).Coverage = 8
            inwx.Clouds(0).IcingRate = 0
            inwx.Clouds(0).Shear = 2
            inwx.Clouds(0).ThicknessFT = 8000
            inwx.Clouds(0).Turbulence = 3
            inwx.Clouds(0).TypeCloud = CloudFeature.Cumulonimbus

            inwx.Clouds(1).BaseAltitudeFT = 10000
            inwx.Clouds(1).Coverage = 7
            inwx.Clouds(1).IcingRate = 0
            inwx.Clouds(1).Shear = 2
            inwx.Clouds(1).ThicknessFT = 8000
            inwx.Clouds(1).Turbulence = 3
            inwx.Clouds(1).TypeCloud = CloudFeature.Cumulus

            inwx.Clouds(2).BaseAltitudeFT = 15000
            inwx.Clouds(2).Coverage = 8
            inwx.Clouds(2).IcingRate = 0
            inwx.Clouds(2).Shear = 2
            inwx.Clouds(2).ThicknessFT = 8000
            inwx.Clouds(2).Turbulence = 3
            inwx.Clouds(2).TypeCloud = CloudFeature.Cumulus

            inwx.Clouds(3).BaseAltitudeFT = 20000
            inwx.Clouds(3).Coverage = 6
            inwx.Clouds(3).IcingRate = 0
            inwx.Clouds(3).Shear = 2
            inwx.Clouds(3).ThicknessFT = 8000
            inwx.Clouds(3).Turbulence = 3
            inwx.Clouds(3).TypeCloud = CloudFeature.Cumulus

        End If
        Return inwx
    End Function

    ''' <summary>
    ''' With thunderstorms, discards the cloud list and installs one of three fixed layer stacks
    ''' chosen at random with equal chance; Random.Next(1, 4) gives 1, 2 or 3. Each preset sets
    ''' base, coverage, top shape, icing, turbulence, thickness and type, and because this is the
    ''' last step of PostDecodeSynthesis they are returned as set.
    ''' </summary>
    Public Shared Function Apply_Thunderstorm_Depiction(ByVal inwx As WeatherType) As WeatherType
        If inwx.ThunderStorms = False Then Return inwx
        Select Case SynRand.Next(1, 4)
            Case 1
                inwx.Clouds = Nothing
                ReDim inwx.Clouds(3)
                inwx.Clouds(0).BaseAltitudeFT = 1000
                inwx.Clouds(0).Coverage = 8
                inwx.Clouds(0).TopShape = 1
                inwx.Clouds(0).IcingRate = 3
                inwx.Clouds(0).Turbulence = 4
                inwx.Clouds(0).ThicknessFT = 10000
                inwx.Clouds(0).TypeCloud = CloudFeature.Cumulonimbus

                inwx.Clouds(1).BaseAltitudeFT = 7000
                inwx.Clouds(1).Coverage = 7
                inwx.Clouds(1).TopShape = 0
                inwx.Clouds(1).IcingRate = 1
                inwx.Clouds(1).Turbulence = 2
                inwx.Clouds(1).ThicknessFT = 5000
                inwx.Clouds(1).TypeCloud = CloudFeature.Cumulus

                inwx.Clouds(2).BaseAltitudeFT = 18000
                inwx.Clouds(2).Coverage = 6
                inwx.Clouds(2).TopShape = 1
                inwx.Clouds(2).IcingRate = 1
                inwx.Clouds(2).Turbulence = 3
                inwx.Clouds(2).ThicknessFT = 6000
                inwx.Clouds(2).TypeCloud = CloudFeature.Cumulus

                inwx.Clouds(3).BaseAltitudeFT = 28000
                inwx.Clouds(3).Coverage = 7
                inwx.Clouds(3).TopShape = 0
                inwx.Clouds(3).IcingRate = 0
                inwx.Clouds(3).Turbulence = 0
                inwx.Clouds(3).ThicknessFT = 100
                inwx.Clouds(3).TypeCloud = CloudFeature.Cirrus
            Case 2
                inwx.Clouds = Nothing
                ReDim inwx.Clouds(2)
                inwx.Clouds(0).BaseAltitudeFT = 2000
                inwx.Clouds(0).Coverage = 7
                inwx.Clouds(0).TopShape = 0
                inwx.Clouds(0).IcingRate = 3
                inwx.Clouds(0).Turbulence = 4
                inwx.Clouds(0).ThicknessFT = 15000
                inwx.Clouds(0).TypeCloud = CloudFeature.Cumulonimbus

                inwx.Clouds(1).BaseAltitudeFT = 9000
                inwx.Clouds(1).Coverage = 8
                inwx.Clouds(1).TopShape = 1
                inwx.Clouds(1).IcingRate = 1
                inwx.Clouds(1).Turbulence = 2
                inwx.Clouds(1).ThicknessFT = 8000
                inwx.Clouds(1).TypeCloud = CloudFeature.Cumulus

                inwx.Clouds(2).BaseAltitudeFT = 19000
                inwx.Clouds(2).Coverage = 6
                inwx.Clouds(2).TopShape = 1
                inwx.Clouds(2).IcingRate = 1
                inwx.Clouds(2).Turbulence = 3
                inwx.Clouds(2).ThicknessFT = 16000
                inwx.Clouds(2).TypeCloud = CloudFeature.Cumulus

            Case 3
                inwx.Clouds = Nothing
                ReDim inwx.Clouds(2)
                inwx.Clouds(0).BaseAltitudeFT = 2400
                inwx.Clouds(0).Coverage = 6
                inwx.Clouds(0).TopShape = 1
                inwx.Clouds(0).IcingRate = 4
                inwx.Clouds(0).Turbulence = 2
                inwx.Clouds(0).ThicknessFT = 20000
                inwx.Clouds(0).TypeCloud = CloudFeature.Cumulus

                inwx.Clouds(1).BaseAltitudeFT = 6200
                inwx.Clouds(1).Coverage = 8
                inwx.Clouds(1).TopShape = 1
                inwx.Clouds(1).IcingRate = 1
                inwx.Clouds(1).Turbulence = 4
                inwx.Clouds(1).ThicknessFT = 18000
                inwx.Clouds(1).TypeCloud = CloudFeature.Cumulonimbus

                inwx.Clouds(2).BaseAltitudeFT = 24000
                inwx.Clouds(2).Coverage = 6
                inwx.Clouds(2).TopShape = 0
                inwx.Clouds(2).IcingRate = 1
                inwx.Clouds(2).Turbulence = 1
                inwx.Clouds(2).ThicknessFT = 16000
                inwx.Clouds(2).TypeCloud = CloudFeature.Cumulus

        End Select


        Return inwx

    End Function

    ''' <summary>
    ''' Retypes every cumulus layer based above 25000 ft as cirrus; other types and lower layers are
    ''' left as they are, and an empty list is returned unchanged.
    ''' </summary>
    Public Shared Function Fine_Tune_High_Cloud_Types(ByVal inwx As WeatherType) As WeatherType
        'iterate through and change appropriate cumulus to cirrus
        If Not inwx.Clouds Is Nothing Then
            Dim inlayer As Integer
            For inlayer = 0 To UBound(inwx.Clouds)
                If inwx.Clouds(inlayer).BaseAltitudeFT > 25000 Then
                    If inwx.Clouds(inlayer).TypeCloud = CloudFeature.Cumulus Then
                        inwx.Clouds(inlayer).TypeCloud = CloudFeature.Cirrus
                    End If
                End If
            Next
        End If

        Return inwx
    End Function


#End Region


End Class

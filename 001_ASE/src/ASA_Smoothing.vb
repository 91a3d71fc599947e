' Builds sample points along each flight-plan leg and, on repeated calls, eases the wind,
' temperature, pressure and visibility sent to the simulator toward interpolated weather.
' CreateRouteStations walks the legs and stores each leg's distance and bearing in shared fields.
' createStations reads those fields to place center points, each with a left and a right point,
' and the finished leg goes to ASA_VirtualStations. DWC_Process and DVC_Process keep sLast values
' (the output) and sTarg values (where the output heads) across calls, and move each output a
' limited step per call. All state is Shared, so the whole program has one set of it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports AvMath.LLFuncs
Imports AvMath
Imports AvMath.Conversion
Imports AvMath.Constants
Imports WorldData
Public Class ASA_Smoothing

    Public Structure station
        Dim lat As Single
        Dim lon As Single
    End Structure

    ''' <summary>
    ''' Three parallel arrays for one leg: index i in each array is the same step along the leg,
    ''' with the left and right entries offset sideways from the center one.
    ''' </summary>
    Public Structure routeStations
        Dim leftStations() As station
        Dim rightStations() As station
        Dim centerStations() As station
        Dim waypoint As String
    End Structure

    Private Shared currFPData As User_FlightPlan.FlightPlan.FPStruct
    Private Shared fpForm As Main_UI
    ''' <summary>
    ''' Bearing of the current leg, rounded to a whole degree by Integer assignment. getNextCourse
    ''' sets it, and createStations and both side builders read it, so it must be set before they
    ''' run.
    ''' </summary>
    Private Shared courseReq As Integer
    ''' <summary>
    ''' Length of the current leg. createStations divides it into equal steps, so it must be set
    ''' first.
    ''' </summary>
    Private Shared waypointDist As Single
    Public Shared RouteStationsActive As Boolean
    Private Shared mRouteStations As routeStations
    ''' <summary>
    ''' Scratch point shared by the builders. Each builder overwrites it, so every result is copied
    ''' into its array before the next builder runs.
    ''' </summary>
    Private Shared mStation As station
    Private Shared pi As Double = Math.PI
    Public Shared sLastWindDir As Single
    Public Shared sLastWindSpeed As Single
    Public Shared sLastVisSM As Single = 30
    Public Shared sTargWindDir As Single
    Public Shared sTargWindSpeed As Single
    Public Shared sLastBaroQNH As Single = 1013
    Public Shared sTargVisSM As Single
    ''' <summary>
    ''' Calls since DWC_Process last fetched weather. A fetch happens when it reaches slmt (5),
    ''' which is every sixth call.
    ''' </summary>
    Shared sctr As Integer = 0
    Shared slmt As Integer = 5
    Shared vctr As Integer = 0
    Shared vlmt As Integer = 5
    Public Shared sLastTemp As Single
    Public Shared sTargTemp As Single
    ''' <summary>
    ''' Weather cached between fetches; an ICAOID of Nothing also forces a fetch.
    ''' </summary>
    Shared thiswx As WorldData.Weather.WeatherType = New WorldData.Weather.WeatherType
    Public Shared sTargBaroQNH As Single
    ''' <summary>
    ''' The first DWC_Process call copies the targets straight into the sLast values instead of
    ''' ramping toward them.
    ''' </summary>
    Public Shared firstset As Boolean = True
    Public Shared firstsetv As Boolean = True
    ''' <summary>
    ''' Skips a leg whose start waypoint is the destination; the last waypoint never starts a leg.
    ''' For A, B, DEST the legs A→B and B→DEST are built. mRouteStations is reused for each leg, and
    ''' its arrays are resized to the new leg's count. RouteStationsActive is True only while the
    ''' loop runs.
    ''' </summary>
    Public Shared Sub CreateRouteStations(ByVal currFPData As User_FlightPlan.FlightPlan.FPStruct)
        If currFPData.Waypoints Is Nothing = False Then
            RouteStationsActive = True
            Dim currlat As Single
            Dim currLon As Single
            Dim nextLat As Single
            Dim nextLon As Single
            For i As Integer = 0 To currFPData.Waypoints.Length - 2
                If currFPData.Waypoints(i).ICAO <> currFPData.Destination.AirportICAO Then
                    currlat = currFPData.Waypoints(i).DecLat : currLon = currFPData.Waypoints(i).DecLon
                    nextLat = currFPData.Waypoints(i + 1).DecLat : nextLon = currFPData.Waypoints(i + 1).DecLon
                    waypointDist = Calculate_Distance(currlat, currLon, nextLat, nextLon)
                    getNextCourse(currlat, currLon, nextLat, nextLon)
                    createStations(currlat, currLon)
                    mRouteStations.waypoint = currFPData.Waypoints(i).ICAO
                    ' Sent after all three arrays and the waypoint name are filled for this leg.
                    ASA_VirtualStations.addSmoothingStations(mRouteStations)
                End If
            Next
            RouteStationsActive = False
        End If
    End Sub

    Private Shared Sub getNextCourse(ByVal currlat As Single, ByVal currLon As Single, ByVal nextLat As Single, ByVal nextLon As Single)
        courseReq = Calculate_Bearing(currlat, currLon, nextLat, nextLon)
    End Sub


    Private Shared Sub createStations(ByVal currLat As Single, ByVal currLon As Single)
        Dim lat1 As Single
        Dim lon1 As Single
        Dim stationDist As Single
        ' Integer assignment rounds waypointDist / 10 to nearest even, then one more station is
        ' added when there is a remainder. For example, 23 gives 2 + 1 = 3 stations 7.67 apart,
        ' and 27 gives 3 + 1 = 4 stations. A leg of 5 or less gives count 0, raised to one station.
        Dim count As Integer = CSng(waypointDist / 10)
        If waypointDist > 10 And waypointDist Mod 10 > 0 Then
            count = count + 1
        End If
        If count < 1 Then count = 1
        stationDist = waypointDist / count
        ' Treats the step as arc minutes: 21600 minutes make 2π radians, so one minute is π/10800
        ' radians.
        Dim d As Single = stationDist * (pi / 10800)
        Dim radiancourseREQ As Single = (pi / 180) * courseReq
        Dim lat2 As Single
        Dim lon2 As Single
        Dim dlon As Single
        ' Each pass moves one stationDist further along courseReq, so the first center is one step
        ' past the leg start and the last lands at the leg end. For 23 and three steps, the
        ' centers are at about 7.67, 15.33 and 23.
        For i As Integer = 0 To count - 1
            ' Both branches negate the longitude. The step below subtracts dlon: for course 90,
            ' dlon is positive, so subtracting it from the negated longitude moves the point east.
            ' The result is negated back afterwards.
            If currLon < 1 Then
                currLon = currLon * -1
            Else
                currLon = currLon / -1
            End If

            ' 57.29577951 is degrees per radian.
            lat1 = currLat / 57.29577951
            lon1 = currLon / 57.29577951
            Try
                ' Great-circle destination from a start point, an angle d and a bearing.
                ' IEEERemainder wraps the longitude into −π to π.
                lat2 = Math.Asin(Math.Sin(lat1) * Math.Cos(d) + Math.Cos(lat1) * Math.Sin(d) * Math.Cos(radiancourseREQ))
                dlon = Math.Atan2(Math.Sin(radiancourseREQ) * Math.Sin(d) * Math.Cos(lat1), Math.Cos(d) - Math.Sin(lat1) * Math.Sin(lat2))
                lon2 = Math.IEEERemainder(lon1 - dlon, 2 * pi)
            Catch ex As Exception
            End Try

            ' The new point is the start of the next step, so rounding errors carry forward along
            ' the leg.
            currLat = lat2 * 57.29577951
            currLon = lon2 * 57.29577951
            If currLon < 1 Then
                currLon = currLon * -1
            Else
                currLon = currLon / -1
            End If
            ' The center is stored before createRightStation runs, because that call overwrites
            ' mStation.
            mStation.lat = currLat
            mStation.lon = currLon
            ReDim Preserve mRouteStations.centerStations(i)
            mRouteStations.centerStations(i) = mStation
            createRightStation(currLat, currLon)
            ReDim Preserve mRouteStations.rightStations(i)
            mRouteStations.rightStations(i) = mStation
            createLeftStation(currLat, currLon)
            ReDim Preserve mRouteStations.leftStations(i)
            mRouteStations.leftStations(i) = mStation
        Next
    End Sub

    ''' <summary>
    ''' Places a point 10 arc minutes from the position, on the bearing 90 degrees left of
    ''' courseReq, and leaves it in mStation. Course 30 gives 300; course 90 gives 360, the same
    ''' direction as 0.
    ''' </summary>
    Private Shared Sub createLeftStation(ByVal currlat As Single, ByVal currlon As Single)
        If currlon < 1 Then
            currlon = currlon * -1
        Else
            currlon = currlon / -1
        End If
        Dim lat1 As Single
        Dim lon1 As Single
        Dim d As Single = 10 * pi / 10800
        Dim lat2 As Single
        Dim lon2 As Single
        Dim dlon As Single
        Dim leftCourse As Integer
        If courseReq - 90 > 0 Then
            leftCourse = courseReq - 90
        Else
            leftCourse = courseReq + 270
        End If
        Dim radianleftCourse As Single = (pi / 180) * leftCourse
        lat1 = currlat / 57.29577951
        lon1 = currlon / 57.29577951
        lat2 = Math.Asin(Math.Sin(lat1) * Math.Cos(d) + Math.Cos(lat1) * Math.Sin(d) * Math.Cos(radianleftCourse))
        dlon = Math.Atan2(Math.Sin(radianleftCourse) * Math.Sin(d) * Math.Cos(lat1), Math.Cos(d) - Math.Sin(lat1) * Math.Sin(lat2))
        lon2 = Math.IEEERemainder(lon1 - dlon, 2 * pi)
        currlat = lat2 * 57.29577951
        currlon = lon2 * 57.29577951
        If currlon < 1 Then
            currlon = currlon * -1
        Else
            currlon = currlon / -1
        End If
        mStation.lat = currlat
        mStation.lon = currlon
    End Sub

    ''' <summary>
    ''' Mirror of createLeftStation, 90 degrees right. Course 300 gives 390, wrapped to 30; course
    ''' 200 gives 290.
    ''' </summary>
    Private Shared Sub createRightStation(ByVal currlat As Single, ByVal currlon As Single)
        If currlon < 1 Then
            currlon = currlon * -1
        Else
            currlon = currlon / -1
        End If
        Dim lat1 As Single
        Dim lon1 As Single
        Dim d As Single = 10 * pi / 10800
        Dim lat2 As Single
        Dim lon2 As Single
        Dim dlon As Single
        Dim rightCourse As Integer
        If courseReq + 90 < 360 Then
            rightCourse = courseReq + 90
        Else
            rightCourse = courseReq - 270
        End If
        Dim radianRightCourse As Single = (pi / 180) * rightCourse
        lat1 = currlat / 57.29577951
        lon1 = currlon / 57.29577951
        lat2 = Math.Asin(Math.Sin(lat1) * Math.Cos(d) + Math.Cos(lat1) * Math.Sin(d) * Math.Cos(radianRightCourse))
        dlon = Math.Atan2(Math.Sin(radianRightCourse) * Math.Sin(d) * Math.Cos(lat1), Math.Cos(d) - Math.Sin(lat1) * Math.Sin(lat2))
        lon2 = Math.IEEERemainder(lon1 - dlon, 2 * pi)
        currlat = lat2 * 57.29577951
        currlon = lon2 * 57.29577951
        If currlon < 1 Then
            currlon = currlon * -1
        Else
            currlon = currlon / -1
        End If
        mStation.lat = currlat
        mStation.lon = currlon
    End Sub

    ''' <summary>
    ''' Picks a wind target for the altitude band, adds random gust and direction spread, and moves
    ''' the output wind, temperature and pressure one step toward their targets. Only direction and
    ''' speed are written to ASA_SCAccess.
    ''' </summary>
    Public Shared Sub DWC_Process()

        If ASA_Data.ASAOptions("EnableDirectWindControl") = False Then
            ASA_SCAccess.EnableDWC = False
            Return
        End If
        Dim spd_maint_rate As Single = 1.0
        Dim dir_maint_rate As Single = 1.0
        ' Despite its name, this is the per-call temperature step; pressure uses baro_rate.
        Dim baro_qnh_maint_rate As Single = 0.4
        Dim low As Integer
        Dim high As Integer
        Dim baro_rate As Single
        ' On the ground, pressure moves 10 per call, so it catches up almost at once; in the air
        ' it moves 0.1 per call.
        If ASA_Data.FS_SimOnGround = True Then
            baro_rate = 10.0#
        Else
            baro_rate = 0.1
        End If
        If ASA_Data.bASASwitchtoGlobal Then
            dir_maint_rate = 0.5
            spd_maint_rate = 0.5
            baro_qnh_maint_rate = 0.3
        End If
        Dim bThisExcep As Boolean = False
        If sctr >= slmt Or thiswx.ICAOID Is Nothing Then
            sctr = 0
            thiswx = ASA_Interpolation.NewGetInterpolatedWx(CSng(ASA_Data.FS_Latitude), CSng(ASA_Data.FS_Longitude), WorldData.Station.ClosestStations.Closest.ICAOID, False, False)
        Else
            sctr += 1
        End If
        ' Altitude bands in feet pick a wind layer; for example, 12000 gives layer 4. The 0 to
        ' 1500 band also marks the surface case, which caps speed later.
        Dim layer As Integer = 0
        Select Case ASA_Data.FS_Altitude
            Case 0 To 1500
                layer = 0
                bThisExcep = True
            Case 1501 To 4500
                layer = 1
            Case 4501 To 7500
                layer = 2
            Case 7501 To 10500
                layer = 3
            Case 10501 To 15000
                layer = 4
            Case 15001 To 21000
                layer = 5
            Case 21001 To 26000
                layer = 6
            Case 26001 To 32000
                layer = 7
            Case 32001 To 36000
                layer = 8
            Case 36001 To 40000
                layer = 9
            Case 40001 To 46000
                layer = 10
            Case 46001 To 99999
                layer = 11
            Case Else
                layer = 0
        End Select
        If Not WorldData.Station.ClosestStations.WithinRange Is Nothing Then
            'Set the layer to zero You can use the Closest or ClosestofType arrays as may be required
            With WorldData.Station.IndexedStationData(WorldData.Station.ClosestStations.Closest.StationLIndex).StationData(WorldData.Station.ClosestStations.Closest.StationDataIndex)
                ' Within 4000 feet above the nearest station's elevation, the surface layer and
                ' its speed cap apply whatever band was chosen.
                If ASA_Data.FS_Altitude - AvMath.Conversion.MetersToFeet(.ElevationM) < 4000 Then
                    layer = 0
                    bThisExcep = True
                End If
            End With
        End If

        sTargWindDir = thiswx.Layers(layer).DirectionT
        sTargWindSpeed = thiswx.Layers(layer).SpeedKT
        sTargTemp = thiswx.Layers(layer).Temperature
        sTargBaroQNH = thiswx.AltimeterQNH
        ' With a gust, the speed is a random whole knot value from the sustained speed up to the
        ' gust value: 12 gusting 20 gives 12 to 20. If the gust is not above the sustained speed,
        ' the upper bound is their sum: 15 and 10 gives 15 to 25.
        If thiswx.Layers(layer).GustingToKT > 0 Then
            Dim lowLayerSpeed As Integer = thiswx.Layers(layer).SpeedKT
            Dim highLayerSpeed As Integer = thiswx.Layers(layer).GustingToKT
            If highLayerSpeed <= lowLayerSpeed Then
                highLayerSpeed = lowLayerSpeed + highLayerSpeed
            End If
            Dim randSpeed As Integer = ASA_Synthesis.SynRand.Next(lowLayerSpeed, highLayerSpeed + 1)
            sTargWindSpeed = randSpeed
        End If
        If thiswx.Layers(layer).IsVariable Then
            ' The +500 cancels in the difference. Half the clockwise span from VariableTLow to
            ' VariableTHigh sets the spread: 200 to 260 gives ±30, and 340 to 20 (crossing north)
            ' gives ±20.
            Dim high_brg As Integer = thiswx.Layers(layer).VariableTLow + 500
            Dim low_brg As Integer = thiswx.Layers(layer).VariableTHigh + 500
            Dim varrange As Integer = ((low_brg - high_brg + 360) Mod 360) / 2
            Dim randvar As Integer = ASA_Synthesis.SynRand.Next(0 - varrange, varrange + 1)
            sTargWindDir = sTargWindDir + randvar
            If sTargWindDir > 359.0 Then sTargWindDir -= 360.0
            If sTargWindDir < 0 Then sTargWindDir = sTargWindDir + 360
        End If

        ' Below 3000 feet above ground, with gusts or variable wind, the shear options divided by
        ' ten bound a random value. Doubled, that value multiplies the speed step: options 20 and
        ' 50 give 2 to 5, and a draw of 3 makes the step 6 knots.
        If ASA_Data.FS_Altitude - ASA_Data.FS_GroundAltitude < 3000 Then
            If thiswx.Layers(layer).IsVariable Or thiswx.Layers(layer).GustingToKT > 0 Then
                low = CInt(ASA_Data.ASAOptions("MaximumWindShearPercent")) \ 10
                high = CInt(ASA_Data.ASAOptions("MinimumWindShearPercent")) \ 10
                Dim randsheargust As Integer = ASA_Synthesis.SynRand.Next(high, low + 1)
                If randsheargust > 0 Then
                    spd_maint_rate *= (randsheargust * 2)
                End If
            End If
        End If

        If CBool(ASA_Data.ASAOptions("DisableWindsAloft")) And ASA_Data.FS_Altitude - ASA_Data.FS_GroundAltitude > 2000 Then
            sTargWindSpeed = 0
            sTargWindDir = 0
        End If

        ' Caps the target at the layer-0 temperature minus 1.32 per 1000 feet of FS_Altitude. A
        ' base of 15 at 20000 feet gives −11.4.
        If ASA_Data.FS_Altitude - ASA_Data.FS_GroundAltitude > 10000 Then
            Dim div As Single = 0.6
            Dim basetemp As Single = thiswx.Layers(0).Temperature
            Dim maxtemp As Single = CSng(basetemp - (ASA_Data.FS_Altitude / 1000 * (2.2 * div)))
            If sTargTemp > maxtemp Then sTargTemp = maxtemp
        End If

        ' Each ramp adds or subtracts one step and clamps at the target, so it never overshoots.
        If sLastTemp <> sTargTemp Then
            If sLastTemp < sTargTemp Then
                sLastTemp += baro_qnh_maint_rate
                If sLastTemp > sTargTemp Then sLastTemp = sTargTemp
            Else
                sLastTemp -= baro_qnh_maint_rate
                If sLastTemp < sTargTemp Then sLastTemp = sTargTemp
            End If
        End If

        If sLastBaroQNH <> sTargBaroQNH Then
            If sLastBaroQNH < sTargBaroQNH Then
                sLastBaroQNH += baro_rate
                If sLastBaroQNH > sTargBaroQNH Then sLastBaroQNH = sTargBaroQNH
            Else
                sLastBaroQNH -= baro_rate
                If sLastBaroQNH < sTargBaroQNH Then sLastBaroQNH = sTargBaroQNH
            End If
        End If

        If Math.Abs(sLastWindSpeed - sTargWindSpeed) >= 1 Then
            If sLastWindSpeed < sTargWindSpeed Then
                sLastWindSpeed += spd_maint_rate
                If sLastWindSpeed > sTargWindSpeed Then sLastWindSpeed = sTargWindSpeed
            Else
                sLastWindSpeed -= spd_maint_rate
                If sLastWindSpeed < sTargWindSpeed Then sLastWindSpeed = sTargWindSpeed
            End If
        Else
            sLastWindSpeed = sTargWindSpeed
        End If

        If sTargWindDir > 359.0 Then sTargWindDir -= 360.0
        If sTargWindDir < 0 Then sTargWindDir = sTargWindDir + 360
        ' diffe is the turn through decreasing headings and diffw the turn through increasing
        ' ones. The shorter turn wins, and a tie turns through increasing headings. From 10 to
        ' 350, diffe is 20 and diffw is 340, so the direction becomes 9.
        If Math.Abs(sLastWindDir - sTargWindDir) >= 1 Then
            Dim diffe As Integer
            Dim diffw As Integer
            diffe = sLastWindDir - sTargWindDir
            If diffe < 0 Then diffe += 360
            If diffe > 359 Then diffe -= 360
            diffw = sTargWindDir - sLastWindDir
            If diffw < 0 Then diffw += 360
            If diffw > 359 Then diffw -= 360
            Dim doWest As Boolean = False
            If diffe < diffw Then
                doWest = True
            End If
            Dim tempang As Single = sLastWindDir
            If doWest Then
                tempang -= dir_maint_rate

            Else
                tempang += dir_maint_rate
            End If
            If tempang < 0 Then tempang = tempang + 360
            If tempang >= 360 Then tempang = tempang - 360
            sLastWindDir = tempang
        Else
            sLastWindDir = sTargWindDir
        End If


        ' The cap is applied after the ramp, so it limits the output rather than the target.
        If bThisExcep Then
            If sLastWindSpeed > ASA_Data.ASAOptions("MaximumSurfaceWindSpeed") Then sLastWindSpeed = ASA_Data.ASAOptions("MaximumSurfaceWindSpeed")
        End If

        If firstset Then
            firstset = False
            sLastWindDir = sTargWindDir
            sLastWindSpeed = sTargWindSpeed
            sLastTemp = sTargTemp
            sLastBaroQNH = sTargBaroQNH

        End If

        ASA_SCAccess.DWC_Dir = CInt(sLastWindDir)
        ASA_SCAccess.DWC_Speed = CInt(sLastWindSpeed)

        ASA_SCAccess.EnableDWC = True

    End Sub

    ''' <summary>
    ''' Moves the output visibility one step toward a target built from interpolated visibility and
    ''' height above ground, and writes it to ASA_SCAccess.
    ''' </summary>
    Public Shared Sub DVC_Process()

        If ASA_Data.ASAOptions("EnableVisibilityGraduation") = False Then
            ASA_SCAccess.EnableDVC = False
            Return
        End If

        Dim maint_rate As Single = 0.5
        Dim wx As WorldData.Weather.WeatherType
        Dim last_delta_t As Single
        Dim delta_t As Single
        last_delta_t = sLastVisSM

        ' The step grows with the current visibility. Exactly 20 matches the 10.1 To 20 case
        ' because the first matching case wins. Values above 10 but below 10.1 fall to Case Else,
        ' which gives 0.7.
        Select Case last_delta_t
            Case Is < 5
                maint_rate = 0.4

            Case 5 To 10
                maint_rate = 0.5

            Case 10.1 To 20
                maint_rate = 1.7

            Case 20 To 50
                maint_rate = 2.2

            Case 50 To 100
                maint_rate = 4.2

            Case Is > 100
                maint_rate = 10.0

            Case Else
                maint_rate = 0.7

        End Select

        ' The first call interpolates at once; vctr then restarts at 0, so interpolation repeats
        ' every sixth call after that.
        If vctr >= vlmt Or firstsetv Then
            vctr = 0
            wx = ASA_Interpolation.NewGetInterpolatedWx(CSng(ASA_Data.FS_Latitude), CSng(ASA_Data.FS_Longitude), WorldData.Station.ClosestStations.Closest.ICAOID, False, False)
            delta_t = wx.VisibilitySM
            If delta_t < ASA_Data.ASAOptions("MinimumVisibilitySM") Then delta_t = ASA_Data.ASAOptions("MinimumVisibilitySM")
            If delta_t > ASA_Data.ASAOptions("MaximumVisibilitySM") Then delta_t = ASA_Data.ASAOptions("MaximumVisibilitySM")
            Dim high_visibility As Single
            Dim low_visibility As Single
            high_visibility = ASA_Data.ASAOptions("MaximumUpperVisibilitySM")
            low_visibility = delta_t
            Dim above_3000_fitting_visibility As Single = 0.0
            ' Below 3000 feet above ground the clamped value is used; above 7000 feet,
            ' MaximumUpperVisibilitySM is used. In between, a straight line joins the two: 4 and
            ' 60 at 5000 feet gives 4 + 2000 × 0.014 = 32.
            Select Case (ASA_Data.FS_Altitude - ASA_Data.FS_GroundAltitude)
                Case Is < 3000
                    above_3000_fitting_visibility = delta_t

                Case 3000 To 7000
                    Dim visroc As Single = (high_visibility - low_visibility) / (7000 - 3000)
                    Dim visalt As Single = (ASA_Data.FS_Altitude - ASA_Data.FS_GroundAltitude)
                    above_3000_fitting_visibility = delta_t + ((visalt - 3000) * visroc)

                Case Is > 7000
                    above_3000_fitting_visibility = high_visibility
            End Select

            sTargVisSM = above_3000_fitting_visibility
        Else
            vctr += 1
        End If

        ' An equal value takes the Else branch, subtracts a step and is clamped back, so it stays
        ' unchanged.
        If sLastVisSM < sTargVisSM Then
            sLastVisSM += maint_rate
            If sLastVisSM > sTargVisSM Then sLastVisSM = sTargVisSM
        Else
            sLastVisSM -= maint_rate
            If sLastVisSM < sTargVisSM Then sLastVisSM = sTargVisSM
        End If


        ' On the first call, the output starts at MaximumVisibilitySM limited to 1 to 100,
        ' replacing the step just taken. Later calls ramp from there.
        If firstsetv Then
            firstsetv = False
            Dim maxvis As Integer = ASA_Data.ASAOptions("MaximumVisibilitySM")
            If maxvis < 1 Then maxvis = 1
            If maxvis > 100 Then maxvis = 100
            sLastVisSM = maxvis
        End If

        ' Visibility is held in statute miles and converted to meters only for output.
        ASA_SCAccess.DVC_Vis = AvMath.Conversion.SMToMeters(sLastVisSM)
        ASA_SCAccess.EnableDVC = True

    End Sub

End Class

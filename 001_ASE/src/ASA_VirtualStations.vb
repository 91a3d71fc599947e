' Creates extra weather stations the simulator lacks and fills gaps around the aircraft and along
' the flight plan. GenStations walks the loaded station buckets and queues creation requests for
' remote stations near the aircraft. Add_RouteExtraStations, addSmoothingStations and
' Add_LocalRangeGaps build new StationStruct records with IDs beginning with "2" and add them to
' the station store. The shared counter Runningtotalforcode numbers generated IDs for both the
' smoothing and the gap routines, so their caps of 3000 and 4000 apply to one sequence, and
' nothing in this class resets it. Add_Hurricanes reads storm remarks from point data "5S00" to
' "5S15" and generates a storm for each one that has no station yet.
Imports WorldData
Imports WorldData.Station
Imports WorldData.Weather
Imports AvMath
Imports PeldaTo
Imports User_FlightPlan
Imports ASE.ASA_Data
Imports ASE.ASA_SimEvents

Public Class ASA_VirtualStations
    ''' <summary>
    ''' Read by ASA_WeatherOutput.SendStation; nothing in this class fills it.
    ''' </summary>
    Public Shared LocalRangeGapList() As WorldData.Station.StationStruct
    ''' <summary>
    ''' Shared sequence for generated IDs, each being "2" plus the hex of counter + 1, padded to
    ''' three digits: counter 0 gives "2001", counter 9 gives "200A", counter 255 gives "2100".
    ''' </summary>
    Public Shared Runningtotalforcode As Integer = 0
    ''' <summary>
    ''' Becomes True once GenStations has raised mConnect.ResetFlag, so that flag is raised at most
    ''' once while the class is loaded.
    ''' </summary>
    Public Shared addedcanes As Boolean = False


    Public Shared Sub killall()
        If mConnect Is Nothing Then Exit Sub
        If FS_Connected = False Then Exit Sub

    End Sub

    ''' <summary>
    ''' Queues a CreateStation request for each remote station not already marked Generated that
    ''' lies within ForcedScanRange of the aircraft, or within 1000 when its ID starts with "$". IDs
    ''' are rewritten before queuing.
    ''' </summary>
    Public Shared Sub GenStations()
        If CBool(ASAOptions("CreateVirtualStations")) = False Then Exit Sub
        Try
            If mConnect Is Nothing Then Exit Sub
            If FS_Connected = False Then Exit Sub
            Dim scanrange As Single = ForcedScanRange
            Dim stationcountindex As Integer
            Dim stationdata As StationStruct
            Dim stationcount As Long
            Dim distance As Single
            Dim bHasStations As Boolean = False
            ' Buckets 0 through 146 are scanned; a bucket whose StationData is Nothing is skipped.
            For stationcountindex = 0 To 146
                If WorldData.Station.IndexedStationData(stationcountindex).StationData Is Nothing Then
                Else
                    For stationcount = 0 To UBound(WorldData.Station.IndexedStationData(stationcountindex).StationData)
                        ' Pauses 1 ms for every station examined, so a pass over 5000 stations
                        ' takes at least 5 seconds even when nothing is queued.
                        System.Threading.Thread.Sleep(1)
                        ' Only RemoteStation entries not yet flagged Generated reach the distance
                        ' test; the empty branches skip all others.
                        If WorldData.Station.IndexedStationData(stationcountindex).StationData(stationcount).StationType <> StationTypes.RemoteStation Then
                        ElseIf WorldData.Station.IndexedStationData(stationcountindex).StationData(stationcount).Generated Then
                        Else
                            distance = LLFuncs.Calculate_Distance(WorldData.Station.IndexedStationData(stationcountindex).StationData(stationcount).Latitude, WorldData.Station.IndexedStationData(stationcountindex).StationData(stationcount).Longitude, CSng(FS_Latitude), CSng(FS_Longitude))
                            ' And binds tighter than Or, so this reads distance <= scanrange Or
                            ' (distance <= 1000 And ID starts with "$"). With scanrange 200, a "$"
                            ' station at 800 passes and an ordinary one at 800 does not.
                            If distance <= scanrange Or distance <= 1000.0F And WorldData.Station.IndexedStationData(stationcountindex).StationData(stationcount).ICAOID.StartsWith("$") = True Then
                                ' StationStruct is copied by value here, so the ID rewrites below
                                ' change only the queued request, not the stored record.
                                stationdata = WorldData.Station.IndexedStationData(stationcountindex).StationData(stationcount)
                                ' A leading "$" becomes "9" ("$ABC" is queued as "9ABC"), and
                                ' three-character IDs get a "Z" suffix ("ABC" becomes "ABCZ").
                                If stationdata.ICAOID.StartsWith("$") = True Then stationdata.ICAOID = "9" + stationdata.ICAOID.Substring(1)
                                If stationdata.ICAOID.Length = 3 Then stationdata.ICAOID = stationdata.ICAOID & "Z"
                                If stationdata.ICAOID.StartsWith("5") = True Then bHasStations = True
                                ' The request carries the station's position in its bucket
                                ' (IntData1) and the bucket number (IntData2) along with its ID,
                                ' name, position and elevation.
                                ASA_SCAccess.Add_To_Queue(New ASA_SCAccess.SCQueueStruct With _
                                                          {.QType = ASA_SCAccess.Qtypes.CreateStation, _
                                                           .StringData1 = stationdata.ICAOID, _
                                                           .StringData2 = stationdata.Name, _
                                                           .SingleData1 = stationdata.Latitude, _
                                                           .SingleData2 = stationdata.Longitude, _
                                                           .SingleData3 = stationdata.ElevationM, _
                                                           .IntData1 = CInt(stationcount), _
                                                           .IntData2 = stationcountindex}, True)
                                ' Each queued station adds a 100 ms pause, so ten nearby stations
                                ' add at least one second.
                                System.Threading.Thread.Sleep(100)
                            End If
                        End If
                    Next
                End If
            Next

            ' Only the first pass that finds an ID beginning with "5" sets ResetFlag; later passes
            ' skip it because addedcanes stays True.
            If addedcanes = False And bHasStations = True Then
                If mConnect Is Nothing Then Exit Sub
                If FS_Connected = False Then Exit Sub
                mConnect.ResetFlag = True
                addedcanes = True
            End If

        Catch ex As Exception
            ' Any exception ends the whole pass; requests queued before it stay queued.
            DraroFen_Logging.LogMessage(ASAAppData, "Could not generate dynamic station: " & ex.Message, "ASE_Log.txt", False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Places four stations around the departure airport and four around the destination, each 0.05
    ''' degrees off in latitude and longitude. The IDs are fixed, so every call produces the same
    ''' eight IDs.
    ''' </summary>
    Public Shared Sub Add_RouteExtraStations()
        Try
            If CBool(ASAOptions("EnhanceRouteCoverage")) = False Then Exit Sub
            Dim departureStation As WorldData.Station.StationStruct
            Dim arrivalStation As WorldData.Station.StationStruct
            Dim vStation1, vStation2 As StationStruct()
            With FlightPlan.FlightPlanData
                ' Without a departure airport nothing is added. Without a known destination only
                ' the departure stations are added.
                If .Departure.AirportICAO Is Nothing Then Exit Sub
                departureStation = WorldData.Station.StationLookup(.Departure.AirportICAO, False)
                If .Destination.AirportICAO IsNot Nothing Then arrivalStation = WorldData.Station.StationLookup(.Destination.AirportICAO, False)
            End With

            ' Four slots each, indices 0 to 3.
            ReDim vStation1(3)
            ReDim vStation2(3)
            Dim x As Integer = 0
            ' Offset in degrees; 0.05 degrees of latitude is 3 nautical miles.
            Dim step1 As Single = 0.05
            Dim latoffset As Single
            Dim longoffset As Single
            Dim locationIndicator As Integer
            Dim tempstringid As String

            For locationIndicator = 0 To 3
                ' Fixed IDs: Hex(4050..4053) gives "FD2".."FD5", so the departure stations are
                ' "2FD2".."2FD5". These stay above the 4000 cap used for gap IDs ("FA1" at most).
                tempstringid = Hex(4050 + locationIndicator)
                ' Hex of 4050 to 4053 always has three digits, so this padding never changes these
                ' IDs.
                If tempstringid.Length = 1 Then tempstringid = "00" & tempstringid
                If tempstringid.Length = 2 Then tempstringid = "0" & tempstringid

                latoffset = 0
                longoffset = 0

                ' x always equals locationIndicator here, so slots 0 to 3 get the corners (-,-),
                ' (+,-), (-,+), (+,+) in (lat, lon); for a departure at 40.00, -75.00, slot 1 sits
                ' at 40.05, -75.05.
                Select Case x
                    Case 0
                        latoffset = -step1
                        longoffset = -step1
                    Case 1
                        latoffset = step1
                        longoffset = -step1
                    Case 2
                        latoffset = -step1
                        longoffset = step1
                    Case 3
                        latoffset = step1
                        longoffset = step1
                End Select
                x = x + 1

                ' Copying the whole departure record keeps its elevation and other fields; only
                ' ID, position, name and type are overwritten.
                vStation1(locationIndicator) = departureStation
                vStation1(locationIndicator).ICAOID = "2" & tempstringid
                vStation1(locationIndicator).Latitude = vStation1(locationIndicator).Latitude + latoffset
                vStation1(locationIndicator).Longitude = vStation1(locationIndicator).Longitude + longoffset
                vStation1(locationIndicator).Name = "Virtual Station " & vStation1(locationIndicator).ICAOID
                vStation1(locationIndicator).StationType = StationTypes.RemoteStation
            Next

            ' Destination

            x = 0
            Dim tempstringid2 As String

            For locationIndicator = 0 To 3
                ' Hex(4070..4073) gives "FE6".."FE9", so destination stations are "2FE6".."2FE9",
                ' apart from the departure IDs.
                tempstringid2 = Hex(4070 + locationIndicator)
                If tempstringid2.Length = 1 Then tempstringid2 = "00" & tempstringid2
                If tempstringid2.Length = 2 Then tempstringid2 = "0" & tempstringid2

                Dim latoffset2 As Single = 0
                Dim longoffset2 As Single = 0

                Select Case x
                    Case 0
                        latoffset2 = -step1
                        longoffset2 = -step1
                    Case 1
                        latoffset2 = step1
                        longoffset2 = -step1
                    Case 2
                        latoffset2 = -step1
                        longoffset2 = step1
                    Case 3
                        latoffset2 = step1
                        longoffset2 = step1
                End Select
                x = x + 1

                ' Without a destination, arrivalStation is still a default record, so these four
                ' are built around latitude 0, longitude 0 but are not added (see the ICAOID check
                ' below).
                vStation2(locationIndicator) = arrivalStation
                vStation2(locationIndicator).ICAOID = "2" & tempstringid2
                vStation2(locationIndicator).Latitude = vStation2(locationIndicator).Latitude + latoffset2
                vStation2(locationIndicator).Longitude = vStation2(locationIndicator).Longitude + longoffset2
                vStation2(locationIndicator).Name = "Virtual Station " & vStation2(locationIndicator).ICAOID
                vStation2(locationIndicator).StationType = StationTypes.RemoteStation
            Next

            Dim indloc2 As Integer = 0
            Do While indloc2 <= 3
                WorldData.Station.AddOrUpdateStation(vStation1(indloc2))
                ' Departure stations are always added; destination stations only when the lookup
                ' returned a record with an ID.
                If arrivalStation.ICAOID IsNot Nothing Then WorldData.Station.AddOrUpdateStation(vStation2(indloc2))
                indloc2 = indloc2 + 1
            Loop
        Catch ex As Exception
            DraroFen_Logging.LogMessage(ASAAppData, "Problem adding virtual route extra station: " & ex.Message, "ASE_Log.txt", False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a center, left and right station for each point in virtStations, each numbered from the
    ''' shared counter. leftStations and rightStations are indexed with the same x, so each must
    ''' hold at least as many points as centerStations.
    ''' </summary>
    Public Shared Sub addSmoothingStations(ByVal virtStations As ASA_Smoothing.routeStations)
        If CBool(ASAOptions("EnhanceRouteCoverage")) = False Then Exit Sub


        Dim stationList1() As StationStruct
        Dim stationList2() As StationStruct
        Dim stationList3() As StationStruct

        Dim tempstringid As String
        Dim x As Integer
        If virtStations.centerStations IsNot Nothing Then
            Dim arrayLen As Integer = virtStations.centerStations.Length

            ' ReDim with arrayLen gives arrayLen + 1 slots; only the first arrayLen are filled.
            ReDim stationList1(arrayLen)
            ReDim stationList2(arrayLen)
            ReDim stationList3(arrayLen)

            For x = 0 To virtStations.centerStations.Length - 1
                ' Each of the three stations checks the cap separately and uses one counter value.
                ' Starting an iteration at 2999, the center becomes "2BB8", the left "2BB9", and
                ' the right is skipped because the counter is then 3001.
                If Runningtotalforcode <= 3000 Then
                    tempstringid = Hex(Runningtotalforcode + 1)
                    If tempstringid.Length = 1 Then tempstringid = "00" & tempstringid
                    If tempstringid.Length = 2 Then tempstringid = "0" & tempstringid
                    stationList1(x).ICAOID = "2" & tempstringid
                    stationList1(x).Latitude = virtStations.centerStations(x).lat
                    stationList1(x).Longitude = virtStations.centerStations(x).lon
                    ' Names append the waypoint and the point index, so waypoint "WPT" with x = 2
                    ' gives "Virtual Station Center WPT2".
                    stationList1(x).Name = "Virtual Station Center " & virtStations.waypoint & x
                    stationList1(x).StationType = StationTypes.RemoteStation
                    WorldData.Station.AddOrUpdateStation(stationList1(x))

                    Runningtotalforcode = Runningtotalforcode + 1
                End If
                If Runningtotalforcode <= 3000 Then
                    tempstringid = Hex(Runningtotalforcode + 1)
                    If tempstringid.Length = 1 Then tempstringid = "00" & tempstringid
                    If tempstringid.Length = 2 Then tempstringid = "0" & tempstringid
                    stationList2(x).ICAOID = "2" & tempstringid
                    stationList2(x).Latitude = virtStations.leftStations(x).lat
                    stationList2(x).Longitude = virtStations.leftStations(x).lon
                    stationList2(x).Name = "Virtual Station Left " & virtStations.waypoint & x
                    stationList2(x).StationType = StationTypes.RemoteStation
                    WorldData.Station.AddOrUpdateStation(stationList2(x))

                    Runningtotalforcode = Runningtotalforcode + 1
                End If
                If Runningtotalforcode <= 3000 Then
                    tempstringid = Hex(Runningtotalforcode + 1)
                    If tempstringid.Length = 1 Then tempstringid = "00" & tempstringid
                    If tempstringid.Length = 2 Then tempstringid = "0" & tempstringid
                    stationList3(x).ICAOID = "2" & tempstringid
                    stationList3(x).Latitude = virtStations.rightStations(x).lat
                    stationList3(x).Longitude = virtStations.rightStations(x).lon
                    stationList3(x).Name = "Virtual Station Right " & virtStations.waypoint & x
                    stationList3(x).StationType = StationTypes.RemoteStation
                    WorldData.Station.AddOrUpdateStation(stationList3(x))

                    Runningtotalforcode = Runningtotalforcode + 1
                End If
            Next
        End If
        ReDim stationList1(0)
        If stationList1 IsNot Nothing Then stationList1 = Nothing
        ReDim stationList2(0)
        If stationList2 IsNot Nothing Then stationList2 = Nothing
        ReDim stationList3(0)
        If stationList3 IsNot Nothing Then stationList3 = Nothing
    End Sub

    ''' <summary>
    ''' Lays a square grid over the area around the aircraft and adds a gap station at each point
    ''' for which ScanClosestStations, called with 100, returns no WithinRange list, as long as the
    ''' shared counter is at or below 4000.
    ''' </summary>
    Public Shared Sub Add_LocalRangeGaps()
        If CBool(ASAOptions("CreateVirtualStations")) = False Then Exit Sub
        Try
            If mConnect Is Nothing Then Exit Sub
            If FS_Connected = False Then Exit Sub
            ' A position of exactly 0, 0 is treated as not yet known, and nothing is generated.
            If FS_Latitude = 0 And FS_Longitude = 0 Then Exit Sub

            ' Grid step in degrees on both axes, so the east-west spacing in distance shrinks away
            ' from the equator.
            Dim gridSpacing As Single = 1.66

            Dim newLocation As StationStruct
            Dim stationIndex As Integer
            Dim tempstringid As String
            Dim scanRange As Single = ForcedScanRange

            ' Dividing the range by 60 gives degrees. The walk starts at the north-west corner and
            ' moves east, then south. With range 300 the half-width is 5 degrees, and rows fall at
            ' +5, +3.34, +1.68, +0.02, -1.64, -3.30 and -4.96 from the aircraft: 7 rows of 7
            ' points.
            Dim scanlat As Single = CSng(FS_Latitude + scanRange / 60)
            Dim scanlong As Single = CSng(FS_Longitude - scanRange / 60)

            Dim scanlatMax As Single = CSng(FS_Latitude - scanRange / 60)
            Dim scanlongMax As Single = CSng(FS_Longitude + scanRange / 60)

            Dim currentLat As Single = scanlat
            Dim currentLon As Single = scanlong
            Do While currentLat >= scanlatMax
                System.Threading.Thread.Sleep(1)
                Do While currentLon <= scanlongMax
                    If ScanClosestStations(currentLat, currentLon, 100, 0).WithinRange Is Nothing Then
                        If Runningtotalforcode <= 4000 Then
                            newLocation = New StationStruct
                            ' Elevation is copied from the record held in ClosestStations.Closest,
                            ' found through its bucket and StationDataIndex.
                            stationIndex = GetIndexBasedonICAOID(ClosestStations.Closest.ICAOID)
                            newLocation.ElevationM = IndexedStationData(stationIndex).StationData(ClosestStations.Closest.StationDataIndex).ElevationM
                            ' As in addSmoothingStations, the ID uses counter + 1. The cap of
                            ' 4000 keeps it at "FA1" or below.
                            tempstringid = Hex$(Runningtotalforcode + 1)
                            If tempstringid.Length = 1 Then tempstringid = "00" & tempstringid
                            If tempstringid.Length = 2 Then tempstringid = "0" & tempstringid
                            newLocation.ICAOID = "2" & tempstringid
                            Runningtotalforcode = Runningtotalforcode + 1

                            newLocation.Latitude = currentLat
                            newLocation.Longitude = currentLon
                            newLocation.Name = "Virtual Gap Station " & newLocation.ICAOID
                            newLocation.StationType = StationTypes.RemoteStation
                            AddStation(newLocation)
                            System.Threading.Thread.Sleep(1)

                        End If
                    End If

                    currentLon = currentLon + gridSpacing
                Loop
                ' Resetting the longitude starts each row at the western edge; without it only the
                ' first row would be scanned.
                currentLon = scanlong
                currentLat = currentLat - gridSpacing
            Loop
        Catch ex As Exception
            ' An exception ends the grid walk; stations added and counter values used before it
            ' remain.
            DraroFen_Logging.LogMessage(ASAAppData, "Problem adding a virtual gap station: " & ex.Message, "ASE_Log.txt", False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks point data "5S00" to "5S15" and generates a storm for each whose METAR has a remarks
    ''' section and whose ID has no station yet.
    ''' </summary>
    Public Shared Sub Add_Hurricanes()
        If CBool(ASAOptions("DepictHurricanes")) = False Then Exit Sub
        Try
            Dim i As Integer = 0
            Do While i <= 15
                Dim WxData As WeatherType = WorldData.Weather.GetPointData("5S" & i.ToString("00"))
                If WxData.SourceStrings.METAR Is Nothing Then
                    'Hur does not exist
                Else
                    Dim metar As String = WxData.SourceStrings.METAR

                    ' A malformed remark throws inside this inner Try, which skips only that slot
                    ' and keeps checking the rest.
                    Try
                        ' InStr returns a 1-based position or 0; any nonzero result counts as
                        ' True.
                        If InStr(metar, "RMK ") Then
                            ' The remark is read as a name, then "LOC " with latitude and
                            ' longitude, then "MAX SPEED " and the speed. Each Substring adds the
                            ' pattern length minus one to InStr's 1-based result, which skips the
                            ' pattern exactly. "RMK ANA LOC 25.5 -80.2 MAX SPEED 120" yields
                            ' "ANA", "25.5", "-80.2" and "120".
                            metar = metar.Substring(InStr(metar, "RMK ") + 3)

                            Dim strName As String = metar.Substring(0, InStr(metar, " ") - 1)
                            metar = metar.Substring(InStr(metar, "LOC ") + 3)
                            Dim strLat As String = metar.Substring(0, InStr(metar, " ") - 1)
                            metar = metar.Substring(InStr(metar, " "))
                            Dim strLon As String = metar.Substring(0, InStr(metar, " ") - 1)

                            metar = metar.Substring(InStr(metar, "MAX SPEED ") + 9)
                            Dim strMaxSpeed As String = metar
                            ' A storm is generated only when no station exists under the point's
                            ' ID; the point is then flagged StormLocAdded.
                            If WorldData.Station.StationLookup(WxData.ICAOID, False).ICAOID Is Nothing Then
                                ' Val reads only the leading number, so any text after the speed
                                ' is ignored.
                                ASA_Hurricanes.Generate_Hurricane(CSng(Val(strLat)), CSng(Val(strLon)), strName, ASA_Hurricanes.HurricaneType.Hurricane, CInt(Val(strMaxSpeed)), 300, CInt(i.ToString("00")))
                                Dim stationIndex = GetIndexBasedonICAOID(WxData.ICAOID)
                                IndexedPointData(stationIndex).PointData(WxData.Index).StormLocAdded = True
                            End If
                        End If
                    Catch ex As Exception
                        'Hurricane position does not exist...
                    End Try
                End If
                ' 100 ms per slot, so a full pass takes at least 1.6 seconds.
                System.Threading.Thread.Sleep(100)
                i = i + 1
            Loop
        Catch ex As Exception
            DraroFen_Logging.LogMessage(ASAAppData, "Problem adding hurricanes: " & ex.Message, "ASE_Log.txt", False, True)
        End Try
    End Sub
End Class

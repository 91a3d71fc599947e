' Builds the weather written to the simulator for one station and queues it through ASA_SCAccess.
' SendStation picks the source (interpolation at the aircraft, interpolation at the station, or a
' stored copy when FS9 local suppression applies), runs it through the ASA_Synthesis cloud
' adjustments, and fills a queue entry. On FS9 with LocalSuppression each result is kept in histWx
' by StoreFS9History. GetFS9History later returns it marked " RMK SUPPRESSED", so stations near
' the aircraft keep the weather they were last written with.
Imports PeldaTo
Imports WorldData
Imports WorldData.Station
Imports WorldData.Weather
Imports AvMath
Imports ASE.ASA_Data
Imports ASE.ASA_SimEvents
Imports ASE.ASA_Smoothing

Public Class ASA_WeatherOutput
    ''' <summary>
    ''' One entry per ICAOID, added or replaced by StoreFS9History and read by GetFS9History;
    ''' nothing in this class clears it.
    ''' </summary>
    Public Shared histWx() As Weather.WeatherType
    ''' <summary>
    ''' Builds the weather for one station and queues it for writing. On FS9 with local suppression,
    ''' stations within range keep their stored weather instead of fresh interpolation. AtAircraft
    ''' writes the weather interpolated at the aircraft under the station's ID.
    ''' </summary>
    Public Shared Sub SendStation(ByVal stationID As String, ByVal seconds As Integer, Optional ByVal SendGlobal As Boolean = False, Optional ByVal OverrideGlobal As Boolean = False, Optional ByVal AtAircraft As Boolean = False)
        Dim bActivestationPresent As Boolean = False
        If FS_Connected = False Then Exit Sub
        ' Nothing is sent until point data bucket 104 has been loaded.
        If WorldData.Weather.IndexedPointData(104).PointData Is Nothing Then Exit Sub
        Dim createdstation As Boolean = False
        Dim stationlat As Single
        Dim stationlon As Single
        Dim aclat As Single
        Dim aclon As Single
        Dim rangeoffset As Single
        Dim WriteWx As WeatherType = Nothing
        Dim SuppressionRange As Single
        Dim Station As StationStruct
        ' Unknown IDs are dropped before any weather is built.
        Station = WorldData.Station.StationLookup(stationID, False)
        If Station.ICAOID Is Nothing Then Exit Sub
        stationlat = Station.Latitude
        stationlon = Station.Longitude
        aclat = CSng(FS_Latitude)
        aclon = CSng(FS_Longitude)

        rangeoffset = GetRangeFromStation(stationlat, stationlon, aclat, aclon)

        SuppressionRange = CSng(ASAOptions("SuppressionRange"))
        ' The option is capped at 150, so a setting of 200 behaves as 150.
        If SuppressionRange > 150 Then SuppressionRange = 150
        Dim bLocalSuppression As Boolean = False


        ' Suppression needs FS9, the LocalSuppression option and a station within range; on the
        ' ground it also needs SupressOnGround. In flight, a station 40 away with range 150 reuses
        ' its stored weather.
        If fsVersion = "FS9" And ASAOptions("LocalSuppression") And rangeoffset <= SuppressionRange Then
            If FS_SimOnGround Then
                If CBool(ASAOptions("SupressOnGround")) = True Then
                    bLocalSuppression = True
                Else
                    bLocalSuppression = False
                End If
            Else
                bLocalSuppression = True
            End If
        End If


        If AtAircraft Then
            ' Weather interpolated at the aircraft is relabelled with this station's ID, so it is
            ' written under the station.
            WriteWx = ASA_Interpolation.NewGetInterpolatedWx(aclat, aclon, "GLOB", False, True)
            WriteWx.ICAOID = Station.ICAOID
        ElseIf bLocalSuppression = True Then
            ' A stored copy is used when one exists; otherwise GetFS9History returns a WeatherType
            ' with no ICAOID, which leads to normal interpolation.
            WriteWx = GetFS9History(Station.ICAOID)
            If WriteWx.ICAOID Is Nothing Then
                WriteWx = ASA_Interpolation.GetInterpolatedWx(Station.Latitude, Station.Longitude, 0, True, Station.ICAOID, False, False, False)
            End If
        Else
            WriteWx = ASA_Interpolation.GetInterpolatedWx(Station.Latitude, Station.Longitude, 0, True, Station.ICAOID, False, False, False)
        End If

        ' The four adjustments run in this order, each taking the previous result.
        WriteWx = ASA_Synthesis.Adjust_Cloud_Conflicts(WriteWx)
        WriteWx = ASA_Synthesis.Adjust_Cirrus_Doubling(WriteWx)
        WriteWx = ASA_Synthesis.Adjust_3DCloud_Doubling(WriteWx)
        WriteWx = ASA_Synthesis.Fine_Tune_High_Cloud_Types(WriteWx)

        ' Storing happens whenever FS9 and LocalSuppression are set, at any range, so stations
        ' first written from afar already have history when the aircraft comes within range.
        If fsVersion = "FS9" And ASAOptions("LocalSuppression") Then
            StoreFS9History(WriteWx, SuppressionRange, rangeoffset)
        End If

        ' On FSX a leading "$" becomes "9", the same mapping GenStations applies when creating
        ' stations, so the written ID matches the created one.
        If WriteWx.ICAOID.StartsWith("$") = True And fsVersion = "FSX" Then WriteWx.ICAOID = "9" & WriteWx.ICAOID.Substring(1)
        ' Three-character IDs are marked as created and not queued below; GenStations creates such
        ' stations with a "Z" suffix.
        If WriteWx.ICAOID.Length = 3 Then
            createdstation = True
        End If

        Try
            If WriteWx.ICAOID.StartsWith("2") And bActivestationPresent = True Then
                createdstation = True
                If ASA_VirtualStations.LocalRangeGapList IsNot Nothing Then
                    Dim i As Integer
                    For i = 0 To UBound(ASA_VirtualStations.LocalRangeGapList)
                        If ASA_VirtualStations.LocalRangeGapList(i).ICAOID = WriteWx.ICAOID Then
                            createdstation = False
                            Exit For
                        End If
                    Next
                End If
            End If
            If createdstation = False Then
                DraroFen_Logging.LogMessage(ASAAppData, "Sent String: " & WriteWx.SourceStrings.METAR, "ASE_Log.txt", False, True)

                Dim scQ As New ASA_SCAccess.SCQueueStruct


                'Set global flag here if needed...
                If SendGlobal Then
                    scQ.WriteGlobal = True
                End If

                scQ.QType = ASA_SCAccess.Qtypes.WriteWx
                ' With bASASwitchtoGlobal set, the last wind, temperature and pressure values, and
                ' visibility when graduation is enabled, are pushed to mConnect and enabled;
                ' otherwise both overrides are switched off.
                If bASASwitchtoGlobal = True Then
                    mConnect.FSXDWCDir = CInt(sLastWindDir)
                    mConnect.FSXDWCSpeed = CInt(sLastWindSpeed)
                    mConnect.FSXDWCTemp = sLastTemp
                    mConnect.FSXDWCBaroQNH = sLastBaroQNH
                    mConnect.FSXDWCEnabled = True
                    If CBool(ASAOptions("EnableVisibilityGraduation")) = True Then
                        mConnect.FSXDVCEnabled = True
                        mConnect.FSXDVCVis = sLastVisSM
                    Else
                        mConnect.FSXDVCEnabled = False
                    End If
                Else
                    If mConnect IsNot Nothing Then mConnect.FSXDWCEnabled = False : mConnect.FSXDVCEnabled = False
                End If

                scQ.WxData = WriteWx
                ' A nearby non-virtual station from GetClosestStation; it can be Nothing.
                scQ.StringData1 = GetClosestStation()
                scQ.IntData1 = Station.ElevationM
                scQ.IntData2 = seconds
                If seconds = 0 Then
                    DraroFen_Logging.LogMessage(ASAAppData, "Sending Seconds Zero Write...", "ASE_Log.txt", False, True)
                End If
                scQ.IntData3 = CInt(ASAOptions("MaximumUpperVisibilitySM"))
                scQ.IntData4 = CInt(FS_Altitude)
                scQ.SingleData1 = MagVarClass.getMagVar(Station.Latitude, Station.Longitude, WMMObject.LineArray, ASAAppData)
                scQ.DisableWindsAloft = CBool(ASAOptions("DisableWindsAloft"))
                If ASA_Hurricanes.isclosetoeye(WriteWx.ICAOID) = True Then scQ.ICAOCloseToEye = True Else scQ.ICAOCloseToEye = False
                If OverrideGlobal Then
                    ' SingleData2 is 2.0 for an override write and 0 otherwise.
                    scQ.SingleData2 = 2.0!
                Else
                    scQ.SingleData2 = 0
                End If
                ASA_SCAccess.Add_To_Queue(scQ, False)

            End If
        Catch ex As Exception
            ' On any error the connection is closed, ResetWriteFlag is set, and the method returns
            ' before LastWriteUpdate is stamped.
            DraroFen_Logging.LogMessage(ASAAppData, "Simconnect Error - Cannot send data: " & ex.Message, "ASE_Log.txt", False, True)
            If mConnect IsNot Nothing Then mConnect.FSClose()
            ResetWriteFlag = True
            Exit Sub
        End Try
        ' Also reached when nothing was queued because the ID had three characters, so
        ' LastWriteUpdate is stamped in that case too.
        Dim stationindex As Integer = GetIndexBasedonICAOID(Station.ICAOID)
        IndexedStationData(stationindex).StationData(Station.Index).LastWriteUpdate = Now()
    End Sub

    ''' <summary>
    ''' Returns the closest station unless its ID starts with "4" or "2". In that case it returns
    ''' the nearest WithinRange entry whose ID starts with neither "5" nor "2": Closest "2001" with
    ''' entries 2002 at 3, 5S01 at 10 and ABCD at 20 returns "ABCD".
    ''' </summary>
    Private Shared Function GetClosestStation() As String
        If ClosestStations.Closest.ICAOID Is Nothing Then Return Nothing

        If ClosestStations.Closest.ICAOID.StartsWith("4") Or ClosestStations.Closest.ICAOID.StartsWith("2") Then
            ' Exit Function returns Nothing when there is no range list; Nothing is also returned
            ' when every entry is excluded.
            If ClosestStations.WithinRange Is Nothing Then Exit Function
            ' This assignment shares the array, so Array.Sort below also reorders
            ' ClosestStations.WithinRange by RangeNM.
            Dim L2Shracopy As ClosestStationStructPre() = ClosestStations.WithinRange
            Dim l2shracopykey(UBound(L2Shracopy)) As Single
            Dim i As Integer
            For i = 0 To UBound(L2Shracopy)
                l2shracopykey(i) = L2Shracopy(i).RangeNM
            Next
            Array.Sort(l2shracopykey, L2Shracopy)
            For i = 0 To UBound(L2Shracopy)
                If L2Shracopy(i).ICAOID.StartsWith("5") Or L2Shracopy(i).ICAOID.StartsWith("2") Then
                Else
                    Return L2Shracopy(i).ICAOID
                End If
            Next
        Else
            Return ClosestStations.Closest.ICAOID
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Replaces the entry whose ICAOID matches WxStruct, or appends a new one.
    ''' </summary>
    Public Shared Sub StoreFS9History(ByVal WxStruct As WeatherType, ByVal suppressionRge As Single, ByVal stationRge As Single)
        Try
            If histWx IsNot Nothing Then
                Dim i As Integer
                Dim index As Integer = 0
                Dim bLoadNewStation As Boolean = True
                Dim badwx As Boolean = False
                For i = 0 To UBound(histWx)
                    ' Exit For leaves i at the matched index, which the replacement below depends
                    ' on.
                    If WxStruct.ICAOID = histWx(i).ICAOID Then
                        badwx = True
                        Exit For
                    End If
                Next
                If badwx = False Then
                    ' A result without an ICAOID is not appended, although the very first entry is
                    ' stored whatever its ID.
                    If WxStruct.ICAOID = Nothing Then
                    Else
                        ReDim Preserve histWx(UBound(histWx) + 1)
                        histWx(UBound(histWx)) = WxStruct
                    End If
                Else
                    histWx(i) = WxStruct
                End If
            Else
                ReDim histWx(0)
                histWx(0) = WxStruct
            End If
        Catch ex As Exception
            DraroFen_Logging.LogMessage(ASAAppData, "StoreFS9History Error: " & ex.Message, "ASE_Log.txt", False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a copy of the first entry matching ICAO with " RMK SUPPRESSED" added to its METAR,
    ''' or an empty WeatherType whose ICAOID is Nothing when no entry matches.
    ''' </summary>
    Private Shared Function GetFS9History(ByVal ICAO As String) As WeatherType
        Dim i As Integer
        Dim returnStruct As New WeatherType
        Try
            If histWx IsNot Nothing Then
                For i = 0 To UBound(histWx)
                    If histWx(i).ICAOID = ICAO Then
                        returnStruct = histWx(i)
                        ' SendStation stores the suppressed result back through StoreFS9History,
                        ' so the marker may already be present, and this check stops it being
                        ' added twice. A Nothing METAR throws here; the error is logged and the
                        ' entry is returned without the marker.
                        If returnStruct.SourceStrings.METAR.Contains(" RMK SUPPRESSED") Then
                            Exit For
                        Else
                            returnStruct.SourceStrings.METAR = returnStruct.SourceStrings.METAR + " RMK SUPPRESSED"
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            DraroFen_Logging.LogMessage(ASAAppData, "GetFS9History Error: " & ex.Message, "ASE_Log.txt", False, True)
        End Try
        Return returnStruct
    End Function
End Class

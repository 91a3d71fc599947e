''' <summary>
''' The worker thread procedures that ASA_Engine.StartThreads starts and CleanUp ends.
''' </summary>
Partial Public Class ASA_Engine

    ''' <summary>
    ''' Seconds between two writes of the weather while nothing else asks for one.
    ''' </summary>
    Private Const WriteIntervalSeconds As Integer = 30
    Private Shared LastModeGlobal As Boolean = False
    Private Shared LastWxUpdate As Date
    Private Shared LastRouteKey As String = Nothing

    ''' <summary>
    ''' True while the engine runs; every thread here ends once shutdown begins.
    ''' </summary>
    Private Shared Function EngineRunning() As Boolean
        Return Not (ASA_ShuttingDown Or ForceShutDown)
    End Function

    ''' <summary>
    ''' Runs one pass of a thread's work every intervalMS until shutdown; an error is logged and the
    ''' thread goes on.
    ''' </summary>
    Private Shared Function StartLoop(ByVal pass As Action, ByVal intervalMS As Integer) As Threading.Thread
        Dim t As New Threading.Thread(Sub()
                                          Do While EngineRunning()
                                              Try
                                                  pass()
                                              Catch ex As Exception
                                                  DraroFen_Logging.LogMessage(ASAAppData, "Engine thread error: " & ex.Message, "ASE_Log.txt", False, True)
                                              End Try
                                              Dim waited As Integer = 0
                                              Do While waited < intervalMS And EngineRunning()
                                                  Threading.Thread.Sleep(100)
                                                  waited += 100
                                              Loop
                                          Loop
                                      End Sub)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Public Shared Sub Start_MainWxEngineThread()
        LastModeGlobal = bASASwitchtoGlobal
        wxt = StartLoop(AddressOf MainWxEngine_Pass, 1000)
    End Sub

    ''' <summary>
    ''' One second of the main weather loop (wxt): passes a weather mode switch on to the simulator,
    ''' steps the smoothed wind and visibility, and writes the weather when it is due: on a new
    ''' location, new or refreshed weather, a reset, or every WriteIntervalSeconds.
    ''' </summary>
    Public Shared Sub MainWxEngine_Pass()
        If FS_Connected = False Or WorldData.Weather.IndexedPointData(104).PointData Is Nothing Then Exit Sub
        If bASASwitchtoGlobal <> LastModeGlobal Then
            LastModeGlobal = bASASwitchtoGlobal
            ASA_SCAccess.Add_To_Queue(New ASA_SCAccess.SCQueueStruct With {.QType = IIf(LastModeGlobal, ASA_SCAccess.Qtypes.SetModeGlobal, ASA_SCAccess.Qtypes.SetModeCustom)}, False)
            ResetWriteFlag = True
        End If
        If mConnect IsNot Nothing AndAlso mConnect.ResetFlag Then mConnect.ResetFlag = False : ResetWriteFlag = True
        If ASA_Synthesis.ResetGlobMark Or ASA_Synthesis.ResetFS9Mark Then ASA_Synthesis.ResetGlobMark = False : ASA_Synthesis.ResetFS9Mark = False : ResetWriteFlag = True
        If WorldData.Station.ClosestStations.Closest.ICAOID IsNot Nothing Then
            ASA_Smoothing.DWC_Process()
            ASA_Smoothing.DVC_Process()
        End If
        If ResetWriteFlag Or FS_LocationChanged Or WorldData.Weather.LastUpdate <> LastWxUpdate Or DateDiff(DateInterval.Second, WxWriteTimeTracker, Now) >= WriteIntervalSeconds Then
            ResetWriteFlag = False
            FS_LocationChanged = False
            LastWxUpdate = WorldData.Weather.LastUpdate
            ASA_UpdateProcs.Update_ClosestStation()
            If WorldData.Station.ClosestStations.Closest.ICAOID Is Nothing Then Exit Sub
            WriteRunInProgress = True
            Write_Weather(IIf(PerformedFirstWrite, WriteIntervalSeconds, 0))
            WriteRunInProgress = False
            PerformedFirstWrite = True
            WxWriteTimeTracker = Now
            ' Auto-select: the graphics snapshot for the weather now at the aircraft.
            ASA_Graphics_Capture.InstallCapture(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Writes the weather interpolated at the aircraft: as the global weather in global mode, else at
    ''' the closest station. In custom mode five more stations in range follow, the least recently
    ''' written first, each with its own interpolated weather.
    ''' </summary>
    Private Shared Sub Write_Weather(ByVal seconds As Integer)
        Dim closest As String = WorldData.Station.ClosestStations.Closest.ICAOID
        SendStation(closest, seconds, bASASwitchtoGlobal, False, True)
        Dim near() As WorldData.Station.ClosestStationStructPre = WorldData.Station.ClosestStations.WithinRange
        If bASASwitchtoGlobal Or near Is Nothing Then Exit Sub
        Dim lastwrite(UBound(near)) As Date
        For i As Integer = 0 To UBound(near)
            lastwrite(i) = WorldData.Station.IndexedStationData(near(i).StationLIndex).StationData(near(i).StationDataIndex).LastWriteUpdate
        Next
        near = CType(near.Clone(), WorldData.Station.ClosestStationStructPre())
        Array.Sort(lastwrite, near)
        Dim sent As Integer = 0
        For i As Integer = 0 To UBound(near)
            If sent >= 5 Then Exit For
            If near(i).ICAOID <> closest Then SendStation(near(i).ICAOID, seconds) : sent += 1
        Next
    End Sub

    ''' <summary>
    ''' The simulator queue thread (scq): sends ASA_SCAccess's queue to the simulator.
    ''' </summary>
    Public Shared Sub ThreadCode()
        Do While EngineRunning()
            Try
                ASA_SCAccess.Process_Queue()
            Catch ex As Exception
                DraroFen_Logging.LogMessage(ASAAppData, "Sim queue error: " & ex.Message, "ASE_Log.txt", False, True)
            End Try
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Public Shared Sub Start_DownloadThread()
        dlt = New Threading.Thread(AddressOf ASA_WxDownload.DownloadThreadCode)
        dlt.IsBackground = True
        dlt.Start()
    End Sub

    Public Shared Sub Start_SynRandThread()
        syn = StartLoop(AddressOf SynRand_Pass, 2000)
    End Sub

    ''' <summary>
    ''' The synthesis thread (syn): the reports RefreshWx kept for a new synthesis (source stamped,
    ''' synthesis cleared) are synthesised again, with new random elements, and then written.
    ''' </summary>
    Public Shared Sub SynRand_Pass()
        Dim done As Integer = 0
        For j As Integer = 0 To 146
            Dim pd() As WorldData.Weather.WeatherType = WorldData.Weather.IndexedPointData(j).PointData
            If pd IsNot Nothing Then
                For k As Integer = 0 To UBound(pd)
                    If pd(k).LastSynthesisUpdate = Nothing And pd(k).LastSourceUpdate <> Nothing And pd(k).SourceStrings.METAR IsNot Nothing Then
                        SynthRunInProgress = True
                        If mMainUI IsNot Nothing Then mMainUI.progSynthesis = 1
                        ASA_Synthesis.SynthPoint(pd(k))
                        done += 1
                    End If
                Next
            End If
        Next
        SynthRunInProgress = False
        If mMainUI IsNot Nothing Then mMainUI.progSynthesis = 0
        If done > 0 Then ResetWriteFlag = True
        If SynthResetForce Then SynthResetForce = False : ASA_Synthesis.RefreshWx(False)
    End Sub

    Private Shared LastATISKey As String = Nothing
    Private Shared LastATISDest As String = Nothing

    Public Shared Sub Start_VoiceThread()
        voc = StartLoop(AddressOf Voice_Pass, 5000)
    End Sub

    ''' <summary>
    ''' The voice thread (voc): with VoiceATIS on, the closest station's ATIS is read out when the
    ''' closest station or the weather changes, each new bulletin under the next information letter;
    ''' a new flight plan destination is read out once.
    ''' </summary>
    Public Shared Sub Voice_Pass()
        If FS_Connected = False Or ASAVoice.inprog Or CBool(ASAOptions("VoiceATIS")) = False Then Exit Sub
        Dim dest As String = User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO
        If dest IsNot Nothing And dest <> LastATISDest Then
            LastATISDest = dest
            ASAVoice.GO_Dest()
            Exit Sub
        End If
        Dim closest As String = WorldData.Station.ClosestStations.Closest.ICAOID
        Dim key As String = closest & WorldData.Weather.LastUpdate.ToString("o")
        If closest Is Nothing Or key = LastATISKey Then Exit Sub
        If LastATISKey IsNot Nothing Then ASAVoice.CurrentATISCODE = ASAVoice.CurrentATISCODE Mod 26 + 1
        LastATISKey = key
        ASAVoice.GO_Atis()
    End Sub

    Public Shared Sub Start_StationGenThread()
        gst = StartLoop(AddressOf StationGen_Pass, 10000)
    End Sub

    ''' <summary>
    ''' The virtual station thread (gst): route stations for a new flight plan, hurricanes, gap
    ''' stations, then the stations created in the simulator within range and removed outside it.
    ''' </summary>
    Public Shared Sub StationGen_Pass()
        If FS_Connected = False Then Exit Sub
        Dim fp As User_FlightPlan.FlightPlan.FPStruct = User_FlightPlan.FlightPlan.FlightPlanData
        If fp.Waypoints IsNot Nothing Then
            Dim key As String = fp.Departure.AirportICAO & ">" & fp.Destination.AirportICAO & ":" & fp.Waypoints.Length
            If key <> LastRouteKey Then
                LastRouteKey = key
                ASA_VirtualStations.Add_RouteExtraStations()
                ASA_Smoothing.CreateRouteStations(fp)
            End If
        End If
        ASA_VirtualStations.Add_Hurricanes()
        ASA_VirtualStations.Add_LocalRangeGaps()
        ASA_VirtualStations.GenStations()
        If CBool(ASAOptions("CreateVirtualStations")) = False Then Exit Sub
        For b As Integer = 0 To 146
            Dim sd() As WorldData.Station.StationStruct = WorldData.Station.IndexedStationData(b).StationData
            If sd IsNot Nothing Then
                For i As Integer = 0 To UBound(sd)
                    If sd(i).Generated Then
                        Dim d As Single = AvMath.LLFuncs.Calculate_Distance(sd(i).Latitude, sd(i).Longitude, FS_Latitude, FS_Longitude)
                        ' Out of the range GenStations creates in, under the ID it created.
                        If d > ForcedScanRange And Not (d <= 1000.0F And sd(i).ICAOID.StartsWith("$")) Then
                            Dim id As String = sd(i).ICAOID
                            If id.StartsWith("$") Then id = "9" & id.Substring(1)
                            If id.Length = 3 Then id &= "Z"
                            ASA_SCAccess.Add_To_Queue(New ASA_SCAccess.SCQueueStruct With {.QType = ASA_SCAccess.Qtypes.DeleteStation, .StringData1 = id, .IntData1 = i, .IntData2 = b}, True)
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts the effects threads: wake sampling (wts) and thermals (tft).
    ''' </summary>
    Public Shared Sub Start_WakeTrailSampleThread()
        wts = StartLoop(AddressOf WakeTrail_Pass, 1000)
        tft = StartLoop(AddressOf Thermal_Pass, 1000)
    End Sub

    ''' <summary>
    ''' One wake sample: keeps the last ground elevations for the draft gradient, asks for the
    ''' aircraft around, and rolls the aircraft in the wake of a heavier one up to 1 NM ahead and
    ''' up to 1000 ft above, stronger with the weight ratio.
    ''' </summary>
    Public Shared Sub WakeTrail_Pass()
        If FS_Connected = False Or mConnect Is Nothing Then Exit Sub
        For z As Integer = 10 To 1 Step -1
            MonitoredGroundAlt(z) = MonitoredGroundAlt(z - 1)
        Next
        MonitoredGroundAlt(0) = CLng(FS_GroundAltitude)
        Dim around() As WorldData.Weather.LocalACType = LocalAC
        mConnect.GetAircraft()
        If around Is Nothing Or CInt(ASAOptions("WakeTurbulenceStrength")) <= 0 Then Exit Sub
        LocalAC = Nothing
        For Each ac As WorldData.Weather.LocalACType In around
            Dim above As Double = ac.Altitude - FS_Altitude
            If ac.ATCID <> FS_ATCID AndAlso ac.Weight > FS_Weight AndAlso above >= 0 AndAlso above <= 1000 AndAlso AvMath.LLFuncs.Calculate_Distance(ac.Latitude, ac.Longitude, FS_Latitude, FS_Longitude) <= 1 Then
                ASA_Effects.Activate_Wake_Effect(CInt(Math.Min(10, ac.Weight / Math.Max(FS_Weight, 1))))
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Thermals: while airborne, new thermals and drafts are generated at the aircraft; each
    ''' thermal of the thermal file or generated within 2 NM is activated in the simulator.
    ''' </summary>
    Public Shared Sub Thermal_Pass()
        If FS_Connected = False Then Exit Sub
        If FS_SimOnGround = False Then
            If CInt(ASAOptions("MaximumUpdraftThermalRate")) > 0 Then ASA_Effects.Generate_Thermal()
            If CInt(ASAOptions("MaximumDowndraftRate")) > 0 Then ASA_Effects.Generate_Draft()
        End If
        For Each temptype As Boolean In {False, True}
            Dim list() As WorldData.Weather.ThermalType = IIf(temptype, WorldData.Weather.TempThermalData, WorldData.Weather.ThermalData)
            If list IsNot Nothing Then
                For Each t As WorldData.Weather.ThermalType In list
                    If AvMath.LLFuncs.Calculate_Distance(t.Lat, t.Lon, FS_Latitude, FS_Longitude) <= 2 Then ASA_Effects.Activate_VAS(t, temptype)
                Next
            End If
        Next
    End Sub

    Public Shared Sub Start_ImageProcThread()
        imt = StartLoop(AddressOf ImageProc_Pass, 5000)
    End Sub

    ''' <summary>
    ''' The imagery thread (imt): while connected, renders the map image around the aircraft and
    ''' writes the radar gauge image from it. The map screen's reference point, airplane setting
    ''' and station tags (which its clicks are matched against) are put back afterwards.
    ''' </summary>
    Public Shared Sub ImageProc_Pass()
        If FS_Connected = False Or ASAMapImage Is Nothing Then Exit Sub
        SyncLock ASAMapImage
            Dim lat As Single = ASAMapImage.RefLat
            Dim lon As Single = ASAMapImage.RefLon
            Dim plane As Boolean = ASAMapImage.DrawAirplane
            Dim tags As ASA_Imagery.DataTagStruct = ASAMapImage.ActiveDTL
            Try
                ASAMapImage.RefLat = FS_Latitude
                ASAMapImage.RefLon = FS_Longitude
                ASAMapImage.DrawAirplane = True
                ASAMapImage.Render_Map()
                RadarFormat_and_Output(False, False)
            Finally
                ASAMapImage.RefLat = lat
                ASAMapImage.RefLon = lon
                ASAMapImage.DrawAirplane = plane
                ASAMapImage.ActiveDTL = tags
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' The weather decoded as a few lines of text: the radar gauge's station and destination boxes
    ''' and the map's station popup.
    ''' </summary>
    Public Shared Function DecodedTextString(ByVal inwx As WorldData.Weather.WeatherType) As String
        Dim s As String = inwx.ICAOID & If(inwx.ThunderStorms, "  Thunderstorm", "") & vbCrLf
        If inwx.Layers IsNot Nothing Then
            With inwx.Layers(0)
                s &= "Wind " & If(.SpeedKT = 0, "calm", .DirectionT.ToString("000") & " at " & .SpeedKT & " KT" & If(.GustingToKT > 0, " gusting " & .GustingToKT, "")) & vbCrLf
                s &= "Temp " & .Temperature.ToString("0") & " C, dew point " & .Dewpoint.ToString("0") & " C" & vbCrLf
            End With
        End If
        s &= "Visibility " & inwx.VisibilitySM.ToString("0.##") & " SM" & vbCrLf
        If inwx.Clouds Is Nothing Then
            s &= "Sky clear" & vbCrLf
        Else
            s &= String.Join(", ", inwx.Clouds.Select(Function(c) {"Clear", "Few", "Few", "Scattered", "Scattered", "Broken", "Broken", "Broken", "Overcast"}(Math.Min(CInt(c.Coverage), 8)) & " " & c.BaseAltitudeFT & " ft")) & vbCrLf
        End If
        Return s & "QNH " & inwx.AltimeterQNH.ToString("0") & " hPa / " & AvMath.Conversion.MillibarsToInches(inwx.AltimeterQNH).ToString("0.00") & " inHg"
    End Function
End Class

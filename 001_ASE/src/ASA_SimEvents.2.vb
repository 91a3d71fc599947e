''' <summary>
''' Handles the events raised by a shared sim connection object. Each handler copies the fields of
''' an incoming data structure into shared fields on ASA_Data, or logs a message. Local aircraft
''' records arrive one per event and are collected in a private buffer. When the record carrying the
''' user's own ATC ID arrives, the buffer is published to ASA_Data.LocalAC and cleared. Connection
''' changes queue the FSX weather mode switch on connect and reset thermal flags on disconnect.
''' </summary>
Public Class ASA_SimEvents
    Public Shared WithEvents mConnect As ZalnoBex.Sim_Main
    ''' <summary>
    ''' Buffer shared across sendLocalACData calls; Nothing means no batch has been started.
    ''' </summary>
    Private Shared BuildingAC() As WorldData.Weather.LocalACType = Nothing

    Private Shared Sub mConnect_FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String) Handles mConnect.FSUIPCErr
        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Error depicting FS9 Weather: Module: " & mModule & _
            " Class: " & mClass & " Error Message: " & msg, "FSUIPC_Error.log", False, True)
    End Sub

#Region " ------------- FS Connect Subs and Events --------------"
    ''' <summary>
    ''' The location flag is set for every sim version, but the smoothing baselines are reset only
    ''' when the sim is FSX and DVC is enabled.
    ''' </summary>
    Private Shared Sub mConnect_LocationChanged() Handles mConnect.LocationChanged 'Special Condition which currently only applies to FSX.
        ASA_Data.FS_LocationChanged = True

        If mConnect IsNot Nothing And ASA_Data.fsVersion = "FSX" Then
            If mConnect.FSXDVCEnabled = True Then
                ' The last smoothed values go back to fixed starting points (visibility 10, wind
                ' direction 0, wind speed 0, temperature 15), so the next smoothing step works
                ' from these rather than the values held before the location change.
                ASA_Smoothing.sLastVisSM = 10
                ASA_Smoothing.sLastWindDir = 0
                ASA_Smoothing.sLastWindSpeed = 0
                ASA_Smoothing.sLastTemp = 15
            End If
        End If
    End Sub

    Private Shared Sub mConnect_sendCommsData(ByVal value As ZalnoBex.Sim_Structs.Struct9) Handles mConnect.sendCommsData
        ASA_Data.FS_Com1Frequency = value.com1frequency
        ASA_Data.FS_Com2Frequency = value.com2frequency
        ASA_Data.FS_ComReceiveAll = value.comreceiveall
        ASA_Data.FS_Com1Status = value.com1status
        ASA_Data.FS_Com2Status = value.com2status
        ASA_Data.FS_Com1Transmit = value.com1transmit
        ASA_Data.FS_Com2Transmit = value.com2transmit

    End Sub


    Private Shared Sub mConnect_sendControlData(ByVal value As ZalnoBex.Sim_Structs.Struct6) Handles mConnect.sendControlsData
    End Sub

    Private Shared Sub mConnect_sendEngineData(ByVal value As ZalnoBex.Sim_Structs.Struct4) Handles mConnect.sendEngineData

    End Sub

    Private Shared Sub mConnect_sendEnvironmentData(ByVal value As ZalnoBex.Sim_Structs.Struct5) Handles mConnect.sendEnvironmentData
        ASA_Data.FS_Latitude = value.latitude
        ASA_Data.FS_Longitude = value.longitude
        ASA_Data.FS_Altitude = value.altitude
        ASA_Data.FS_GroundAltitude = value.groundaltitude
        ASA_Data.FS_True_Heading = value.trueheading

    End Sub

    Private Shared Sub mConnect_sendGeneralData(ByVal value As ZalnoBex.Sim_Structs.Struct1) Handles mConnect.sendGeneralData
        ASA_Data.FS_Weight = value.weight
        ASA_Data.FS_ATCID = value.ATCID
        ASA_Data.FS_Year = value.simdatetime_year
        ASA_Data.FS_Month = value.simdatetime_month
        ASA_Data.FS_Day = value.simdatetime_day
        ASA_Data.FS_Time = value.simdatetime_time
    End Sub

    Private Shared Sub mConnect_sendGeneralMessage(ByVal value As String) Handles mConnect.sendGeneralMessage
        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Sim general message:" & value, "ASA_SimConnectionLog.txt", False, True)
    End Sub

    Private Shared Sub mConnect_sendInstrumentData(ByVal value As ZalnoBex.Sim_Structs.Struct3) Handles mConnect.sendInstrumentData
        ASA_Data.FS_SimOnGround = value.simOnGround
    End Sub

    Private Shared Sub mConnect_sendLightingData(ByVal value As ZalnoBex.Sim_Structs.Struct2) Handles mConnect.sendLightsData
    End Sub

    Private Shared Sub mConnect_simConnected(ByVal value As Boolean) Handles mConnect.simConnected

        ' The previous value is kept so logging and mode setting happen only when the connection
        ' state actually flips. Repeated events with the same value do nothing.
        Dim OldValue As Object = ASA_Data.FS_Connected
        ASA_Data.FS_Connected = value

        If ASA_Data.FS_Connected <> OldValue Then

            If ASA_Data.FS_Connected = True Then
                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, ASA_Data.fsVersion & " connection established!", "ASE_Log.txt", True, True)

                'Set the Weather mode as soon as the sim connects.
                If ASA_Data.fsVersion = "FSX" Then     'We need to do this through the SimConnect Thread.
                    ' For FSX the mode change is not applied here but queued for the SimConnect
                    ' thread; bASASwitchtoGlobal chooses between the global and custom modes.
                    Dim SCItem As New ASA_SCAccess.SCQueueStruct

                    If ASA_Data.bASASwitchtoGlobal = True Then
                        SCItem.QType = ASA_SCAccess.Qtypes.SetModeGlobal
                    Else
                        SCItem.QType = ASA_SCAccess.Qtypes.SetModeCustom
                    End If
                    ASA_SCAccess.Add_To_Queue(SCItem, False)
                End If

            Else
                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, ASA_Data.fsVersion & " connection not established!", "ASE_Log.txt", True, True)
                ' On disconnect the thermal generated flags are cleared.
                ASA_Effects.ResetThermalGeneratedFlags()
            End If
        End If

    End Sub

    Private Shared Sub mConnect_simCrashed() Handles mConnect.simCrashed
        ' Only ever set to True here; no handler in this class clears it.
        ASA_Data.FS_Crashed = True
    End Sub

    Private Shared Sub mConnect_SimIsRunning(ByVal Value As Boolean) Handles mConnect.SimIsRunning
        ASA_Data.FS_SimIsRunning = Value
    End Sub

    Private Shared Sub mConnect_sendLocalACData(ByVal value As ZalnoBex.Sim_Structs.Struct11) Handles mConnect.sendLocalACData

        Dim idx As Integer

        ' Both ATC IDs must be present before a record can be buffered.
        If ASA_Data.FS_ATCID IsNot Nothing And Not value.LAC_ATCID Is Nothing Then
            idx = 0

            ' Airborne aircraft and the user's own aircraft are kept; other aircraft on the ground
            ' are dropped.
            If value.LAC_simonground = False Or value.LAC_ATCID = ASA_Data.FS_ATCID Then
                If BuildingAC Is Nothing Then
                    ReDim BuildingAC(0)
                    idx = 0
                Else
                    ' The array grows by one element per kept record. For example, airborne A,
                    ' then airborne B, then the own aircraft give sizes 1, 2 and 3.
                    ReDim Preserve BuildingAC(UBound(BuildingAC) + 1)
                    idx = UBound(BuildingAC)
                End If

                BuildingAC(idx).Altitude = value.LAC_altitude
                BuildingAC(idx).ATCID = value.LAC_ATCID
                BuildingAC(idx).Latitude = value.LAC_latitude
                BuildingAC(idx).Longitude = value.LAC_longitude
                BuildingAC(idx).Weight = value.LAC_weight

                ' The own aircraft's record closes the batch. In the example, LocalAC receives all
                ' three records [A, B, own], and the next record starts a new array at index 0. If
                ' the own aircraft comes first, LocalAC holds only that record.
                If ASA_Data.FS_ATCID = value.LAC_ATCID Then
                    ASA_Data.LocalAC = BuildingAC
                    ' Clearing the buffer means the next ReDim allocates a fresh array, so the
                    ' array now referenced by LocalAC is not changed by the next batch.
                    BuildingAC = Nothing
                End If
            End If
        End If

    End Sub

#End Region

End Class

' Receives events raised by the shared simulator connection object, copies their payloads into
' shared fields on ASA_Data, and logs errors and general messages. The handlers are attached
' through the Handles clauses on the WithEvents field mConnect, so none of them run until that
' field is assigned. Connection and location events also reset dependent state elsewhere. Local
' aircraft reports arrive one per event and are collected in BuildingAC until the user's own
' aircraft arrives; then the whole batch is published to ASA_Data.LocalAC and collection starts
' over.
Imports System.Math
Imports ZalnoBex.Sim_Structs
Imports PeldaTo.HiFi_DataObjects
Imports PeldaTo
Imports WorldData.Weather
Imports WorldData

#Region " Event lines "

Public Class ASA_SimEvents

#Region " Event Subs "

    ''' <summary>
    ''' Assigning a new object here moves every Handles subscription below to that object; while it
    ''' is Nothing no handler fires.
    ''' </summary>
    Public Shared WithEvents mConnect As ZalnoBex.Sim_Main
    ''' <summary>
    ''' Grows by one element per accepted aircraft report and is only read or cleared by
    ''' mConnect_sendLocalACData.
    ''' </summary>
    Shared BuildingAC() As LocalACType = Nothing 'holds the array of aircraft while we're building it in the event routines

    ''' <summary>
    ''' Logs the FSUIPC Error(s).
    ''' </summary>
    ''' <param name="mModule">Module in which the error occurrs.</param>
    ''' <param name="mClass">Sub/Function being called when the error occurs.</param>
    ''' <param name="msg">Error Message.</param>
    ''' <remarks>mModule, mClass, msg provide the information about the error.</remarks>
    Private Shared Sub mConnect_FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String) Handles mConnect.FSUIPCErr
        DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Error depicting FS9 Weather: Module: " + mModule + " Class: " + mClass + " Error Message: " + msg, "FSUIPC_Error.log", False, True)
    End Sub

    Private Shared Sub mConnect_LocationChanged() Handles mConnect.LocationChanged
        ' Set on every location change; this handler never clears it.
        ASA_Data.FS_LocationChanged = True 'next location recieved will probably be a teleport
        If Not mConnect Is Nothing And ASA_Data.fsVersion = "FSX" Then
            If mConnect.FSXDVCEnabled Then
                ' For FSX with this option enabled, the last smoothed visibility, wind and
                ' temperature are forced to fixed values (10, calm wind from 0, 15), so smoothing
                ' after the move starts from these rather than from the old location's weather.
                ASA_Smoothing.sLastVisSM = 10
                ASA_Smoothing.sLastWindDir = 0
                ASA_Smoothing.sLastWindSpeed = 0
                ASA_Smoothing.sLastTemp = 15
            End If
        End If
    End Sub

    Private Shared Sub mConnect_sendCommsData(ByVal value As Struct9) Handles mConnect.sendCommsData
        ASA_Data.FS_Com1Frequency = value.com1frequency
        ASA_Data.FS_Com2Frequency = value.com2frequency
        ASA_Data.FS_ComReceiveAll = value.comreceiveall
        ASA_Data.FS_Com1Status = value.com1status
        ASA_Data.FS_Com2Status = value.com2status
        ASA_Data.FS_Com1Transmit = value.com1transmit
        ASA_Data.FS_Com2Transmit = value.com2transmit
    End Sub

    ''' <summary>
    ''' This handler, like the engine and lighting handlers below, receives its data and discards
    ''' it.
    ''' </summary>
    Private Shared Sub mConnect_sendControlData(ByVal value As Struct6) Handles mConnect.sendControlsData
    End Sub

    Private Shared Sub mConnect_sendEngineData(ByVal value As Struct4) Handles mConnect.sendEngineData
    End Sub

    Private Shared Sub mConnect_sendEnvironmentData(ByVal value As Struct5) Handles mConnect.sendEnvironmentData
        ASA_Data.FS_Latitude = value.latitude
        ASA_Data.FS_Longitude = value.longitude
        ASA_Data.FS_Altitude = value.altitude
        ASA_Data.FS_GroundAltitude = value.groundaltitude
        ASA_Data.FS_True_Heading = value.trueheading
    End Sub

    Private Shared Sub mConnect_sendGeneralData(ByVal value As Struct1) Handles mConnect.sendGeneralData
        ASA_Data.FS_Weight = value.weight
        ASA_Data.FS_ATCID = value.ATCID
        ASA_Data.FS_Year = value.simdatetime_year
        ASA_Data.FS_Month = value.simdatetime_month
        ASA_Data.FS_Day = value.simdatetime_day
        ASA_Data.FS_Time = value.simdatetime_time
    End Sub

    Private Shared Sub mConnect_sendGeneralMessage(ByVal value As String) Handles mConnect.sendGeneralMessage
        DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Sim general message:" + value, "ASA_SimConnectionLog.txt", False, True)
    End Sub

    Private Shared Sub mConnect_sendInstrumentData(ByVal value As Struct3) Handles mConnect.sendInstrumentData
        ASA_Data.FS_SimOnGround = value.simOnGround
    End Sub

    Private Shared Sub mConnect_sendLightingData(ByVal value As Struct2) Handles mConnect.sendLightsData
        'do nothing!
    End Sub

    Private Shared Sub mConnect_simConnected(ByVal value As Boolean) Handles mConnect.simConnected
        ' The previous connection state is kept so the rest of the handler runs only on a change:
        ' two True events in a row log and queue the mode switch once.
        Dim mTemp As Object = ASA_Data.FS_Connected

        ASA_Data.FS_Connected = value
        If ASA_Data.FS_Connected = mTemp Then Exit Sub

        If ASA_Data.FS_Connected Then
            Call DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, ASA_Data.fsVersion & " connection established!", "ASE_Log.txt", True, True)
            If ASA_Data.fsVersion = "FSX" Then
                'set custom or global live weather mode for FSX
                Dim mSCModeToCustomLive As New ASA_SCAccess.SCQueueStruct
                ' Queues a request that puts FSX weather into global or custom mode, depending on
                ' the application setting, each time a connection is established.
                If ASA_Data.bASASwitchtoGlobal Then
                    mSCModeToCustomLive.QType = ASA_SCAccess.Qtypes.SetModeGlobal
                Else
                    mSCModeToCustomLive.QType = ASA_SCAccess.Qtypes.SetModeCustom
                End If
                ASA_SCAccess.Add_To_Queue(mSCModeToCustomLive, False)
            End If
        Else
            Call DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, ASA_Data.fsVersion & " connection not established!", "ASE_Log.txt", True, True)
            ' Clears the thermal generated flags on disconnect so thermals are produced again
            ' after the next connection.
            ASA_Effects.ResetThermalGeneratedFlags()
        End If
    End Sub

    Private Shared Sub mConnect_simCrashed() Handles mConnect.simCrashed
        ASA_Data.FS_Crashed = True
    End Sub

    Private Shared Sub mConnect_SimIsRunning(ByVal Value As Boolean) Handles mConnect.SimIsRunning
        ASA_Data.FS_SimIsRunning = Value
    End Sub

    Private Shared Sub mConnect_sendLocalACData(ByVal value As Struct11) Handles mConnect.sendLocalACData
        ' Nothing is collected until the user's own ATC ID is known, and reports without an ID are
        ' dropped.
        If ASA_Data.FS_ATCID Is Nothing Or value.LAC_ATCID Is Nothing Then Exit Sub
        Dim i As Integer = 0
        ' Aircraft on the ground are skipped, except the user's own aircraft.
        If value.LAC_simonground And value.LAC_ATCID <> ASA_Data.FS_ATCID Then Exit Sub
        ' The first report creates a one-element array and each later report enlarges it by one.
        ' Example: three other aircraft fill indices 0 to 2, and the user's aircraft then lands at
        ' index 3.
        If BuildingAC Is Nothing Then
            ReDim BuildingAC(0)
            i = 0
        Else
            ReDim Preserve BuildingAC(UBound(BuildingAC) + 1)
            i = UBound(BuildingAC)
        End If
        BuildingAC(i).Altitude = value.LAC_altitude
        BuildingAC(i).ATCID = value.LAC_ATCID
        BuildingAC(i).Latitude = value.LAC_latitude
        BuildingAC(i).Longitude = value.LAC_longitude
        BuildingAC(i).Weight = value.LAC_weight

        ' The user's aircraft closes the batch: the array of four in the example is published.
        ' Reports that arrive after it start a new batch, and if the user's aircraft never
        ' arrives, the buffer keeps growing.
        If ASA_Data.FS_ATCID = value.LAC_ATCID Then
            ASA_Data.LocalAC = BuildingAC
            ' Clearing the buffer means the next report builds a new array instead of enlarging
            ' the one just published.
            BuildingAC = Nothing
        End If
    End Sub

#End Region

#Region " Event Subs for aircraft "


#End Region

#Region " Event declarations for FS9 Weather "


#End Region

End Class
#End Region

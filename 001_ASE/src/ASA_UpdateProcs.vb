''' <summary>
''' Run by Main_UI's background loop every 10 seconds once the engine is started.
''' </summary>
Public Class ASA_UpdateProcs
    ''' <summary>
    ''' Tries the simulator again while it is not connected, so ASE connects once it is started.
    ''' The link polls through Windows Forms timers, which tick only on the UI thread: the connection
    ''' is made there (through the main window, or the splash while it is not up yet), and the Open
    ''' message is received at once so that the FSX poll starts.
    ''' </summary>
    Public Shared Sub Attempt_SimConnect_Connection()
        If ASA_SimEvents.mConnect Is Nothing Or ASA_Data.FS_Connected Then Exit Sub
        Dim ui As Form = If(ASA_Data.mMainUI IsNot Nothing AndAlso ASA_Data.mMainUI.IsHandleCreated, ASA_Data.mMainUI, ASA_Data.mSplash)
        Try
            If ui IsNot Nothing AndAlso ui.InvokeRequired Then
                ui.Invoke(New MethodInvoker(AddressOf Attempt_SimConnect_Connection))
                Exit Sub
            End If
            ASA_SimEvents.mConnect.FSConnect(Not ASA_Data.bASASwitchtoGlobal, False, True, ASA_Data.ForceSimConnectSP1Mode)
            ASA_SimEvents.mConnect.MaualReceive()
        Catch ex As Exception
            DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Simulator connection attempt failed: " & ex.Message, "ASA_SimConnectionLog.txt", False, True)
        End Try
    End Sub

    ''' <summary>
    ''' The stations around the aircraft, within the scan range, and the closest one.
    ''' </summary>
    Public Shared Sub Update_ClosestStation()
        If ASA_Data.FS_Connected = False Then Exit Sub
        Dim scan As WorldData.Station.ClosestStationStruct = WorldData.Station.ScanClosestStations(CSng(ASA_Data.FS_Latitude), CSng(ASA_Data.FS_Longitude), ASA_Data.ForcedScanRange)
        If scan.Closest.ICAOID IsNot Nothing Then WorldData.Station.ClosestStations = scan
    End Sub
End Class

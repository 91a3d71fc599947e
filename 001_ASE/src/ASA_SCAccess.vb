''' <summary>
''' The queue of requests to the simulator, filled by the weather output, virtual stations, effects
''' and sim events, and the direct wind and visibility control values set by ASA_Smoothing.
''' </summary>
Public Class ASA_SCAccess
    Public Enum Qtypes
        WriteWx
        SetModeGlobal
        SetModeCustom
        CreateStation
        SendRotation
        SendThermal
        DeleteStation
    End Enum

    Public Structure SCQueueStruct
        Dim QType As Qtypes
        Dim WxData As WorldData.Weather.WeatherType
        Dim WriteGlobal As Boolean
        Dim DisableWindsAloft As Boolean
        Dim ICAOCloseToEye As Boolean
        Dim StringData1 As String
        Dim StringData2 As String
        Dim IntData1 As Integer
        Dim IntData2 As Integer
        Dim IntData3 As Integer
        Dim IntData4 As Integer
        Dim SingleData1 As Single
        Dim SingleData2 As Single
        Dim SingleData3 As Single
        Dim SingleData4 As Single
    End Structure

    Public Shared EnableDWC As Boolean = False
    Public Shared DWC_Dir As Integer
    Public Shared DWC_Speed As Integer
    Public Shared EnableDVC As Boolean = False
    Public Shared DVC_Vis As Single

    Private Shared SCQueue As New List(Of SCQueueStruct)
    Private Shared SentDWC As String = Nothing
    Private Shared SentDVC As Single = -1

    ''' <summary>
    ''' AtEnd False puts the item in front of the waiting ones.
    ''' </summary>
    Public Shared Sub Add_To_Queue(ByVal item As SCQueueStruct, ByVal AtEnd As Boolean)
        SyncLock SCQueue
            If AtEnd Then SCQueue.Add(item) Else SCQueue.Insert(0, item)
        End SyncLock
    End Sub

    ''' <summary>
    ''' One pass of the queue thread (scq): while the simulator is connected, every waiting item goes
    ''' to it through Sim_Main in order, then the direct wind and visibility values when they changed.
    ''' </summary>
    Public Shared Sub Process_Queue()
        Dim sim As ZalnoBex.Sim_Main = ASA_SimEvents.mConnect
        If sim Is Nothing OrElse ASA_Data.FS_Connected = False Then Exit Sub
        Dim items() As SCQueueStruct
        SyncLock SCQueue
            items = SCQueue.ToArray()
            SCQueue.Clear()
        End SyncLock
        For Each q As SCQueueStruct In items
            Try
                Select Case q.QType
                    Case Qtypes.WriteWx
                        sim.SendWeatherToFS(q.WxData, q.IntData1, q.IntData3, q.WriteGlobal, q.DisableWindsAloft, q.ICAOCloseToEye, q.StringData1, q.IntData4, q.IntData2, q.SingleData1, False, q.IntData4, q.SingleData2)
                    Case Qtypes.SetModeGlobal
                        sim.SetModeGlobal()
                    Case Qtypes.SetModeCustom
                        sim.SetModeCustom()
                    Case Qtypes.CreateStation, Qtypes.DeleteStation
                        ' IntData2 and IntData1 point back at the station in IndexedStationData.
                        If q.QType = Qtypes.CreateStation Then sim.CreateStation(q.StringData1, q.StringData2, q.SingleData1, q.SingleData2, q.SingleData3) Else sim.DeleteStation(q.StringData1)
                        WorldData.Station.IndexedStationData(q.IntData2).StationData(q.IntData1).Generated = (q.QType = Qtypes.CreateStation)
                    Case Qtypes.SendRotation
                        sim.SendRotation(q.SingleData1)
                    Case Qtypes.SendThermal
                        sim.SendThermaltoFS(q.IntData1, q.IntData2, q.IntData3, q.SingleData1, q.SingleData2, q.SingleData3, q.SingleData4)
                End Select
            Catch ex As Exception
                DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Sim queue item " & q.QType.ToString & " not sent: " & ex.Message, "ASE_Log.txt", False, True)
            End Try
        Next
        ' FSX takes the wind as client data for its gauge, FS9 through FSUIPC with the visibility.
        If EnableDWC AndAlso SentDWC <> DWC_Dir & "/" & DWC_Speed Then
            SentDWC = DWC_Dir & "/" & DWC_Speed
            If ASA_Data.fsVersion = "FSX" Then sim.SendDWCData(DWC_Dir, DWC_Speed) Else sim.SendDWC(DWC_Dir, DWC_Speed)
        End If
        If EnableDVC AndAlso ASA_Data.fsVersion = "FS9" AndAlso SentDVC <> DVC_Vis Then
            SentDVC = DVC_Vis
            sim.SendDVC(DVC_Vis)
        End If
    End Sub
End Class

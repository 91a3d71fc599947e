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

    ''' <summary>
    ''' AtEnd False puts the item in front of the waiting ones.
    ''' </summary>
    Public Shared Sub Add_To_Queue(ByVal item As SCQueueStruct, ByVal AtEnd As Boolean)
        SyncLock SCQueue
            If AtEnd Then SCQueue.Add(item) Else SCQueue.Insert(0, item)
        End SyncLock
    End Sub
End Class

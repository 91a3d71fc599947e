' Sends an aircraft's station weights and zero fuel weight to the simulator. WriteData totals the
' stations, queues one write per station and one for the total, then sends the batch with a single
' FSUIPC_Process.
Imports CalleLor.FSUIPC_Structs
Public Class FSUIPC_Write_Payload

    Friend Sub WriteData(ByVal stationArray As Double(), ByVal numStations As Integer, ByVal emptyWeight As Double)
        Dim payload As Double = 0
        Dim dwResult As Integer
        ' numStations must not exceed the array length, or indexing throws. With 0, nothing is
        ' summed and the ZFW equals emptyWeight.
        For i As Integer = 0 To numStations - 1
            payload += stationArray(i)
        Next
        PopMainAircraftStations(numStations, stationArray)
        PopCurrZFW(emptyWeight + payload)
        ' The results of the queued writes are not checked; only this process call reaches the
        ' error handler.
        If Not FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult) Then
            FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Write_Payload:  WriteData")
        End If
    End Sub
    Public Sub RefreshPayloadData(ByVal stationArray As Double(), ByVal numStations As Integer, ByVal emptyWeight As Double)
        WriteData(stationArray, numStations, emptyWeight)
    End Sub
    Private Function requestNumStations() As Double
    End Function

    Private Sub PopCurrLoadedWeight(ByVal LoadedWeight As Double)
    End Sub
    Private Sub PopCurrMass(ByVal Mass As Double)
    End Sub
    ''' <summary>
    ''' Queues the zero fuel weight, lbs * 256 at &amp;H3BFC.
    ''' </summary>
    Private Sub PopCurrZFW(ByVal ZFW As Double)
        Dim token, dwResult As Integer
        ' For example, 1000.5 lbs gives 256128; CInt rounds any fraction left after scaling.
        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&H3BFC, CInt(ZFW * 256), token, dwResult)
    End Sub

    ''' <summary>
    ''' Queues each station's weight in lbs, the first Double of its 48-byte record from &amp;H1400.
    ''' </summary>
    Private Sub PopMainAircraftStations(ByVal numStations As Integer, ByVal stationArray As Double())
        Dim token, dwResult As Integer
        For i As Integer = 0 To numStations - 1
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&H1400 + i * 48, stationArray(i), token, dwResult)
        Next
    End Sub
End Class

Imports CalleLor.FSUIPC_Structs
Public Class FSUIPC_Write_Payload

    ''' <summary>
    ''' Friend, so only code in this assembly can call WriteData; RefreshPayloadData is the Public
    ''' entry with the same three arguments.
    ''' </summary>
    Friend Sub WriteData(ByVal stationArray As Double(), ByVal numStations As Integer, ByVal emptyWeight As Double)
    End Sub
    Public Sub RefreshPayloadData(ByVal stationArray As Double(), ByVal numStations As Integer, ByVal emptyWeight As Double)
    End Sub
    Private Function requestNumStations() As Double
    End Function

    Private Sub PopCurrLoadedWeight(ByVal LoadedWeight As Double)
    End Sub
    Private Sub PopCurrMass(ByVal Mass As Double)
    End Sub
    Private Sub PopCurrZFW(ByVal ZFW As Double)
    End Sub

    Private Sub PopMainAircraftStations(ByVal numStations As Integer, ByVal stationArray As Double())
    End Sub
End Class

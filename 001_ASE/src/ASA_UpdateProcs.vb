''' <summary>
''' Run by Main_UI's background loop every 10 seconds once the engine is started.
''' </summary>
Public Class ASA_UpdateProcs
    Public Shared Sub Attempt_SimConnect_Connection()
    End Sub

    Public Shared Sub Update_ClosestStation()
    End Sub
End Class

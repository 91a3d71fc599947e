''' <summary>
''' Snapshots of the simulator's weather graphics files (captures) and their weather influence.
''' </summary>
Public Class ASA_Graphics_Capture
    ''' <summary>
    ''' Category and name given to the next capture taken without asking (extended integration).
    ''' </summary>
    Public Shared mSilentCategory As String = Nothing
    Public Shared mSilentName As String = Nothing

    Public Shared Sub CreateNewFileList()
    End Sub

    Public Shared Sub CreateNewWxInfList()
    End Sub

    Public Shared Sub CreateCaptureConfig()
    End Sub

    Public Shared Function GetWxInfList() As String()
        Return Nothing
    End Function

    Public Shared Sub CaptureCurrentFSFiles()
    End Sub

    Public Shared Sub CaptureTimerCode()
    End Sub

    Public Shared Sub InstallCapture(ByVal CaptureName As String)
    End Sub

    Public Shared Sub GetScreenshot(ByVal CaptureName As String)
    End Sub

    Public Shared Function SetWeatherInfluence(ByVal CaptureName As String) As String
        Return Nothing
    End Function

    Public Shared Function DeleteCapture(ByVal CaptureName As String, ByVal CapturePath As String) As Boolean
        Return False
    End Function

    Public Shared Sub InstallFSXDisableHazeLayerTexture()
    End Sub

    Public Shared Sub RestoreFSXDisableHazeLayerTexture()
    End Sub
End Class

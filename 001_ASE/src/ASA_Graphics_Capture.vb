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

    ''' <summary>
    ''' The simulator's haze layer texture, in its Texture folder. While the disable-haze texture (a
    ''' fully transparent one) is installed, the user's own is kept in the Snapshot folder.
    ''' </summary>
    Public Shared HazeTexture As String = "haze.bmp"

    Public Shared Sub InstallFSXDisableHazeLayerTexture()
        Dim tex As String = FSXPath & "Texture\" & HazeTexture
        Dim kept As String = ASAAppData & "\Snapshot\" & HazeTexture
        IO.Directory.CreateDirectory(ASAAppData & "\Snapshot")
        IO.Directory.CreateDirectory(FSXPath & "Texture")
        If IO.File.Exists(tex) And Not IO.File.Exists(kept) Then IO.File.Copy(tex, kept)
        Using b As New Bitmap(64, 64), ms As New IO.MemoryStream
            b.Save(ms, Imaging.ImageFormat.Bmp)
            IO.File.WriteAllBytes(tex, ms.ToArray())
        End Using
        LogMessage(ASAAppData, "Disable-haze texture installed: " & tex, "ASE_Log.txt", True, True)
    End Sub

    Public Shared Sub RestoreFSXDisableHazeLayerTexture()
        Dim kept As String = ASAAppData & "\Snapshot\" & HazeTexture
        If IO.File.Exists(kept) Then
            IO.File.Copy(kept, FSXPath & "Texture\" & HazeTexture, True)
            IO.File.Delete(kept)
            LogMessage(ASAAppData, "Original haze texture restored", "ASE_Log.txt", True, True)
        End If
    End Sub
End Class

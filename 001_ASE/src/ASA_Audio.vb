Imports PeldaTo.DraroFen_Logging
Imports System.IO

Public Class ASA_Audio

    Private Declare Function PlaySound Lib "winmm.dll" (ByVal fileName As String, ByVal hmod As IntPtr, ByVal flags As PlaySoundFlags) As Integer

    <Flags()> _
    Public Enum PlaySoundFlags As Int32
        SND_SYNC = 0
        SND_ASYNC = 1
        SND_FILENAME = &H20000
        SND_RESOURCE = &H40004
    End Enum

    ''' <summary>
    ''' Plays the wave file without waiting for playback to end (SoundPlayer.Play, as winmm's
    ''' SND_ASYNC Or SND_FILENAME did). A missing file is logged to ASE_Log.txt instead of throwing.
    ''' </summary>
    Public Shared Sub Play(ByVal fileName As String)
        Try
            If File.Exists(fileName) Then
                Call New System.Media.SoundPlayer(fileName).Play()
            Else
                LogMessage(ASA_Data.ASAAppData, fileName & " could not be found.  Please check the location and confirm that the file exists.", "ASE_Log.txt", True, True)
            End If
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "Failed to play " & fileName & ": " & ex.Message, "Error_Log.txt", False, True)
        End Try
    End Sub
End Class

''' <summary>
''' The worker thread procedures that ASA_Engine.StartThreads starts and CleanUp ends.
''' </summary>
Partial Public Class ASA_Engine

    Public Shared Sub Start_MainWxEngineThread()
        wxt = New Threading.Thread(AddressOf MainWxEngine_Code)
        wxt.Start()
    End Sub

    Private Shared Sub MainWxEngine_Code()
    End Sub

    ''' <summary>
    ''' The simulator queue thread (scq): sends ASA_SCAccess's queue to the simulator.
    ''' </summary>
    Public Shared Sub ThreadCode()
    End Sub

    Public Shared Sub Start_DownloadThread()
        dlt = New Threading.Thread(AddressOf ASA_WxDownload.DownloadThreadCode)
        dlt.IsBackground = True
        dlt.Start()
    End Sub

    Public Shared Sub Start_SynRandThread()
    End Sub

    Public Shared Sub Start_VoiceThread()
    End Sub

    Public Shared Sub Start_StationGenThread()
    End Sub

    Public Shared Sub Start_WakeTrailSampleThread()
    End Sub

    Public Shared Sub Start_ImageProcThread()
    End Sub

    ''' <summary>
    ''' The weather as text for the radar gauge.
    ''' </summary>
    Public Shared Function DecodedTextString(ByVal inwx As WorldData.Weather.WeatherType) As String
        Return inwx.SourceStrings.METAR
    End Function
End Class

''' <summary>
''' The map screen (index 2). Least form: the members its callers use; the map itself is still to
''' be written.
''' </summary>
Public Class Map_Control

    Public Sub LoadWeather()
    End Sub

    Public Sub WeatherMap_UI_Loadit(ByVal noseek As Boolean)
    End Sub

    Public Sub Go_ID()
    End Sub

    Public Sub Refresh_Map()
    End Sub

End Class

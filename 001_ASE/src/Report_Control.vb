''' <summary>
''' The reports screen (index 1). Least form: the members its callers use; the report itself is
''' still to be written.
''' </summary>
Public Class Report_Control

    Public Sub WeatherReport_UI_Load()
    End Sub

End Class

Partial Public Class Wx_Config_Control

    ''' <summary>
    ''' Shows wind layer index in the wind labels and selects it in cbo_WindAlt.
    ''' </summary>
    Private Sub SelectWindLayers(ByVal index As Integer)
        cbo_WindAlt.SelectedIndex = index
        lbl_WindDir.Text = returnWindDir(currWeatherData.Layers(index).DirectionT)
        lbl_WindSpd.Text = returnWindSpeed(currWeatherData.Layers(index).SpeedKT)
        lbl_WindTemp.Text = currWeatherData.Layers(index).Temperature.ToString("0")
        lbl_WindDew.Text = currWeatherData.Layers(index).Dewpoint.ToString("0")
        lbl_WindTurb.Text = getTurb(currWeatherData.Layers(index).Turbulence)
        lbl_WindShear.Text = getShear(currWeatherData.Layers(index).Shear)
    End Sub

    Private Sub ClearWindControls()
        cbo_WindAlt.Items.Clear()
        lbl_WindDir.Text = ""
        lbl_WindSpd.Text = ""
        lbl_WindTemp.Text = ""
        lbl_WindDew.Text = ""
        lbl_WindTurb.Text = ""
        lbl_WindShear.Text = ""
        If Not currWeatherData.Layers Is Nothing Then
            currWeatherData.Layers = Nothing
        End If
    End Sub

    Private Sub configureWindButtons()
        ' Edit reads the selected layer, so it is enabled only while any layer is listed.
        btn_EditWindLayer.Enabled = (cbo_WindAlt.Items.Count > 0)
    End Sub

    ' Names of the turbulence, shear and icing values, in the order the layer dialogs list them.
    Private ReadOnly TurbulenceNames() As String = {"None", "Occasional", "Light", "Moderate", "Severe"}
    Private ReadOnly ShearNames() As String = {"Gradual", "Moderate", "Severe", "Instantaneous"}
    Private ReadOnly IcingNames() As String = {"None", "Trace", "Light", "Medium", "Severe"}

    Private Function getTurb(ByVal value As Byte) As String
        If value < TurbulenceNames.Length Then Return TurbulenceNames(value)
        Return TurbulenceNames(0)
    End Function

    Private Function getShear(ByVal value As Byte) As String
        If value < ShearNames.Length Then Return ShearNames(value)
        Return ShearNames(0)
    End Function

    Private Function returnTurbulence(ByVal value As String) As Byte
        Return CByte(Math.Max(0, Array.IndexOf(TurbulenceNames, value)))
    End Function

    Private Function returnShear(ByVal value As String) As Byte
        Return CByte(Math.Max(0, Array.IndexOf(ShearNames, value)))
    End Function

    Private Function returnIcingRate(ByVal value As String) As Byte
        Return CByte(Math.Max(0, Array.IndexOf(IcingNames, value)))
    End Function

    ''' <summary>
    ''' The METAR wind direction: three digits, 50 gives "050".
    ''' </summary>
    Private Function returnWindDir(ByVal value As Integer) As String
        Return value.ToString("000")
    End Function

    ''' <summary>
    ''' The METAR wind speed: two digits and KT, 7 gives "07KT".
    ''' </summary>
    Private Function returnWindSpeed(ByVal value As Integer) As String
        Return value.ToString("00") & "KT"
    End Function

    ' Least form below: the members its callers use, still to be written.
    Private Sub InsertWindItems(ByVal windLayerArray() As String, ByVal index As Integer)
    End Sub

    Private Sub updateMetarString()
    End Sub

End Class

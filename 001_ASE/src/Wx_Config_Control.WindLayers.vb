Partial Public Class Wx_Config_Control

    ''' <summary>
    ''' Shows wind layer index in the wind labels and selects it in cbo_WindAlt.
    ''' </summary>
    Private Sub SelectWindLayers(ByVal index As Integer)
        ' As for the clouds, the flag stops the SelectedIndexChanged handler from running this again.
        bWindSelectChanged = True
        cbo_WindAlt.SelectedIndex = index
        lbl_WindDir.Text = returnWindDir(currWeatherData.Layers(index).DirectionT)
        lbl_WindSpd.Text = returnWindSpeed(currWeatherData.Layers(index).SpeedKT)
        lbl_WindTemp.Text = currWeatherData.Layers(index).Temperature.ToString("0")
        lbl_WindDew.Text = currWeatherData.Layers(index).Dewpoint.ToString("0")
        lbl_WindTurb.Text = getTurb(currWeatherData.Layers(index).Turbulence)
        lbl_WindShear.Text = getShear(currWeatherData.Layers(index).Shear)
        bWindSelectChanged = False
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
    ''' The METAR wind speed: two digits, 7 gives "07"; updateMetarString adds the KT, so the
    ''' label holds a number the wind layer dialog takes back.
    ''' </summary>
    Private Function returnWindSpeed(ByVal value As Integer) As String
        Return value.ToString("00")
    End Function

    Dim bWindSelectChanged As Boolean

    ''' <summary>
    ''' Puts a new layer at index in cbo_WindAlt and in currWeatherData.Layers; the layers from
    ''' index on move up one, so the combo index stays the Layers index.
    ''' </summary>
    Private Sub InsertWindItems(ByVal windLayerArray() As String, ByVal index As Integer)
        Dim Layers(UBound(currWeatherData.Layers) + 1) As WorldData.Weather.LayerType
        Dim x As Integer

        For x = 0 To UBound(Layers)
            If x < index Then
                Layers(x) = currWeatherData.Layers(x)
            ElseIf x > index Then
                Layers(x) = currWeatherData.Layers(x - 1)
            End If
        Next x
        currWeatherData.Layers = Layers
        cbo_WindAlt.Items.Insert(index, windLayerArray(0))
        ' editWindLayer fills the new layer from the array, with the defaults addWindItems uses.
        editWindLayer(windLayerArray, index)
    End Sub

    Private Sub editWindLayer(ByVal windLayerArray() As String, ByVal Index As Integer)

        'Wind layer altitude; the surface layer keeps its name
        If (windLayerArray(0) IsNot Nothing) And (windLayerArray(0) <> "") And (windLayerArray(0) <> "Surface") Then
            cbo_WindAlt.Items(Index) = windLayerArray(0)
            currWeatherData.Layers(Index).AltitudeFT = CLng(windLayerArray(0))
        Else
            cbo_WindAlt.Items(Index) = "Surface"
            currWeatherData.Layers(Index).AltitudeFT = 1500
        End If

        'Direction, speed, temperature, dewpoint, turbulence, shear
        If (windLayerArray(1) IsNot Nothing) And (windLayerArray(1) <> "") Then
            currWeatherData.Layers(Index).DirectionT = CInt(windLayerArray(1))
        Else
            currWeatherData.Layers(Index).DirectionT = 0
        End If

        If (windLayerArray(2) IsNot Nothing) And (windLayerArray(2) <> "") Then
            currWeatherData.Layers(Index).SpeedKT = CInt(windLayerArray(2))
        Else
            currWeatherData.Layers(Index).SpeedKT = 0
        End If

        If (windLayerArray(3) IsNot Nothing) And (windLayerArray(3) <> "") Then
            currWeatherData.Layers(Index).Temperature = CSng(windLayerArray(3))
        Else
            currWeatherData.Layers(Index).Temperature = 0
        End If

        If (windLayerArray(4) IsNot Nothing) And (windLayerArray(4) <> "") Then
            currWeatherData.Layers(Index).Dewpoint = CSng(windLayerArray(4))
        Else
            currWeatherData.Layers(Index).Dewpoint = 0
        End If

        If (windLayerArray(5) IsNot Nothing) And (windLayerArray(5) <> "") Then
            currWeatherData.Layers(Index).Turbulence = returnTurbulence(windLayerArray(5))
        Else
            currWeatherData.Layers(Index).Turbulence = returnTurbulence("None")
        End If

        If (windLayerArray(6) IsNot Nothing) And (windLayerArray(6) <> "") Then
            currWeatherData.Layers(Index).Shear = returnShear(windLayerArray(6))
        Else
            currWeatherData.Layers(Index).Shear = returnShear("Gradual")
        End If

    End Sub

    Private Sub cbo_WindAlt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_WindAlt.SelectedIndexChanged
        ' SelectWindLayers sets SelectedIndex itself; the flag stops that nested call.
        If bWindSelectChanged Or cbo_WindAlt.SelectedIndex < 0 Then Return
        SelectWindLayers(cbo_WindAlt.SelectedIndex)
    End Sub

    Private Sub btn_AddWindLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddWindLayer.Click
        Dim NewWindLayer As New NewWindLayer
        Dim TempArray(6) As String
        Dim valueString As String = ""

        ' The last entry is the highest layer; it is passed to the dialog.
        If cbo_WindAlt.Items.Count > 0 Then
            valueString = CStr(cbo_WindAlt.Items(cbo_WindAlt.Items.Count - 1))
        End If

        NewWindLayer.initializeArray(TempArray, valueString, ASA_Data.autoScaleSize)
        NewWindLayer.ShowDialog()

        If NewWindLayer.DialogResult = Windows.Forms.DialogResult.OK Then
            If Not TempArray Is Nothing Then
                SelectWindLayers(addNewWindLayer(TempArray))
            End If

            updateMetarString()

            configureWindButtons()
        End If

        NewWindLayer.Dispose()
    End Sub

    Private Sub btn_EditWindLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EditWindLayer.Click
        Dim NewWindLayer As New NewWindLayer
        Dim TempArray(6) As String
        Dim IndexToEdit As Integer

        IndexToEdit = cbo_WindAlt.SelectedIndex
        ' The order addWindItems and ParseWindLayers use: alt, dir, spd, temp, dew, turb, shear.
        TempArray(0) = CStr(cbo_WindAlt.Items(IndexToEdit))
        TempArray(1) = lbl_WindDir.Text
        TempArray(2) = lbl_WindSpd.Text
        TempArray(3) = lbl_WindTemp.Text
        TempArray(4) = lbl_WindDew.Text
        TempArray(5) = lbl_WindTurb.Text
        TempArray(6) = lbl_WindShear.Text

        NewWindLayer.initializeArray(TempArray, TempArray(0), ASA_Data.autoScaleSize)
        NewWindLayer.ShowDialog()

        If NewWindLayer.DialogResult = Windows.Forms.DialogResult.OK Then
            If Not TempArray Is Nothing Then
                editWindLayer(TempArray, IndexToEdit)
                SelectWindLayers(IndexToEdit)
            End If

            updateMetarString()
        End If

        NewWindLayer.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the METAR text from the controls and the layers: station, day and time, surface wind,
    ''' visibility, precipitation, obscuration, clouds, temperature/dewpoint and altimeter. It is
    ''' shown in txt_METAR_String and kept in METAR_String, which Apply and Save use.
    ''' </summary>
    Private Sub updateMetarString()
        Dim sb As New System.Text.StringBuilder
        Dim x As Integer
        Dim vis As Double

        METAR_DateTime = cbo_Date.Text & txt_Time.Text
        If currWeatherData.Layers IsNot Nothing Then
            METAR_Wind = returnWindDir(currWeatherData.Layers(0).DirectionT) & returnWindSpeed(currWeatherData.Layers(0).SpeedKT)
            METAR_Temp = currWeatherData.Layers(0).Temperature.ToString("0")
            METAR_Dewpoint = currWeatherData.Layers(0).Dewpoint.ToString("0")
        End If
        METAR_Visibility = PutVisInSelectedUnits(txt_VisRange.Text.Trim())
        METAR_Pressure = PutPressInSelectedUnits(txt_Altimeter.Text.Trim())
        METAR_Precipitation = cbo_PrecipType.Text
        METAR_PrecipStrength = cbo_PrecipStrength.Text

        sb.Append(WxConfigCurrStation & " " & METAR_DateTime & "Z " & METAR_Wind & "KT ")
        ' Whole miles, or quarters below one mile.
        vis = Val(METAR_Visibility)
        If vis >= 1 Or vis <= 0 Then
            sb.Append(CInt(vis).ToString & "SM ")
        Else
            sb.Append(Math.Max(1, CInt(vis * 4)).ToString & "/4SM ")
        End If
        If METAR_Precipitation <> "" And METAR_Precipitation <> "None" Then
            sb.Append(getPrecipStrength(METAR_PrecipStrength) & getPrecipType(METAR_Precipitation) & " ")
        End If
        If METAR_Obscuration <> "" Then sb.Append(METAR_Obscuration & " ")
        If currWeatherData.Clouds Is Nothing Then
            sb.Append("CLR ")
        Else
            For x = 0 To UBound(currWeatherData.Clouds)
                If currWeatherData.Clouds(x).Coverage > 0 Then
                    sb.Append(getCloudCover(currWeatherData.Clouds(x).Coverage).ToUpper & (currWeatherData.Clouds(x).BaseAltitudeFT \ 100).ToString("000"))
                    If currWeatherData.Clouds(x).TypeCloud = Weather.CloudType.CloudFeature.Cumulonimbus Then sb.Append("CB")
                    sb.Append(" ")
                End If
            Next x
        End If
        sb.Append(MetarTemp(METAR_Temp) & "/" & MetarTemp(METAR_Dewpoint) & " ")
        ' METAR_Pressure holds millibars; the altimeter group follows the selected unit.
        If cb_pressunits.SelectedIndex = 1 Then
            sb.Append("Q" & CInt(Val(METAR_Pressure)).ToString("0000"))
        Else
            sb.Append("A" & CInt(AvMath.Conversion.MillibarsToInches(Val(METAR_Pressure)) * 100).ToString("0000"))
        End If

        METAR_String = sb.ToString
        txt_METAR_String.Text = METAR_String
        btn_CancelMetar.Enabled = False
    End Sub

    ''' <summary>
    ''' A METAR temperature: two digits, M before a value below zero, -5 gives "M05".
    ''' </summary>
    Private Function MetarTemp(ByVal value As String) As String
        Dim t As Integer = CInt(Val(value))
        If t < 0 Then Return "M" & (-t).ToString("00")
        Return t.ToString("00")
    End Function

End Class

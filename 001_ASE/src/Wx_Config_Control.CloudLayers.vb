Partial Public Class Wx_Config_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Cloud base altitudes, one item for each element of currWeatherData.Clouds at the same index.
    ''' The labels below show the selected layer, and the edit button reads them back as its input.
    ''' </summary>
    Friend WithEvents cbo_CloudAlt As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_CloudIcing As System.Windows.Forms.Label
    Friend WithEvents lbl_CloudShear As System.Windows.Forms.Label
    Friend WithEvents lbl_CloudTurb As System.Windows.Forms.Label
    Friend WithEvents lbl_CloudType As System.Windows.Forms.Label
    Friend WithEvents lbl_CloudCoverage As System.Windows.Forms.Label
    Friend WithEvents lbl_CloudThickness As System.Windows.Forms.Label

    ''' <summary>
    ''' Precipitation strength text chosen by PopBaseWeather, or "None" when there is no
    ''' precipitation.
    ''' </summary>
    Dim METAR_PrecipStrength As String
    ''' <summary>
    ''' Precipitation type text from getPrecipType. PopBaseWeather compares it with "None" to decide
    ''' whether a strength is looked up at all.
    ''' </summary>
    Dim METAR_Precipitation As String

    ''' <summary>
    ''' True only while selectCloudLayers sets cbo_CloudAlt.SelectedIndex, so the
    ''' SelectedIndexChanged handler ignores the event that this raises.
    ''' </summary>
    Dim bCloudSelectChanged As Boolean

    'Set Weather Display
    Private Sub PopBaseWeather()
        'Date and time 
        Dim x As Integer
        Dim metarsplit() As String
        Dim strDate As String = ""
        Dim strTime As String = ""
        Dim strWindvel As String
        Dim strWindDir As String

        Dim strPrecipStrength As String
        Dim strPrecipType As String

        ' Returns before any control is touched when there is no layer data, since the wind,
        ' temperature and dewpoint steps below read Layers(0).
        If currWeatherData.Layers Is Nothing Then Return


        ' The METAR is split on whitespace and its second token holds the day and the time. For
        ' "KXXX 121651Z ..." strDate is "12" and strTime is "1651", joined as METAR_DateTime
        ' "121651". The day is then selected in cbo_Date by exact string match, and no match
        ' leaves the selection unchanged.
        If currWeatherData.SourceStrings.METAR.Length > 3 Then
            metarsplit = currWeatherData.SourceStrings.METAR.Split
            strDate = Mid(metarsplit(1), 1, 2)
            strTime = Mid(metarsplit(1), 3, 4)
            METAR_DateTime = strDate & strTime
            txt_Time.Text = strTime

            For x = 0 To cbo_Date.Items.Count - 1
                If cbo_Date.Items.Item(x) = strDate Then
                    cbo_Date.SelectedIndex = x
                    Exit For
                End If
            Next x
        End If

        ' Only these four obscuration codes are kept. When several appear, the last one in the
        ' list wins, and other codes leave METAR_Obscuration as it was.
        If currWeatherData.SourceStrings.METAR_Conditions IsNot Nothing Then
            For x = 0 To currWeatherData.SourceStrings.METAR_Conditions.Length - 1
                Select Case currWeatherData.SourceStrings.METAR_Conditions(x)
                    Case "FG"

                        METAR_Obscuration = "FG"
                    Case "BR"

                        METAR_Obscuration = "BR"
                    Case "FU"

                        METAR_Obscuration = "FU"
                    Case "VA"

                        METAR_Obscuration = "VA"

                End Select

            Next x
        End If


        ' Item 0 of the wind list is labelled "Surface" and stands for Layers(0). popRwWindLayers
        ' and addNewWindLayer rely on this by starting their loops at 1.
        cbo_WindAlt.Items.Add("Surface")

        ' The surface layer's values both fill the labels and become the METAR_* strings. The "0"
        ' format rounds temperature and dewpoint to whole degrees, e.g. 14.6 becomes "15".
        strWindvel = returnWindSpeed(currWeatherData.Layers(0).SpeedKT)
        strWindDir = returnWindDir(currWeatherData.Layers(0).DirectionT)

        lbl_WindDir.Text = strWindDir
        lbl_WindSpd.Text = strWindvel
        METAR_Wind = strWindDir & strWindvel
        METAR_Temp = currWeatherData.Layers(0).Temperature.ToString("0")
        lbl_WindTemp.Text = METAR_Temp
        METAR_Dewpoint = currWeatherData.Layers(0).Dewpoint.ToString("0")
        lbl_WindDew.Text = METAR_Dewpoint

        lbl_WindTurb.Text = getTurb(currWeatherData.Layers(0).Turbulence)
        lbl_WindShear.Text = getShear(currWeatherData.Layers(0).Shear)


        strPrecipType = getPrecipType(currWeatherData.PrecipType)
        METAR_Precipitation = strPrecipType

        ' Type and strength are matched against the combo items ignoring case, and an unmatched
        ' value leaves the current selection in place.
        For x = 0 To cbo_PrecipType.Items.Count - 1
            If LCase(cbo_PrecipType.Items(x)) = LCase(strPrecipType) Then
                cbo_PrecipType.SelectedIndex = x
                Exit For
            End If
        Next x

        ' When the type is "None", no rate lookup is done and the strength falls back to the first
        ' combo item.
        If METAR_Precipitation <> "None" Then

            strPrecipStrength = getPrecipStrength(currWeatherData.PrecipRate)
            METAR_PrecipStrength = strPrecipStrength

            For x = 0 To cbo_PrecipStrength.Items.Count - 1
                If LCase(cbo_PrecipStrength.Items(x)) = LCase(strPrecipStrength) Then
                    cbo_PrecipStrength.SelectedIndex = x
                    Exit For
                End If
            Next x
        Else

            METAR_PrecipStrength = "None"
            cbo_PrecipStrength.SelectedIndex = 0
        End If


        ' CInt rounds to the nearest whole number, with halves going to the even value, so 2.5
        ' statute miles shows as 2 and 3.5 shows as 4.
        METAR_Visibility = CInt(currWeatherData.VisibilitySM)
        txt_VisRange.Text = METAR_Visibility

        METAR_Pressure = CInt(currWeatherData.AltimeterQNH)

        ' With index 0 selected, the rounded METAR_Pressure is passed through MillibarsToInches
        ' and shown to two decimals; otherwise the rounded value is shown unchanged.
        If cb_pressunits.SelectedIndex = 0 Then 'millibars
            txt_Altimeter.Text = AvMath.Conversion.MillibarsToInches(CSng(Val(METAR_Pressure))).ToString("00.00")
        Else 'inches
            txt_Altimeter.Text = METAR_Pressure
        End If

    End Sub

    Private Sub popRwWindLayers()
        Dim x As Integer
        If Not currWeatherData.Layers Is Nothing Then

            ' Starts at 1 because Layers(0) is already listed as "Surface". Each higher layer is
            ' added by its altitude in array order, so list index and Layers index match.
            For x = 1 To UBound(currWeatherData.Layers)
                cbo_WindAlt.Items.Add(currWeatherData.Layers(x).AltitudeFT.ToString)
            Next x


            'Select surface layer
            SelectWindLayers(0)

        End If
    End Sub

    Private Sub popRwCloudLayers()
        Dim x As Integer
        Dim d(6) As String
        ' Parse the array to add to Control

        If Not currWeatherData.Clouds Is Nothing Then

            ' Cloud bases are listed in array order, so list index and Clouds index match before
            ' the first layer is shown.
            For x = 0 To UBound(currWeatherData.Clouds)
                cbo_CloudAlt.Items.Add(currWeatherData.Clouds(x).BaseAltitudeFT)
            Next x

            selectCloudLayers(0)

        End If

    End Sub
    ''' <summary>
    ''' Replaces the whole record with a new instance, so the layers, clouds and source strings of
    ''' the old one are no longer reachable from this control.
    ''' </summary>
    Private Sub ClearCurrWeatherData()
        'Struct instance must be init w mem alloc 
        currWeatherData = New WorldData.Weather.WeatherType
    End Sub

    ''''''''''''''''''''''''''''''''' CLoud settings ''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function addNewCloudLayer(ByVal cloudLayerArray() As String) As Integer
        Dim x As Integer
        Dim boolNewInsert As Boolean
        Dim newInsertIndex As Integer

        ' Finds the first listed base above the new one and inserts before it, which keeps the
        ' list ascending. With bases 3000 and 8000, a new 5000 gets index 1 and 9000 finds no
        ' higher base, so it is appended as index 2. A new 3000 is not less than 3000, so it lands
        ' at index 1, after the existing one.
        For x = 0 To cbo_CloudAlt.Items.Count - 1
            If CInt(cloudLayerArray(0)) < CInt(cbo_CloudAlt.Items(x)) Then 'If we insert a layer, we want to find the subsequent layer

                boolNewInsert = True
                newInsertIndex = x
                Exit For
            End If
        Next

        If boolNewInsert = False Then   'This is NOT an Insert, that assumes that this layer is higher than all others

            addCloudItems(cloudLayerArray)

            Return cbo_CloudAlt.Items.Count - 1
        End If

        ' The returned index is where the new layer now sits, and the add button passes it to
        ' selectCloudLayers.
        InsertCloudItems(cloudLayerArray, newInsertIndex)

        Return newInsertIndex
    End Function

    ''' <summary>
    ''' Appends one layer to both the combo and Clouds, growing the array by one, or creating a
    ''' single element on first use. Blank fields take defaults: base 0, thickness 0, coverage 1
    ''' ("Few"), type Cirrus, and zero turbulence, shear and icing.
    ''' </summary>
    Private Sub addCloudItems(ByVal cloudLayerArray() As String)
        Dim y As Integer

        If currWeatherData.Clouds IsNot Nothing Then

            y = UBound(currWeatherData.Clouds) + 1
        Else
            y = 0
        End If

        ReDim Preserve currWeatherData.Clouds(y)

        ' And evaluates both sides, so the comparison also runs when the element is Nothing.
        ' Visual Basic string comparison treats Nothing as an empty string, so such an element
        ' takes the default branch.
        If (cloudLayerArray(0) IsNot Nothing) And (cloudLayerArray(0) <> "") Then
            cbo_CloudAlt.Items.Add(cloudLayerArray(0))
            currWeatherData.Clouds(y).BaseAltitudeFT = CInt(cloudLayerArray(0))
        Else
            cbo_CloudAlt.Items.Add("0")
            currWeatherData.Clouds(y).BaseAltitudeFT = 0
        End If

        'Cloud Thickness
        If (cloudLayerArray(1) IsNot Nothing) And (cloudLayerArray(1) <> "") Then

            currWeatherData.Clouds(y).ThicknessFT = CInt(cloudLayerArray(1))
        Else
            currWeatherData.Clouds(y).ThicknessFT = 0
        End If

        If (cloudLayerArray(2) IsNot Nothing) And (cloudLayerArray(2) <> "") Then

            currWeatherData.Clouds(y).Turbulence = returnTurbulence(cloudLayerArray(2))
        Else
            currWeatherData.Clouds(y).Turbulence = 0
        End If

        If (cloudLayerArray(3) IsNot Nothing) And (cloudLayerArray(3) <> "") Then

            currWeatherData.Clouds(y).Coverage = returnCloudCover(cloudLayerArray(3))
        Else
            currWeatherData.Clouds(y).Coverage = 1
        End If

        If (cloudLayerArray(4) IsNot Nothing) And (cloudLayerArray(4) <> "") Then

            currWeatherData.Clouds(y).TypeCloud = returnCloudType(cloudLayerArray(4))
        Else
            currWeatherData.Clouds(y).TypeCloud = Weather.CloudType.CloudFeature.Cirrus
        End If

        If (cloudLayerArray(5) IsNot Nothing) And (cloudLayerArray(5) <> "") Then

            currWeatherData.Clouds(y).Shear = returnShear(cloudLayerArray(5))
        Else
            currWeatherData.Clouds(y).Shear = 0
        End If

        If (cloudLayerArray(6) IsNot Nothing) And (cloudLayerArray(6) <> "") Then

            currWeatherData.Clouds(y).IcingRate = returnIcingRate(cloudLayerArray(6))
        Else
            currWeatherData.Clouds(y).IcingRate = 0
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds Clouds in list order after the new base has been inserted into the combo at
    ''' InsertIndex. Each other position copies the old layer whose BaseAltitudeFT equals that
    ''' item's value, so positions shift without index arithmetic. The new position is filled from
    ''' the string array.
    ''' </summary>
    Private Sub InsertCloudItems(ByVal CloudLayerArray() As String, ByVal InsertIndex As Integer)
        Dim x, y As Integer
        Dim Clouds() As WorldData.Weather.CloudType = Nothing


        'Create New Cloud Layer base and Insert 
        If (CloudLayerArray(0) IsNot Nothing) And (CloudLayerArray(0) <> "") Then

            cbo_CloudAlt.Items.Insert(InsertIndex, CloudLayerArray(0))
        Else
            cbo_CloudAlt.Items.Insert(InsertIndex, "0")

        End If

        ' With old bases 3000 and 8000 and a new 5000 at index 1, position 0 copies the 3000
        ' layer, position 1 takes the new fields and position 2 copies the 8000 layer. When two
        ' layers share a base, the first one found in the old array is copied.
        For x = 0 To cbo_CloudAlt.Items.Count - 1
            If x <> InsertIndex Then

                ReDim Preserve Clouds(x)

                For y = 0 To UBound(currWeatherData.Clouds)

                    If CInt(cbo_CloudAlt.Items(x)) = currWeatherData.Clouds(y).BaseAltitudeFT Then
                        Clouds(x).BaseAltitudeFT = currWeatherData.Clouds(y).BaseAltitudeFT
                        Clouds(x).Coverage = currWeatherData.Clouds(y).Coverage
                        Clouds(x).IcingRate = currWeatherData.Clouds(y).IcingRate
                        Clouds(x).Shear = currWeatherData.Clouds(y).Shear
                        Clouds(x).ThicknessFT = currWeatherData.Clouds(y).ThicknessFT
                        Clouds(x).TopShape = currWeatherData.Clouds(y).TopShape
                        Clouds(x).Turbulence = currWeatherData.Clouds(y).Turbulence
                        Clouds(x).TypeCloud = currWeatherData.Clouds(y).TypeCloud
                        Exit For
                    End If
                Next y
            Else
                ReDim Preserve Clouds(x)

                ' These fields are converted without the blank checks used in addCloudItems, so
                ' each element must hold text the converters accept. TopShape is not set here and
                ' keeps its default.
                Clouds(x).BaseAltitudeFT = CInt(CloudLayerArray(0))
                Clouds(x).ThicknessFT = CInt(CloudLayerArray(1))
                Clouds(x).Turbulence = returnTurbulence(CloudLayerArray(2))
                Clouds(x).Coverage = returnCloudCover(CloudLayerArray(3))
                Clouds(x).TypeCloud = returnCloudType(CloudLayerArray(4))

                Clouds(x).Shear = returnShear(CloudLayerArray(5))
                Clouds(x).IcingRate = returnIcingRate(CloudLayerArray(6))
            End If
        Next x

        currWeatherData.Clouds = Nothing
        currWeatherData.Clouds = Clouds
    End Sub

    ''' <summary>
    ''' Overwrites the layer at Index in both the combo and Clouds, using the same blank defaults as
    ''' addCloudItems. The layer keeps its position even when its base altitude changes, so no
    ''' re-sorting takes place.
    ''' </summary>
    Private Sub editCloudLayer(ByVal cloudLayerArray() As String, ByVal Index As Integer)

        'Cloud Base Altitude

        If (cloudLayerArray(0) IsNot Nothing) And (cloudLayerArray(0) <> "") Then
            cbo_CloudAlt.Items(Index) = cloudLayerArray(0)
            currWeatherData.Clouds(Index).BaseAltitudeFT = CInt(cloudLayerArray(0))
        Else
            cbo_CloudAlt.Items(Index) = "0"
            currWeatherData.Clouds(Index).BaseAltitudeFT = 0
        End If

        'Cloud Thickness, turbulence, Coverage Type
        If (cloudLayerArray(1) IsNot Nothing) And (cloudLayerArray(1) <> "") Then

            currWeatherData.Clouds(Index).ThicknessFT = CInt(cloudLayerArray(1))
        Else
            currWeatherData.Clouds(Index).ThicknessFT = 0
        End If

        If (cloudLayerArray(2) IsNot Nothing) And (cloudLayerArray(2) <> "") Then

            currWeatherData.Clouds(Index).Turbulence = returnTurbulence(cloudLayerArray(2))
        Else
            currWeatherData.Clouds(Index).Turbulence = 0
        End If

        If (cloudLayerArray(3) IsNot Nothing) And (cloudLayerArray(3) <> "") Then

            currWeatherData.Clouds(Index).Coverage = returnCloudCover(cloudLayerArray(3))
        Else
            currWeatherData.Clouds(Index).Coverage = 1
        End If

        If (cloudLayerArray(4) IsNot Nothing) And (cloudLayerArray(4) <> "") Then

            currWeatherData.Clouds(Index).TypeCloud = returnCloudType(cloudLayerArray(4))
        Else
            currWeatherData.Clouds(Index).TypeCloud = Weather.CloudType.CloudFeature.Cirrus
        End If

        If (cloudLayerArray(5) IsNot Nothing) And (cloudLayerArray(5) <> "") Then

            currWeatherData.Clouds(Index).Shear = returnShear(cloudLayerArray(5))
        Else
            currWeatherData.Clouds(Index).Shear = 0
        End If

        If (cloudLayerArray(6) IsNot Nothing) And (cloudLayerArray(6) <> "") Then

            currWeatherData.Clouds(Index).IcingRate = returnIcingRate(cloudLayerArray(6))
        Else
            currWeatherData.Clouds(Index).IcingRate = 0
        End If


    End Sub

    ''' <summary>
    ''' Shows one layer's fields as display text. The edit button reads these labels back, so each
    ''' get* here pairs with a return* that turns the text into a code again. Coverage 6 shows
    ''' "Bkn", which returnCloudCover maps to 5 on the next edit.
    ''' </summary>
    Private Sub selectCloudLayers(ByVal index As Integer)
        bCloudSelectChanged = True
        cbo_CloudAlt.SelectedIndex = index
        lbl_CloudThickness.Text = CStr(currWeatherData.Clouds(index).ThicknessFT)
        lbl_CloudTurb.Text = getTurb(currWeatherData.Clouds(index).Turbulence)
        lbl_CloudCoverage.Text = getCloudCover(currWeatherData.Clouds(index).Coverage)
        lbl_CloudType.Text = getCloudType(currWeatherData.Clouds(index).TypeCloud)
        lbl_CloudShear.Text = getShear(currWeatherData.Clouds(index).Shear)
        lbl_CloudIcing.Text = getCloudIcing(currWeatherData.Clouds(index).IcingRate)
        bCloudSelectChanged = False
    End Sub

    ''' <summary>
    ''' Removes one layer from the combo and from Clouds by copying each other element, in order,
    ''' into a new array. When only one item is left, the list and the array are cleared instead.
    ''' </summary>
    Private Sub deleteLayer(ByVal index As Integer)
        Dim Clouds(0) As WorldData.Weather.CloudType
        Dim x As Integer
        Dim y As Integer

        ' Clouds starts with one slot and ReDim Preserve grows it to y. With three layers and
        ' index 1 removed, old elements 0 and 2 become elements 0 and 1.
        If cbo_CloudAlt.Items.Count > 1 Then
            cbo_CloudAlt.Items.RemoveAt(index)
            'Re-Assemble array without the deleted layer
            y = 0
            For x = 0 To UBound(currWeatherData.Clouds)
                If x <> index Then

                    ReDim Preserve Clouds(y)

                    Clouds(y).BaseAltitudeFT = currWeatherData.Clouds(x).BaseAltitudeFT
                    Clouds(y).Coverage = currWeatherData.Clouds(x).Coverage
                    Clouds(y).IcingRate = currWeatherData.Clouds(x).IcingRate
                    Clouds(y).Shear = currWeatherData.Clouds(x).Shear
                    Clouds(y).ThicknessFT = currWeatherData.Clouds(x).ThicknessFT
                    Clouds(y).TopShape = currWeatherData.Clouds(x).TopShape
                    Clouds(y).Turbulence = currWeatherData.Clouds(x).Turbulence
                    Clouds(y).TypeCloud = currWeatherData.Clouds(x).TypeCloud
                    y += 1

                End If
            Next x

            currWeatherData.Clouds = Nothing
            currWeatherData.Clouds = Clouds
            ' The layer below the deleted one is shown. When index 0 is removed, the new first
            ' layer is shown.
            If index > 0 Then
                selectCloudLayers(index - 1)
            Else
                selectCloudLayers(0)
            End If
        Else
            ClearCloudControls()

        End If

    End Sub

    ''' <summary>
    ''' Empties the cloud list, blanks each detail label and sets Clouds to Nothing, so a later
    ''' addCloudItems starts again at element 0.
    ''' </summary>
    Private Sub ClearCloudControls()
        cbo_CloudAlt.Items.Clear()
        lbl_CloudThickness.Text = ""
        lbl_CloudTurb.Text = ""
        lbl_CloudCoverage.Text = ""
        lbl_CloudType.Text = ""
        lbl_CloudShear.Text = ""
        lbl_CloudIcing.Text = ""
        If Not currWeatherData.Clouds Is Nothing Then
            ReDim currWeatherData.Clouds(0)
            currWeatherData.Clouds = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Edit and delete both act on the selected layer, so they are enabled only while the list has
    ''' items.
    ''' </summary>
    Private Sub configureCloudButtons()
        If cbo_CloudAlt.Items.Count > 0 Then
            btn_DeleteCloudLayer.Enabled = True
            btn_EditCloudLayer.Enabled = True
        Else
            btn_DeleteCloudLayer.Enabled = False
            btn_EditCloudLayer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Maps icing codes 0 to 4 to text; any other value shows as "None".
    ''' </summary>
    Private Function getCloudIcing(ByVal value As Byte) As String

        Select Case value
            Case 0
                Return "None"
            Case 1
                Return "Trace"
            Case 2
                Return "Light"
            Case 3
                Return "Medium"
            Case 4
                Return "Severe"
            Case Else
                Return "None"
        End Select
    End Function

    ''' <summary>
    ''' Coverage is held as a count from 0 to 8 and shown by range, e.g. 4 is "Sct" and 7 is "Bkn",
    ''' while values above 8 show "Clr". returnCloudCover maps back only to 1, 3, 5 or 8, so other
    ''' values change after an edit round trip.
    ''' </summary>
    Private Function getCloudCover(ByVal value As Byte) As String

        Select Case value
            Case 0
                Return "Clr"
            Case 1, 2
                Return "Few"
            Case 3, 4
                Return "Sct"
            Case 5, 6, 7
                Return "Bkn"
            Case 8
                Return "Ovc"
            Case Else
                Return "Clr"
        End Select
    End Function

    ''' <summary>
    ''' Only codes 1, 8, 9 and 10 have names; any other code shows as "Cirrus".
    ''' </summary>
    Private Function getCloudType(ByVal value As Byte) As String

        Select Case value
            Case 1
                Return "Cirrus"
            Case 8
                Return "Stratus"
            Case 9
                Return "Cumulus"
            Case 10
                Return "Cumulonimbus"
            Case Else
                Return "Cirrus"
        End Select

    End Function
    ''' <summary>
    ''' Matching ignores case. "Clr" and any unknown text become 1, the same code as "Few", so a
    ''' layer shown as "Clr" reads "Few" once it has been edited.
    ''' </summary>
    Private Function returnCloudCover(ByVal value As String) As Byte

        Select Case value.ToLower
            Case "few"
                Return 1
            Case "sct"
                Return 3
            Case "bkn"
                Return 5
            Case "ovc"
                Return 8
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Turns the names from getCloudType back into codes, and unknown names fall back to 1, which
    ''' getCloudType shows as "Cirrus".
    ''' </summary>
    Private Function returnCloudType(ByVal value As String) As Byte

        Select Case value.ToLower
            Case "cirrus"
                Return 1
            Case "stratus"
                Return 8
            Case "cumulus"
                Return 9
            Case "cumulonimbus"
                Return 10
            Case Else
                Return 1
        End Select

    End Function

    ''' <summary>
    ''' Loads the selected layer's shown values into a seven-element array, in the same field order
    ''' that editCloudLayer reads, and opens the dialog. On OK the array is written back into that
    ''' same index.
    ''' </summary>
    Private Sub btn_EditCloudLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EditCloudLayer.Click


        Dim NewCloudLayer As New NewCloudLayer
        Dim TempArray(6) As String
        Dim ValueToAdd As String
        Dim IndexToEdit As Integer

        ValueToAdd = ""

        IndexToEdit = cbo_CloudAlt.SelectedIndex
        TempArray(0) = CStr(cbo_CloudAlt.Items(IndexToEdit))
        TempArray(1) = lbl_CloudThickness.Text
        TempArray(2) = lbl_CloudTurb.Text
        TempArray(3) = lbl_CloudCoverage.Text
        TempArray(4) = lbl_CloudType.Text
        TempArray(5) = lbl_CloudShear.Text
        TempArray(6) = lbl_CloudIcing.Text

        ' The array object itself is handed to the dialog, so whatever the dialog stores in its
        ' elements is what editCloudLayer reads after OK. ValueToAdd stays empty for an edit.
        NewCloudLayer.initializeArray(TempArray, ValueToAdd, ASA_Data.autoScaleSize)
        NewCloudLayer.ShowDialog()

        If NewCloudLayer.DialogResult = Windows.Forms.DialogResult.OK Then
            If Not TempArray Is Nothing Then

                editCloudLayer(TempArray, IndexToEdit)
                ' Reselecting refreshes the labels from the updated record.
                selectCloudLayers(IndexToEdit)

            End If

            updateMetarString()

            configureCloudButtons()
        End If

        ' The dialog is disposed on both the OK and the cancel path.
        NewCloudLayer.Dispose()
    End Sub

    ''' <summary>
    ''' Removes the selected layer, then rebuilds the METAR text and the button states from the
    ''' shortened list.
    ''' </summary>
    Private Sub btn_DeleteCloudLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteCloudLayer.Click
        deleteLayer(cbo_CloudAlt.SelectedIndex)
        updateMetarString()
        configureCloudButtons()
    End Sub

    ''' <summary>
    ''' Opens the dialog with an empty array and the last listed base, which is the highest since
    ''' adds keep the list ascending, or an empty string when no layers exist. On OK the new layer
    ''' is placed by altitude.
    ''' </summary>
    Private Sub btn_AddCloudLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddCloudLayer.Click


        Dim NewCloudLayer As New NewCloudLayer
        Dim TempArray(6) As String
        Dim valueString As String
        Dim x As Integer

        valueString = ""

        x = 0
        If cbo_CloudAlt.Items.Count > 0 Then
            x = cbo_CloudAlt.Items.Count - 1
            valueString = cbo_CloudAlt.Items(x)

        End If

        NewCloudLayer.initializeArray(TempArray, valueString, ASA_Data.autoScaleSize)
        NewCloudLayer.ShowDialog()

        If NewCloudLayer.DialogResult = Windows.Forms.DialogResult.OK Then
            If Not TempArray Is Nothing Then

                ' addNewCloudLayer returns the index where the layer ended up, so the new layer is
                ' the one shown.
                selectCloudLayers(addNewCloudLayer(TempArray))

            End If

            updateMetarString()

            configureCloudButtons()
        End If

        NewCloudLayer.Dispose()

    End Sub

    Private Sub cbo_CloudAlt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudAlt.SelectedIndexChanged
        ' selectCloudLayers sets SelectedIndex itself, which raises this event again, and this
        ' check stops that nested call. Removing the selected item leaves no selection (-1).
        If bCloudSelectChanged Or cbo_CloudAlt.SelectedIndex < 0 Then Return
        selectCloudLayers(cbo_CloudAlt.SelectedIndex)
    End Sub

#Region "Wind SETTINGS"

    '==========================================================================================
    '       Purpose: This Function adds a new wind layer to the control as well as
    '                to the Weather Variable
    ' Calls: addWindItems, InsertWindItems
    '  Input Parameter: Contains the New Wind Layers relevant data i.e. Altitude, Direction,
    '                   Speed
    '           Output: Index of the new layer
    '  Algo/Pseudocode: Find next layer and use that index if layer
    '                   added is lower than existing layer
    '                   else just tack onto end of Layers UBound+1
    '==========================================================================================

    Private Function addNewWindLayer(ByVal windLayerArray() As String) As Integer
        Dim x As Integer
        Dim boolNewInsert As Boolean
        Dim newInsertIndex As Integer

        ' Starts at 1 so "Surface" at item 0 is never passed to CInt, and a new wind layer always
        ' goes above the surface. With Surface, 3000 and 9000 listed, a new 6000 is inserted at
        ' index 2, and 12000 is appended as index 3.
        For x = 1 To cbo_WindAlt.Items.Count - 1
            If CInt(windLayerArray(0)) < CInt(cbo_WindAlt.Items(x)) Then 'If we insert a layer, we want to find the subsequent layer

                boolNewInsert = True
                newInsertIndex = x
                Exit For
            End If
        Next

        If boolNewInsert = False Then 'This is NOT an Insert, that assumes that this layer is higher than all others

            addWindItems(windLayerArray)

            Return cbo_WindAlt.Items.Count - 1
        End If

        'This is a layer Insert somewhere above ground but below an existing layer
        InsertWindItems(windLayerArray, newInsertIndex)

        Return newInsertIndex
    End Function


    '==========================================================================================
    '       Purpose: This Sub adds items to the Control as well as to the Weather variable
    '      Called from: addNewWindLayer
    '  Input Parameter: A new wind layer content as an array of strings
    '           Output: None
    '  Algo/Pseudocode: Check UBound of the Wind Layer and insert the New Layer accordingly
    '  to the Control
    '==========================================================================================

    Private Sub addWindItems(ByVal WindLayerArray() As String)

        Dim y As Integer

        'See if this is the first entry

        If currWeatherData.Layers IsNot Nothing Then

            ' Grows Layers by one, or creates it with one element while it is still Nothing; the
            ' new element is always the last.
            y = UBound(currWeatherData.Layers) + 1
        Else
            y = 0
        End If

        ReDim Preserve currWeatherData.Layers(y)


        'Add the Surface Layer to cbo_WindAlt. Do not show it in the Dialog Box
        If (WindLayerArray(0) IsNot Nothing) And (WindLayerArray(0) <> "") And (WindLayerArray(0) <> "Surface") Then
            cbo_WindAlt.Items.Add(WindLayerArray(0))
            currWeatherData.Layers(y).AltitudeFT = CLng(WindLayerArray(0))
        Else
            ' Empty text or "Surface" lists the item as "Surface" and stores an AltitudeFT of
            ' 1500. Any other text is stored as a whole number of feet.
            cbo_WindAlt.Items.Add("Surface")
            currWeatherData.Layers(y).AltitudeFT = 1500
        End If
        'Add the Wind Direction - currWeatherData
        If (WindLayerArray(1) IsNot Nothing) And (WindLayerArray(1) <> "") Then

            ' Blank direction, speed, temperature and dewpoint default to 0. Temperature and
            ' dewpoint keep fractions through CSng, while CInt rounds direction and speed.
            currWeatherData.Layers(y).DirectionT = CInt(WindLayerArray(1))
        Else
            currWeatherData.Layers(y).DirectionT = 0
        End If

        'Add Wind Speed - currWeatherData
        If (WindLayerArray(2) IsNot Nothing) And (WindLayerArray(2) <> "") Then

            currWeatherData.Layers(y).SpeedKT = CInt(WindLayerArray(2))
        Else
            currWeatherData.Layers(y).SpeedKT = 0
        End If

        'Add Temp & Dewpoint - currWeatherData
        If (WindLayerArray(3) IsNot Nothing) And (WindLayerArray(3) <> "") Then

            currWeatherData.Layers(y).Temperature = CSng(WindLayerArray(3))
        Else
            currWeatherData.Layers(y).Temperature = 0
        End If

        If (WindLayerArray(4) IsNot Nothing) And (WindLayerArray(4) <> "") Then

            currWeatherData.Layers(y).Dewpoint = CSng(WindLayerArray(4))
        Else
            currWeatherData.Layers(y).Dewpoint = 0
        End If

        'add turbulence - currWeatherData
        If (WindLayerArray(5) IsNot Nothing) And (WindLayerArray(5) <> "") Then

            currWeatherData.Layers(y).Turbulence = returnTurbulence(WindLayerArray(5))
        Else

            ' Blank turbulence and shear are filled through the converters with the words "None"
            ' and "Gradual" rather than a literal 0, so the stored code is whatever those
            ' converters return for those words.
            currWeatherData.Layers(y).Turbulence = returnTurbulence("None")
        End If
        'add shear - currWeatherData
        If (WindLayerArray(6) IsNot Nothing) And (WindLayerArray(6) <> "") Then

            currWeatherData.Layers(y).Shear = returnShear(WindLayerArray(6))
        Else
            currWeatherData.Layers(y).Shear = returnShear("Gradual")
        End If

    End Sub


#End Region


End Class

' Loads, saves and parses a METAR string for the weather configuration control, fills its cloud,
' wind, precipitation and basic-data controls, and pushes the configured weather out to stations.
' A string from a template file, the text box or the Parse button goes to ParseMetarString, which
' decodes it into a WeatherType and, only when an ICAO id comes back, runs ParseFog before the
' other Parse routines. ParseFog must come first because it sets the shared bHaveFog flag, which
' the cloud, wind and basic-data routines read to force fog values. The paired precipitation
' helpers translate between METAR codes, display names and the numeric type and rate values.
' ApplyToSingleStation copies currWeatherData to stations in range or to every indexed station,
' then turns off automatic downloads.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports WorldData.Weather
Imports WorldData.Station
Partial Public Class Wx_Config_Control
	Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only cleared here, when Cancel restores the text box.
    ''' </summary>
    Private bMetarEdit As Boolean
    ''' <summary>
    ''' True only while a parse started from the text box or the Parse button runs; ParseMetarString
    ''' then leaves METAR_String as it was, so Cancel still restores the last committed string.
    ''' </summary>
    Private bFromMetarTxt As Boolean

    Friend WithEvents txt_METAR_String As System.Windows.Forms.TextBox
    Friend WithEvents lbl_globalprogress As System.Windows.Forms.Label

#Region "Parse Strings"
	''' <summary>
	''' Matches case-insensitively; any name not listed, including an empty string, falls back to
	''' "RA", so "Freezing Rain" gives "RA".
	''' </summary>
	Private Function getPrecipType(ByVal value As String) As String
		Dim returnvalue As String = ""
		Dim testVal As String
		testVal = value.ToLower
		If testVal = "rain" Then
			returnvalue = "RA"
		ElseIf testVal = "drizzle" Then 
			returnvalue = "DZ"
		ElseIf testVal = "snow" Then 
			returnvalue = "SN"
		ElseIf testVal = "snow grains" Then 
			returnvalue = "SG"
		ElseIf testVal = "ice crystals" Then 
			returnvalue = "IC"
		ElseIf testVal = "ice pellets" Then 
			returnvalue = "PE"
		ElseIf testVal = "hail" Then 
			returnvalue = "GR"
		ElseIf testVal = "small hail" Then 
			returnvalue = "GS"
		Else 
			returnvalue = "RA"
		End If 
		
		getPrecipType = returnvalue
	End Function
	
	''' <summary>
	''' Inverse of the name-to-code lookup: "gs" or "GS" gives "Small Hail", and any unknown code
	''' gives "Rain". The result is title case, which is the case returnPrecipType matches.
	''' </summary>
	Private Function getPrecipTypeFromCode(ByVal value As String) As String
		Dim returnvalue As String = ""
		Dim testVal As String
		testVal = value.ToLower
		If testVal = "ra" Then
			returnvalue = "Rain"
		ElseIf testVal = "dz" Then 
			returnvalue = "Drizzle"
		ElseIf testVal = "sn" Then 
			returnvalue = "Snow"
		ElseIf testVal = "sg" Then 
			returnvalue = "Snow Grains"
		ElseIf testVal = "ic" Then 
			returnvalue = "Ice Crystals"
		ElseIf testVal = "pe" Then 
			returnvalue = "Ice Pellets"
		ElseIf testVal = "gr" Then 
			returnvalue = "Hail"
		ElseIf testVal = "gs" Then 
			returnvalue = "Small Hail"
		Else 
			returnvalue = "Rain"
		End If 
		
		getPrecipTypeFromCode = returnvalue
	End Function

	
	''' <summary>
	''' Turns the decoded numeric type into a lowercase name; 0 and anything above 8 give "None".
	''' ParsePrecipitation compares this text case-insensitively against the combo items.
	''' </summary>
	Private Function getPrecipType(ByVal value As Byte) As String
		Dim returnvalue As String = ""
		
		Select Case value
			Case 0
				returnvalue = "None"
			Case 1
				returnvalue = "rain"
			Case 2
				returnvalue = "snow"
			Case 3
				returnvalue = "drizzle"
			Case 4
				returnvalue = "snow grains"
			Case 5
				returnvalue = "ice crystals"
			Case 6
				returnvalue = "ice pellets"
			Case 7
				returnvalue = "hail"
			Case 8
				returnvalue = "small hail"
			Case Else
				returnvalue = "None"
		End Select
		
		getPrecipType = returnvalue
	End Function
	
	''' <summary>
	''' Matching is case-sensitive, so only title-case names count; "rain" gives 0. The nine names
	''' fold into three values: Rain, Drizzle and Hail give 1, while the snow and ice forms give 2.
	''' </summary>
	Private Function returnPrecipType(ByVal value As String) As Byte
		Dim returnvalue As Byte = 0
		
		Select Case value
			Case "None"
				returnvalue = 0
			Case "Rain"
				returnvalue = 1
			Case "Drizzle"
				returnvalue = 1
			Case "Snow"
				returnvalue = 2
			Case "Snow Grains"
				returnvalue = 2
			Case "Hail"
				returnvalue = 1
			Case "Small Hail"
				returnvalue = 2
			Case "Ice Crystals"
				returnvalue = 2
            Case "Ice Pellets"
                returnvalue = 2
            Case Else
                returnvalue = 0
		End Select
		
		returnPrecipType = returnvalue
	End Function
	
	''' <summary>
	''' Gives the METAR intensity prefix: light gives "-", heavy gives "+", and moderate or anything
	''' unknown gives an empty string, so moderate rain is written as plain "RA".
	''' </summary>
	Private Function getPrecipStrength(ByVal value As String) As String
		Dim returnvalue As String = ""
		Dim testVal As String
		testVal = value.ToLower
		If testVal = "light" Then
			returnvalue = "-"
		ElseIf testVal = "moderate" Then 
			returnvalue = ""
		ElseIf testVal = "heavy" Then 
			returnvalue = "+"
		Else 
			returnvalue = ""
		End If 
		getPrecipStrength = returnvalue
	End Function
	
	''' <summary>
	''' Inverse of getPrecipStrength(String): "-" gives Light and "+" gives Heavy. An empty prefix
	''' and any other text both give Moderate.
	''' </summary>
	Private Function getPrecipRate(ByVal value As String) As String
		Dim returnvalue As String
		
		Select Case value
			Case ""
				returnvalue = "Moderate"
			Case "-"
				returnvalue = "Light"
			Case "+"
				returnvalue = "Heavy"
			Case Else
				returnvalue = "Moderate"
		End Select
		
		getPrecipRate = returnvalue
	End Function
	
	''' <summary>
	''' Case-sensitive like returnPrecipType. Light, Moderate and Heavy become 1, 3 and 5, which
	''' getPrecipStrength(Byte) maps back to light, moderate and heavy.
	''' </summary>
	Private Function returnPrecipRate(ByVal value As String) As Byte
		Dim returnvalue As Byte = 0
		
		Select Case value
			Case "None"
				returnvalue = 0
			Case "Light"
				returnvalue = 1
			Case "Moderate"
				returnvalue = 3
			Case "Heavy"
				returnvalue = 5
			Case Else
				returnvalue = 0
		End Select
		
		returnPrecipRate = returnvalue
	End Function
	
	''' <summary>
	''' Buckets the 0-5 rate: 1 or 2 is light, 3 is moderate, 4 or 5 is heavy. 0 and values above 5
	''' also give "light".
	''' </summary>
	Private Function getPrecipStrength(ByVal value As Byte) As String
		Dim returnvalue As String = ""
		Select Case value
			Case 1, 2
				returnvalue = "light"
			Case 3
				returnvalue = "moderate"
			Case 4, 5
				returnvalue = "heavy"
			Case Else
				returnvalue = "light"
		End Select
		getPrecipStrength = returnvalue
	End Function

    ''' <summary>
    ''' Turns off sync-to-closest on the reports form when it exists, so the report is centred on
    ''' the typed station rather than the nearest one, then hands the same event to the main UI's
    ''' report handler.
    ''' </summary>
    Private Sub btn_summary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Summary.Click
        If Not mReports Is Nothing Then
            mReports.CheckBox_Synctoclosest.Checked = False
        End If
        SeekStation = txt_StationID.Text
        mMainUI.btn_report_Click(sender, e)
    End Sub

	Private Sub btn_LoadMetar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LoadMetar.Click
		Dim OpenFDialog As New OpenFileDialog
		Dim sReadWrite As Integer

        ' FreeFile returns an unused file number, which FileOpen, LineInput, EOF and FileClose all
        ' share below.
        sReadWrite = FreeFile()

		OpenFDialog.InitialDirectory = ASA_FilesDB.Get_ASA_Weather_Folder()

		OpenFDialog.Filter = "ASE Template Files (*.Ast)|*.ast"
		OpenFDialog.DefaultExt = "*.Ast"

        If OpenFDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
			Dim strFN As String = OpenFDialog.FileName
            Dim sRecord As String
            ' A template can start with "//" comment lines; the first line longer than three
            ' characters that is not a comment becomes METAR_String, and the lines after it are
            ' ignored. If no line qualifies, METAR_String keeps its previous value.
            FileOpen(sReadWrite, strFN, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            Do Until EOF(sReadWrite)
                sRecord = LineInput(sReadWrite)
                If Len(sRecord) > 3 And Not sRecord.StartsWith("//") Then
                    METAR_String = sRecord
                    Exit Do
                End If
            Loop
            FileClose(sReadWrite)
        End If

		' Runs even when the dialog was cancelled, as long as a string is held. bFromMetarTxt is
		' False here, so the parse commits the trimmed box text to METAR_String.
		If METAR_String <> "" Then
			RWLoading = True
			txt_METAR_String.Text = METAR_String
            ParseMetarString()
            RWLoading = False
        End If
    End Sub

    Private Sub btn_SaveMetar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveMetar.Click
		Dim SaveAs As New SaveFileDialog
		Dim sReadWrite As Integer

		sReadWrite = FreeFile()

        SaveAs.InitialDirectory = ASA_FilesDB.Get_ASA_Weather_Folder()

		SaveAs.Filter = "ASE Template Files (*.Ast)|*.ast"
		SaveAs.DefaultExt = "*.Ast"

        If SaveAs.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Not SaveAs.FileName Is Nothing Then
                FileOpen(sReadWrite, SaveAs.FileName, OpenMode.Output, OpenAccess.Default, OpenShare.Shared)

                ' Writes METAR_String as one line with no comment lines, which the load routine
                ' reads back as the first qualifying line.
                PrintLine(sReadWrite, METAR_String)
                FileClose(sReadWrite)

            End If
        End If
    End Sub

    Private Sub btn_ParseMetar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ParseMetar.Click
        ' The flag is cleared straight after the parse so that later loads commit their text
        ' again.
        bFromMetarTxt = True
        ParseMetarString()
        bFromMetarTxt = False
    End Sub


    ''' <summary>
    ''' Leaving the box re-parses it, so the controls follow typed text without pressing Parse.
    ''' </summary>
    Private Sub txt_METAR_String_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_METAR_String.Leave
        bFromMetarTxt = True
        ParseMetarString()
        bFromMetarTxt = False
    End Sub

    Private Sub txt_METAR_String_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_METAR_String.TextChanged
        ' Any edit enables Cancel; ParseMetarString disables it again at its end.
        btn_CancelMetar.Enabled = True
    End Sub

    Private Sub btn_CancelMetar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CancelMetar.Click
        ' Setting Text raises TextChanged, which enables Cancel, so the disable has to come after
        ' this assignment.
        txt_METAR_String.Text = METAR_String
        btn_CancelMetar.Enabled = False
        bMetarEdit = False
    End Sub

    ''' <summary>
    ''' Builds a fresh WeatherType from the trimmed box text and decodes it. An empty ICAOID leaves
    ''' all controls untouched. Any exception is swallowed, so controls filled before the failure
    ''' keep their new values.
    ''' </summary>
    Private Sub ParseMetarString()
        Dim MetarString As String
        Dim tempWx As WeatherType
        tempWx = New WeatherType
        Try
            ' Reset first so fog from the previous string cannot carry over.
            bHaveFog = False
            MetarString = txt_METAR_String.Text.Trim
            tempWx.SourceStrings.METAR = MetarString

            tempWx = DecodeFromSourceStrings(tempWx)
            If tempWx.ICAOID <> "" Then
                Call ParseFog(tempWx)

                Call ParseClouds(tempWx)
                Call ParseWindLayers(tempWx)
                Call ParsePrecipitation(tempWx)
                Call ParseBasicData(tempWx)
                ' Only when fog forced values into the controls is the METAR text regenerated from
                ' them.
                If bHaveFog Then
                    Call updateMetarString()
                End If

            End If
        Catch ex As Exception

        End Try
        ' Parses from the text box or Parse button leave METAR_String alone; loads commit the
        ' trimmed text.
        If Not bFromMetarTxt Then
            METAR_String = txt_METAR_String.Text.Trim
        End If
        btn_CancelMetar.Enabled = False

    End Sub
	''' <summary>
	''' Each condition overwrites METAR_Obscuration, so the last one wins, and any code other than
	''' the four listed clears it. bHaveFog is only changed by these four codes. For example,
	''' ["FG","RA"] leaves no obscuration but fog set, while ["FG","BR"] leaves "BR" with fog
	''' cleared.
	''' </summary>
	Private Sub ParseFog(ByVal tempWx As WeatherType)
		
		'parse fog -- determine visibility and ceiling layer
		If Not tempWx.SourceStrings.METAR_Conditions Is Nothing Then
            For i As Integer = 0 To tempWx.SourceStrings.METAR_Conditions.Length - 1
				Dim sCondition As String
                sCondition = tempWx.SourceStrings.METAR_Conditions(i)
                Select Case sCondition
                    Case "FG"
                        METAR_Obscuration = "FG"
                        bHaveFog = True
                    Case "BR"
                        METAR_Obscuration = "BR"
                        bHaveFog = False
                    Case "FU"
                        METAR_Obscuration = "FU"
                        bHaveFog = False
                    Case "VA"
                        METAR_Obscuration = "VA"
                        bHaveFog = False
                    Case Else
                        METAR_Obscuration = Nothing
                End Select
            Next i
			
		Else
			METAR_Obscuration = Nothing
		End If
    End Sub

    ''' <summary>
    ''' Clears the cloud controls and, with fog, forces the first layer to 1000 ft, coverage 8,
    ''' cumulus, creating that layer if none was decoded. After synthesis it adds one row per layer
    ''' in order and then selects the first row.
    ''' </summary>
    Private Sub ParseClouds(ByVal tempWx As WeatherType)
		Dim cloudInfo(6) As String
		Dim i As Integer
		
        Call ClearCloudControls()
		'Reset cloud layers in synthesis and then read in the new ones
		
        If bHaveFog Then
            If Not tempWx.Clouds Is Nothing Then
                tempWx.Clouds(0).BaseAltitudeFT = 1000
                tempWx.Clouds(0).Coverage = 8
                tempWx.Clouds(0).TypeCloud = CloudType.CloudFeature.Cumulus
            Else
                ReDim tempWx.Clouds(0)
                tempWx.Clouds(0).BaseAltitudeFT = 1000
                tempWx.Clouds(0).Coverage = 8
                tempWx.Clouds(0).TypeCloud = CloudType.CloudFeature.Cumulus
            End If
        End If
        ' Synthesis runs after the fog override, so it sees the forced layer. The result is bound
        ' only to this method's parameter; the later Parse calls get the caller's variable.
        tempWx = PostDecodeSynthesis(tempWx, True)
        If Not tempWx.Clouds Is Nothing Then
            cloudInfo(0) = tempWx.Clouds(0).BaseAltitudeFT
            cloudInfo(1) = tempWx.Clouds(0).ThicknessFT
            cloudInfo(2) = getTurb(tempWx.Clouds(0).Turbulence)
            cloudInfo(3) = getCloudCover(tempWx.Clouds(0).Coverage)
            cloudInfo(4) = getCloudType(tempWx.Clouds(0).TypeCloud)
            cloudInfo(5) = getShear(tempWx.Clouds(0).Shear)
            cloudInfo(6) = getCloudIcing(tempWx.Clouds(0).IcingRate)

            Call addCloudItems(cloudInfo)
            For i = 1 To tempWx.Clouds.Length - 1
                cloudInfo(0) = tempWx.Clouds(i).BaseAltitudeFT
                cloudInfo(1) = tempWx.Clouds(i).ThicknessFT
                cloudInfo(2) = getTurb(tempWx.Clouds(i).Turbulence)
                cloudInfo(3) = getCloudCover(tempWx.Clouds(i).Coverage)
                cloudInfo(4) = getCloudType(tempWx.Clouds(i).TypeCloud)
                cloudInfo(5) = getShear(tempWx.Clouds(i).Shear)
                cloudInfo(6) = getCloudIcing(tempWx.Clouds(i).IcingRate)

                Call addCloudItems(cloudInfo)
            Next i

            selectCloudLayers(0)
            configureCloudButtons()
        End If
    End Sub

    ''' <summary>
    ''' The surface row comes from the decoded METAR, while the rows aloft are copied from
    ''' currWeatherData.Layers starting at index 1, so the configured upper winds are kept.
    ''' </summary>
    Private Sub ParseWindLayers(ByVal tempWx As WeatherType)
        Dim varLAYERs() As LayerType
        Dim varInfo(6) As String

        Dim i As Integer

        If Not tempWx.Layers Is Nothing Then
            ReDim varLAYERs(0)
            ' With fog, the dewpoint is set equal to the temperature, giving a zero spread, and
            ' the wind is fixed at 4 kt.
            If bHaveFog Then
                ' i still holds its default of 0 here, so tempWx.Layers(i) is the decoded surface
                ' layer.
                varLAYERs(0).Dewpoint = tempWx.Layers(i).Temperature
                varLAYERs(0).SpeedKT = 4
            Else
                varLAYERs(0).Dewpoint = tempWx.Layers(i).Dewpoint
                varLAYERs(0).SpeedKT = tempWx.Layers(i).SpeedKT
            End If

            varLAYERs(0).DirectionT = tempWx.Layers(i).DirectionT
            varLAYERs(0).GustingToKT = tempWx.Layers(i).GustingToKT
            varLAYERs(0).IsVariable = tempWx.Layers(i).IsVariable
            varLAYERs(0).Shear = tempWx.Layers(i).Shear
            varLAYERs(0).Temperature = tempWx.Layers(i).Temperature
            varLAYERs(0).Turbulence = tempWx.Layers(i).Turbulence
            varLAYERs(0).VariableTHigh = tempWx.Layers(i).VariableTHigh
            varLAYERs(0).VariableTLow = tempWx.Layers(i).VariableTLow

            If Not currWeatherData.Layers Is Nothing Then
                If currWeatherData.Layers.Length > 1 Then

                    ' Each pass grows the array by one, so it ends the same length as
                    ' currWeatherData.Layers. With 4 existing layers, index 0 comes from the METAR
                    ' and indices 1 to 3 are copied.
                    For i = 1 To currWeatherData.Layers.Length - 1
                        ReDim Preserve varLAYERs(i)
                        varLAYERs(i).AltitudeFT = currWeatherData.Layers(i).AltitudeFT
                        varLAYERs(i).Dewpoint = currWeatherData.Layers(i).Dewpoint
                        varLAYERs(i).SpeedKT = currWeatherData.Layers(i).SpeedKT
                        varLAYERs(i).DirectionT = currWeatherData.Layers(i).DirectionT
                        varLAYERs(i).GustingToKT = currWeatherData.Layers(i).GustingToKT
                        varLAYERs(i).IsVariable = currWeatherData.Layers(i).IsVariable
                        varLAYERs(i).Shear = currWeatherData.Layers(i).Shear
                        varLAYERs(i).Temperature = currWeatherData.Layers(i).Temperature
                        varLAYERs(i).Turbulence = currWeatherData.Layers(i).Turbulence
                        varLAYERs(i).VariableTHigh = currWeatherData.Layers(i).VariableTHigh
                        varLAYERs(i).VariableTLow = currWeatherData.Layers(i).VariableTLow
                    Next i
                End If
            End If

            Call ClearWindControls()

            If Not varLAYERs Is Nothing Then
                For i = 0 To varLAYERs.Length - 1
                    If i = 0 Then
                        ' AltitudeFT is never set for index 0, so the surface row is labelled by
                        ' text instead.
                        varInfo(0) = "Surface"
                    Else
                        varInfo(0) = varLAYERs(i).AltitudeFT
                    End If
                    varInfo(1) = varLAYERs(i).DirectionT
                    varInfo(2) = varLAYERs(i).SpeedKT
                    varInfo(3) = varLAYERs(i).Temperature
                    varInfo(4) = varLAYERs(i).Dewpoint
                    varInfo(5) = getTurb(varLAYERs(i).Turbulence)
                    varInfo(6) = getShear(varLAYERs(i).Shear)
                    Call addWindItems(varInfo)
                Next i

            End If
            Call SelectWindLayers(0)
            Call configureWindButtons()

            ' Taken from the surface row after any fog override, so a fog METAR gets 4 kt and a
            ' dewpoint equal to the temperature.
            METAR_Wind = returnWindDir(varLAYERs(0).DirectionT) & returnWindSpeed(varLAYERs(0).SpeedKT)
            METAR_Dewpoint = varLAYERs(0).Dewpoint
            METAR_Temp = varLAYERs(0).Temperature

        End If

    End Sub

    ''' <summary>
    ''' Type 0 or an unknown type forces strength "None"; otherwise the rate picks light, moderate
    ''' or heavy. For example, type 2 with rate 5 gives "snow" and "heavy". When no combo item
    ''' matches, that combo keeps its current selection.
    ''' </summary>
    Private Sub ParsePrecipitation(ByVal tempWx As WeatherType)
        Dim i As Integer
        Dim PrecipType, PrecipStrength As String

        PrecipType = getPrecipType(tempWx.PrecipType)
        If PrecipType = "None" Then
            PrecipStrength = "None"
        Else
            PrecipStrength = getPrecipStrength(tempWx.PrecipRate)
        End If
        
		For i = 0 To cbo_PrecipType.Items.Count - 1
			If LCase(cbo_PrecipType.Items.Item(i)) = PrecipType.ToLower Then
				cbo_PrecipType.SelectedIndex = i
				Exit For
			End If
		Next i
		
		For i = 0 To cbo_PrecipStrength.Items.Count - 1
			If LCase(cbo_PrecipStrength.Items.Item(i)) = PrecipStrength.ToLower Then
				cbo_PrecipStrength.SelectedIndex = i
				Exit For
			End If
		Next i
		
		METAR_Precipitation = PrecipType
		METAR_PrecipStrength = PrecipStrength
	End Sub

    Private Sub ParseBasicData(ByVal tempWx As WeatherType)

        txt_StationID.Text = tempWx.ICAOID
        If bHaveFog Then
            ' Fog forces visibility to 1 statute mile before it is shown.
            tempWx.VisibilitySM = 1.0F
        End If
        ' Val drops any trailing text and trailing zeros, so "10.0" is shown as "10".
        ' METAR_Visibility is then converted back to statute miles from the box.
        txt_VisRange.Text = Val(GetVisInSelectedUnits(tempWx.VisibilitySM)).ToString
        METAR_Visibility = PutVisInSelectedUnits(txt_VisRange.Text.Trim())
        'Pressures
        If cb_pressunits.SelectedIndex = 1 Then 'MB
            ' Index 1 is millibars; values are rounded to whole numbers and padded to four digits,
            ' so 998.6 becomes "0999".
            If CInt(tempWx.AltimeterQNH) < 1000 Then
                txt_Altimeter.Text = "0" & CInt(tempWx.AltimeterQNH).ToString
            Else
                txt_Altimeter.Text = CInt(tempWx.AltimeterQNH).ToString
            End If
        Else
            ' GetPressInSelectedUnits converts to inches only for index 0; any other index passes
            ' millibars through unchanged.
            txt_Altimeter.Text = GetPressInSelectedUnits(tempWx.AltimeterQNH.ToString).ToString
        End If
        METAR_Pressure = PutPressInSelectedUnits(txt_Altimeter.Text.Trim())
        Dim timeParts() As String
        ' Split with no arguments splits on whitespace. Token 1 is read as the day-time group:
        ' "KXXX 121853Z" gives "12" and "1853". A one-token string throws here, and that exception
        ' is caught by ParseMetarString.
        timeParts = tempWx.SourceStrings.METAR.Split()
        Dim starttime As String
        Dim i As Integer
        Dim month1 As String
        month1 = Mid(timeParts(1), 1, 2)
        starttime = Mid(timeParts(1), 3, 4)
		
        METAR_DateTime = month1 & starttime
		txt_Time.Text = starttime
		
		For i = 0 To cbo_Date.Items.Count - 1
			' With Option Strict Off, each combo item is compared as text with the two-character
			' prefix.
			If cbo_Date.Items.Item(i) = month1 Then
				cbo_Date.SelectedIndex = i
				Exit For
			End If
		Next i
		
    End Sub


    ''' <summary>
    ''' Converts stored statute miles to the unit chosen in cb_visunits; only index 1 is meters,
    ''' so before a unit is chosen (-1) the box holds miles as PopBaseWeather puts them.
    ''' </summary>
    Private Function GetVisInSelectedUnits(ByVal insm As String) As String
        If cb_visunits.SelectedIndex <> 1 Then ' SM
            Return insm
        Else
            Return AvMath.Conversion.SMToMeters(Val(insm)).ToString("0000")
        End If

    End Function

    ''' <summary>
    ''' Inverse of GetVisInSelectedUnits: with meters selected, the box value goes back to statute
    ''' miles with four decimals; any other selection is stored as typed.
    ''' </summary>
    Private Function PutVisInSelectedUnits(ByVal invis As String) As String
        If cb_visunits.SelectedIndex <> 1 Then ' Sm
            Return invis
        Else
            Return AvMath.Conversion.MetersToSM(Val(invis)).ToString("00.0000")
        End If

    End Function

    ''' <summary>
    ''' Stored pressure is in millibars; only index 0, inches, is converted, with two decimals.
    ''' </summary>
    Private Function GetPressInSelectedUnits(ByVal inmb As String) As String
        If cb_pressunits.SelectedIndex = 0 Then 'Inches
            Return AvMath.Conversion.MillibarsToInches(Val(inmb)).ToString("00.00")
        Else
            Return inmb
        End If

    End Function

    ''' <summary>
    ''' Inverse of GetPressInSelectedUnits: inches go back to millibars, and any other unit is
    ''' stored as typed.
    ''' </summary>
    Private Function PutPressInSelectedUnits(ByVal inpress As String) As String
        If cb_pressunits.SelectedIndex = 0 Then
            Return AvMath.Conversion.InchesToMillibars(Val(inpress)).ToString("00.00")
        Else
            Return inpress
        End If

    End Function
#End Region

    ''' <summary>
    ''' Copies currWeatherData to either the stations within the selected range of the current
    ''' station or, for "Global", to every station in index buckets 0 to 146. Each copy has its
    ''' first METAR token replaced by that station's ICAO id, its TAF set to "*", and all its
    ''' include flags set True. Afterwards automatic downloads are switched off, the closest
    ''' stations' LastWriteUpdate is cleared, and a confirmation is shown.
    ''' </summary>
    Private Sub ApplyToSingleStation()


        Dim swapLat, swapLong As Single

        Dim SeekStationbu As String
        Dim i, j As Integer
        Dim msgBox As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
        Dim tempMetarStrings() As String
        Dim newMETAR As String
        Dim tempStation As ClosestStationStruct
        Dim totalStations As Integer = 0
        Dim runTimeNow As DateTime = Now
        tempStation = New ClosestStationStruct

        If cbo_ApplicationRge.Items.Item(cbo_ApplicationRge.SelectedIndex).ToString <> "Global" Then
            Dim rangeValue As Integer
            ' Option Strict Off lets the selected item convert implicitly to an Integer range.
            rangeValue = cbo_ApplicationRge.Items.Item(cbo_ApplicationRge.SelectedIndex)
            tempStation = ScanClosestStations(currStationData.Latitude, currStationData.Longitude, rangeValue, 0)
            For i = 0 To UBound(tempStation.WithinRange)
                currWeatherData.ICAOID = tempStation.WithinRange(i).ICAOID
                newMETAR = ""
                ' currWeatherData is reused for each station, and only its first token changes.
                ' For station KBBB, "KAAA 121853Z 27010KT" becomes "KBBB 121853Z 27010KT " with a
                ' trailing space, because this path does not trim.
                tempMetarStrings = currWeatherData.SourceStrings.METAR.Split(" ")
                For j = 0 To UBound(tempMetarStrings)
                    If j = 0 Then
                        newMETAR = currWeatherData.ICAOID & " "
                    Else
                        newMETAR = newMETAR & tempMetarStrings(j) & " "
                    End If
                Next j
                currWeatherData.SourceStrings.METAR = newMETAR
                newMETAR = "*"
                currWeatherData.SourceStrings.TAF = newMETAR
                currWeatherData.LastSynthesisUpdate = Now
                currWeatherData.SourceStrings.METAR_Includes_Altimeter = True
                currWeatherData.SourceStrings.METAR_Includes_Dewpoint = True
                currWeatherData.SourceStrings.METAR_Includes_SurfaceWinds = True
                currWeatherData.SourceStrings.METAR_Includes_Temperature = True
                currWeatherData.SourceStrings.METAR_Includes_Visibility = True
                ' The range path stores through SetPointData, while the global path below writes
                ' straight into IndexedPointData by position.
                WorldData.Weather.SetPointData(currWeatherData)
            Next i
        Else
            ' The global path only runs when bucket 104 holds data; otherwise nothing is applied,
            ' but the message is still shown.
            If Not WorldData.Weather.IndexedPointData(104).PointData Is Nothing Then
                totalStations = 0
                Dim lastProcess As Integer = 0
                Dim intervalProcess As Integer = 100
                For z As Integer = 0 To 146
                    If Not WorldData.Weather.IndexedPointData(z).PointData Is Nothing Then
                        For i = 0 To UBound(WorldData.Weather.IndexedPointData(z).PointData)
                            totalStations = totalStations + 1
                            ' lastProcess counts up to 100 before the label updates, so it
                            ' refreshes on the 101st station and every 101 after that. It shows
                            ' the index within the current bucket against the running total so
                            ' far.
                            If lastProcess >= intervalProcess Then
                                lastProcess = 0
                                lbl_globalprogress.Text = "Applying Weather to station " & i + 1 & " of " & totalStations & " stations"
                                lbl_globalprogress.Refresh()
                            Else
                                lastProcess = lastProcess + 1
                            End If
                            currWeatherData.ICAOID = WorldData.Weather.IndexedPointData(z).PointData(i).ICAOID
                            newMETAR = ""
                            tempMetarStrings = currWeatherData.SourceStrings.METAR.Split(" ")
                            For j = 0 To UBound(tempMetarStrings)
                                If j = 0 Then
                                    newMETAR = currWeatherData.ICAOID & " "
                                Else
                                    newMETAR = newMETAR & tempMetarStrings(j) & " "
                                End If
                            Next j
                            ' Trimmed here, unlike in the range path.
                            newMETAR = newMETAR.Trim
                            currWeatherData.SourceStrings.METAR = newMETAR
                            newMETAR = "*"
                            currWeatherData.SourceStrings.TAF = newMETAR
                            ' Index is the position within the bucket; the range path leaves Index
                            ' unchanged.
                            currWeatherData.Index = i
                            currWeatherData.LastSynthesisUpdate = Now
                            currWeatherData.SourceStrings.METAR_Includes_Altimeter = True
                            currWeatherData.SourceStrings.METAR_Includes_Dewpoint = True
                            currWeatherData.SourceStrings.METAR_Includes_SurfaceWinds = True
                            currWeatherData.SourceStrings.METAR_Includes_Temperature = True
                            currWeatherData.SourceStrings.METAR_Includes_Visibility = True
                            WorldData.Weather.IndexedPointData(z).PointData(i) = currWeatherData
                        Next i
                    End If
                Next z
                ' Stamped with the time taken at the start of the method, not at the time of
                ' completion.
                WorldData.Weather.LastUpdate = runTimeNow
                lbl_globalprogress.Text = "Process Complete"
            End If
        End If


        SeekStation = WxConfigCurrStation
        ' Turned off both in the stored options and on the options form's checkbox.
        ASAOptions.SetOption("AutomaticDownloads", False)
        mOptions.chk_automatic_downloads.Checked = False
        swapLat = currStationData.Latitude

        swapLong = currStationData.Longitude
        SeekStationbu = WxConfigCurrStation

        SeekStation = WxConfigCurrStation

        lockstorage = False
        ' ClosestStations entries locate their station data through a bucket index and a position
        ' within that bucket.
        If Not WorldData.Station.ClosestStations.WithinRange Is Nothing Then
            For j = 0 To UBound(WorldData.Station.ClosestStations.WithinRange)
                WorldData.Station.IndexedStationData(ClosestStations.WithinRange(j).StationLIndex).StationData(ClosestStations.WithinRange(j).StationDataIndex).LastWriteUpdate = Nothing

            Next j
        End If
        UserOverride = True
        msgBox.Message = "Your newly configured weather conditions have been applied.  Automatic downloads have been disabled"
        msgBox.Title = "Weather Applied"
        msgBox.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkOnly
        msgBox.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgInformation
        msgBox.ShowDialog()
        Exit Sub
    End Sub
End Class

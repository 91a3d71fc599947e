' Imports WorldData. A Windows Forms user control that sets up weather for a selected station: it
' fills its combo boxes, builds one default surface wind layer, and keeps METAR text fragments in
' private string fields. The constructor reads the station ID into WxConfigCurrStation, then fills
' the precipitation, surface-layer and date/time controls. The Load handler runs afterwards and
' formats the METAR pressure and visibility defaults for display. loadCurrWeather later replaces
' those defaults with interpolated weather for the current station and rebuilds the wind layers,
' cloud layers and METAR string.
Imports WorldData

Partial Public Class Wx_Config_Control
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lbl_WindShear As System.Windows.Forms.Label
    Friend WithEvents lbl_WindTurb As System.Windows.Forms.Label
    Friend WithEvents lbl_WindDew As System.Windows.Forms.Label
    Friend WithEvents lbl_WindTemp As System.Windows.Forms.Label
    Friend WithEvents lbl_WindSpd As System.Windows.Forms.Label
    Friend WithEvents lbl_WindDir As System.Windows.Forms.Label
    Friend WithEvents cbo_WindAlt As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Altimeter As System.Windows.Forms.TextBox
    Friend WithEvents cbo_ApplicationRge As System.Windows.Forms.ComboBox
    Friend WithEvents txt_VisRange As System.Windows.Forms.TextBox
    Friend WithEvents cbo_Date As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Time As System.Windows.Forms.TextBox
    Friend WithEvents cbo_PrecipStrength As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_PrecipType As System.Windows.Forms.ComboBox
    Friend WithEvents txt_StationID As System.Windows.Forms.TextBox
    Friend WithEvents btn_Map As HiFiSimControls.HiFiButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btn_SaveMetar As HiFiSimControls.HiFiButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Download As HiFiSimControls.HiFiButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btn_LoadMetar As HiFiSimControls.HiFiButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_CurrentWeather As HiFiSimControls.HiFiButton
    Friend WithEvents btn_CancelMetar As HiFiSimControls.HiFiButton
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btn_ApplyWeather As HiFiSimControls.HiFiButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_Summary As HiFiSimControls.HiFiButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_ParseMetar As HiFiSimControls.HiFiButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_DeleteCloudLayer As HiFiSimControls.HiFiButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btn_EditWindLayer As HiFiSimControls.HiFiButton
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents btn_AddCloudLayer As HiFiSimControls.HiFiButton
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents btn_AddWindLayer As HiFiSimControls.HiFiButton
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btn_EditCloudLayer As HiFiSimControls.HiFiButton
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cb_pressunits As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cb_visunits As System.Windows.Forms.ComboBox
    Friend WithEvents Label40 As System.Windows.Forms.Label


    '==================================================
    ' Declarations
    '==================================================

    'METAR string elements.
    Private METAR_String As String
    ''' <summary>
    ''' Set by popDateTime to a two-digit day followed by "1200"; for example, day 5 gives "051200".
    ''' </summary>
    Private METAR_DateTime As String
    Private METAR_Wind As String
    Private METAR_Visibility As String
    Private METAR_Obscuration As String
    Private METAR_Temp As String
    Private METAR_Dewpoint As String
    ''' <summary>
    ''' popSurfaceLayer sets this to "1013" and METAR_Visibility to "10". The Load handler reads
    ''' both when it fills the altimeter and visibility boxes.
    ''' </summary>
    Private METAR_Pressure As String

    'Station info coming on from data tree
    Private currStationData As Station.StationStruct

    'Strucutres to hold RW curr observed and interpolated
    'weather for the selected objects location
    Private currWeatherData As Weather.WeatherType

    'Module Loading flag
    Private moduleLoading As Boolean

    'Flag to indicate during reload of TXT and CBO boxes
    Private RWLoading As Boolean

    'conversion value
    Private metersConvVal As Double = 3.2808399

    'Boolean to determine if FogLayers are present
    Private bHaveFog As Boolean

    ''' <summary>
    ''' Public and starts as False; no code in this class changes it.
    ''' </summary>
    Public AppliedWx As Boolean = False

#Region "Controls Code"


    '==================================================
    ' Subs
    '==================================================
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set style to try to clean up painting.
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)
        ' Applies the three SetStyle changes above now, so the control paints with double
        ' buffering from the start.
        UpdateStyles()
        ' moduleLoading stays True while the population calls below run and is cleared once they
        ' finish.
        moduleLoading = True

        ' popSurfaceLayer reads WxConfigCurrStation, so it must be assigned before the calls
        ' below. Only the text box gets the upper-cased copy; the stored value keeps its case.
        WxConfigCurrStation = ASA_Data.SeekStation
        txt_StationID.Text = WxConfigCurrStation.ToUpper()

        'Loading CBO Boxes For MetarLayers
        popPrecipControls()
        ' This call sets METAR_Pressure and METAR_Visibility. The Load handler depends on them,
        ' and the constructor always finishes before Load fires.
        popSurfaceLayer()
        popDateTime()

        moduleLoading = False

    End Sub


    Private Sub WeatherConfig_Control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        cbo_ApplicationRge.Items.Clear()
        ' Adds the integers 10, 20, … 100 (ten items), then the string "Global" as the eleventh
        ' item, so index 0 selects 10.
        For i = 10 To 100 Step 10
            cbo_ApplicationRge.Items.Add(i)
        Next
        cbo_ApplicationRge.Items.Add("Global")
        cbo_ApplicationRge.SelectedIndex = 0

        'precip PosInfo
        cbo_PrecipType.SelectedIndex = 0
        ' Index 0 is "None" in both lists, as added by popPrecipControls in the constructor.
        cbo_PrecipStrength.SelectedIndex = 0

        ' Shows the default "1013" through the unit conversion function rather than as raw text.
        txt_Altimeter.Text = GetPressInSelectedUnits(METAR_Pressure)

        txt_VisRange.Text = GetVisInSelectedUnits(METAR_Visibility)

        'Button Settings
        btn_DeleteCloudLayer.Enabled = False
        btn_EditCloudLayer.Enabled = False

        btn_CancelMetar.Enabled = False

    End Sub       'Weather_Config_Control_Load

    ''' <summary>
    ''' Resets the controls to fixed values before loadCurrWeather fills them again. These values
    ''' differ from the constructor's defaults: time is "0000" instead of "1200", and date index 0
    ''' is day "01" rather than today.
    ''' </summary>
    Private Sub clearWeatherControls()
        'Clear out the current weather data object

        'Clear controls and displays
        ClearCloudControls()
        ClearWindControls()
        ClearCurrWeatherData()


        txt_Time.Text = "0000"
        cbo_Date.SelectedIndex = 0
        cbo_PrecipType.SelectedIndex = 0
        cbo_PrecipStrength.SelectedIndex = 0
        txt_VisRange.Text = "0"
        txt_Altimeter.Text = "0000"
        cbo_ApplicationRge.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The order of the items fixes their indices, and other code selects index 0 ("None"). The
    ''' items are appended without clearing first, so the constructor is the only caller that fills
    ''' these lists.
    ''' </summary>
    Private Sub popPrecipControls()
        'fill the precip type cbo
        cbo_PrecipType.Items.Add("None")
        cbo_PrecipType.Items.Add("Rain")
        cbo_PrecipType.Items.Add("Drizzle")
        cbo_PrecipType.Items.Add("Snow")
        cbo_PrecipType.Items.Add("Snow Grains")
        cbo_PrecipType.Items.Add("Hail")
        cbo_PrecipType.Items.Add("Small Hail")
        cbo_PrecipType.Items.Add("Ice Crystals")
        cbo_PrecipType.Items.Add("Ice Pellets")

        'Fill the precip strength
        cbo_PrecipStrength.Items.Add("None")
        cbo_PrecipStrength.Items.Add("Light")
        cbo_PrecipStrength.Items.Add("Moderate")
        cbo_PrecipStrength.Items.Add("Heavy")

    End Sub

    Private Sub popSurfaceLayer()
        ' Seven entries (indices 0 to 6): a label, then direction, speed, turbulence, shear,
        ' temperature and dewpoint.
        Dim strSurface(6) As String

        'Grab stationData
        currStationData = Station.StationLookup(WxConfigCurrStation, False)

        'Build surface elements
        If IsNothing(currWeatherData.Layers) = True Then
            ' Only creates a one-element array when none exists. If Layers already exists it is
            ' kept, and its element 0 is overwritten below.
            ReDim currWeatherData.Layers(0)        'This should be the case
        End If

        strSurface(0) = "Surface"
        cbo_WindAlt.Items.Add(strSurface(0))
        currWeatherData.Layers(0).AltitudeFT = 1500             'your in the thick...
        ' Each value is kept as a string so the same text fills the label and is converted for the
        ' layer; for example, "090" becomes CInt 90 in DirectionT.
        strSurface(1) = "090"                                   'Direction
        lbl_WindDir.Text = strSurface(1)
        currWeatherData.Layers(0).DirectionT = CInt(strSurface(1))
        strSurface(2) = "10"                                    'Speed
        lbl_WindSpd.Text = strSurface(2)
        currWeatherData.Layers(0).SpeedKT = CInt(strSurface(2))
        strSurface(3) = "None"                                  'Turb
        lbl_WindTurb.Text = strSurface(3)
        currWeatherData.Layers(0).Turbulence = returnTurbulence(strSurface(3))
        strSurface(4) = "None"                                  'Shear
        lbl_WindShear.Text = strSurface(4)
        currWeatherData.Layers(0).Shear = returnShear(strSurface(4))
        strSurface(5) = "18"                                    'Temp
        lbl_WindTemp.Text = strSurface(5)
        currWeatherData.Layers(0).Temperature = CSng(strSurface(5))
        strSurface(6) = "10"                                    'DewPoint
        lbl_WindDew.Text = strSurface(6)
        currWeatherData.Layers(0).Dewpoint = CSng(strSurface(6))

        ' Joins direction and speed without a separator or unit, so "090" and "10" give "09010".
        METAR_Wind = strSurface(1) & strSurface(2) 'ddssKT"
        METAR_Temp = strSurface(5)
        METAR_Dewpoint = strSurface(6)
        METAR_Pressure = "1013"
        METAR_Visibility = "10"

        'Need to center the wind display
        SelectWindLayers(0)

    End Sub

    ''' <summary>
    ''' Fills the day list 01 to 31 and sets METAR_DateTime to today's day with the default time.
    ''' </summary>
    Private Sub popDateTime()
        Dim i As Integer  'Counter
        Dim dateOfDay As Integer
        Dim StrDate As String

        'Date will be displayed as DD only (no need to get cute)
        For i = 1 To 31
            ' Pads single-digit days to two characters; for example, 7 becomes "07".
            If i < 10 Then
                cbo_Date.Items.Add("0" + i.ToString)
            Else
                cbo_Date.Items.Add(i.ToString)
            End If
        Next

        'Grab Current Day
        dateOfDay = Now.Day

        'Check if day in days, select correct one
        For i = 0 To cbo_Date.Items.Count - 1
            ' CInt("07") is 7, so it compares equal to Now.Day. The list holds 1 to 31, so every
            ' real day matches and the selected index is the day minus one.
            If CInt(cbo_Date.Items(i)) = dateOfDay Then
                cbo_Date.SelectedIndex = i
                Exit For
            End If
        Next

        'default time
        txt_Time.Text = "1200"
        ' Same padding as the list, so METAR_DateTime keeps the DDHHMM shape; for example, day 9
        ' gives "091200".
        If dateOfDay < 10 Then
            StrDate = "0" + dateOfDay.ToString
        Else
            StrDate = dateOfDay.ToString
        End If
        METAR_DateTime = StrDate + "1200"

    End Sub


    ''' <summary>
    ''' Order matters: clear the controls, look up the station, interpolate weather, fill the base
    ''' values, wind layers and cloud layers, and only then rebuild the METAR string and cloud
    ''' buttons.
    ''' </summary>
    Public Sub loadCurrWeather()
        'loads the weather that exists on the current pos
        RWLoading = True
        bHaveFog = False
        ' Clears the previous obscuration and METAR string so updateMetarString builds them from
        ' the new data alone.
        METAR_Obscuration = Nothing
        METAR_String = Nothing

        'First clear the controls
        clearWeatherControls()
        ' Unlike the constructor, this does not upper-case the ID.
        txt_StationID.Text = WxConfigCurrStation         'clean text

        'Grab station data from data turn on all stations just in case
        currStationData = Station.StationLookup(WxConfigCurrStation, True)
        Dim rwLat As Single = currStationData.Latitude
        Dim rwLon As Single = currStationData.Longitude

        ' Get the selected station
        If currStationData.StationType = 0 Then
            currWeatherData = ASA_Interpolation.GetInterpolatedWx(rwLat, rwLon, 0, False, Nothing, False, True, False)

        Else
            currWeatherData = ASA_Interpolation.GetInterpolatedWx(rwLat, rwLon, 0, False, WxConfigCurrStation, False, True, False)

        End If

        'Pop the varios controls, listboxs, ect.
        PopBaseWeather()

        popRwWindLayers()

        popRwCloudLayers()

        'Need to update cloudcombobox
        updateMetarString()

        'Update the cloud controls
        configureCloudButtons()

        ' Cleared only here. An exception earlier in the method would leave RWLoading True.
        RWLoading = False

    End Sub                             'public loadCurrWeatherConfigs

#End Region                             'Controls Code

End Class                               'Wx_Config_Control

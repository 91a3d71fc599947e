Partial Class Wx_Config_Control
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Wx_Config_Control))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_CancelMetar = New HiFiSimControls.HiFiButton()
        Me.btn_ApplyWeather = New HiFiSimControls.HiFiButton()
        Me.btn_ParseMetar = New HiFiSimControls.HiFiButton()
        Me.btn_Summary = New HiFiSimControls.HiFiButton()
        Me.btn_DeleteCloudLayer = New HiFiSimControls.HiFiButton()
        Me.btn_EditWindLayer = New HiFiSimControls.HiFiButton()
        Me.btn_AddCloudLayer = New HiFiSimControls.HiFiButton()
        Me.btn_EditCloudLayer = New HiFiSimControls.HiFiButton()
        Me.btn_AddWindLayer = New HiFiSimControls.HiFiButton()
        Me.cb_pressunits = New System.Windows.Forms.ComboBox()
        Me.cb_visunits = New System.Windows.Forms.ComboBox()
        Me.btn_CurrentWeather = New HiFiSimControls.HiFiButton()
        Me.btn_LoadMetar = New HiFiSimControls.HiFiButton()
        Me.btn_Download = New HiFiSimControls.HiFiButton()
        Me.btn_SaveMetar = New HiFiSimControls.HiFiButton()
        Me.btn_Map = New HiFiSimControls.HiFiButton()
        Me.lbl_WindShear = New System.Windows.Forms.Label()
        Me.lbl_WindTurb = New System.Windows.Forms.Label()
        Me.lbl_WindDew = New System.Windows.Forms.Label()
        Me.lbl_WindTemp = New System.Windows.Forms.Label()
        Me.lbl_WindSpd = New System.Windows.Forms.Label()
        Me.lbl_WindDir = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbo_WindAlt = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Altimeter = New System.Windows.Forms.TextBox()
        Me.cbo_ApplicationRge = New System.Windows.Forms.ComboBox()
        Me.txt_METAR_String = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txt_VisRange = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbo_Date = New System.Windows.Forms.ComboBox()
        Me.cbo_CloudAlt = New System.Windows.Forms.ComboBox()
        Me.txt_Time = New System.Windows.Forms.TextBox()
        Me.cbo_PrecipStrength = New System.Windows.Forms.ComboBox()
        Me.cbo_PrecipType = New System.Windows.Forms.ComboBox()
        Me.txt_StationID = New System.Windows.Forms.TextBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lbl_CloudIcing = New System.Windows.Forms.Label()
        Me.lbl_CloudShear = New System.Windows.Forms.Label()
        Me.lbl_CloudTurb = New System.Windows.Forms.Label()
        Me.lbl_Time = New System.Windows.Forms.Label()
        Me.lbl_Date = New System.Windows.Forms.Label()
        Me.lbl_CloudType = New System.Windows.Forms.Label()
        Me.lbl_CloudCoverage = New System.Windows.Forms.Label()
        Me.lbl_CloudThickness = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lbl_globalprogress = New System.Windows.Forms.Label()
        Me.lbl_StationInfo = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.lbl_PrecipStrength = New System.Windows.Forms.Label()
        Me.lbl_PrecipType = New System.Windows.Forms.Label()
        Me.lbl_AirportName = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'btn_CancelMetar
        '
        Me.btn_CancelMetar.BackColor = System.Drawing.Color.Transparent
        Me.btn_CancelMetar.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_CancelMetar.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_CancelMetar.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_CancelMetar.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_CancelMetar.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_CancelMetar.ButtonImageDisabled = CType(resources.GetObject("btn_CancelMetar.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_CancelMetar.ButtonImageDown = CType(resources.GetObject("btn_CancelMetar.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_CancelMetar.ButtonImageNormal = CType(resources.GetObject("btn_CancelMetar.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_CancelMetar.ButtonImageOver = CType(resources.GetObject("btn_CancelMetar.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_CancelMetar.ButtonShadowOffset = 0
        Me.btn_CancelMetar.ButtonStyleIsImage = True
        Me.btn_CancelMetar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_CancelMetar.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CancelMetar.IconImage = Nothing
        Me.btn_CancelMetar.IconPaddingX = 0
        Me.btn_CancelMetar.IconPaddingY = 0
        Me.btn_CancelMetar.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_CancelMetar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CancelMetar.ImagePaddingX = 0
        Me.btn_CancelMetar.ImagePaddingY = 0
        Me.btn_CancelMetar.Location = New System.Drawing.Point(718, 52)
        Me.btn_CancelMetar.Name = "btn_CancelMetar"
        Me.btn_CancelMetar.Size = New System.Drawing.Size(48, 48)
        Me.btn_CancelMetar.SizeToLabel = False
        Me.btn_CancelMetar.TabIndex = 7
        Me.btn_CancelMetar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_CancelMetar.TextColorDefault = System.Drawing.Color.Black
        Me.btn_CancelMetar.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_CancelMetar.TextColorHover = System.Drawing.Color.White
        Me.btn_CancelMetar.TextColorNormal = System.Drawing.Color.Black
        Me.btn_CancelMetar.TextPaddingX = 0
        Me.btn_CancelMetar.TextPaddingY = 0
        Me.btn_CancelMetar.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_CancelMetar, "Click to cancel changes")
        '
        'btn_ApplyWeather
        '
        Me.btn_ApplyWeather.BackColor = System.Drawing.Color.Transparent
        Me.btn_ApplyWeather.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_ApplyWeather.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_ApplyWeather.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_ApplyWeather.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_ApplyWeather.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_ApplyWeather.ButtonImageDisabled = CType(resources.GetObject("btn_ApplyWeather.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_ApplyWeather.ButtonImageDown = CType(resources.GetObject("btn_ApplyWeather.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_ApplyWeather.ButtonImageNormal = CType(resources.GetObject("btn_ApplyWeather.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_ApplyWeather.ButtonImageOver = CType(resources.GetObject("btn_ApplyWeather.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_ApplyWeather.ButtonShadowOffset = 0
        Me.btn_ApplyWeather.ButtonStyleIsImage = True
        Me.btn_ApplyWeather.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_ApplyWeather.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ApplyWeather.IconImage = Nothing
        Me.btn_ApplyWeather.IconPaddingX = 0
        Me.btn_ApplyWeather.IconPaddingY = 0
        Me.btn_ApplyWeather.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_ApplyWeather.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ApplyWeather.ImagePaddingX = 0
        Me.btn_ApplyWeather.ImagePaddingY = 0
        Me.btn_ApplyWeather.Location = New System.Drawing.Point(642, 52)
        Me.btn_ApplyWeather.Name = "btn_ApplyWeather"
        Me.btn_ApplyWeather.Size = New System.Drawing.Size(48, 48)
        Me.btn_ApplyWeather.SizeToLabel = False
        Me.btn_ApplyWeather.TabIndex = 5
        Me.btn_ApplyWeather.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_ApplyWeather.TextColorDefault = System.Drawing.Color.Black
        Me.btn_ApplyWeather.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_ApplyWeather.TextColorHover = System.Drawing.Color.White
        Me.btn_ApplyWeather.TextColorNormal = System.Drawing.Color.Black
        Me.btn_ApplyWeather.TextPaddingX = 0
        Me.btn_ApplyWeather.TextPaddingY = 0
        Me.btn_ApplyWeather.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_ApplyWeather, "Click to to apply currently selected weather")
        '
        'btn_ParseMetar
        '
        Me.btn_ParseMetar.BackColor = System.Drawing.Color.Transparent
        Me.btn_ParseMetar.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_ParseMetar.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_ParseMetar.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_ParseMetar.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_ParseMetar.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_ParseMetar.ButtonImageDisabled = CType(resources.GetObject("btn_ParseMetar.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_ParseMetar.ButtonImageDown = CType(resources.GetObject("btn_ParseMetar.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_ParseMetar.ButtonImageNormal = CType(resources.GetObject("btn_ParseMetar.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_ParseMetar.ButtonImageOver = CType(resources.GetObject("btn_ParseMetar.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_ParseMetar.ButtonShadowOffset = 0
        Me.btn_ParseMetar.ButtonStyleIsImage = True
        Me.btn_ParseMetar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_ParseMetar.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ParseMetar.IconImage = Nothing
        Me.btn_ParseMetar.IconPaddingX = 0
        Me.btn_ParseMetar.IconPaddingY = 0
        Me.btn_ParseMetar.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_ParseMetar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ParseMetar.ImagePaddingX = 0
        Me.btn_ParseMetar.ImagePaddingY = 0
        Me.btn_ParseMetar.Location = New System.Drawing.Point(566, 52)
        Me.btn_ParseMetar.Name = "btn_ParseMetar"
        Me.btn_ParseMetar.Size = New System.Drawing.Size(48, 48)
        Me.btn_ParseMetar.SizeToLabel = False
        Me.btn_ParseMetar.TabIndex = 3
        Me.btn_ParseMetar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_ParseMetar.TextColorDefault = System.Drawing.Color.Black
        Me.btn_ParseMetar.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_ParseMetar.TextColorHover = System.Drawing.Color.White
        Me.btn_ParseMetar.TextColorNormal = System.Drawing.Color.Black
        Me.btn_ParseMetar.TextPaddingX = 0
        Me.btn_ParseMetar.TextPaddingY = 0
        Me.btn_ParseMetar.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_ParseMetar, "Click to parse current METAR")
        '
        'btn_Summary
        '
        Me.btn_Summary.BackColor = System.Drawing.Color.Transparent
        Me.btn_Summary.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Summary.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Summary.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Summary.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Summary.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Summary.ButtonImageDisabled = CType(resources.GetObject("btn_Summary.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Summary.ButtonImageDown = CType(resources.GetObject("btn_Summary.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Summary.ButtonImageNormal = CType(resources.GetObject("btn_Summary.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Summary.ButtonImageOver = CType(resources.GetObject("btn_Summary.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Summary.ButtonShadowOffset = 0
        Me.btn_Summary.ButtonStyleIsImage = True
        Me.btn_Summary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_Summary.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Summary.IconImage = Nothing
        Me.btn_Summary.IconPaddingX = 0
        Me.btn_Summary.IconPaddingY = 0
        Me.btn_Summary.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_Summary.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Summary.ImagePaddingX = 0
        Me.btn_Summary.ImagePaddingY = 0
        Me.btn_Summary.Location = New System.Drawing.Point(490, 52)
        Me.btn_Summary.Name = "btn_Summary"
        Me.btn_Summary.Size = New System.Drawing.Size(48, 48)
        Me.btn_Summary.SizeToLabel = False
        Me.btn_Summary.TabIndex = 1
        Me.btn_Summary.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Summary.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Summary.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Summary.TextColorHover = System.Drawing.Color.White
        Me.btn_Summary.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Summary.TextPaddingX = 0
        Me.btn_Summary.TextPaddingY = 0
        Me.btn_Summary.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_Summary, "Click to to view summary in Reports Screen")
        '
        'btn_DeleteCloudLayer
        '
        Me.btn_DeleteCloudLayer.BackColor = System.Drawing.Color.Transparent
        Me.btn_DeleteCloudLayer.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_DeleteCloudLayer.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_DeleteCloudLayer.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_DeleteCloudLayer.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_DeleteCloudLayer.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_DeleteCloudLayer.ButtonImageDisabled = CType(resources.GetObject("btn_DeleteCloudLayer.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_DeleteCloudLayer.ButtonImageDown = CType(resources.GetObject("btn_DeleteCloudLayer.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_DeleteCloudLayer.ButtonImageNormal = CType(resources.GetObject("btn_DeleteCloudLayer.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_DeleteCloudLayer.ButtonImageOver = CType(resources.GetObject("btn_DeleteCloudLayer.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_DeleteCloudLayer.ButtonShadowOffset = 0
        Me.btn_DeleteCloudLayer.ButtonStyleIsImage = True
        Me.btn_DeleteCloudLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_DeleteCloudLayer.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_DeleteCloudLayer.IconImage = Nothing
        Me.btn_DeleteCloudLayer.IconPaddingX = 0
        Me.btn_DeleteCloudLayer.IconPaddingY = 0
        Me.btn_DeleteCloudLayer.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_DeleteCloudLayer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_DeleteCloudLayer.ImagePaddingX = 0
        Me.btn_DeleteCloudLayer.ImagePaddingY = 0
        Me.btn_DeleteCloudLayer.Location = New System.Drawing.Point(718, 35)
        Me.btn_DeleteCloudLayer.Name = "btn_DeleteCloudLayer"
        Me.btn_DeleteCloudLayer.Size = New System.Drawing.Size(48, 48)
        Me.btn_DeleteCloudLayer.SizeToLabel = False
        Me.btn_DeleteCloudLayer.TabIndex = 10
        Me.btn_DeleteCloudLayer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_DeleteCloudLayer.TextColorDefault = System.Drawing.Color.Black
        Me.btn_DeleteCloudLayer.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_DeleteCloudLayer.TextColorHover = System.Drawing.Color.White
        Me.btn_DeleteCloudLayer.TextColorNormal = System.Drawing.Color.Black
        Me.btn_DeleteCloudLayer.TextPaddingX = 0
        Me.btn_DeleteCloudLayer.TextPaddingY = 0
        Me.btn_DeleteCloudLayer.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_DeleteCloudLayer, "Click to delete cloud layer")
        '
        'btn_EditWindLayer
        '
        Me.btn_EditWindLayer.BackColor = System.Drawing.Color.Transparent
        Me.btn_EditWindLayer.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_EditWindLayer.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_EditWindLayer.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_EditWindLayer.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_EditWindLayer.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_EditWindLayer.ButtonImageDisabled = CType(resources.GetObject("btn_EditWindLayer.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_EditWindLayer.ButtonImageDown = CType(resources.GetObject("btn_EditWindLayer.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_EditWindLayer.ButtonImageNormal = CType(resources.GetObject("btn_EditWindLayer.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_EditWindLayer.ButtonImageOver = CType(resources.GetObject("btn_EditWindLayer.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_EditWindLayer.ButtonShadowOffset = 0
        Me.btn_EditWindLayer.ButtonStyleIsImage = True
        Me.btn_EditWindLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_EditWindLayer.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EditWindLayer.IconImage = Nothing
        Me.btn_EditWindLayer.IconPaddingX = 0
        Me.btn_EditWindLayer.IconPaddingY = 0
        Me.btn_EditWindLayer.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_EditWindLayer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EditWindLayer.ImagePaddingX = 0
        Me.btn_EditWindLayer.ImagePaddingY = 0
        Me.btn_EditWindLayer.Location = New System.Drawing.Point(719, 38)
        Me.btn_EditWindLayer.Name = "btn_EditWindLayer"
        Me.btn_EditWindLayer.Size = New System.Drawing.Size(48, 48)
        Me.btn_EditWindLayer.SizeToLabel = False
        Me.btn_EditWindLayer.TabIndex = 9
        Me.btn_EditWindLayer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_EditWindLayer.TextColorDefault = System.Drawing.Color.Black
        Me.btn_EditWindLayer.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_EditWindLayer.TextColorHover = System.Drawing.Color.White
        Me.btn_EditWindLayer.TextColorNormal = System.Drawing.Color.Black
        Me.btn_EditWindLayer.TextPaddingX = 0
        Me.btn_EditWindLayer.TextPaddingY = 0
        Me.btn_EditWindLayer.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_EditWindLayer, "Click to edit wind layer")
        '
        'btn_AddCloudLayer
        '
        Me.btn_AddCloudLayer.BackColor = System.Drawing.Color.Transparent
        Me.btn_AddCloudLayer.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_AddCloudLayer.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_AddCloudLayer.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_AddCloudLayer.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_AddCloudLayer.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_AddCloudLayer.ButtonImageDisabled = CType(resources.GetObject("btn_AddCloudLayer.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_AddCloudLayer.ButtonImageDown = CType(resources.GetObject("btn_AddCloudLayer.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_AddCloudLayer.ButtonImageNormal = CType(resources.GetObject("btn_AddCloudLayer.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_AddCloudLayer.ButtonImageOver = CType(resources.GetObject("btn_AddCloudLayer.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_AddCloudLayer.ButtonShadowOffset = 0
        Me.btn_AddCloudLayer.ButtonStyleIsImage = True
        Me.btn_AddCloudLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_AddCloudLayer.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddCloudLayer.IconImage = Nothing
        Me.btn_AddCloudLayer.IconPaddingX = 0
        Me.btn_AddCloudLayer.IconPaddingY = 0
        Me.btn_AddCloudLayer.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_AddCloudLayer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddCloudLayer.ImagePaddingX = 0
        Me.btn_AddCloudLayer.ImagePaddingY = 0
        Me.btn_AddCloudLayer.Location = New System.Drawing.Point(584, 35)
        Me.btn_AddCloudLayer.Name = "btn_AddCloudLayer"
        Me.btn_AddCloudLayer.Size = New System.Drawing.Size(48, 48)
        Me.btn_AddCloudLayer.SizeToLabel = False
        Me.btn_AddCloudLayer.TabIndex = 8
        Me.btn_AddCloudLayer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AddCloudLayer.TextColorDefault = System.Drawing.Color.Black
        Me.btn_AddCloudLayer.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_AddCloudLayer.TextColorHover = System.Drawing.Color.White
        Me.btn_AddCloudLayer.TextColorNormal = System.Drawing.Color.Black
        Me.btn_AddCloudLayer.TextPaddingX = 0
        Me.btn_AddCloudLayer.TextPaddingY = 0
        Me.btn_AddCloudLayer.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_AddCloudLayer, "Click to add cloud layer")
        '
        'btn_EditCloudLayer
        '
        Me.btn_EditCloudLayer.BackColor = System.Drawing.Color.Transparent
        Me.btn_EditCloudLayer.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_EditCloudLayer.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_EditCloudLayer.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_EditCloudLayer.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_EditCloudLayer.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_EditCloudLayer.ButtonImageDisabled = CType(resources.GetObject("btn_EditCloudLayer.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_EditCloudLayer.ButtonImageDown = CType(resources.GetObject("btn_EditCloudLayer.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_EditCloudLayer.ButtonImageNormal = CType(resources.GetObject("btn_EditCloudLayer.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_EditCloudLayer.ButtonImageOver = CType(resources.GetObject("btn_EditCloudLayer.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_EditCloudLayer.ButtonShadowOffset = 0
        Me.btn_EditCloudLayer.ButtonStyleIsImage = True
        Me.btn_EditCloudLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_EditCloudLayer.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EditCloudLayer.IconImage = Nothing
        Me.btn_EditCloudLayer.IconPaddingX = 0
        Me.btn_EditCloudLayer.IconPaddingY = 0
        Me.btn_EditCloudLayer.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_EditCloudLayer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_EditCloudLayer.ImagePaddingX = 0
        Me.btn_EditCloudLayer.ImagePaddingY = 0
        Me.btn_EditCloudLayer.Location = New System.Drawing.Point(651, 35)
        Me.btn_EditCloudLayer.Name = "btn_EditCloudLayer"
        Me.btn_EditCloudLayer.Size = New System.Drawing.Size(48, 48)
        Me.btn_EditCloudLayer.SizeToLabel = False
        Me.btn_EditCloudLayer.TabIndex = 9
        Me.btn_EditCloudLayer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_EditCloudLayer.TextColorDefault = System.Drawing.Color.Black
        Me.btn_EditCloudLayer.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_EditCloudLayer.TextColorHover = System.Drawing.Color.White
        Me.btn_EditCloudLayer.TextColorNormal = System.Drawing.Color.Black
        Me.btn_EditCloudLayer.TextPaddingX = 0
        Me.btn_EditCloudLayer.TextPaddingY = 0
        Me.btn_EditCloudLayer.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_EditCloudLayer, "Click to edit cloud layer")
        '
        'btn_AddWindLayer
        '
        Me.btn_AddWindLayer.BackColor = System.Drawing.Color.Transparent
        Me.btn_AddWindLayer.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_AddWindLayer.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_AddWindLayer.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_AddWindLayer.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_AddWindLayer.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_AddWindLayer.ButtonImageDisabled = CType(resources.GetObject("btn_AddWindLayer.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_AddWindLayer.ButtonImageDown = CType(resources.GetObject("btn_AddWindLayer.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_AddWindLayer.ButtonImageNormal = CType(resources.GetObject("btn_AddWindLayer.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_AddWindLayer.ButtonImageOver = CType(resources.GetObject("btn_AddWindLayer.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_AddWindLayer.ButtonShadowOffset = 0
        Me.btn_AddWindLayer.ButtonStyleIsImage = True
        Me.btn_AddWindLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_AddWindLayer.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddWindLayer.IconImage = Nothing
        Me.btn_AddWindLayer.IconPaddingX = 0
        Me.btn_AddWindLayer.IconPaddingY = 0
        Me.btn_AddWindLayer.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_AddWindLayer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AddWindLayer.ImagePaddingX = 0
        Me.btn_AddWindLayer.ImagePaddingY = 0
        Me.btn_AddWindLayer.Location = New System.Drawing.Point(652, 38)
        Me.btn_AddWindLayer.Name = "btn_AddWindLayer"
        Me.btn_AddWindLayer.Size = New System.Drawing.Size(48, 48)
        Me.btn_AddWindLayer.SizeToLabel = False
        Me.btn_AddWindLayer.TabIndex = 8
        Me.btn_AddWindLayer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AddWindLayer.TextColorDefault = System.Drawing.Color.Black
        Me.btn_AddWindLayer.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_AddWindLayer.TextColorHover = System.Drawing.Color.White
        Me.btn_AddWindLayer.TextColorNormal = System.Drawing.Color.Black
        Me.btn_AddWindLayer.TextPaddingX = 0
        Me.btn_AddWindLayer.TextPaddingY = 0
        Me.btn_AddWindLayer.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_AddWindLayer, "Click to add a wind layer")
        '
        'cb_pressunits
        '
        Me.cb_pressunits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_pressunits.BackColor = System.Drawing.Color.SlateGray
        Me.cb_pressunits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_pressunits.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_pressunits.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cb_pressunits.FormattingEnabled = True
        Me.cb_pressunits.Items.AddRange(New Object() {"Inches", "mb"})
        Me.cb_pressunits.Location = New System.Drawing.Point(706, 483)
        Me.cb_pressunits.Name = "cb_pressunits"
        Me.cb_pressunits.Size = New System.Drawing.Size(79, 21)
        Me.cb_pressunits.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.cb_pressunits, "Set the units to use for pressure")
        '
        'cb_visunits
        '
        Me.cb_visunits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_visunits.BackColor = System.Drawing.Color.SlateGray
        Me.cb_visunits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_visunits.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_visunits.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cb_visunits.FormattingEnabled = True
        Me.cb_visunits.Items.AddRange(New Object() {"SM", "Meters"})
        Me.cb_visunits.Location = New System.Drawing.Point(559, 483)
        Me.cb_visunits.Name = "cb_visunits"
        Me.cb_visunits.Size = New System.Drawing.Size(79, 21)
        Me.cb_visunits.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.cb_visunits, "Set the units to use for visibility")
        '
        'btn_CurrentWeather
        '
        Me.btn_CurrentWeather.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.btn_CurrentWeather.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_CurrentWeather.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_CurrentWeather.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_CurrentWeather.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_CurrentWeather.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_CurrentWeather.ButtonImageDisabled = CType(resources.GetObject("btn_CurrentWeather.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_CurrentWeather.ButtonImageDown = CType(resources.GetObject("btn_CurrentWeather.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_CurrentWeather.ButtonImageNormal = CType(resources.GetObject("btn_CurrentWeather.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_CurrentWeather.ButtonImageOver = CType(resources.GetObject("btn_CurrentWeather.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_CurrentWeather.ButtonShadowOffset = 0
        Me.btn_CurrentWeather.ButtonStyleIsImage = True
        Me.btn_CurrentWeather.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CurrentWeather.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CurrentWeather.IconImage = Nothing
        Me.btn_CurrentWeather.IconPaddingX = 0
        Me.btn_CurrentWeather.IconPaddingY = 0
        Me.btn_CurrentWeather.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_CurrentWeather.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_CurrentWeather.ImagePaddingX = 0
        Me.btn_CurrentWeather.ImagePaddingY = 0
        Me.btn_CurrentWeather.Location = New System.Drawing.Point(723, 13)
        Me.btn_CurrentWeather.Name = "btn_CurrentWeather"
        Me.btn_CurrentWeather.Size = New System.Drawing.Size(48, 48)
        Me.btn_CurrentWeather.SizeToLabel = False
        Me.btn_CurrentWeather.TabIndex = 7
        Me.btn_CurrentWeather.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_CurrentWeather.TextColorDefault = System.Drawing.Color.Black
        Me.btn_CurrentWeather.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_CurrentWeather.TextColorHover = System.Drawing.Color.White
        Me.btn_CurrentWeather.TextColorNormal = System.Drawing.Color.Black
        Me.btn_CurrentWeather.TextPaddingX = 0
        Me.btn_CurrentWeather.TextPaddingY = 0
        Me.btn_CurrentWeather.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_CurrentWeather, "Click to load current station weather")
        '
        'btn_LoadMetar
        '
        Me.btn_LoadMetar.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.btn_LoadMetar.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_LoadMetar.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_LoadMetar.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_LoadMetar.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_LoadMetar.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_LoadMetar.ButtonImageDisabled = CType(resources.GetObject("btn_LoadMetar.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_LoadMetar.ButtonImageDown = CType(resources.GetObject("btn_LoadMetar.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_LoadMetar.ButtonImageNormal = CType(resources.GetObject("btn_LoadMetar.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_LoadMetar.ButtonImageOver = CType(resources.GetObject("btn_LoadMetar.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_LoadMetar.ButtonShadowOffset = 0
        Me.btn_LoadMetar.ButtonStyleIsImage = True
        Me.btn_LoadMetar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_LoadMetar.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_LoadMetar.IconImage = Nothing
        Me.btn_LoadMetar.IconPaddingX = 0
        Me.btn_LoadMetar.IconPaddingY = 0
        Me.btn_LoadMetar.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_LoadMetar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_LoadMetar.ImagePaddingX = 0
        Me.btn_LoadMetar.ImagePaddingY = 0
        Me.btn_LoadMetar.Location = New System.Drawing.Point(31, 23)
        Me.btn_LoadMetar.Name = "btn_LoadMetar"
        Me.btn_LoadMetar.Size = New System.Drawing.Size(48, 48)
        Me.btn_LoadMetar.SizeToLabel = False
        Me.btn_LoadMetar.TabIndex = 0
        Me.btn_LoadMetar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_LoadMetar.TextColorDefault = System.Drawing.Color.Black
        Me.btn_LoadMetar.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_LoadMetar.TextColorHover = System.Drawing.Color.White
        Me.btn_LoadMetar.TextColorNormal = System.Drawing.Color.Black
        Me.btn_LoadMetar.TextPaddingX = 0
        Me.btn_LoadMetar.TextPaddingY = 0
        Me.btn_LoadMetar.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_LoadMetar, "Click load a METAR file")
        '
        'btn_Download
        '
        Me.btn_Download.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.btn_Download.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Download.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Download.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Download.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Download.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Download.ButtonImageDisabled = CType(resources.GetObject("btn_Download.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Download.ButtonImageDown = CType(resources.GetObject("btn_Download.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Download.ButtonImageNormal = CType(resources.GetObject("btn_Download.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Download.ButtonImageOver = CType(resources.GetObject("btn_Download.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Download.ButtonShadowOffset = 0
        Me.btn_Download.ButtonStyleIsImage = True
        Me.btn_Download.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Download.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Download.IconImage = Nothing
        Me.btn_Download.IconPaddingX = 0
        Me.btn_Download.IconPaddingY = 0
        Me.btn_Download.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_Download.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Download.ImagePaddingX = 0
        Me.btn_Download.ImagePaddingY = 0
        Me.btn_Download.Location = New System.Drawing.Point(31, 162)
        Me.btn_Download.Name = "btn_Download"
        Me.btn_Download.Size = New System.Drawing.Size(48, 48)
        Me.btn_Download.SizeToLabel = False
        Me.btn_Download.TabIndex = 2
        Me.btn_Download.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Download.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Download.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Download.TextColorHover = System.Drawing.Color.White
        Me.btn_Download.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Download.TextPaddingX = 0
        Me.btn_Download.TextPaddingY = 0
        Me.btn_Download.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_Download, "Click to download current weather")
        '
        'btn_SaveMetar
        '
        Me.btn_SaveMetar.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.btn_SaveMetar.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_SaveMetar.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_SaveMetar.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_SaveMetar.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_SaveMetar.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_SaveMetar.ButtonImageDisabled = CType(resources.GetObject("btn_SaveMetar.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_SaveMetar.ButtonImageDown = CType(resources.GetObject("btn_SaveMetar.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_SaveMetar.ButtonImageNormal = CType(resources.GetObject("btn_SaveMetar.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_SaveMetar.ButtonImageOver = CType(resources.GetObject("btn_SaveMetar.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_SaveMetar.ButtonShadowOffset = 0
        Me.btn_SaveMetar.ButtonStyleIsImage = True
        Me.btn_SaveMetar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SaveMetar.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_SaveMetar.IconImage = Nothing
        Me.btn_SaveMetar.IconPaddingX = 0
        Me.btn_SaveMetar.IconPaddingY = 0
        Me.btn_SaveMetar.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_SaveMetar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_SaveMetar.ImagePaddingX = 0
        Me.btn_SaveMetar.ImagePaddingY = 0
        Me.btn_SaveMetar.Location = New System.Drawing.Point(31, 301)
        Me.btn_SaveMetar.Name = "btn_SaveMetar"
        Me.btn_SaveMetar.Size = New System.Drawing.Size(48, 48)
        Me.btn_SaveMetar.SizeToLabel = False
        Me.btn_SaveMetar.TabIndex = 4
        Me.btn_SaveMetar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_SaveMetar.TextColorDefault = System.Drawing.Color.Black
        Me.btn_SaveMetar.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_SaveMetar.TextColorHover = System.Drawing.Color.White
        Me.btn_SaveMetar.TextColorNormal = System.Drawing.Color.Black
        Me.btn_SaveMetar.TextPaddingX = 0
        Me.btn_SaveMetar.TextPaddingY = 0
        Me.btn_SaveMetar.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_SaveMetar, "Click to save currently selected weather to a METAR file")
        '
        'btn_Map
        '
        Me.btn_Map.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.btn_Map.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Map.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Map.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Map.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Map.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Map.ButtonImageDisabled = CType(resources.GetObject("btn_Map.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Map.ButtonImageDown = CType(resources.GetObject("btn_Map.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Map.ButtonImageNormal = CType(resources.GetObject("btn_Map.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Map.ButtonImageOver = CType(resources.GetObject("btn_Map.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Map.ButtonShadowOffset = 0
        Me.btn_Map.ButtonStyleIsImage = True
        Me.btn_Map.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Map.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Map.IconImage = Nothing
        Me.btn_Map.IconPaddingX = 0
        Me.btn_Map.IconPaddingY = 0
        Me.btn_Map.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_Map.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Map.ImagePaddingX = 0
        Me.btn_Map.ImagePaddingY = 0
        Me.btn_Map.Location = New System.Drawing.Point(31, 440)
        Me.btn_Map.Name = "btn_Map"
        Me.btn_Map.Size = New System.Drawing.Size(48, 48)
        Me.btn_Map.SizeToLabel = False
        Me.btn_Map.TabIndex = 6
        Me.btn_Map.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Map.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Map.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Map.TextColorHover = System.Drawing.Color.White
        Me.btn_Map.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Map.TextPaddingX = 0
        Me.btn_Map.TextPaddingY = 0
        Me.btn_Map.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_Map, "Click to go to the Map Screen")
        '
        'lbl_WindShear
        '
        Me.lbl_WindShear.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_WindShear.Location = New System.Drawing.Point(292, 73)
        Me.lbl_WindShear.Name = "lbl_WindShear"
        Me.lbl_WindShear.Size = New System.Drawing.Size(99, 13)
        Me.lbl_WindShear.TabIndex = 14
        Me.lbl_WindShear.Text = "Gradual"
        '
        'lbl_WindTurb
        '
        Me.lbl_WindTurb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_WindTurb.Location = New System.Drawing.Point(106, 73)
        Me.lbl_WindTurb.Name = "lbl_WindTurb"
        Me.lbl_WindTurb.Size = New System.Drawing.Size(77, 13)
        Me.lbl_WindTurb.TabIndex = 12
        Me.lbl_WindTurb.Text = "Occasional"
        '
        'lbl_WindDew
        '
        Me.lbl_WindDew.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_WindDew.Location = New System.Drawing.Point(475, 73)
        Me.lbl_WindDew.Name = "lbl_WindDew"
        Me.lbl_WindDew.Size = New System.Drawing.Size(50, 13)
        Me.lbl_WindDew.TabIndex = 16
        Me.lbl_WindDew.Text = "-000"
        '
        'lbl_WindTemp
        '
        Me.lbl_WindTemp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_WindTemp.Location = New System.Drawing.Point(474, 49)
        Me.lbl_WindTemp.Name = "lbl_WindTemp"
        Me.lbl_WindTemp.Size = New System.Drawing.Size(39, 13)
        Me.lbl_WindTemp.TabIndex = 7
        Me.lbl_WindTemp.Text = "-000"
        '
        'lbl_WindSpd
        '
        Me.lbl_WindSpd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_WindSpd.Location = New System.Drawing.Point(294, 49)
        Me.lbl_WindSpd.Name = "lbl_WindSpd"
        Me.lbl_WindSpd.Size = New System.Drawing.Size(33, 13)
        Me.lbl_WindSpd.TabIndex = 5
        Me.lbl_WindSpd.Text = "000"
        '
        'lbl_WindDir
        '
        Me.lbl_WindDir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_WindDir.Location = New System.Drawing.Point(106, 49)
        Me.lbl_WindDir.Name = "lbl_WindDir"
        Me.lbl_WindDir.Size = New System.Drawing.Size(36, 13)
        Me.lbl_WindDir.TabIndex = 3
        Me.lbl_WindDir.Text = "000"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.btn_AddWindLayer)
        Me.GroupBox3.Controls.Add(Me.Label37)
        Me.GroupBox3.Controls.Add(Me.btn_EditWindLayer)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.lbl_WindShear)
        Me.GroupBox3.Controls.Add(Me.lbl_WindTurb)
        Me.GroupBox3.Controls.Add(Me.lbl_WindDew)
        Me.GroupBox3.Controls.Add(Me.lbl_WindTemp)
        Me.GroupBox3.Controls.Add(Me.lbl_WindSpd)
        Me.GroupBox3.Controls.Add(Me.lbl_WindDir)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.cbo_WindAlt)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox3.Location = New System.Drawing.Point(5, 89)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(780, 105)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Wind and Temperature"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label37.Location = New System.Drawing.Point(648, 86)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(56, 13)
        Me.Label37.TabIndex = 17
        Me.Label37.Text = "Add Layer"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label34.Location = New System.Drawing.Point(716, 86)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(55, 13)
        Me.Label34.TabIndex = 18
        Me.Label34.Text = "Edit Layer"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label30.Location = New System.Drawing.Point(413, 49)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label30.Size = New System.Drawing.Size(49, 13)
        Me.Label30.TabIndex = 6
        Me.Label30.Text = "Temp C"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label33.Location = New System.Drawing.Point(422, 73)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label33.Size = New System.Drawing.Size(41, 13)
        Me.Label33.TabIndex = 15
        Me.Label33.Text = "Dew C"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label16.Location = New System.Drawing.Point(7, 25)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label16.Size = New System.Drawing.Size(78, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Altitude MSL"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbo_WindAlt
        '
        Me.cbo_WindAlt.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_WindAlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_WindAlt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_WindAlt.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_WindAlt.FormattingEnabled = True
        Me.cbo_WindAlt.Location = New System.Drawing.Point(100, 21)
        Me.cbo_WindAlt.Name = "cbo_WindAlt"
        Me.cbo_WindAlt.Size = New System.Drawing.Size(103, 21)
        Me.cbo_WindAlt.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.cbo_WindAlt, "Select the desired existing wind/temperature layer")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label17.Location = New System.Drawing.Point(31, 49)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label17.Size = New System.Drawing.Size(58, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Direction"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label18.Location = New System.Drawing.Point(241, 49)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label18.Size = New System.Drawing.Size(42, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Speed"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label19.Location = New System.Drawing.Point(18, 73)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label19.Size = New System.Drawing.Size(70, 13)
        Me.Label19.TabIndex = 11
        Me.Label19.Text = "Turbulence"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label20.Location = New System.Drawing.Point(243, 73)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label20.Size = New System.Drawing.Size(40, 13)
        Me.Label20.TabIndex = 13
        Me.Label20.Text = "Shear"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label13.Location = New System.Drawing.Point(9, 486)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(124, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Application Range"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.txt_Altimeter)
        Me.GroupBox6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox6.Location = New System.Drawing.Point(514, 305)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(174, 40)
        Me.GroupBox6.TabIndex = 15
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Altimeter"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Location = New System.Drawing.Point(6, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Pressure"
        '
        'txt_Altimeter
        '
        Me.txt_Altimeter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Altimeter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Altimeter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Altimeter.ForeColor = System.Drawing.Color.SlateGray
        Me.txt_Altimeter.Location = New System.Drawing.Point(77, 14)
        Me.txt_Altimeter.Name = "txt_Altimeter"
        Me.txt_Altimeter.Size = New System.Drawing.Size(86, 21)
        Me.txt_Altimeter.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.txt_Altimeter, "Set the desired altimeter setting (mb)")
        '
        'cbo_ApplicationRge
        '
        Me.cbo_ApplicationRge.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_ApplicationRge.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_ApplicationRge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_ApplicationRge.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_ApplicationRge.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_ApplicationRge.FormattingEnabled = True
        Me.cbo_ApplicationRge.Location = New System.Drawing.Point(139, 483)
        Me.cbo_ApplicationRge.Name = "cbo_ApplicationRge"
        Me.cbo_ApplicationRge.Size = New System.Drawing.Size(79, 21)
        Me.cbo_ApplicationRge.TabIndex = 18
        Me.ToolTip2.SetToolTip(Me.cbo_ApplicationRge, "Sets the range (statute miles) that this weather configuration should be applied " & _
        "to (all stations within this radius will inherit this weather)")
        '
        'txt_METAR_String
        '
        Me.txt_METAR_String.BackColor = System.Drawing.Color.White
        Me.txt_METAR_String.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_METAR_String.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_METAR_String.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_METAR_String.ForeColor = System.Drawing.Color.SlateGray
        Me.txt_METAR_String.Location = New System.Drawing.Point(8, 22)
        Me.txt_METAR_String.Name = "txt_METAR_String"
        Me.txt_METAR_String.Size = New System.Drawing.Size(766, 21)
        Me.txt_METAR_String.TabIndex = 0
        Me.ToolTip2.SetToolTip(Me.txt_METAR_String, "Edit the METAR text directly (automatically updates and overrides all parameters)")
        '
        'Label25
        '
        Me.Label25.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label25.Location = New System.Drawing.Point(6, 17)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(43, 13)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Range"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.txt_VisRange)
        Me.GroupBox5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox5.Location = New System.Drawing.Point(334, 305)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(174, 40)
        Me.GroupBox5.TabIndex = 14
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Visibility"
        '
        'txt_VisRange
        '
        Me.txt_VisRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_VisRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_VisRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VisRange.ForeColor = System.Drawing.Color.SlateGray
        Me.txt_VisRange.Location = New System.Drawing.Point(81, 14)
        Me.txt_VisRange.Name = "txt_VisRange"
        Me.txt_VisRange.Size = New System.Drawing.Size(87, 21)
        Me.txt_VisRange.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.txt_VisRange, "Set the desired visibility in statute miles")
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label12.Location = New System.Drawing.Point(264, 547)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 120
        Me.Label12.Text = "Type"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label14.Location = New System.Drawing.Point(144, 547)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(78, 13)
        Me.Label14.TabIndex = 91
        Me.Label14.Text = "Precipitation"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Location = New System.Drawing.Point(6, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(116, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Selected Station ID"
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'ToolTip2
        '
        Me.ToolTip2.AutomaticDelay = 400
        Me.ToolTip2.AutoPopDelay = 10000
        Me.ToolTip2.InitialDelay = 400
        Me.ToolTip2.IsBalloon = True
        Me.ToolTip2.ReshowDelay = 80
        Me.ToolTip2.ShowAlways = True
        '
        'cbo_Date
        '
        Me.cbo_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_Date.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_Date.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Date.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_Date.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_Date.FormattingEnabled = True
        Me.cbo_Date.Location = New System.Drawing.Point(307, 19)
        Me.cbo_Date.Name = "cbo_Date"
        Me.cbo_Date.Size = New System.Drawing.Size(79, 21)
        Me.cbo_Date.TabIndex = 3
        Me.ToolTip2.SetToolTip(Me.cbo_Date, "Choose the desired valid Date")
        '
        'cbo_CloudAlt
        '
        Me.cbo_CloudAlt.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_CloudAlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CloudAlt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_CloudAlt.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_CloudAlt.FormattingEnabled = True
        Me.cbo_CloudAlt.Location = New System.Drawing.Point(101, 21)
        Me.cbo_CloudAlt.Name = "cbo_CloudAlt"
        Me.cbo_CloudAlt.Size = New System.Drawing.Size(102, 21)
        Me.cbo_CloudAlt.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.cbo_CloudAlt, "Select the desired existing cloud layer")
        '
        'txt_Time
        '
        Me.txt_Time.BackColor = System.Drawing.Color.White
        Me.txt_Time.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Time.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Time.ForeColor = System.Drawing.Color.SlateGray
        Me.txt_Time.Location = New System.Drawing.Point(442, 20)
        Me.txt_Time.MaxLength = 4
        Me.txt_Time.Name = "txt_Time"
        Me.txt_Time.Size = New System.Drawing.Size(60, 21)
        Me.txt_Time.TabIndex = 5
        Me.ToolTip2.SetToolTip(Me.txt_Time, "Choose the desired valid Z hour (0-23)")
        '
        'cbo_PrecipStrength
        '
        Me.cbo_PrecipStrength.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_PrecipStrength.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_PrecipStrength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_PrecipStrength.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_PrecipStrength.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_PrecipStrength.FormattingEnabled = True
        Me.cbo_PrecipStrength.Location = New System.Drawing.Point(224, 13)
        Me.cbo_PrecipStrength.Name = "cbo_PrecipStrength"
        Me.cbo_PrecipStrength.Size = New System.Drawing.Size(93, 21)
        Me.cbo_PrecipStrength.TabIndex = 3
        Me.ToolTip2.SetToolTip(Me.cbo_PrecipStrength, "Set the precipitation intensity")
        '
        'cbo_PrecipType
        '
        Me.cbo_PrecipType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_PrecipType.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_PrecipType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_PrecipType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_PrecipType.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_PrecipType.FormattingEnabled = True
        Me.cbo_PrecipType.Location = New System.Drawing.Point(50, 14)
        Me.cbo_PrecipType.Name = "cbo_PrecipType"
        Me.cbo_PrecipType.Size = New System.Drawing.Size(102, 21)
        Me.cbo_PrecipType.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.cbo_PrecipType, "Set the precipitation type")
        '
        'txt_StationID
        '
        Me.txt_StationID.BackColor = System.Drawing.Color.White
        Me.txt_StationID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_StationID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_StationID.ForeColor = System.Drawing.Color.SlateGray
        Me.txt_StationID.Location = New System.Drawing.Point(144, 20)
        Me.txt_StationID.Name = "txt_StationID"
        Me.txt_StationID.Size = New System.Drawing.Size(60, 21)
        Me.txt_StationID.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.txt_StationID, "Enter the desired station ID")
        '
        'ComboBox6
        '
        Me.ComboBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.ForeColor = System.Drawing.Color.SteelBlue
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(296, 544)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(79, 21)
        Me.ComboBox6.Sorted = True
        Me.ComboBox6.TabIndex = 121
        '
        'ComboBox7
        '
        Me.ComboBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.ForeColor = System.Drawing.Color.SteelBlue
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(430, 544)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(79, 21)
        Me.ComboBox7.Sorted = True
        Me.ComboBox7.TabIndex = 123
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label21.Location = New System.Drawing.Point(383, 547)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(59, 13)
        Me.Label21.TabIndex = 122
        Me.Label21.Text = "Intensity"
        '
        'lbl_CloudIcing
        '
        Me.lbl_CloudIcing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CloudIcing.Location = New System.Drawing.Point(452, 75)
        Me.lbl_CloudIcing.Name = "lbl_CloudIcing"
        Me.lbl_CloudIcing.Size = New System.Drawing.Size(61, 13)
        Me.lbl_CloudIcing.TabIndex = 16
        '
        'lbl_CloudShear
        '
        Me.lbl_CloudShear.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CloudShear.Location = New System.Drawing.Point(300, 75)
        Me.lbl_CloudShear.Name = "lbl_CloudShear"
        Me.lbl_CloudShear.Size = New System.Drawing.Size(64, 13)
        Me.lbl_CloudShear.TabIndex = 14
        '
        'lbl_CloudTurb
        '
        Me.lbl_CloudTurb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CloudTurb.Location = New System.Drawing.Point(107, 75)
        Me.lbl_CloudTurb.Name = "lbl_CloudTurb"
        Me.lbl_CloudTurb.Size = New System.Drawing.Size(72, 13)
        Me.lbl_CloudTurb.TabIndex = 12
        '
        'lbl_Time
        '
        Me.lbl_Time.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Time.AutoSize = True
        Me.lbl_Time.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lbl_Time.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Time.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Time.Location = New System.Drawing.Point(404, 23)
        Me.lbl_Time.Name = "lbl_Time"
        Me.lbl_Time.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbl_Time.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Time.TabIndex = 4
        Me.lbl_Time.Text = "Hour"
        Me.lbl_Time.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_Date
        '
        Me.lbl_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Date.AutoSize = True
        Me.lbl_Date.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lbl_Date.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Date.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Date.Location = New System.Drawing.Point(263, 22)
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbl_Date.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Date.TabIndex = 2
        Me.lbl_Date.Text = "Date"
        Me.lbl_Date.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_CloudType
        '
        Me.lbl_CloudType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CloudType.Location = New System.Drawing.Point(452, 50)
        Me.lbl_CloudType.Name = "lbl_CloudType"
        Me.lbl_CloudType.Size = New System.Drawing.Size(99, 13)
        Me.lbl_CloudType.TabIndex = 7
        '
        'lbl_CloudCoverage
        '
        Me.lbl_CloudCoverage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CloudCoverage.Location = New System.Drawing.Point(300, 50)
        Me.lbl_CloudCoverage.Name = "lbl_CloudCoverage"
        Me.lbl_CloudCoverage.Size = New System.Drawing.Size(65, 13)
        Me.lbl_CloudCoverage.TabIndex = 5
        '
        'lbl_CloudThickness
        '
        Me.lbl_CloudThickness.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CloudThickness.Location = New System.Drawing.Point(107, 50)
        Me.lbl_CloudThickness.Name = "lbl_CloudThickness"
        Me.lbl_CloudThickness.Size = New System.Drawing.Size(43, 13)
        Me.lbl_CloudThickness.TabIndex = 3
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.btn_EditCloudLayer)
        Me.GroupBox4.Controls.Add(Me.btn_AddCloudLayer)
        Me.GroupBox4.Controls.Add(Me.Label36)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.btn_DeleteCloudLayer)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.lbl_CloudIcing)
        Me.GroupBox4.Controls.Add(Me.lbl_CloudShear)
        Me.GroupBox4.Controls.Add(Me.lbl_CloudTurb)
        Me.GroupBox4.Controls.Add(Me.lbl_CloudType)
        Me.GroupBox4.Controls.Add(Me.lbl_CloudCoverage)
        Me.GroupBox4.Controls.Add(Me.lbl_CloudThickness)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.cbo_CloudAlt)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox4.Location = New System.Drawing.Point(6, 195)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(780, 108)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Clouds"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label36.Location = New System.Drawing.Point(580, 83)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(56, 13)
        Me.Label36.TabIndex = 17
        Me.Label36.Text = "Add Layer"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label28.Location = New System.Drawing.Point(648, 83)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(55, 13)
        Me.Label28.TabIndex = 18
        Me.Label28.Text = "Edit Layer"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(708, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Delete Layer"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label23.Location = New System.Drawing.Point(247, 75)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label23.Size = New System.Drawing.Size(40, 13)
        Me.Label23.TabIndex = 13
        Me.Label23.Text = "Shear"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label35.Location = New System.Drawing.Point(410, 75)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label35.Size = New System.Drawing.Size(35, 13)
        Me.Label35.TabIndex = 15
        Me.Label35.Text = "Icing"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label24.Location = New System.Drawing.Point(225, 50)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(61, 13)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "Coverage"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label15.Location = New System.Drawing.Point(8, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label15.Size = New System.Drawing.Size(77, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Altitude AGL"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label29.Location = New System.Drawing.Point(26, 50)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label29.Size = New System.Drawing.Size(63, 13)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "Thickness"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label31.Location = New System.Drawing.Point(18, 75)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label31.Size = New System.Drawing.Size(70, 13)
        Me.Label31.TabIndex = 11
        Me.Label31.Text = "Turbulence"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label32.Location = New System.Drawing.Point(410, 50)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label32.Size = New System.Drawing.Size(35, 13)
        Me.Label32.TabIndex = 6
        Me.Label32.Text = "Type"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_globalprogress
        '
        Me.lbl_globalprogress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_globalprogress.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lbl_globalprogress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_globalprogress.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_globalprogress.Location = New System.Drawing.Point(5, 508)
        Me.lbl_globalprogress.Name = "lbl_globalprogress"
        Me.lbl_globalprogress.Size = New System.Drawing.Size(780, 13)
        Me.lbl_globalprogress.TabIndex = 24
        Me.lbl_globalprogress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_StationInfo
        '
        Me.lbl_StationInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_StationInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lbl_StationInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_StationInfo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_StationInfo.Location = New System.Drawing.Point(6, 46)
        Me.lbl_StationInfo.Name = "lbl_StationInfo"
        Me.lbl_StationInfo.Size = New System.Drawing.Size(668, 13)
        Me.lbl_StationInfo.TabIndex = 9
        Me.lbl_StationInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label22.Location = New System.Drawing.Point(512, 23)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label22.Size = New System.Drawing.Size(10, 12)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Z"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.cb_pressunits)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.cb_visunits)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btn_CurrentWeather)
        Me.GroupBox2.Controls.Add(Me.lbl_globalprogress)
        Me.GroupBox2.Controls.Add(Me.lbl_StationInfo)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.txt_Time)
        Me.GroupBox2.Controls.Add(Me.lbl_Time)
        Me.GroupBox2.Controls.Add(Me.lbl_Date)
        Me.GroupBox2.Controls.Add(Me.cbo_Date)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.GroupBox8)
        Me.GroupBox2.Controls.Add(Me.lbl_AirportName)
        Me.GroupBox2.Controls.Add(Me.txt_StationID)
        Me.GroupBox2.Controls.Add(Me.GroupBox7)
        Me.GroupBox2.Controls.Add(Me.cbo_ApplicationRge)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.ComboBox7)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.ComboBox6)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(791, 530)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Weather Edit"
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label38.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label38.Location = New System.Drawing.Point(653, 486)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(47, 13)
        Me.Label38.TabIndex = 22
        Me.Label38.Text = "Press."
        '
        'Label39
        '
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label39.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label39.Location = New System.Drawing.Point(513, 486)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(30, 13)
        Me.Label39.TabIndex = 20
        Me.Label39.Text = "Vis."
        '
        'Label40
        '
        Me.Label40.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label40.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label40.Location = New System.Drawing.Point(429, 486)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(40, 13)
        Me.Label40.TabIndex = 19
        Me.Label40.Text = "Units"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(712, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Load Current"
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.GroupBox8.Controls.Add(Me.cbo_PrecipStrength)
        Me.GroupBox8.Controls.Add(Me.cbo_PrecipType)
        Me.GroupBox8.Controls.Add(Me.lbl_PrecipStrength)
        Me.GroupBox8.Controls.Add(Me.lbl_PrecipType)
        Me.GroupBox8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox8.Location = New System.Drawing.Point(5, 306)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(323, 40)
        Me.GroupBox8.TabIndex = 13
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Precipitation"
        '
        'lbl_PrecipStrength
        '
        Me.lbl_PrecipStrength.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_PrecipStrength.AutoSize = True
        Me.lbl_PrecipStrength.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PrecipStrength.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_PrecipStrength.Location = New System.Drawing.Point(158, 17)
        Me.lbl_PrecipStrength.Name = "lbl_PrecipStrength"
        Me.lbl_PrecipStrength.Size = New System.Drawing.Size(57, 13)
        Me.lbl_PrecipStrength.TabIndex = 2
        Me.lbl_PrecipStrength.Text = "Strength"
        '
        'lbl_PrecipType
        '
        Me.lbl_PrecipType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_PrecipType.AutoSize = True
        Me.lbl_PrecipType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PrecipType.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_PrecipType.Location = New System.Drawing.Point(5, 17)
        Me.lbl_PrecipType.Name = "lbl_PrecipType"
        Me.lbl_PrecipType.Size = New System.Drawing.Size(35, 13)
        Me.lbl_PrecipType.TabIndex = 0
        Me.lbl_PrecipType.Text = "Type"
        '
        'lbl_AirportName
        '
        Me.lbl_AirportName.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lbl_AirportName.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AirportName.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_AirportName.Location = New System.Drawing.Point(5, 63)
        Me.lbl_AirportName.Name = "lbl_AirportName"
        Me.lbl_AirportName.Size = New System.Drawing.Size(669, 23)
        Me.lbl_AirportName.TabIndex = 10
        Me.lbl_AirportName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.GroupBox7.Controls.Add(Me.btn_Summary)
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.btn_ParseMetar)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.btn_ApplyWeather)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.btn_CancelMetar)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.txt_METAR_String)
        Me.GroupBox7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox7.Location = New System.Drawing.Point(5, 354)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(780, 123)
        Me.GroupBox7.TabIndex = 16
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Encoded METAR (Editable)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Location = New System.Drawing.Point(476, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "View Summary"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(558, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Parse Metar"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(627, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Apply Weather"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label26.Location = New System.Drawing.Point(723, 100)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 13)
        Me.Label26.TabIndex = 8
        Me.Label26.Text = "Cancel"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.btn_LoadMetar)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btn_Download)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.btn_SaveMetar)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btn_Map)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Location = New System.Drawing.Point(800, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(102, 530)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Commands"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label10.Location = New System.Drawing.Point(15, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Load Metar File"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(19, 210)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Download Wx"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.Location = New System.Drawing.Point(15, 350)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Save Metar File"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(42, 488)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Map"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Wx_Config_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.DoubleBuffered = True
        Me.Name = "Wx_Config_Control"
        Me.Size = New System.Drawing.Size(912, 541)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lbl_Time As System.Windows.Forms.Label
    Friend WithEvents lbl_Date As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_PrecipStrength As System.Windows.Forms.Label
    Friend WithEvents lbl_PrecipType As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class

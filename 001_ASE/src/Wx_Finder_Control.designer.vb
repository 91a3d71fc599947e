<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Wx_Finder_Control
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Wx_Finder_Control))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_find_rain = New HiFiSimControls.HiFiButton()
        Me.btn_find_snow = New HiFiSimControls.HiFiButton()
        Me.btn_find_cbs = New HiFiSimControls.HiFiButton()
        Me.btn_find_imc = New HiFiSimControls.HiFiButton()
        Me.btn_find_now = New HiFiSimControls.HiFiButton()
        Me.lst_Results = New System.Windows.Forms.ListBox()
        Me.cbo_thunderstorms = New System.Windows.Forms.ComboBox()
        Me.cbo_cloud_ceiling = New System.Windows.Forms.ComboBox()
        Me.cbo_visibility = New System.Windows.Forms.ComboBox()
        Me.cbo_wind_speed = New System.Windows.Forms.ComboBox()
        Me.cbo_precip_intensity = New System.Windows.Forms.ComboBox()
        Me.cbo_precip_type = New System.Windows.Forms.ComboBox()
        Me.txt_max_results = New System.Windows.Forms.TextBox()
        Me.txt_limit_to_id_prefix = New System.Windows.Forms.TextBox()
        Me.btn_reset_filters = New HiFiSimControls.HiFiButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lbl_message = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_find_rain
        '
        Me.btn_find_rain.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_rain.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_rain.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_rain.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_rain.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_rain.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_rain.ButtonImageDisabled = CType(resources.GetObject("btn_find_rain.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_find_rain.ButtonImageDown = CType(resources.GetObject("btn_find_rain.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_find_rain.ButtonImageNormal = CType(resources.GetObject("btn_find_rain.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_find_rain.ButtonImageOver = CType(resources.GetObject("btn_find_rain.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_find_rain.ButtonShadowOffset = 0
        Me.btn_find_rain.ButtonStyleIsImage = True
        Me.btn_find_rain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_find_rain.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_rain.IconImage = Nothing
        Me.btn_find_rain.IconPaddingX = 0
        Me.btn_find_rain.IconPaddingY = 0
        Me.btn_find_rain.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_find_rain.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_rain.ImagePaddingX = 0
        Me.btn_find_rain.ImagePaddingY = 0
        Me.btn_find_rain.Location = New System.Drawing.Point(73, 19)
        Me.btn_find_rain.Name = "btn_find_rain"
        Me.btn_find_rain.Size = New System.Drawing.Size(48, 48)
        Me.btn_find_rain.SizeToLabel = False
        Me.btn_find_rain.TabIndex = 321
        Me.btn_find_rain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_rain.TextColorDefault = System.Drawing.Color.Black
        Me.btn_find_rain.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_find_rain.TextColorHover = System.Drawing.Color.White
        Me.btn_find_rain.TextColorNormal = System.Drawing.Color.Black
        Me.btn_find_rain.TextPaddingX = 0
        Me.btn_find_rain.TextPaddingY = 0
        Me.btn_find_rain.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_rain, "Click to find stations showing rain in the METAR")
        '
        'btn_find_snow
        '
        Me.btn_find_snow.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_snow.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_snow.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_snow.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_snow.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_snow.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_snow.ButtonImageDisabled = CType(resources.GetObject("btn_find_snow.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_find_snow.ButtonImageDown = CType(resources.GetObject("btn_find_snow.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_find_snow.ButtonImageNormal = CType(resources.GetObject("btn_find_snow.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_find_snow.ButtonImageOver = CType(resources.GetObject("btn_find_snow.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_find_snow.ButtonShadowOffset = 0
        Me.btn_find_snow.ButtonStyleIsImage = True
        Me.btn_find_snow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_find_snow.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_snow.IconImage = Nothing
        Me.btn_find_snow.IconPaddingX = 0
        Me.btn_find_snow.IconPaddingY = 0
        Me.btn_find_snow.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_find_snow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_snow.ImagePaddingX = 0
        Me.btn_find_snow.ImagePaddingY = 0
        Me.btn_find_snow.Location = New System.Drawing.Point(73, 86)
        Me.btn_find_snow.Name = "btn_find_snow"
        Me.btn_find_snow.Size = New System.Drawing.Size(48, 48)
        Me.btn_find_snow.SizeToLabel = False
        Me.btn_find_snow.TabIndex = 323
        Me.btn_find_snow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_snow.TextColorDefault = System.Drawing.Color.Black
        Me.btn_find_snow.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_find_snow.TextColorHover = System.Drawing.Color.White
        Me.btn_find_snow.TextColorNormal = System.Drawing.Color.Black
        Me.btn_find_snow.TextPaddingX = 0
        Me.btn_find_snow.TextPaddingY = 0
        Me.btn_find_snow.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_snow, "Click to find stations showing snow in the METAR")
        '
        'btn_find_cbs
        '
        Me.btn_find_cbs.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_cbs.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_cbs.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_cbs.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_cbs.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_cbs.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_cbs.ButtonImageDisabled = CType(resources.GetObject("btn_find_cbs.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_find_cbs.ButtonImageDown = CType(resources.GetObject("btn_find_cbs.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_find_cbs.ButtonImageNormal = CType(resources.GetObject("btn_find_cbs.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_find_cbs.ButtonImageOver = CType(resources.GetObject("btn_find_cbs.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_find_cbs.ButtonShadowOffset = 0
        Me.btn_find_cbs.ButtonStyleIsImage = True
        Me.btn_find_cbs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_find_cbs.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_cbs.IconImage = Nothing
        Me.btn_find_cbs.IconPaddingX = 0
        Me.btn_find_cbs.IconPaddingY = 0
        Me.btn_find_cbs.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_find_cbs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_cbs.ImagePaddingX = 0
        Me.btn_find_cbs.ImagePaddingY = 0
        Me.btn_find_cbs.Location = New System.Drawing.Point(73, 153)
        Me.btn_find_cbs.Name = "btn_find_cbs"
        Me.btn_find_cbs.Size = New System.Drawing.Size(48, 48)
        Me.btn_find_cbs.SizeToLabel = False
        Me.btn_find_cbs.TabIndex = 325
        Me.btn_find_cbs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_cbs.TextColorDefault = System.Drawing.Color.Black
        Me.btn_find_cbs.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_find_cbs.TextColorHover = System.Drawing.Color.White
        Me.btn_find_cbs.TextColorNormal = System.Drawing.Color.Black
        Me.btn_find_cbs.TextPaddingX = 0
        Me.btn_find_cbs.TextPaddingY = 0
        Me.btn_find_cbs.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_cbs, "Click to find stations showing cumulonimbus clouds in the METAR")
        '
        'btn_find_imc
        '
        Me.btn_find_imc.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_imc.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_imc.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_imc.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_imc.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_imc.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_imc.ButtonImageDisabled = CType(resources.GetObject("btn_find_imc.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_find_imc.ButtonImageDown = CType(resources.GetObject("btn_find_imc.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_find_imc.ButtonImageNormal = CType(resources.GetObject("btn_find_imc.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_find_imc.ButtonImageOver = CType(resources.GetObject("btn_find_imc.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_find_imc.ButtonShadowOffset = 0
        Me.btn_find_imc.ButtonStyleIsImage = True
        Me.btn_find_imc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_find_imc.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_imc.IconImage = Nothing
        Me.btn_find_imc.IconPaddingX = 0
        Me.btn_find_imc.IconPaddingY = 0
        Me.btn_find_imc.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_find_imc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_imc.ImagePaddingX = 0
        Me.btn_find_imc.ImagePaddingY = 0
        Me.btn_find_imc.Location = New System.Drawing.Point(73, 220)
        Me.btn_find_imc.Name = "btn_find_imc"
        Me.btn_find_imc.Size = New System.Drawing.Size(48, 48)
        Me.btn_find_imc.SizeToLabel = False
        Me.btn_find_imc.TabIndex = 327
        Me.btn_find_imc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_imc.TextColorDefault = System.Drawing.Color.Black
        Me.btn_find_imc.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_find_imc.TextColorHover = System.Drawing.Color.White
        Me.btn_find_imc.TextColorNormal = System.Drawing.Color.Black
        Me.btn_find_imc.TextPaddingX = 0
        Me.btn_find_imc.TextPaddingY = 0
        Me.btn_find_imc.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_imc, "Click to find stations showing low visibility conditions in the METAR")
        '
        'btn_find_now
        '
        Me.btn_find_now.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_now.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_now.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_now.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_now.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_now.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_now.ButtonImageDisabled = CType(resources.GetObject("btn_find_now.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_find_now.ButtonImageDown = CType(resources.GetObject("btn_find_now.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_find_now.ButtonImageNormal = CType(resources.GetObject("btn_find_now.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_find_now.ButtonImageOver = CType(resources.GetObject("btn_find_now.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_find_now.ButtonShadowOffset = 0
        Me.btn_find_now.ButtonStyleIsImage = True
        Me.btn_find_now.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_find_now.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_now.IconImage = Nothing
        Me.btn_find_now.IconPaddingX = 0
        Me.btn_find_now.IconPaddingY = 0
        Me.btn_find_now.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_find_now.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_now.ImagePaddingX = 0
        Me.btn_find_now.ImagePaddingY = 0
        Me.btn_find_now.Location = New System.Drawing.Point(785, 223)
        Me.btn_find_now.Name = "btn_find_now"
        Me.btn_find_now.Size = New System.Drawing.Size(48, 48)
        Me.btn_find_now.SizeToLabel = False
        Me.btn_find_now.TabIndex = 321
        Me.btn_find_now.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_now.TextColorDefault = System.Drawing.Color.Black
        Me.btn_find_now.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_find_now.TextColorHover = System.Drawing.Color.White
        Me.btn_find_now.TextColorNormal = System.Drawing.Color.Black
        Me.btn_find_now.TextPaddingX = 0
        Me.btn_find_now.TextPaddingY = 0
        Me.btn_find_now.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_now, "Find weather now using entered criteria")
        '
        'lst_Results
        '
        Me.lst_Results.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lst_Results.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lst_Results.FormattingEnabled = True
        Me.lst_Results.Location = New System.Drawing.Point(6, 16)
        Me.lst_Results.Name = "lst_Results"
        Me.lst_Results.ScrollAlwaysVisible = True
        Me.lst_Results.Size = New System.Drawing.Size(883, 186)
        Me.lst_Results.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lst_Results, "Double click to set selected station as current")
        '
        'cbo_thunderstorms
        '
        Me.cbo_thunderstorms.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_thunderstorms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_thunderstorms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_thunderstorms.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_thunderstorms.FormattingEnabled = True
        Me.cbo_thunderstorms.Location = New System.Drawing.Point(99, 246)
        Me.cbo_thunderstorms.Name = "cbo_thunderstorms"
        Me.cbo_thunderstorms.Size = New System.Drawing.Size(363, 21)
        Me.cbo_thunderstorms.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.cbo_thunderstorms, "Filter the search criteria by thunderstorms")
        '
        'cbo_cloud_ceiling
        '
        Me.cbo_cloud_ceiling.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_cloud_ceiling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_cloud_ceiling.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_cloud_ceiling.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_cloud_ceiling.FormattingEnabled = True
        Me.cbo_cloud_ceiling.Location = New System.Drawing.Point(99, 203)
        Me.cbo_cloud_ceiling.Name = "cbo_cloud_ceiling"
        Me.cbo_cloud_ceiling.Size = New System.Drawing.Size(363, 21)
        Me.cbo_cloud_ceiling.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cbo_cloud_ceiling, "Filter the search criteria by cloud ceiling")
        '
        'cbo_visibility
        '
        Me.cbo_visibility.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_visibility.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_visibility.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_visibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_visibility.FormattingEnabled = True
        Me.cbo_visibility.Location = New System.Drawing.Point(99, 160)
        Me.cbo_visibility.Name = "cbo_visibility"
        Me.cbo_visibility.Size = New System.Drawing.Size(363, 21)
        Me.cbo_visibility.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cbo_visibility, "Filter the search criteria by visibility")
        '
        'cbo_wind_speed
        '
        Me.cbo_wind_speed.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_wind_speed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_wind_speed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_wind_speed.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_wind_speed.FormattingEnabled = True
        Me.cbo_wind_speed.Location = New System.Drawing.Point(99, 117)
        Me.cbo_wind_speed.Name = "cbo_wind_speed"
        Me.cbo_wind_speed.Size = New System.Drawing.Size(363, 21)
        Me.cbo_wind_speed.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cbo_wind_speed, "Filter the search criteria by wind speed")
        '
        'cbo_precip_intensity
        '
        Me.cbo_precip_intensity.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_precip_intensity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_precip_intensity.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_precip_intensity.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_precip_intensity.FormattingEnabled = True
        Me.cbo_precip_intensity.Location = New System.Drawing.Point(99, 74)
        Me.cbo_precip_intensity.Name = "cbo_precip_intensity"
        Me.cbo_precip_intensity.Size = New System.Drawing.Size(363, 21)
        Me.cbo_precip_intensity.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cbo_precip_intensity, "Filter the search criteria by precipitation intensity")
        '
        'cbo_precip_type
        '
        Me.cbo_precip_type.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_precip_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_precip_type.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_precip_type.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_precip_type.FormattingEnabled = True
        Me.cbo_precip_type.Location = New System.Drawing.Point(99, 31)
        Me.cbo_precip_type.Name = "cbo_precip_type"
        Me.cbo_precip_type.Size = New System.Drawing.Size(363, 21)
        Me.cbo_precip_type.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbo_precip_type, "Filter the search criteria by precipitation type")
        '
        'txt_max_results
        '
        Me.txt_max_results.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_max_results.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_max_results.ForeColor = System.Drawing.Color.SlateGray
        Me.txt_max_results.Location = New System.Drawing.Point(103, 76)
        Me.txt_max_results.Name = "txt_max_results"
        Me.txt_max_results.Size = New System.Drawing.Size(77, 21)
        Me.txt_max_results.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txt_max_results, "Limit the number of results displayed to the value entered here.")
        '
        'txt_limit_to_id_prefix
        '
        Me.txt_limit_to_id_prefix.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_limit_to_id_prefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_limit_to_id_prefix.ForeColor = System.Drawing.Color.SlateGray
        Me.txt_limit_to_id_prefix.Location = New System.Drawing.Point(103, 31)
        Me.txt_limit_to_id_prefix.Name = "txt_limit_to_id_prefix"
        Me.txt_limit_to_id_prefix.Size = New System.Drawing.Size(77, 21)
        Me.txt_limit_to_id_prefix.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txt_limit_to_id_prefix, "Filter the search criteria by icao/partial icao")
        '
        'btn_reset_filters
        '
        Me.btn_reset_filters.BackColor = System.Drawing.Color.Transparent
        Me.btn_reset_filters.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_reset_filters.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_reset_filters.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_reset_filters.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_reset_filters.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_reset_filters.ButtonImageDisabled = CType(resources.GetObject("btn_reset_filters.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_reset_filters.ButtonImageDown = CType(resources.GetObject("btn_reset_filters.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_reset_filters.ButtonImageNormal = CType(resources.GetObject("btn_reset_filters.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_reset_filters.ButtonImageOver = CType(resources.GetObject("btn_reset_filters.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_reset_filters.ButtonShadowOffset = 0
        Me.btn_reset_filters.ButtonStyleIsImage = True
        Me.btn_reset_filters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_reset_filters.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_reset_filters.IconImage = Nothing
        Me.btn_reset_filters.IconPaddingX = 0
        Me.btn_reset_filters.IconPaddingY = 0
        Me.btn_reset_filters.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_reset_filters.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_reset_filters.ImagePaddingX = 0
        Me.btn_reset_filters.ImagePaddingY = 0
        Me.btn_reset_filters.Location = New System.Drawing.Point(785, 156)
        Me.btn_reset_filters.Name = "btn_reset_filters"
        Me.btn_reset_filters.Size = New System.Drawing.Size(48, 48)
        Me.btn_reset_filters.SizeToLabel = False
        Me.btn_reset_filters.TabIndex = 323
        Me.btn_reset_filters.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_reset_filters.TextColorDefault = System.Drawing.Color.Black
        Me.btn_reset_filters.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_reset_filters.TextColorHover = System.Drawing.Color.White
        Me.btn_reset_filters.TextColorNormal = System.Drawing.Color.Black
        Me.btn_reset_filters.TextPaddingX = 0
        Me.btn_reset_filters.TextPaddingY = 0
        Me.btn_reset_filters.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_reset_filters, "Clear all filters")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_find_imc)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btn_find_cbs)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btn_find_snow)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btn_find_rain)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 300)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Quick Find"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(73, 271)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 328
        Me.Label3.Text = "Find IMC"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(73, 204)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 326
        Me.Label2.Text = "Find CBs"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(69, 137)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 324
        Me.Label1.Text = "Find Snow"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label34.Location = New System.Drawing.Point(72, 70)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(51, 13)
        Me.Label34.TabIndex = 322
        Me.Label34.Text = "Find Rain"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbo_thunderstorms)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.cbo_cloud_ceiling)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.cbo_visibility)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cbo_wind_speed)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cbo_precip_intensity)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cbo_precip_type)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox2.Location = New System.Drawing.Point(209, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(498, 300)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Advanced Find"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Location = New System.Drawing.Point(6, 245)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 23)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Thunderstorms:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.Location = New System.Drawing.Point(6, 202)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 23)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Cloud Ceiling:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(6, 159)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 23)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Visibility:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Location = New System.Drawing.Point(6, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 23)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Wind Speed:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(6, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 23)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Precip Intensity:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(6, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 23)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Precip Type:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txt_max_results)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txt_limit_to_id_prefix)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox3.Location = New System.Drawing.Point(713, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(185, 134)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Options"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Location = New System.Drawing.Point(4, 75)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 23)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Maximum Results:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label10.Location = New System.Drawing.Point(4, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 23)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Limit To ID Prefix:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label12.Location = New System.Drawing.Point(782, 274)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 322
        Me.Label12.Text = "Find Now!"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label13.Location = New System.Drawing.Point(776, 205)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(67, 13)
        Me.Label13.TabIndex = 324
        Me.Label13.Text = "Reset Filters"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lst_Results)
        Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox4.Location = New System.Drawing.Point(3, 304)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(895, 208)
        Me.GroupBox4.TabIndex = 325
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Results"
        '
        'lbl_message
        '
        Me.lbl_message.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_message.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_message.Location = New System.Drawing.Point(3, 516)
        Me.lbl_message.Name = "lbl_message"
        Me.lbl_message.Size = New System.Drawing.Size(895, 16)
        Me.lbl_message.TabIndex = 326
        Me.lbl_message.Text = "Thunderstorms:"
        Me.lbl_message.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Wx_Finder_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.lbl_message)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btn_reset_filters)
        Me.Controls.Add(Me.btn_find_now)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.Name = "Wx_Finder_Control"
        Me.Size = New System.Drawing.Size(912, 541)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_find_imc As HiFiSimControls.HiFiButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_find_cbs As HiFiSimControls.HiFiButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_find_snow As HiFiSimControls.HiFiButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_find_rain As HiFiSimControls.HiFiButton
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cbo_precip_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbo_thunderstorms As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbo_cloud_ceiling As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbo_visibility As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbo_wind_speed As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbo_precip_intensity As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_limit_to_id_prefix As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_max_results As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btn_find_now As HiFiSimControls.HiFiButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btn_reset_filters As HiFiSimControls.HiFiButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_Results As System.Windows.Forms.ListBox
    Friend WithEvents lbl_message As System.Windows.Forms.Label

End Class

Partial Class Options_Control
    Inherits System.Windows.Forms.UserControl

    'Sets up the controls that InitializeComponent creates and no other part sets up:
    'the general and visibility panels, the check boxes, the thermal sliders and buttons.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options_Control))
        '
        'btn_Create_New_Thermal
        '
        Me.btn_Create_New_Thermal.BackColor = System.Drawing.Color.Transparent
        Me.btn_Create_New_Thermal.ButtonColorDefault = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_Create_New_Thermal.ButtonColorDisabled = System.Drawing.Color.FromArgb(132, 130, 132)
        Me.btn_Create_New_Thermal.ButtonColorHover = System.Drawing.Color.FromArgb(59, 122, 87)
        Me.btn_Create_New_Thermal.ButtonColorNormal = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_Create_New_Thermal.Location = New System.Drawing.Point(450, 404)
        Me.btn_Create_New_Thermal.Name = "btn_Create_New_Thermal"
        Me.btn_Create_New_Thermal.Size = New System.Drawing.Size(48, 48)
        Me.btn_Create_New_Thermal.TabIndex = 401
        Me.ToolTip1.SetToolTip(Me.btn_Create_New_Thermal, "Click to create a thermal at your present location")
        '
        'btn_Save_Thermal_Edits
        '
        Me.btn_Save_Thermal_Edits.BackColor = System.Drawing.Color.Transparent
        Me.btn_Save_Thermal_Edits.ButtonColorDefault = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_Save_Thermal_Edits.ButtonColorDisabled = System.Drawing.Color.FromArgb(132, 130, 132)
        Me.btn_Save_Thermal_Edits.ButtonColorHover = System.Drawing.Color.FromArgb(59, 122, 87)
        Me.btn_Save_Thermal_Edits.ButtonColorNormal = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_Save_Thermal_Edits.Location = New System.Drawing.Point(753, 404)
        Me.btn_Save_Thermal_Edits.Name = "btn_Save_Thermal_Edits"
        Me.btn_Save_Thermal_Edits.Size = New System.Drawing.Size(48, 48)
        Me.btn_Save_Thermal_Edits.TabIndex = 402
        Me.ToolTip1.SetToolTip(Me.btn_Save_Thermal_Edits, "Click to apply and save the thermal list")
        '
        'but_Cancel_Thermal_Edits
        '
        Me.but_Cancel_Thermal_Edits.BackColor = System.Drawing.Color.Transparent
        Me.but_Cancel_Thermal_Edits.ButtonColorDefault = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.but_Cancel_Thermal_Edits.ButtonColorDisabled = System.Drawing.Color.FromArgb(132, 130, 132)
        Me.but_Cancel_Thermal_Edits.ButtonColorHover = System.Drawing.Color.FromArgb(59, 122, 87)
        Me.but_Cancel_Thermal_Edits.ButtonColorNormal = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.but_Cancel_Thermal_Edits.Location = New System.Drawing.Point(682, 404)
        Me.but_Cancel_Thermal_Edits.Name = "but_Cancel_Thermal_Edits"
        Me.but_Cancel_Thermal_Edits.Size = New System.Drawing.Size(48, 48)
        Me.but_Cancel_Thermal_Edits.TabIndex = 403
        Me.ToolTip1.SetToolTip(Me.but_Cancel_Thermal_Edits, "Click to discard the thermal list edits")
        '
        'btn_Delete_Selected_Thermals
        '
        Me.btn_Delete_Selected_Thermals.BackColor = System.Drawing.Color.Transparent
        Me.btn_Delete_Selected_Thermals.ButtonColorDefault = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_Delete_Selected_Thermals.ButtonColorDisabled = System.Drawing.Color.FromArgb(132, 130, 132)
        Me.btn_Delete_Selected_Thermals.ButtonColorHover = System.Drawing.Color.FromArgb(59, 122, 87)
        Me.btn_Delete_Selected_Thermals.ButtonColorNormal = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_Delete_Selected_Thermals.Location = New System.Drawing.Point(527, 404)
        Me.btn_Delete_Selected_Thermals.Name = "btn_Delete_Selected_Thermals"
        Me.btn_Delete_Selected_Thermals.Size = New System.Drawing.Size(48, 48)
        Me.btn_Delete_Selected_Thermals.TabIndex = 404
        Me.ToolTip1.SetToolTip(Me.btn_Delete_Selected_Thermals, "Click to delete the selected thermals")
        '
        'os_Thermal_Generation
        '
        Me.os_Thermal_Generation.BackColor = System.Drawing.Color.Transparent
        Me.os_Thermal_Generation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_Thermal_Generation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_Thermal_Generation.LargeChange = 2
        Me.os_Thermal_Generation.Location = New System.Drawing.Point(6, 30)
        Me.os_Thermal_Generation.Maximum = 100
        Me.os_Thermal_Generation.Minimum = 0
        Me.os_Thermal_Generation.Name = "os_Thermal_Generation"
        Me.os_Thermal_Generation.Size = New System.Drawing.Size(389, 38)
        Me.os_Thermal_Generation.TabIndex = 405
        Me.os_Thermal_Generation.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_Thermal_Generation.TickFrequency = 10
        Me.os_Thermal_Generation.TickHeight = 2
        Me.ToolTip1.SetToolTip(Me.os_Thermal_Generation, "Sets how often thermals are generated")
        Me.os_Thermal_Generation.TrackLineColor = System.Drawing.Color.FromArgb(90, 93, 90)
        Me.os_Thermal_Generation.Value = 50
        '
        'os_Draft_Generation
        '
        Me.os_Draft_Generation.BackColor = System.Drawing.Color.Transparent
        Me.os_Draft_Generation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_Draft_Generation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_Draft_Generation.LargeChange = 2
        Me.os_Draft_Generation.Location = New System.Drawing.Point(6, 76)
        Me.os_Draft_Generation.Maximum = 100
        Me.os_Draft_Generation.Minimum = 0
        Me.os_Draft_Generation.Name = "os_Draft_Generation"
        Me.os_Draft_Generation.Size = New System.Drawing.Size(389, 38)
        Me.os_Draft_Generation.TabIndex = 406
        Me.os_Draft_Generation.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_Draft_Generation.TickFrequency = 10
        Me.os_Draft_Generation.TickHeight = 2
        Me.ToolTip1.SetToolTip(Me.os_Draft_Generation, "Sets how often terrain-based up and downdrafts are generated")
        Me.os_Draft_Generation.TrackLineColor = System.Drawing.Color.FromArgb(90, 93, 90)
        Me.os_Draft_Generation.Value = 50
        '
        'os_Maximum_Updraft_Thermal_Rate
        '
        Me.os_Maximum_Updraft_Thermal_Rate.BackColor = System.Drawing.Color.Transparent
        Me.os_Maximum_Updraft_Thermal_Rate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_Maximum_Updraft_Thermal_Rate.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_Maximum_Updraft_Thermal_Rate.LargeChange = 2
        Me.os_Maximum_Updraft_Thermal_Rate.Location = New System.Drawing.Point(6, 168)
        Me.os_Maximum_Updraft_Thermal_Rate.Maximum = 2000
        Me.os_Maximum_Updraft_Thermal_Rate.Minimum = 0
        Me.os_Maximum_Updraft_Thermal_Rate.Name = "os_Maximum_Updraft_Thermal_Rate"
        Me.os_Maximum_Updraft_Thermal_Rate.Size = New System.Drawing.Size(389, 38)
        Me.os_Maximum_Updraft_Thermal_Rate.TabIndex = 407
        Me.os_Maximum_Updraft_Thermal_Rate.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_Maximum_Updraft_Thermal_Rate.TickFrequency = 200
        Me.os_Maximum_Updraft_Thermal_Rate.TickHeight = 2
        Me.ToolTip1.SetToolTip(Me.os_Maximum_Updraft_Thermal_Rate, "Sets the highest updraft/thermal rate")
        Me.os_Maximum_Updraft_Thermal_Rate.TrackLineColor = System.Drawing.Color.FromArgb(90, 93, 90)
        Me.os_Maximum_Updraft_Thermal_Rate.Value = 1000
        '
        'os_Maximum_Downdraft_Rate
        '
        Me.os_Maximum_Downdraft_Rate.BackColor = System.Drawing.Color.Transparent
        Me.os_Maximum_Downdraft_Rate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_Maximum_Downdraft_Rate.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_Maximum_Downdraft_Rate.LargeChange = 2
        Me.os_Maximum_Downdraft_Rate.Location = New System.Drawing.Point(6, 122)
        Me.os_Maximum_Downdraft_Rate.Maximum = 2000
        Me.os_Maximum_Downdraft_Rate.Minimum = 0
        Me.os_Maximum_Downdraft_Rate.Name = "os_Maximum_Downdraft_Rate"
        Me.os_Maximum_Downdraft_Rate.Size = New System.Drawing.Size(389, 38)
        Me.os_Maximum_Downdraft_Rate.TabIndex = 408
        Me.os_Maximum_Downdraft_Rate.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_Maximum_Downdraft_Rate.TickFrequency = 200
        Me.os_Maximum_Downdraft_Rate.TickHeight = 2
        Me.ToolTip1.SetToolTip(Me.os_Maximum_Downdraft_Rate, "Sets the highest downdraft rate")
        Me.os_Maximum_Downdraft_Rate.TrackLineColor = System.Drawing.Color.FromArgb(90, 93, 90)
        Me.os_Maximum_Downdraft_Rate.Value = 1000
        '
        'os_WakeStrength
        '
        Me.os_WakeStrength.BackColor = System.Drawing.Color.Transparent
        Me.os_WakeStrength.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_WakeStrength.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_WakeStrength.LargeChange = 2
        Me.os_WakeStrength.Location = New System.Drawing.Point(6, 75)
        Me.os_WakeStrength.Maximum = 100
        Me.os_WakeStrength.Minimum = 0
        Me.os_WakeStrength.Name = "os_WakeStrength"
        Me.os_WakeStrength.Size = New System.Drawing.Size(389, 38)
        Me.os_WakeStrength.TabIndex = 409
        Me.os_WakeStrength.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_WakeStrength.TickFrequency = 10
        Me.os_WakeStrength.TickHeight = 2
        Me.ToolTip1.SetToolTip(Me.os_WakeStrength, "Sets the strength of wake turbulence")
        Me.os_WakeStrength.TrackLineColor = System.Drawing.Color.FromArgb(90, 93, 90)
        Me.os_WakeStrength.Value = 50
        '
        'oc_CreateVirtualStations
        '
        Me.oc_CreateVirtualStations.AutoSize = True
        Me.oc_CreateVirtualStations.BackColor = System.Drawing.Color.Gray
        Me.oc_CreateVirtualStations.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_CreateVirtualStations.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.oc_CreateVirtualStations.Location = New System.Drawing.Point(13, 22)
        Me.oc_CreateVirtualStations.Name = "oc_CreateVirtualStations"
        Me.oc_CreateVirtualStations.TabIndex = 410
        Me.oc_CreateVirtualStations.Text = "Create Virtual Stations"
        Me.ToolTip1.SetToolTip(Me.oc_CreateVirtualStations, "Check this to generate weather stations where there are none")
        Me.oc_CreateVirtualStations.UseVisualStyleBackColor = False
        '
        'oc_EnhanceRouteCoverage
        '
        Me.oc_EnhanceRouteCoverage.AutoSize = True
        Me.oc_EnhanceRouteCoverage.BackColor = System.Drawing.Color.Gray
        Me.oc_EnhanceRouteCoverage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_EnhanceRouteCoverage.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.oc_EnhanceRouteCoverage.Location = New System.Drawing.Point(13, 46)
        Me.oc_EnhanceRouteCoverage.Name = "oc_EnhanceRouteCoverage"
        Me.oc_EnhanceRouteCoverage.TabIndex = 411
        Me.oc_EnhanceRouteCoverage.Text = "Enhance Route Coverage"
        Me.ToolTip1.SetToolTip(Me.oc_EnhanceRouteCoverage, "Check this to add stations along your flight plan route")
        Me.oc_EnhanceRouteCoverage.UseVisualStyleBackColor = False
        '
        'oc_DepictHurricanes
        '
        Me.oc_DepictHurricanes.AutoSize = True
        Me.oc_DepictHurricanes.BackColor = System.Drawing.Color.Gray
        Me.oc_DepictHurricanes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_DepictHurricanes.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.oc_DepictHurricanes.Location = New System.Drawing.Point(13, 70)
        Me.oc_DepictHurricanes.Name = "oc_DepictHurricanes"
        Me.oc_DepictHurricanes.TabIndex = 412
        Me.oc_DepictHurricanes.Text = "Depict Hurricanes"
        Me.ToolTip1.SetToolTip(Me.oc_DepictHurricanes, "Check this to depict hurricanes")
        Me.oc_DepictHurricanes.UseVisualStyleBackColor = False
        '
        'chk_enable_visibility_graduation
        '
        Me.chk_enable_visibility_graduation.AutoSize = True
        Me.chk_enable_visibility_graduation.BackColor = System.Drawing.Color.Gray
        Me.chk_enable_visibility_graduation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_enable_visibility_graduation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_enable_visibility_graduation.Location = New System.Drawing.Point(13, 25)
        Me.chk_enable_visibility_graduation.Name = "chk_enable_visibility_graduation"
        Me.chk_enable_visibility_graduation.TabIndex = 413
        Me.chk_enable_visibility_graduation.Text = "Enable Visibility Graduation"
        Me.ToolTip1.SetToolTip(Me.chk_enable_visibility_graduation, "Check this to graduate visibility between layers")
        Me.chk_enable_visibility_graduation.UseVisualStyleBackColor = False
        '
        'chk_disable_haze_layer
        '
        Me.chk_disable_haze_layer.AutoSize = True
        Me.chk_disable_haze_layer.BackColor = System.Drawing.Color.Gray
        Me.chk_disable_haze_layer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_disable_haze_layer.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_disable_haze_layer.Location = New System.Drawing.Point(13, 50)
        Me.chk_disable_haze_layer.Name = "chk_disable_haze_layer"
        Me.chk_disable_haze_layer.TabIndex = 414
        Me.chk_disable_haze_layer.Text = "Disable Haze Layer"
        Me.ToolTip1.SetToolTip(Me.chk_disable_haze_layer, "Check this to install the texture that disables the haze layer")
        Me.chk_disable_haze_layer.UseVisualStyleBackColor = False
        '
        'chk_fog_layer_generation
        '
        Me.chk_fog_layer_generation.AutoSize = True
        Me.chk_fog_layer_generation.BackColor = System.Drawing.Color.Gray
        Me.chk_fog_layer_generation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_fog_layer_generation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_fog_layer_generation.Location = New System.Drawing.Point(13, 75)
        Me.chk_fog_layer_generation.Name = "chk_fog_layer_generation"
        Me.chk_fog_layer_generation.TabIndex = 415
        Me.chk_fog_layer_generation.Text = "Fog Layer Generation"
        Me.ToolTip1.SetToolTip(Me.chk_fog_layer_generation, "Check this to generate fog layers for surface-limited visibility")
        Me.chk_fog_layer_generation.UseVisualStyleBackColor = False
        '
        'chk_voice_atis
        '
        Me.chk_voice_atis.AutoSize = True
        Me.chk_voice_atis.BackColor = System.Drawing.Color.Gray
        Me.chk_voice_atis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_voice_atis.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_voice_atis.Location = New System.Drawing.Point(198, 50)
        Me.chk_voice_atis.Name = "chk_voice_atis"
        Me.chk_voice_atis.TabIndex = 416
        Me.chk_voice_atis.Text = "Voice ATIS"
        Me.ToolTip1.SetToolTip(Me.chk_voice_atis, "Check this to hear the ATIS spoken")
        Me.chk_voice_atis.UseVisualStyleBackColor = False
        '
        'chk_play_startup_sound
        '
        Me.chk_play_startup_sound.AutoSize = True
        Me.chk_play_startup_sound.BackColor = System.Drawing.Color.Gray
        Me.chk_play_startup_sound.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_play_startup_sound.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_play_startup_sound.Location = New System.Drawing.Point(13, 25)
        Me.chk_play_startup_sound.Name = "chk_play_startup_sound"
        Me.chk_play_startup_sound.TabIndex = 417
        Me.chk_play_startup_sound.Text = "Play Startup Sound"
        Me.ToolTip1.SetToolTip(Me.chk_play_startup_sound, "Check this to play the sound at startup")
        Me.chk_play_startup_sound.UseVisualStyleBackColor = False
        '
        'chk_local_Range_Suppression
        '
        Me.chk_local_Range_Suppression.AutoSize = True
        Me.chk_local_Range_Suppression.BackColor = System.Drawing.Color.Gray
        Me.chk_local_Range_Suppression.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_local_Range_Suppression.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_local_Range_Suppression.Location = New System.Drawing.Point(13, 50)
        Me.chk_local_Range_Suppression.Name = "chk_local_Range_Suppression"
        Me.chk_local_Range_Suppression.TabIndex = 418
        Me.chk_local_Range_Suppression.Text = "Local Range Suppression"
        Me.ToolTip1.SetToolTip(Me.chk_local_Range_Suppression, "Check this to suppress stations beyond the local range")
        Me.chk_local_Range_Suppression.UseVisualStyleBackColor = False
        '
        'chk_disable_ground_updates
        '
        Me.chk_disable_ground_updates.AutoSize = True
        Me.chk_disable_ground_updates.BackColor = System.Drawing.Color.Gray
        Me.chk_disable_ground_updates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_disable_ground_updates.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_disable_ground_updates.Location = New System.Drawing.Point(13, 25)
        Me.chk_disable_ground_updates.Name = "chk_disable_ground_updates"
        Me.chk_disable_ground_updates.TabIndex = 419
        Me.chk_disable_ground_updates.Text = "Disable Updates On Ground"
        Me.ToolTip1.SetToolTip(Me.chk_disable_ground_updates, "Check this to stop weather updates while on the ground")
        Me.chk_disable_ground_updates.UseVisualStyleBackColor = False
        '
        'chk_Vatsim_Weather
        '
        Me.chk_Vatsim_Weather.AutoSize = True
        Me.chk_Vatsim_Weather.BackColor = System.Drawing.Color.Gray
        Me.chk_Vatsim_Weather.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Vatsim_Weather.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Vatsim_Weather.Location = New System.Drawing.Point(13, 40)
        Me.chk_Vatsim_Weather.Name = "chk_Vatsim_Weather"
        Me.chk_Vatsim_Weather.TabIndex = 420
        Me.chk_Vatsim_Weather.Text = "VATSIM Weather"
        Me.ToolTip1.SetToolTip(Me.chk_Vatsim_Weather, "Check this to download VATSIM weather")
        Me.chk_Vatsim_Weather.UseVisualStyleBackColor = False
        '
        'chk_automatic_downloads
        '
        Me.chk_automatic_downloads.AutoSize = True
        Me.chk_automatic_downloads.BackColor = System.Drawing.Color.Gray
        Me.chk_automatic_downloads.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_automatic_downloads.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_automatic_downloads.Location = New System.Drawing.Point(13, 20)
        Me.chk_automatic_downloads.Name = "chk_automatic_downloads"
        Me.chk_automatic_downloads.TabIndex = 421
        Me.chk_automatic_downloads.Text = "Automatic Downloads"
        Me.ToolTip1.SetToolTip(Me.chk_automatic_downloads, "Check this to download weather automatically")
        Me.chk_automatic_downloads.UseVisualStyleBackColor = False
        '
        'chk_disable_winds_aloft
        '
        Me.chk_disable_winds_aloft.AutoSize = True
        Me.chk_disable_winds_aloft.BackColor = System.Drawing.Color.Gray
        Me.chk_disable_winds_aloft.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_disable_winds_aloft.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_disable_winds_aloft.Location = New System.Drawing.Point(13, 22)
        Me.chk_disable_winds_aloft.Name = "chk_disable_winds_aloft"
        Me.chk_disable_winds_aloft.TabIndex = 422
        Me.chk_disable_winds_aloft.Text = "Disable Winds Aloft"
        Me.ToolTip1.SetToolTip(Me.chk_disable_winds_aloft, "Check this to depict surface winds only")
        Me.chk_disable_winds_aloft.UseVisualStyleBackColor = False
        '
        'chk_enable_direct_wind_control
        '
        Me.chk_enable_direct_wind_control.AutoSize = True
        Me.chk_enable_direct_wind_control.BackColor = System.Drawing.Color.Gray
        Me.chk_enable_direct_wind_control.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_enable_direct_wind_control.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_enable_direct_wind_control.Location = New System.Drawing.Point(13, 42)
        Me.chk_enable_direct_wind_control.Name = "chk_enable_direct_wind_control"
        Me.chk_enable_direct_wind_control.TabIndex = 423
        Me.chk_enable_direct_wind_control.Text = "Enable Direct Wind Control"
        Me.ToolTip1.SetToolTip(Me.chk_enable_direct_wind_control, "Check this to set the winds at the aircraft directly")
        Me.chk_enable_direct_wind_control.UseVisualStyleBackColor = False
        '
        'chk_force_destination_wx_zone
        '
        Me.chk_force_destination_wx_zone.AutoSize = True
        Me.chk_force_destination_wx_zone.BackColor = System.Drawing.Color.Gray
        Me.chk_force_destination_wx_zone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_force_destination_wx_zone.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_force_destination_wx_zone.Location = New System.Drawing.Point(13, 75)
        Me.chk_force_destination_wx_zone.Name = "chk_force_destination_wx_zone"
        Me.chk_force_destination_wx_zone.TabIndex = 424
        Me.chk_force_destination_wx_zone.Text = "Force Destination Weather Zone"
        Me.ToolTip1.SetToolTip(Me.chk_force_destination_wx_zone, "Check this to depict the destination weather near the destination")
        Me.chk_force_destination_wx_zone.UseVisualStyleBackColor = False
        '
        'chk_chooseFS
        '
        Me.chk_chooseFS.AutoSize = True
        Me.chk_chooseFS.BackColor = System.Drawing.Color.Gray
        Me.chk_chooseFS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_chooseFS.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_chooseFS.Location = New System.Drawing.Point(198, 25)
        Me.chk_chooseFS.Name = "chk_chooseFS"
        Me.chk_chooseFS.TabIndex = 425
        Me.chk_chooseFS.Text = "Choose FS Version At Startup"
        Me.ToolTip1.SetToolTip(Me.chk_chooseFS, "Check this to choose the FS version at each startup")
        Me.chk_chooseFS.UseVisualStyleBackColor = False
        '
        'cb_PreventCloudRedraws
        '
        Me.cb_PreventCloudRedraws.AutoSize = True
        Me.cb_PreventCloudRedraws.BackColor = System.Drawing.Color.Gray
        Me.cb_PreventCloudRedraws.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_PreventCloudRedraws.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cb_PreventCloudRedraws.Location = New System.Drawing.Point(13, 25)
        Me.cb_PreventCloudRedraws.Name = "cb_PreventCloudRedraws"
        Me.cb_PreventCloudRedraws.TabIndex = 426
        Me.cb_PreventCloudRedraws.Text = "Prevent Cloud Redraws"
        Me.ToolTip1.SetToolTip(Me.cb_PreventCloudRedraws, "Check this to keep unchanged clouds from being redrawn")
        Me.cb_PreventCloudRedraws.UseVisualStyleBackColor = False
        '
        'cb_Depict_Tstorms_with_CB
        '
        Me.cb_Depict_Tstorms_with_CB.AutoSize = True
        Me.cb_Depict_Tstorms_with_CB.BackColor = System.Drawing.Color.Gray
        Me.cb_Depict_Tstorms_with_CB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_Depict_Tstorms_with_CB.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cb_Depict_Tstorms_with_CB.Location = New System.Drawing.Point(13, 50)
        Me.cb_Depict_Tstorms_with_CB.Name = "cb_Depict_Tstorms_with_CB"
        Me.cb_Depict_Tstorms_with_CB.TabIndex = 427
        Me.cb_Depict_Tstorms_with_CB.Text = "Depict Thunderstorms With CB"
        Me.ToolTip1.SetToolTip(Me.cb_Depict_Tstorms_with_CB, "Check this to depict thunderstorms with cumulonimbus clouds")
        Me.cb_Depict_Tstorms_with_CB.UseVisualStyleBackColor = False
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label77.Location = New System.Drawing.Point(8, 20)
        Me.Label77.Name = "Label77"
        Me.Label77.TabIndex = 428
        Me.Label77.Text = "Thermal Generation %"
        '
        'pnl_visibility
        '
        Me.pnl_visibility.BackColor = System.Drawing.Color.Gray
        Me.pnl_visibility.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_visibility.Controls.Add(Me.pic_vis)
        Me.pnl_visibility.Controls.Add(Me.gb_visibility)
        Me.pnl_visibility.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl_visibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_visibility.Location = New System.Drawing.Point(6, 58)
        Me.pnl_visibility.Name = "pnl_visibility"
        Me.pnl_visibility.Size = New System.Drawing.Size(822, 476)
        Me.pnl_visibility.TabIndex = 429
        '
        'pic_vis
        '
        Me.pic_vis.Image = CType(resources.GetObject("pic_vis.Image"), System.Drawing.Image)
        Me.pic_vis.Location = New System.Drawing.Point(434, 12)
        Me.pic_vis.Name = "pic_vis"
        Me.pic_vis.Size = New System.Drawing.Size(366, 247)
        Me.pic_vis.TabIndex = 430
        Me.pic_vis.TabStop = False
        '
        'gb_visibility
        '
        Me.gb_visibility.BackColor = System.Drawing.Color.Gray
        Me.gb_visibility.Controls.Add(Me.chk_enable_visibility_graduation)
        Me.gb_visibility.Controls.Add(Me.chk_disable_haze_layer)
        Me.gb_visibility.Controls.Add(Me.chk_fog_layer_generation)
        Me.gb_visibility.Controls.Add(Me.Label65)
        Me.gb_visibility.Controls.Add(Me.ol_MinimumVisibility)
        Me.gb_visibility.Controls.Add(Me.os_MinimumVisibility)
        Me.gb_visibility.Controls.Add(Me.Label67)
        Me.gb_visibility.Controls.Add(Me.ol_MaximumVisibility)
        Me.gb_visibility.Controls.Add(Me.os_MaximumVisibility)
        Me.gb_visibility.Controls.Add(Me.Label9)
        Me.gb_visibility.Controls.Add(Me.ol_MaximumUpperVisibility)
        Me.gb_visibility.Controls.Add(Me.os_MaximumUpperVisibility)
        Me.gb_visibility.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_visibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.gb_visibility.Location = New System.Drawing.Point(6, 5)
        Me.gb_visibility.Name = "gb_visibility"
        Me.gb_visibility.Size = New System.Drawing.Size(410, 466)
        Me.gb_visibility.TabIndex = 431
        Me.gb_visibility.TabStop = False
        Me.gb_visibility.Text = "Visibility"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Location = New System.Drawing.Point(8, 234)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 432
        Me.Label9.Text = "Maximum Upper Visibility (statute miles)"
        '
        'ol_MaximumUpperVisibility
        '
        Me.ol_MaximumUpperVisibility.AutoSize = True
        Me.ol_MaximumUpperVisibility.BackColor = System.Drawing.Color.Transparent
        Me.ol_MaximumUpperVisibility.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MaximumUpperVisibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.ol_MaximumUpperVisibility.Location = New System.Drawing.Point(350, 234)
        Me.ol_MaximumUpperVisibility.Name = "ol_MaximumUpperVisibility"
        Me.ol_MaximumUpperVisibility.TabIndex = 433
        Me.ol_MaximumUpperVisibility.Text = "0 SM"
        Me.ol_MaximumUpperVisibility.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ol_MinimumVisibility
        '
        Me.ol_MinimumVisibility.AutoSize = True
        Me.ol_MinimumVisibility.BackColor = System.Drawing.Color.Transparent
        Me.ol_MinimumVisibility.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MinimumVisibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.ol_MinimumVisibility.Location = New System.Drawing.Point(350, 130)
        Me.ol_MinimumVisibility.Name = "ol_MinimumVisibility"
        Me.ol_MinimumVisibility.TabIndex = 434
        Me.ol_MinimumVisibility.Text = "0 SM"
        Me.ol_MinimumVisibility.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label65.Location = New System.Drawing.Point(8, 130)
        Me.Label65.Name = "Label65"
        Me.Label65.TabIndex = 435
        Me.Label65.Text = "Minimum Visibility (statute miles)"
        '
        'ol_MaximumVisibility
        '
        Me.ol_MaximumVisibility.AutoSize = True
        Me.ol_MaximumVisibility.BackColor = System.Drawing.Color.Transparent
        Me.ol_MaximumVisibility.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MaximumVisibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.ol_MaximumVisibility.Location = New System.Drawing.Point(350, 183)
        Me.ol_MaximumVisibility.Name = "ol_MaximumVisibility"
        Me.ol_MaximumVisibility.TabIndex = 436
        Me.ol_MaximumVisibility.Text = "0 SM"
        Me.ol_MaximumVisibility.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label67.Location = New System.Drawing.Point(8, 183)
        Me.Label67.Name = "Label67"
        Me.Label67.TabIndex = 437
        Me.Label67.Text = "Maximum Visibility (statute miles)"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label25.Location = New System.Drawing.Point(830, 106)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 438
        Me.Label25.Text = "Load Options"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label19.Location = New System.Drawing.Point(845, 507)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 439
        Me.Label19.Text = "Save"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label26.Location = New System.Drawing.Point(840, 436)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 440
        Me.Label26.Text = "Cancel"
        '
        'pnl_general
        '
        Me.pnl_general.BackColor = System.Drawing.Color.Gray
        Me.pnl_general.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_general.Controls.Add(Me.gb_startup_and_general)
        Me.pnl_general.Controls.Add(Me.GroupBox1)
        Me.pnl_general.Controls.Add(Me.GroupBox2)
        Me.pnl_general.Controls.Add(Me.GroupBox3)
        Me.pnl_general.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl_general.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_general.Location = New System.Drawing.Point(6, 58)
        Me.pnl_general.Name = "pnl_general"
        Me.pnl_general.Size = New System.Drawing.Size(822, 476)
        Me.pnl_general.TabIndex = 441
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Gray
        Me.GroupBox1.Controls.Add(Me.oc_CreateVirtualStations)
        Me.GroupBox1.Controls.Add(Me.oc_EnhanceRouteCoverage)
        Me.GroupBox1.Controls.Add(Me.oc_DepictHurricanes)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.ol_DynamicRateofChange)
        Me.GroupBox1.Controls.Add(Me.os_DynamicRateofChange)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Location = New System.Drawing.Point(407, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(389, 190)
        Me.GroupBox1.TabIndex = 442
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Weather Generation"
        '
        'ol_DynamicRateofChange
        '
        Me.ol_DynamicRateofChange.AutoSize = True
        Me.ol_DynamicRateofChange.BackColor = System.Drawing.Color.Transparent
        Me.ol_DynamicRateofChange.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_DynamicRateofChange.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.ol_DynamicRateofChange.Location = New System.Drawing.Point(321, 125)
        Me.ol_DynamicRateofChange.Name = "ol_DynamicRateofChange"
        Me.ol_DynamicRateofChange.TabIndex = 443
        Me.ol_DynamicRateofChange.Text = "0 %"
        Me.ol_DynamicRateofChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label41.Location = New System.Drawing.Point(17, 125)
        Me.Label41.Name = "Label41"
        Me.Label41.TabIndex = 444
        Me.Label41.Text = "Dynamic Rate of Change"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label51.Location = New System.Drawing.Point(17, 100)
        Me.Label51.Name = "Label51"
        Me.Label51.TabIndex = 445
        Me.Label51.Text = ""
    End Sub

End Class

Partial Class Options_Control
    Inherits System.Windows.Forms.UserControl


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options_Control))
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label50.Location = New System.Drawing.Point(59, 40)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(0, 14)
        Me.Label50.TabIndex = 119
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.ol_suppressionRange)
        Me.GroupBox3.Controls.Add(Me.os_suppressionRange)
        Me.GroupBox3.Controls.Add(Me.chk_disable_ground_updates)
        Me.GroupBox3.Controls.Add(Me.chk_local_Range_Suppression)
        Me.GroupBox3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox3.Location = New System.Drawing.Point(407, 220)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(389, 187)
        Me.GroupBox3.TabIndex = 124
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "FS9-Specific"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 14)
        Me.Label2.TabIndex = 78
        Me.Label2.Text = "Local Suppression Range (FS9)"
        '
        'ol_suppressionRange
        '
        Me.ol_suppressionRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ol_suppressionRange.AutoSize = True
        Me.ol_suppressionRange.BackColor = System.Drawing.Color.Transparent
        Me.ol_suppressionRange.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_suppressionRange.Location = New System.Drawing.Point(321, 109)
        Me.ol_suppressionRange.Name = "ol_suppressionRange"
        Me.ol_suppressionRange.Size = New System.Drawing.Size(40, 14)
        Me.ol_suppressionRange.TabIndex = 79
        Me.ol_suppressionRange.Text = "0 miles"
        Me.ol_suppressionRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gb_startup_and_general
        '
        Me.gb_startup_and_general.BackColor = System.Drawing.Color.Gray
        Me.gb_startup_and_general.Controls.Add(Me.chk_force_destination_wx_zone)
        Me.gb_startup_and_general.Controls.Add(Me.oc_ForceHighPriority)
        Me.gb_startup_and_general.Controls.Add(Me.chk_Msgs)
        Me.gb_startup_and_general.Controls.Add(Me.chk_voice_atis)
        Me.gb_startup_and_general.Controls.Add(Me.chk_play_startup_sound)
        Me.gb_startup_and_general.Controls.Add(Me.chk_chooseFS)
        Me.gb_startup_and_general.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_startup_and_general.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.gb_startup_and_general.Location = New System.Drawing.Point(6, 49)
        Me.gb_startup_and_general.Name = "gb_startup_and_general"
        Me.gb_startup_and_general.Size = New System.Drawing.Size(389, 120)
        Me.gb_startup_and_general.TabIndex = 0
        Me.gb_startup_and_general.TabStop = False
        Me.gb_startup_and_general.Text = "Startup And General"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Gray
        Me.GroupBox2.Controls.Add(Me.ol_AutomaticDownloadInterval)
        Me.GroupBox2.Controls.Add(Me.chk_Vatsim_Weather)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.os_AutomaticDownloadInterval)
        Me.GroupBox2.Controls.Add(Me.chk_automatic_downloads)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox2.Location = New System.Drawing.Point(6, 243)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(389, 131)
        Me.GroupBox2.TabIndex = 74
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Downloads"
        '
        'ol_AutomaticDownloadInterval
        '
        Me.ol_AutomaticDownloadInterval.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ol_AutomaticDownloadInterval.AutoSize = True
        Me.ol_AutomaticDownloadInterval.BackColor = System.Drawing.Color.Transparent
        Me.ol_AutomaticDownloadInterval.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_AutomaticDownloadInterval.Location = New System.Drawing.Point(303, 61)
        Me.ol_AutomaticDownloadInterval.Name = "ol_AutomaticDownloadInterval"
        Me.ol_AutomaticDownloadInterval.Size = New System.Drawing.Size(53, 14)
        Me.ol_AutomaticDownloadInterval.TabIndex = 30
        Me.ol_AutomaticDownloadInterval.Text = "0 minutes"
        Me.ol_AutomaticDownloadInterval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 14)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Download Interval"
        '
        'pnl_clouds
        '
        Me.pnl_clouds.BackColor = System.Drawing.Color.Gray
        Me.pnl_clouds.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_clouds.Controls.Add(Me.GroupBox4)
        Me.pnl_clouds.Controls.Add(Me.PictureBox1)
        Me.pnl_clouds.Controls.Add(Me.gb_clouds_and_precip)
        Me.pnl_clouds.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl_clouds.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_clouds.Location = New System.Drawing.Point(6, 58)
        Me.pnl_clouds.Name = "pnl_clouds"
        Me.pnl_clouds.Size = New System.Drawing.Size(822, 476)
        Me.pnl_clouds.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cb_Depict_Tstorms_with_CB)
        Me.GroupBox4.Controls.Add(Me.cb_PreventCloudRedraws)
        Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox4.Location = New System.Drawing.Point(434, 270)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(366, 195)
        Me.GroupBox4.TabIndex = 21
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Misc"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(434, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(366, 247)
        Me.PictureBox1.TabIndex = 20
        Me.PictureBox1.TabStop = False
        '
        'gb_clouds_and_precip
        '
        Me.gb_clouds_and_precip.BackColor = System.Drawing.Color.Gray
        Me.gb_clouds_and_precip.Controls.Add(Me.Label13)
        Me.gb_clouds_and_precip.Controls.Add(Me.ol_stratuscloudoccurrence)
        Me.gb_clouds_and_precip.Controls.Add(Me.os_stratuscloudoccurrence)
        Me.gb_clouds_and_precip.Controls.Add(Me.ol_MaximumCloudIcing)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label14)
        Me.gb_clouds_and_precip.Controls.Add(Me.ol_MinimumCloudIcing)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label15)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label29)
        Me.gb_clouds_and_precip.Controls.Add(Me.ol_CAVOKCloudGeneration)
        Me.gb_clouds_and_precip.Controls.Add(Me.ol_MaximumCloudTurbulence)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label16)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label23)
        Me.gb_clouds_and_precip.Controls.Add(Me.ol_NoDataCloudGeneration)
        Me.gb_clouds_and_precip.Controls.Add(Me.ol_MinimumCloudTurbulence)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label17)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label18)
        Me.gb_clouds_and_precip.Controls.Add(Me.ol_CirrusCloudGeneration)
        Me.gb_clouds_and_precip.Controls.Add(Me.ol_MaximumCloudLayers)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label22)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label59)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label60)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label61)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label24)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label62)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label63)
        Me.gb_clouds_and_precip.Controls.Add(Me.os_MaximumCloudIcing)
        Me.gb_clouds_and_precip.Controls.Add(Me.os_MinimumCloudIcing)
        Me.gb_clouds_and_precip.Controls.Add(Me.os_CAVOKCloudGeneration)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label28)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label27)
        Me.gb_clouds_and_precip.Controls.Add(Me.os_NoDataCloudGeneration)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label30)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label38)
        Me.gb_clouds_and_precip.Controls.Add(Me.os_MaximumCloudTurbulence)
        Me.gb_clouds_and_precip.Controls.Add(Me.os_CirrusCloudGeneration)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label39)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label42)
        Me.gb_clouds_and_precip.Controls.Add(Me.os_MinimumCloudTurbulence)
        Me.gb_clouds_and_precip.Controls.Add(Me.Label45)
        Me.gb_clouds_and_precip.Controls.Add(Me.os_MaximumCloudLayers)
        Me.gb_clouds_and_precip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_clouds_and_precip.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.gb_clouds_and_precip.Location = New System.Drawing.Point(6, 5)
        Me.gb_clouds_and_precip.Name = "gb_clouds_and_precip"
        Me.gb_clouds_and_precip.Size = New System.Drawing.Size(407, 460)
        Me.gb_clouds_and_precip.TabIndex = 0
        Me.gb_clouds_and_precip.TabStop = False
        Me.gb_clouds_and_precip.Text = "Clouds And Precipitation"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(7, 408)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(133, 14)
        Me.Label13.TabIndex = 109
        Me.Label13.Text = "Stratus Cloud Occurrence"
        '
        'ol_stratuscloudoccurrence
        '
        Me.ol_stratuscloudoccurrence.AutoSize = True
        Me.ol_stratuscloudoccurrence.BackColor = System.Drawing.Color.Transparent
        Me.ol_stratuscloudoccurrence.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_stratuscloudoccurrence.Location = New System.Drawing.Point(369, 408)
        Me.ol_stratuscloudoccurrence.Name = "ol_stratuscloudoccurrence"
        Me.ol_stratuscloudoccurrence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_stratuscloudoccurrence.Size = New System.Drawing.Size(26, 14)
        Me.ol_stratuscloudoccurrence.TabIndex = 110
        Me.ol_stratuscloudoccurrence.Text = "0 %"
        Me.ol_stratuscloudoccurrence.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ol_MaximumCloudIcing
        '
        Me.ol_MaximumCloudIcing.AutoSize = True
        Me.ol_MaximumCloudIcing.BackColor = System.Drawing.Color.Transparent
        Me.ol_MaximumCloudIcing.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MaximumCloudIcing.Location = New System.Drawing.Point(369, 211)
        Me.ol_MaximumCloudIcing.Name = "ol_MaximumCloudIcing"
        Me.ol_MaximumCloudIcing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MaximumCloudIcing.Size = New System.Drawing.Size(26, 14)
        Me.ol_MaximumCloudIcing.TabIndex = 102
        Me.ol_MaximumCloudIcing.Text = "0 %"
        Me.ol_MaximumCloudIcing.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(7, 211)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(106, 14)
        Me.Label14.TabIndex = 100
        Me.Label14.Text = "Maximum Cloud Icing"
        '
        'ol_MinimumCloudIcing
        '
        Me.ol_MinimumCloudIcing.AutoSize = True
        Me.ol_MinimumCloudIcing.BackColor = System.Drawing.Color.Transparent
        Me.ol_MinimumCloudIcing.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MinimumCloudIcing.Location = New System.Drawing.Point(369, 161)
        Me.ol_MinimumCloudIcing.Name = "ol_MinimumCloudIcing"
        Me.ol_MinimumCloudIcing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MinimumCloudIcing.Size = New System.Drawing.Size(26, 14)
        Me.ol_MinimumCloudIcing.TabIndex = 98
        Me.ol_MinimumCloudIcing.Text = "0 %"
        Me.ol_MinimumCloudIcing.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(7, 261)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(130, 14)
        Me.Label15.TabIndex = 72
        Me.Label15.Text = "CAVOK Cloud Generation"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(7, 161)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(102, 14)
        Me.Label29.TabIndex = 96
        Me.Label29.Text = "Minimum Cloud Icing"
        '
        'ol_CAVOKCloudGeneration
        '
        Me.ol_CAVOKCloudGeneration.AutoSize = True
        Me.ol_CAVOKCloudGeneration.BackColor = System.Drawing.Color.Transparent
        Me.ol_CAVOKCloudGeneration.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_CAVOKCloudGeneration.Location = New System.Drawing.Point(369, 261)
        Me.ol_CAVOKCloudGeneration.Name = "ol_CAVOKCloudGeneration"
        Me.ol_CAVOKCloudGeneration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_CAVOKCloudGeneration.Size = New System.Drawing.Size(26, 14)
        Me.ol_CAVOKCloudGeneration.TabIndex = 74
        Me.ol_CAVOKCloudGeneration.Text = "0 %"
        Me.ol_CAVOKCloudGeneration.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ol_MaximumCloudTurbulence
        '
        Me.ol_MaximumCloudTurbulence.AutoSize = True
        Me.ol_MaximumCloudTurbulence.BackColor = System.Drawing.Color.Transparent
        Me.ol_MaximumCloudTurbulence.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MaximumCloudTurbulence.Location = New System.Drawing.Point(369, 113)
        Me.ol_MaximumCloudTurbulence.Name = "ol_MaximumCloudTurbulence"
        Me.ol_MaximumCloudTurbulence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MaximumCloudTurbulence.Size = New System.Drawing.Size(26, 14)
        Me.ol_MaximumCloudTurbulence.TabIndex = 94
        Me.ol_MaximumCloudTurbulence.Text = "0 %"
        Me.ol_MaximumCloudTurbulence.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(7, 310)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(131, 14)
        Me.Label16.TabIndex = 76
        Me.Label16.Text = "No Data Cloud Generation"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(7, 113)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(138, 14)
        Me.Label23.TabIndex = 92
        Me.Label23.Text = "Maximum Cloud Turbulence"
        '
        'ol_NoDataCloudGeneration
        '
        Me.ol_NoDataCloudGeneration.AutoSize = True
        Me.ol_NoDataCloudGeneration.BackColor = System.Drawing.Color.Transparent
        Me.ol_NoDataCloudGeneration.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_NoDataCloudGeneration.Location = New System.Drawing.Point(369, 310)
        Me.ol_NoDataCloudGeneration.Name = "ol_NoDataCloudGeneration"
        Me.ol_NoDataCloudGeneration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_NoDataCloudGeneration.Size = New System.Drawing.Size(26, 14)
        Me.ol_NoDataCloudGeneration.TabIndex = 78
        Me.ol_NoDataCloudGeneration.Text = "0 %"
        Me.ol_NoDataCloudGeneration.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ol_MinimumCloudTurbulence
        '
        Me.ol_MinimumCloudTurbulence.AutoSize = True
        Me.ol_MinimumCloudTurbulence.BackColor = System.Drawing.Color.Transparent
        Me.ol_MinimumCloudTurbulence.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MinimumCloudTurbulence.Location = New System.Drawing.Point(369, 67)
        Me.ol_MinimumCloudTurbulence.Name = "ol_MinimumCloudTurbulence"
        Me.ol_MinimumCloudTurbulence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MinimumCloudTurbulence.Size = New System.Drawing.Size(26, 14)
        Me.ol_MinimumCloudTurbulence.TabIndex = 90
        Me.ol_MinimumCloudTurbulence.Text = "0 %"
        Me.ol_MinimumCloudTurbulence.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(7, 359)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(122, 14)
        Me.Label17.TabIndex = 80
        Me.Label17.Text = "Cirrus Cloud Generation"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(7, 67)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(134, 14)
        Me.Label18.TabIndex = 88
        Me.Label18.Text = "Minimum Cloud Turbulence"
        '
        'ol_CirrusCloudGeneration
        '
        Me.ol_CirrusCloudGeneration.AutoSize = True
        Me.ol_CirrusCloudGeneration.BackColor = System.Drawing.Color.Transparent
        Me.ol_CirrusCloudGeneration.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_CirrusCloudGeneration.Location = New System.Drawing.Point(369, 359)
        Me.ol_CirrusCloudGeneration.Name = "ol_CirrusCloudGeneration"
        Me.ol_CirrusCloudGeneration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_CirrusCloudGeneration.Size = New System.Drawing.Size(26, 14)
        Me.ol_CirrusCloudGeneration.TabIndex = 82
        Me.ol_CirrusCloudGeneration.Text = "0 %"
        Me.ol_CirrusCloudGeneration.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ol_MaximumCloudLayers
        '
        Me.ol_MaximumCloudLayers.AutoSize = True
        Me.ol_MaximumCloudLayers.BackColor = System.Drawing.Color.Transparent
        Me.ol_MaximumCloudLayers.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MaximumCloudLayers.Location = New System.Drawing.Point(382, 26)
        Me.ol_MaximumCloudLayers.Name = "ol_MaximumCloudLayers"
        Me.ol_MaximumCloudLayers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MaximumCloudLayers.Size = New System.Drawing.Size(13, 14)
        Me.ol_MaximumCloudLayers.TabIndex = 86
        Me.ol_MaximumCloudLayers.Text = "0"
        Me.ol_MaximumCloudLayers.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(7, 21)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(118, 14)
        Me.Label22.TabIndex = 84
        Me.Label22.Text = "Maximum Cloud Layers"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label59.Location = New System.Drawing.Point(17, 54)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(0, 14)
        Me.Label59.TabIndex = 107
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label60.Location = New System.Drawing.Point(17, 106)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(0, 14)
        Me.Label60.TabIndex = 103
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label61.Location = New System.Drawing.Point(17, 250)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(0, 14)
        Me.Label61.TabIndex = 106
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(17, 247)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(0, 14)
        Me.Label24.TabIndex = 101
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label62.Location = New System.Drawing.Point(17, 148)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(0, 14)
        Me.Label62.TabIndex = 104
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label63.Location = New System.Drawing.Point(17, 200)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(0, 14)
        Me.Label63.TabIndex = 105
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(17, 197)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(0, 14)
        Me.Label28.TabIndex = 97
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(17, 297)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(0, 14)
        Me.Label27.TabIndex = 73
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(17, 145)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(0, 14)
        Me.Label30.TabIndex = 93
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(17, 346)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(0, 14)
        Me.Label38.TabIndex = 77
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(17, 103)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(0, 14)
        Me.Label39.TabIndex = 89
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label42.Location = New System.Drawing.Point(17, 392)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(0, 14)
        Me.Label42.TabIndex = 81
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label45.Location = New System.Drawing.Point(17, 63)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(0, 14)
        Me.Label45.TabIndex = 85
        '
        'pnl_wind
        '
        Me.pnl_wind.BackColor = System.Drawing.Color.Gray
        Me.pnl_wind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_wind.Controls.Add(Me.gb_Thermals_VertAir)
        Me.pnl_wind.Controls.Add(Me.Label43)
        Me.pnl_wind.Controls.Add(Me.Label10)
        Me.pnl_wind.Controls.Add(Me.PictureBox2)
        Me.pnl_wind.Controls.Add(Me.gb_winds_and_turb)
        Me.pnl_wind.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl_wind.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_wind.Location = New System.Drawing.Point(6, 58)
        Me.pnl_wind.Name = "pnl_wind"
        Me.pnl_wind.Size = New System.Drawing.Size(822, 476)
        Me.pnl_wind.TabIndex = 0
        '
        'gb_Thermals_VertAir
        '
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label78)
        Me.gb_Thermals_VertAir.Controls.Add(Me.ol_Maximum_Updraft_Thermal_Rate)
        Me.gb_Thermals_VertAir.Controls.Add(Me.os_Maximum_Updraft_Thermal_Rate)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label85)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label86)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label87)
        Me.gb_Thermals_VertAir.Controls.Add(Me.ol_Maximum_Downdraft_Rate)
        Me.gb_Thermals_VertAir.Controls.Add(Me.os_Maximum_Downdraft_Rate)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label89)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label90)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label11)
        Me.gb_Thermals_VertAir.Controls.Add(Me.ol_draft_generation)
        Me.gb_Thermals_VertAir.Controls.Add(Me.os_Draft_Generation)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label83)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label84)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label77)
        Me.gb_Thermals_VertAir.Controls.Add(Me.ol_thermal_generation)
        Me.gb_Thermals_VertAir.Controls.Add(Me.os_Thermal_Generation)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label31)
        Me.gb_Thermals_VertAir.Controls.Add(Me.Label12)
        Me.gb_Thermals_VertAir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_Thermals_VertAir.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.gb_Thermals_VertAir.Location = New System.Drawing.Point(413, 261)
        Me.gb_Thermals_VertAir.Name = "gb_Thermals_VertAir"
        Me.gb_Thermals_VertAir.Size = New System.Drawing.Size(402, 210)
        Me.gb_Thermals_VertAir.TabIndex = 93
        Me.gb_Thermals_VertAir.TabStop = False
        Me.gb_Thermals_VertAir.Text = "Thermals and Vertical Air"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(8, 158)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(239, 14)
        Me.Label78.TabIndex = 128
        Me.Label78.Text = "Maximum Updraft/Thermal Rate (feet per minute)"
        '
        'ol_Maximum_Updraft_Thermal_Rate
        '
        Me.ol_Maximum_Updraft_Thermal_Rate.AutoSize = True
        Me.ol_Maximum_Updraft_Thermal_Rate.BackColor = System.Drawing.Color.Transparent
        Me.ol_Maximum_Updraft_Thermal_Rate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_Maximum_Updraft_Thermal_Rate.Location = New System.Drawing.Point(357, 158)
        Me.ol_Maximum_Updraft_Thermal_Rate.Name = "ol_Maximum_Updraft_Thermal_Rate"
        Me.ol_Maximum_Updraft_Thermal_Rate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_Maximum_Updraft_Thermal_Rate.Size = New System.Drawing.Size(34, 14)
        Me.ol_Maximum_Updraft_Thermal_Rate.TabIndex = 129
        Me.ol_Maximum_Updraft_Thermal_Rate.Text = "0 fpm"
        Me.ol_Maximum_Updraft_Thermal_Rate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label85.Location = New System.Drawing.Point(82, 177)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(0, 14)
        Me.Label85.TabIndex = 125
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label86.Location = New System.Drawing.Point(97, 165)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(0, 14)
        Me.Label86.TabIndex = 126
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(8, 112)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(214, 14)
        Me.Label87.TabIndex = 123
        Me.Label87.Text = "Maximum Downdraft Rate (feet per minute)"
        '
        'ol_Maximum_Downdraft_Rate
        '
        Me.ol_Maximum_Downdraft_Rate.AutoSize = True
        Me.ol_Maximum_Downdraft_Rate.BackColor = System.Drawing.Color.Transparent
        Me.ol_Maximum_Downdraft_Rate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_Maximum_Downdraft_Rate.Location = New System.Drawing.Point(357, 114)
        Me.ol_Maximum_Downdraft_Rate.Name = "ol_Maximum_Downdraft_Rate"
        Me.ol_Maximum_Downdraft_Rate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_Maximum_Downdraft_Rate.Size = New System.Drawing.Size(34, 14)
        Me.ol_Maximum_Downdraft_Rate.TabIndex = 124
        Me.ol_Maximum_Downdraft_Rate.Text = "0 fpm"
        Me.ol_Maximum_Downdraft_Rate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label89.Location = New System.Drawing.Point(82, 131)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(0, 14)
        Me.Label89.TabIndex = 120
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label90.Location = New System.Drawing.Point(97, 119)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(0, 14)
        Me.Label90.TabIndex = 121
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(8, 66)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(235, 14)
        Me.Label11.TabIndex = 118
        Me.Label11.Text = "Terrain-based Up and Downdraft Generation %"
        '
        'ol_draft_generation
        '
        Me.ol_draft_generation.AutoSize = True
        Me.ol_draft_generation.BackColor = System.Drawing.Color.Transparent
        Me.ol_draft_generation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_draft_generation.Location = New System.Drawing.Point(366, 66)
        Me.ol_draft_generation.Name = "ol_draft_generation"
        Me.ol_draft_generation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_draft_generation.Size = New System.Drawing.Size(26, 14)
        Me.ol_draft_generation.TabIndex = 119
        Me.ol_draft_generation.Text = "0 %"
        Me.ol_draft_generation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label83.Location = New System.Drawing.Point(82, 85)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(0, 14)
        Me.Label83.TabIndex = 115
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label84.Location = New System.Drawing.Point(97, 73)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(0, 14)
        Me.Label84.TabIndex = 116
        '
        'ol_thermal_generation
        '
        Me.ol_thermal_generation.AutoSize = True
        Me.ol_thermal_generation.BackColor = System.Drawing.Color.Transparent
        Me.ol_thermal_generation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_thermal_generation.Location = New System.Drawing.Point(366, 20)
        Me.ol_thermal_generation.Name = "ol_thermal_generation"
        Me.ol_thermal_generation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_thermal_generation.Size = New System.Drawing.Size(26, 14)
        Me.ol_thermal_generation.TabIndex = 114
        Me.ol_thermal_generation.Text = "0 %"
        Me.ol_thermal_generation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(82, 39)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(0, 14)
        Me.Label31.TabIndex = 80
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(97, 27)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(0, 14)
        Me.Label12.TabIndex = 84
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label43.Location = New System.Drawing.Point(515, 213)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(0, 14)
        Me.Label43.TabIndex = 92
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(515, 263)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 14)
        Me.Label10.TabIndex = 76
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(434, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(366, 247)
        Me.PictureBox2.TabIndex = 21
        Me.PictureBox2.TabStop = False
        '
        'gb_winds_and_turb
        '
        Me.gb_winds_and_turb.BackColor = System.Drawing.Color.Gray
        Me.gb_winds_and_turb.Controls.Add(Me.ol_WakeStrength)
        Me.gb_winds_and_turb.Controls.Add(Me.Label49)
        Me.gb_winds_and_turb.Controls.Add(Me.os_WakeStrength)
        Me.gb_winds_and_turb.Controls.Add(Me.ol_MinimumWindTurbulence)
        Me.gb_winds_and_turb.Controls.Add(Me.ol_MaximumWindTurbulence)
        Me.gb_winds_and_turb.Controls.Add(Me.ol_MinimumWindShear)
        Me.gb_winds_and_turb.Controls.Add(Me.Label6)
        Me.gb_winds_and_turb.Controls.Add(Me.Label7)
        Me.gb_winds_and_turb.Controls.Add(Me.Label32)
        Me.gb_winds_and_turb.Controls.Add(Me.ol_MaximumWindShear)
        Me.gb_winds_and_turb.Controls.Add(Me.Label8)
        Me.gb_winds_and_turb.Controls.Add(Me.Label44)
        Me.gb_winds_and_turb.Controls.Add(Me.ol_MaximumSurfaceWind)
        Me.gb_winds_and_turb.Controls.Add(Me.os_MinimumWindTurbulence)
        Me.gb_winds_and_turb.Controls.Add(Me.os_MinimumWindShear)
        Me.gb_winds_and_turb.Controls.Add(Me.os_MaximumWindShear)
        Me.gb_winds_and_turb.Controls.Add(Me.os_MaximumSurfaceWind)
        Me.gb_winds_and_turb.Controls.Add(Me.os_MaximumWindTurbulence)
        Me.gb_winds_and_turb.Controls.Add(Me.chk_disable_winds_aloft)
        Me.gb_winds_and_turb.Controls.Add(Me.chk_enable_direct_wind_control)
        Me.gb_winds_and_turb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_winds_and_turb.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.gb_winds_and_turb.Location = New System.Drawing.Point(6, 5)
        Me.gb_winds_and_turb.Name = "gb_winds_and_turb"
        Me.gb_winds_and_turb.Size = New System.Drawing.Size(401, 466)
        Me.gb_winds_and_turb.TabIndex = 0
        Me.gb_winds_and_turb.TabStop = False
        Me.gb_winds_and_turb.Text = "Winds And Turbulence"
        '
        'ol_WakeStrength
        '
        Me.ol_WakeStrength.AutoSize = True
        Me.ol_WakeStrength.BackColor = System.Drawing.Color.Transparent
        Me.ol_WakeStrength.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_WakeStrength.Location = New System.Drawing.Point(363, 65)
        Me.ol_WakeStrength.Name = "ol_WakeStrength"
        Me.ol_WakeStrength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_WakeStrength.Size = New System.Drawing.Size(26, 14)
        Me.ol_WakeStrength.TabIndex = 113
        Me.ol_WakeStrength.Text = "0 %"
        Me.ol_WakeStrength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(8, 67)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(135, 14)
        Me.Label49.TabIndex = 110
        Me.Label49.Text = "Wake Turbulence Strength"
        '
        'ol_MinimumWindTurbulence
        '
        Me.ol_MinimumWindTurbulence.AutoSize = True
        Me.ol_MinimumWindTurbulence.BackColor = System.Drawing.Color.Transparent
        Me.ol_MinimumWindTurbulence.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MinimumWindTurbulence.Location = New System.Drawing.Point(369, 202)
        Me.ol_MinimumWindTurbulence.Name = "ol_MinimumWindTurbulence"
        Me.ol_MinimumWindTurbulence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MinimumWindTurbulence.Size = New System.Drawing.Size(26, 14)
        Me.ol_MinimumWindTurbulence.TabIndex = 96
        Me.ol_MinimumWindTurbulence.Text = "0 %"
        Me.ol_MinimumWindTurbulence.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ol_MaximumWindTurbulence
        '
        Me.ol_MaximumWindTurbulence.AutoSize = True
        Me.ol_MaximumWindTurbulence.BackColor = System.Drawing.Color.Transparent
        Me.ol_MaximumWindTurbulence.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MaximumWindTurbulence.Location = New System.Drawing.Point(369, 271)
        Me.ol_MaximumWindTurbulence.Name = "ol_MaximumWindTurbulence"
        Me.ol_MaximumWindTurbulence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MaximumWindTurbulence.Size = New System.Drawing.Size(26, 14)
        Me.ol_MaximumWindTurbulence.TabIndex = 99
        Me.ol_MaximumWindTurbulence.Text = "0 %"
        Me.ol_MaximumWindTurbulence.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ol_MinimumWindShear
        '
        Me.ol_MinimumWindShear.AutoSize = True
        Me.ol_MinimumWindShear.BackColor = System.Drawing.Color.Transparent
        Me.ol_MinimumWindShear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MinimumWindShear.Location = New System.Drawing.Point(369, 343)
        Me.ol_MinimumWindShear.Name = "ol_MinimumWindShear"
        Me.ol_MinimumWindShear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MinimumWindShear.Size = New System.Drawing.Size(26, 14)
        Me.ol_MinimumWindShear.TabIndex = 102
        Me.ol_MinimumWindShear.Text = "0 %"
        Me.ol_MinimumWindShear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 202)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 14)
        Me.Label6.TabIndex = 95
        Me.Label6.Text = "Minimum Wind Turbulence"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 414)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 14)
        Me.Label7.TabIndex = 104
        Me.Label7.Text = "Maximum Wind Shear"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class

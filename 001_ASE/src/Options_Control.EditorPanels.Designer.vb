Partial Class Options_Control
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(8, 271)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(135, 14)
        Me.Label32.TabIndex = 98
        Me.Label32.Text = "Maximum Wind Turbulence"
        '
        'ol_MaximumWindShear
        '
        Me.ol_MaximumWindShear.AutoSize = True
        Me.ol_MaximumWindShear.BackColor = System.Drawing.Color.Transparent
        Me.ol_MaximumWindShear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MaximumWindShear.Location = New System.Drawing.Point(369, 414)
        Me.ol_MaximumWindShear.Name = "ol_MaximumWindShear"
        Me.ol_MaximumWindShear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MaximumWindShear.Size = New System.Drawing.Size(26, 14)
        Me.ol_MaximumWindShear.TabIndex = 105
        Me.ol_MaximumWindShear.Text = "0 %"
        Me.ol_MaximumWindShear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 343)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 14)
        Me.Label8.TabIndex = 101
        Me.Label8.Text = "Minimum Wind Shear"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(8, 133)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(120, 14)
        Me.Label44.TabIndex = 107
        Me.Label44.Text = "Maximum Surface Wind"
        '
        'ol_MaximumSurfaceWind
        '
        Me.ol_MaximumSurfaceWind.AutoSize = True
        Me.ol_MaximumSurfaceWind.BackColor = System.Drawing.Color.Transparent
        Me.ol_MaximumSurfaceWind.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ol_MaximumSurfaceWind.Location = New System.Drawing.Point(366, 133)
        Me.ol_MaximumSurfaceWind.Name = "ol_MaximumSurfaceWind"
        Me.ol_MaximumSurfaceWind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ol_MaximumSurfaceWind.Size = New System.Drawing.Size(29, 14)
        Me.ol_MaximumSurfaceWind.TabIndex = 108
        Me.ol_MaximumSurfaceWind.Text = "0 KT"
        Me.ol_MaximumSurfaceWind.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label55.Location = New System.Drawing.Point(614, 8)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(82, 13)
        Me.Label55.TabIndex = 318
        Me.Label55.Text = "Options File List"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label56.Location = New System.Drawing.Point(829, 253)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(82, 13)
        Me.Label56.TabIndex = 320
        Me.Label56.Text = "Delete Selected"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label57.Location = New System.Drawing.Point(830, 179)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(78, 13)
        Me.Label57.TabIndex = 322
        Me.Label57.Text = "Create New"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnl_station_edits
        '
        Me.pnl_station_edits.BackColor = System.Drawing.Color.Gray
        Me.pnl_station_edits.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_station_edits.Controls.Add(Me.btn_deleteEditFile)
        Me.pnl_station_edits.Controls.Add(Me.Label72)
        Me.pnl_station_edits.Controls.Add(Me.opt_none)
        Me.pnl_station_edits.Controls.Add(Me.opt_all)
        Me.pnl_station_edits.Controls.Add(Me.opt_ask)
        Me.pnl_station_edits.Controls.Add(Me.Label71)
        Me.pnl_station_edits.Controls.Add(Me.dg_station_edit)
        Me.pnl_station_edits.Controls.Add(Me.Label70)
        Me.pnl_station_edits.Controls.Add(Me.btn_updatefile)
        Me.pnl_station_edits.Controls.Add(Me.Label69)
        Me.pnl_station_edits.Controls.Add(Me.btn_refresh)
        Me.pnl_station_edits.Controls.Add(Me.lbl_wait_msg)
        Me.pnl_station_edits.Controls.Add(Me.Label68)
        Me.pnl_station_edits.Controls.Add(Me.btn_create_dat_file)
        Me.pnl_station_edits.Controls.Add(Me.btn_save_edit)
        Me.pnl_station_edits.Controls.Add(Me.Label66)
        Me.pnl_station_edits.Controls.Add(Me.btn_cancel_edit)
        Me.pnl_station_edits.Controls.Add(Me.Label64)
        Me.pnl_station_edits.Controls.Add(Me.Label58)
        Me.pnl_station_edits.Controls.Add(Me.cbo_station_edits)
        Me.pnl_station_edits.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl_station_edits.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_station_edits.Location = New System.Drawing.Point(6, 58)
        Me.pnl_station_edits.Name = "pnl_station_edits"
        Me.pnl_station_edits.Size = New System.Drawing.Size(822, 476)
        Me.pnl_station_edits.TabIndex = 324
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.BackColor = System.Drawing.Color.Gray
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label72.Location = New System.Drawing.Point(407, 456)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(78, 13)
        Me.Label72.TabIndex = 339
        Me.Label72.Text = "Delete Edit File"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'opt_none
        '
        Me.opt_none.AutoSize = True
        Me.opt_none.Location = New System.Drawing.Point(302, 427)
        Me.opt_none.Name = "opt_none"
        Me.opt_none.Size = New System.Drawing.Size(50, 17)
        Me.opt_none.TabIndex = 337
        Me.opt_none.Text = "None"
        Me.opt_none.UseVisualStyleBackColor = True
        '
        'opt_all
        '
        Me.opt_all.AutoSize = True
        Me.opt_all.Location = New System.Drawing.Point(254, 426)
        Me.opt_all.Name = "opt_all"
        Me.opt_all.Size = New System.Drawing.Size(36, 17)
        Me.opt_all.TabIndex = 336
        Me.opt_all.Text = "All"
        Me.opt_all.UseVisualStyleBackColor = True
        '
        'opt_ask
        '
        Me.opt_ask.AutoSize = True
        Me.opt_ask.Checked = True
        Me.opt_ask.Location = New System.Drawing.Point(206, 426)
        Me.opt_ask.Name = "opt_ask"
        Me.opt_ask.Size = New System.Drawing.Size(42, 17)
        Me.opt_ask.TabIndex = 335
        Me.opt_ask.TabStop = True
        Me.opt_ask.Text = "Ask"
        Me.opt_ask.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label71.Location = New System.Drawing.Point(6, 428)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(199, 13)
        Me.Label71.TabIndex = 334
        Me.Label71.Text = "Overwrite User Edited Data On Update?"
        '
        'dg_station_edit
        '
        Me.dg_station_edit.AllowUserToAddRows = False
        Me.dg_station_edit.AllowUserToDeleteRows = False
        Me.dg_station_edit.AllowUserToResizeRows = False
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.Color.MidnightBlue
        Me.dg_station_edit.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle31
        Me.dg_station_edit.BackgroundColor = System.Drawing.Color.Gray
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg_station_edit.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle32
        Me.dg_station_edit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg_station_edit.DefaultCellStyle = DataGridViewCellStyle33
        Me.dg_station_edit.Location = New System.Drawing.Point(6, 5)
        Me.dg_station_edit.MultiSelect = False
        Me.dg_station_edit.Name = "dg_station_edit"
        Me.dg_station_edit.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dg_station_edit.Size = New System.Drawing.Size(809, 393)
        Me.dg_station_edit.TabIndex = 1
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.Gray
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label70.Location = New System.Drawing.Point(489, 455)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(61, 13)
        Me.Label70.TabIndex = 333
        Me.Label70.Text = "Update File"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.Color.Gray
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label69.Location = New System.Drawing.Point(558, 456)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(59, 13)
        Me.Label69.TabIndex = 331
        Me.Label69.Text = "Reload File"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_wait_msg
        '
        Me.lbl_wait_msg.BackColor = System.Drawing.Color.Transparent
        Me.lbl_wait_msg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_wait_msg.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_wait_msg.Location = New System.Drawing.Point(27, 454)
        Me.lbl_wait_msg.Name = "lbl_wait_msg"
        Me.lbl_wait_msg.Size = New System.Drawing.Size(425, 20)
        Me.lbl_wait_msg.TabIndex = 329
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Gray
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label68.Location = New System.Drawing.Point(757, 456)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(59, 13)
        Me.Label68.TabIndex = 328
        Me.Label68.Text = "Create File"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.Gray
        Me.Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label66.Location = New System.Drawing.Point(694, 456)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(52, 13)
        Me.Label66.TabIndex = 326
        Me.Label66.Text = "Save Edit"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Gray
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label64.Location = New System.Drawing.Point(624, 456)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(60, 13)
        Me.Label64.TabIndex = 324
        Me.Label64.Text = "Cancel Edit"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label58.Location = New System.Drawing.Point(6, 404)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(75, 13)
        Me.Label58.TabIndex = 322
        Me.Label58.Text = "Load Data File"
        '
        'pnl_thermals
        '
        Me.pnl_thermals.BackColor = System.Drawing.Color.Gray
        Me.pnl_thermals.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_thermals.Controls.Add(Me.Label74)
        Me.pnl_thermals.Controls.Add(Me.btn_Delete_Selected_Thermals)
        Me.pnl_thermals.Controls.Add(Me.Label81)
        Me.pnl_thermals.Controls.Add(Me.btn_Clear_All_Thermals)
        Me.pnl_thermals.Controls.Add(Me.Label75)
        Me.pnl_thermals.Controls.Add(Me.btn_Create_New_Thermal)
        Me.pnl_thermals.Controls.Add(Me.Label76)
        Me.pnl_thermals.Controls.Add(Me.btn_Save_Thermal_Edits)
        Me.pnl_thermals.Controls.Add(Me.Label79)
        Me.pnl_thermals.Controls.Add(Me.but_Cancel_Thermal_Edits)
        Me.pnl_thermals.Controls.Add(Me.Label80)
        Me.pnl_thermals.Controls.Add(Me.Label73)
        Me.pnl_thermals.Controls.Add(Me.DataGridViewThermals)
        Me.pnl_thermals.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl_thermals.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_thermals.Location = New System.Drawing.Point(6, 58)
        Me.pnl_thermals.Name = "pnl_thermals"
        Me.pnl_thermals.Size = New System.Drawing.Size(822, 476)
        Me.pnl_thermals.TabIndex = 326
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.Gray
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label74.Location = New System.Drawing.Point(36, 438)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(371, 13)
        Me.Label74.TabIndex = 360
        Me.Label74.Text = "To add a new thermal at your present location, use the Create New button."
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.BackColor = System.Drawing.Color.Gray
        Me.Label81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label81.Location = New System.Drawing.Point(514, 455)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(82, 13)
        Me.Label81.TabIndex = 358
        Me.Label81.Text = "Delete Selected"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.Color.Gray
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label75.Location = New System.Drawing.Point(444, 455)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(64, 13)
        Me.Label75.TabIndex = 349
        Me.Label75.Text = "Create New"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.Color.Gray
        Me.Label76.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label76.Location = New System.Drawing.Point(605, 455)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(46, 13)
        Me.Label76.TabIndex = 347
        Me.Label76.Text = "Clear All"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.Color.Gray
        Me.Label79.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label79.Location = New System.Drawing.Point(743, 455)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(62, 13)
        Me.Label79.TabIndex = 343
        Me.Label79.Text = "Apply/Save"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.Gray
        Me.Label80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label80.Location = New System.Drawing.Point(672, 455)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(60, 13)
        Me.Label80.TabIndex = 341
        Me.Label80.Text = "Cancel Edit"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.Color.Gray
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label73.Location = New System.Drawing.Point(36, 411)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(308, 13)
        Me.Label73.TabIndex = 330
        Me.Label73.Text = "List is editable - you must APPLY changes to make them active!"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DataGridViewThermals
        '
        Me.DataGridViewThermals.AllowUserToAddRows = False
        Me.DataGridViewThermals.AllowUserToDeleteRows = False
        Me.DataGridViewThermals.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.MidnightBlue
        Me.DataGridViewThermals.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewThermals.BackgroundColor = System.Drawing.Color.Gray
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewThermals.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewThermals.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewThermals.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewThermals.Location = New System.Drawing.Point(6, 5)
        Me.DataGridViewThermals.MultiSelect = False
        Me.DataGridViewThermals.Name = "DataGridViewThermals"
        Me.DataGridViewThermals.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewThermals.Size = New System.Drawing.Size(809, 389)
        Me.DataGridViewThermals.TabIndex = 1
        '
        'Options_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.btn_thermals)
        Me.Controls.Add(Me.btn_station_edits)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.btn_create_new)
        Me.Controls.Add(Me.btn_Delete)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.cbo_options_files)
        Me.Controls.Add(Me.btn_visibility_options)
        Me.Controls.Add(Me.btn_wind_options)
        Me.Controls.Add(Me.btn_cloud_options)
        Me.Controls.Add(Me.btn_general_options)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.btn_load_options)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.cbo_FSVersion)
        Me.Controls.Add(Me.pnl_thermals)
        Me.Controls.Add(Me.pnl_station_edits)
        Me.Controls.Add(Me.pnl_general)
        Me.Controls.Add(Me.pnl_visibility)
        Me.Controls.Add(Me.pnl_wind)
        Me.Controls.Add(Me.pnl_clouds)
        Me.DoubleBuffered = True
        Me.Name = "Options_Control"
        Me.Size = New System.Drawing.Size(912, 541)
        Me.pnl_visibility.ResumeLayout(False)
        CType(Me.pic_vis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_visibility.ResumeLayout(False)
        Me.gb_visibility.PerformLayout()
        Me.pnl_general.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gb_startup_and_general.ResumeLayout(False)
        Me.gb_startup_and_general.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnl_clouds.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_clouds_and_precip.ResumeLayout(False)
        Me.gb_clouds_and_precip.PerformLayout()
        Me.pnl_wind.ResumeLayout(False)
        Me.pnl_wind.PerformLayout()
        Me.gb_Thermals_VertAir.ResumeLayout(False)
        Me.gb_Thermals_VertAir.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_winds_and_turb.ResumeLayout(False)
        Me.gb_winds_and_turb.PerformLayout()
        Me.pnl_station_edits.ResumeLayout(False)
        Me.pnl_station_edits.PerformLayout()
        CType(Me.dg_station_edit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_thermals.ResumeLayout(False)
        Me.pnl_thermals.PerformLayout()
        CType(Me.DataGridViewThermals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

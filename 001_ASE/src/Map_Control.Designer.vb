<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Map_Control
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
        Me.pic_map = New System.Windows.Forms.PictureBox()
        Me.lbl_status = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_seek_station = New System.Windows.Forms.TextBox()
        Me.btn_seek = New HiFiSimControls.HiFiButton()
        Me.chk_lock_to_FS_position = New System.Windows.Forms.CheckBox()
        Me.chk_Stations = New System.Windows.Forms.CheckBox()
        Me.chk_Airports = New System.Windows.Forms.CheckBox()
        Me.chk_VORNDBs = New System.Windows.Forms.CheckBox()
        Me.chk_METREPs = New System.Windows.Forms.CheckBox()
        Me.chk_Route = New System.Windows.Forms.CheckBox()
        Me.chk_Clouds = New System.Windows.Forms.CheckBox()
        Me.chk_Precip = New System.Windows.Forms.CheckBox()
        Me.chk_Vis = New System.Windows.Forms.CheckBox()
        Me.chk_Winds = New System.Windows.Forms.CheckBox()
        Me.cbo_WindsLevel = New System.Windows.Forms.ComboBox()
        Me.btn_north = New HiFiSimControls.HiFiButton()
        Me.btn_west = New HiFiSimControls.HiFiButton()
        Me.btn_east = New HiFiSimControls.HiFiButton()
        Me.btn_south = New HiFiSimControls.HiFiButton()
        Me.btn_zoom_in = New HiFiSimControls.HiFiButton()
        Me.btn_zoom_out = New HiFiSimControls.HiFiButton()
        Me.lbl_range = New System.Windows.Forms.Label()
        Me.btn_legend = New HiFiSimControls.HiFiButton()
        Me.btn_refresh = New HiFiSimControls.HiFiButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.slide_gamma = New HiFiSimControls.HiFiTrackBar()
        Me.tmr_lock = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pic_map, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_map
        '
        Me.pic_map.BackColor = System.Drawing.Color.Black
        Me.pic_map.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_map.TabStop = False
        Me.pic_map.Location = New System.Drawing.Point(6, 6)
        Me.pic_map.Name = "pic_map"
        Me.pic_map.Size = New System.Drawing.Size(612, 495)
        Me.pic_map.TabIndex = 0
        '
        'lbl_status
        '
        Me.lbl_status.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_status.BackColor = System.Drawing.Color.Transparent
        Me.lbl_status.Location = New System.Drawing.Point(6, 507)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(612, 18)
        Me.lbl_status.TabIndex = 1
        Me.lbl_status.Text = ""
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(632, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Station:"
        '
        'txt_seek_station
        '
        Me.txt_seek_station.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_seek_station.MaxLength = 4
        Me.txt_seek_station.Location = New System.Drawing.Point(690, 9)
        Me.txt_seek_station.Name = "txt_seek_station"
        Me.txt_seek_station.Size = New System.Drawing.Size(70, 21)
        Me.txt_seek_station.TabIndex = 3
        '
        'btn_seek
        '
        Me.btn_seek.BackColor = System.Drawing.Color.Transparent
        Me.btn_seek.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_seek.Location = New System.Drawing.Point(768, 6)
        Me.btn_seek.Name = "btn_seek"
        Me.btn_seek.Size = New System.Drawing.Size(48, 26)
        Me.btn_seek.TabIndex = 4
        Me.btn_seek.Text = "Go"
        '
        'chk_lock_to_FS_position
        '
        Me.chk_lock_to_FS_position.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_lock_to_FS_position.BackColor = System.Drawing.Color.Transparent
        Me.chk_lock_to_FS_position.Location = New System.Drawing.Point(632, 42)
        Me.chk_lock_to_FS_position.Name = "chk_lock_to_FS_position"
        Me.chk_lock_to_FS_position.Size = New System.Drawing.Size(180, 18)
        Me.chk_lock_to_FS_position.TabIndex = 5
        Me.chk_lock_to_FS_position.Text = "Lock To FS Position"
        '
        'chk_Stations
        '
        Me.chk_Stations.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Stations.BackColor = System.Drawing.Color.Transparent
        Me.chk_Stations.Location = New System.Drawing.Point(632, 76)
        Me.chk_Stations.Name = "chk_Stations"
        Me.chk_Stations.Size = New System.Drawing.Size(130, 18)
        Me.chk_Stations.TabIndex = 6
        Me.chk_Stations.Text = "Stations"
        '
        'chk_Airports
        '
        Me.chk_Airports.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Airports.BackColor = System.Drawing.Color.Transparent
        Me.chk_Airports.Location = New System.Drawing.Point(632, 98)
        Me.chk_Airports.Name = "chk_Airports"
        Me.chk_Airports.Size = New System.Drawing.Size(130, 18)
        Me.chk_Airports.TabIndex = 7
        Me.chk_Airports.Text = "Airports"
        '
        'chk_VORNDBs
        '
        Me.chk_VORNDBs.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_VORNDBs.BackColor = System.Drawing.Color.Transparent
        Me.chk_VORNDBs.Location = New System.Drawing.Point(632, 120)
        Me.chk_VORNDBs.Name = "chk_VORNDBs"
        Me.chk_VORNDBs.Size = New System.Drawing.Size(130, 18)
        Me.chk_VORNDBs.TabIndex = 8
        Me.chk_VORNDBs.Text = "VORs / NDBs"
        '
        'chk_METREPs
        '
        Me.chk_METREPs.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_METREPs.BackColor = System.Drawing.Color.Transparent
        Me.chk_METREPs.Location = New System.Drawing.Point(632, 142)
        Me.chk_METREPs.Name = "chk_METREPs"
        Me.chk_METREPs.Size = New System.Drawing.Size(130, 18)
        Me.chk_METREPs.TabIndex = 9
        Me.chk_METREPs.Text = "SIGMETs / PIREPs"
        '
        'chk_Route
        '
        Me.chk_Route.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Route.BackColor = System.Drawing.Color.Transparent
        Me.chk_Route.Location = New System.Drawing.Point(632, 164)
        Me.chk_Route.Name = "chk_Route"
        Me.chk_Route.Size = New System.Drawing.Size(130, 18)
        Me.chk_Route.TabIndex = 10
        Me.chk_Route.Text = "Route"
        '
        'chk_Clouds
        '
        Me.chk_Clouds.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Clouds.BackColor = System.Drawing.Color.Transparent
        Me.chk_Clouds.Location = New System.Drawing.Point(770, 76)
        Me.chk_Clouds.Name = "chk_Clouds"
        Me.chk_Clouds.Size = New System.Drawing.Size(130, 18)
        Me.chk_Clouds.TabIndex = 11
        Me.chk_Clouds.Text = "Clouds"
        '
        'chk_Precip
        '
        Me.chk_Precip.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Precip.BackColor = System.Drawing.Color.Transparent
        Me.chk_Precip.Location = New System.Drawing.Point(770, 98)
        Me.chk_Precip.Name = "chk_Precip"
        Me.chk_Precip.Size = New System.Drawing.Size(130, 18)
        Me.chk_Precip.TabIndex = 12
        Me.chk_Precip.Text = "Precipitation"
        '
        'chk_Vis
        '
        Me.chk_Vis.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Vis.BackColor = System.Drawing.Color.Transparent
        Me.chk_Vis.Location = New System.Drawing.Point(770, 120)
        Me.chk_Vis.Name = "chk_Vis"
        Me.chk_Vis.Size = New System.Drawing.Size(130, 18)
        Me.chk_Vis.TabIndex = 13
        Me.chk_Vis.Text = "Visibility"
        '
        'chk_Winds
        '
        Me.chk_Winds.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Winds.BackColor = System.Drawing.Color.Transparent
        Me.chk_Winds.Location = New System.Drawing.Point(770, 142)
        Me.chk_Winds.Name = "chk_Winds"
        Me.chk_Winds.Size = New System.Drawing.Size(130, 18)
        Me.chk_Winds.TabIndex = 14
        Me.chk_Winds.Text = "Winds At:"
        '
        'cbo_WindsLevel
        '
        Me.cbo_WindsLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_WindsLevel.Items.AddRange(New Object() {"SFC", "030", "060", "090", "120", "180", "240", "300", "340", "390", "440", "490"})
        Me.cbo_WindsLevel.Location = New System.Drawing.Point(788, 164)
        Me.cbo_WindsLevel.Name = "cbo_WindsLevel"
        Me.cbo_WindsLevel.Size = New System.Drawing.Size(70, 21)
        Me.cbo_WindsLevel.TabIndex = 15
        '
        'btn_north
        '
        Me.btn_north.BackColor = System.Drawing.Color.Transparent
        Me.btn_north.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_north.Location = New System.Drawing.Point(722, 200)
        Me.btn_north.Name = "btn_north"
        Me.btn_north.Size = New System.Drawing.Size(48, 30)
        Me.btn_north.TabIndex = 16
        Me.btn_north.Text = "N"
        '
        'btn_west
        '
        Me.btn_west.BackColor = System.Drawing.Color.Transparent
        Me.btn_west.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_west.Location = New System.Drawing.Point(670, 236)
        Me.btn_west.Name = "btn_west"
        Me.btn_west.Size = New System.Drawing.Size(48, 30)
        Me.btn_west.TabIndex = 17
        Me.btn_west.Text = "W"
        '
        'btn_east
        '
        Me.btn_east.BackColor = System.Drawing.Color.Transparent
        Me.btn_east.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_east.Location = New System.Drawing.Point(774, 236)
        Me.btn_east.Name = "btn_east"
        Me.btn_east.Size = New System.Drawing.Size(48, 30)
        Me.btn_east.TabIndex = 18
        Me.btn_east.Text = "E"
        '
        'btn_south
        '
        Me.btn_south.BackColor = System.Drawing.Color.Transparent
        Me.btn_south.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_south.Location = New System.Drawing.Point(722, 272)
        Me.btn_south.Name = "btn_south"
        Me.btn_south.Size = New System.Drawing.Size(48, 30)
        Me.btn_south.TabIndex = 19
        Me.btn_south.Text = "S"
        '
        'btn_zoom_in
        '
        Me.btn_zoom_in.BackColor = System.Drawing.Color.Transparent
        Me.btn_zoom_in.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_zoom_in.Location = New System.Drawing.Point(670, 320)
        Me.btn_zoom_in.Name = "btn_zoom_in"
        Me.btn_zoom_in.Size = New System.Drawing.Size(70, 30)
        Me.btn_zoom_in.TabIndex = 20
        Me.btn_zoom_in.Text = "Zoom In"
        '
        'btn_zoom_out
        '
        Me.btn_zoom_out.BackColor = System.Drawing.Color.Transparent
        Me.btn_zoom_out.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_zoom_out.Location = New System.Drawing.Point(752, 320)
        Me.btn_zoom_out.Name = "btn_zoom_out"
        Me.btn_zoom_out.Size = New System.Drawing.Size(70, 30)
        Me.btn_zoom_out.TabIndex = 21
        Me.btn_zoom_out.Text = "Zoom Out"
        '
        'lbl_range
        '
        Me.lbl_range.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_range.BackColor = System.Drawing.Color.Transparent
        Me.lbl_range.Location = New System.Drawing.Point(632, 358)
        Me.lbl_range.Name = "lbl_range"
        Me.lbl_range.Size = New System.Drawing.Size(270, 18)
        Me.lbl_range.TabIndex = 22
        Me.lbl_range.Text = ""
        '
        'btn_legend
        '
        Me.btn_legend.BackColor = System.Drawing.Color.Transparent
        Me.btn_legend.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_legend.Location = New System.Drawing.Point(670, 390)
        Me.btn_legend.Name = "btn_legend"
        Me.btn_legend.Size = New System.Drawing.Size(70, 30)
        Me.btn_legend.TabIndex = 23
        Me.btn_legend.Text = "Legend"
        '
        'btn_refresh
        '
        Me.btn_refresh.BackColor = System.Drawing.Color.Transparent
        Me.btn_refresh.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btn_refresh.Location = New System.Drawing.Point(752, 390)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.Size = New System.Drawing.Size(70, 30)
        Me.btn_refresh.TabIndex = 24
        Me.btn_refresh.Text = "Refresh"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(632, 440)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Map Gamma:"
        '
        'slide_gamma
        '
        Me.slide_gamma.BackColor = System.Drawing.Color.Transparent
        Me.slide_gamma.Maximum = 100
        Me.slide_gamma.Minimum = 0
        Me.slide_gamma.TickColor = System.Drawing.Color.WhiteSmoke
        Me.slide_gamma.TickFrequency = 10
        Me.slide_gamma.Value = 50
        Me.slide_gamma.Location = New System.Drawing.Point(632, 460)
        Me.slide_gamma.Name = "slide_gamma"
        Me.slide_gamma.Size = New System.Drawing.Size(240, 38)
        Me.slide_gamma.TabIndex = 26
        '
        'tmr_lock
        '
        Me.tmr_lock.Interval = 5000
        '
        'Map_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.slide_gamma)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_refresh)
        Me.Controls.Add(Me.btn_legend)
        Me.Controls.Add(Me.lbl_range)
        Me.Controls.Add(Me.btn_zoom_out)
        Me.Controls.Add(Me.btn_zoom_in)
        Me.Controls.Add(Me.btn_south)
        Me.Controls.Add(Me.btn_east)
        Me.Controls.Add(Me.btn_west)
        Me.Controls.Add(Me.btn_north)
        Me.Controls.Add(Me.cbo_WindsLevel)
        Me.Controls.Add(Me.chk_Winds)
        Me.Controls.Add(Me.chk_Vis)
        Me.Controls.Add(Me.chk_Precip)
        Me.Controls.Add(Me.chk_Clouds)
        Me.Controls.Add(Me.chk_Route)
        Me.Controls.Add(Me.chk_METREPs)
        Me.Controls.Add(Me.chk_VORNDBs)
        Me.Controls.Add(Me.chk_Airports)
        Me.Controls.Add(Me.chk_Stations)
        Me.Controls.Add(Me.chk_lock_to_FS_position)
        Me.Controls.Add(Me.btn_seek)
        Me.Controls.Add(Me.txt_seek_station)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.pic_map)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.LightGray
        Me.Name = "Map_Control"
        Me.Size = New System.Drawing.Size(912, 541)
        CType(Me.pic_map, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pic_map As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_seek_station As System.Windows.Forms.TextBox
    Friend WithEvents btn_seek As HiFiSimControls.HiFiButton
    Friend WithEvents chk_lock_to_FS_position As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Stations As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Airports As System.Windows.Forms.CheckBox
    Friend WithEvents chk_VORNDBs As System.Windows.Forms.CheckBox
    Friend WithEvents chk_METREPs As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Route As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Clouds As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Precip As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Vis As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Winds As System.Windows.Forms.CheckBox
    Friend WithEvents cbo_WindsLevel As System.Windows.Forms.ComboBox
    Friend WithEvents btn_north As HiFiSimControls.HiFiButton
    Friend WithEvents btn_west As HiFiSimControls.HiFiButton
    Friend WithEvents btn_east As HiFiSimControls.HiFiButton
    Friend WithEvents btn_south As HiFiSimControls.HiFiButton
    Friend WithEvents btn_zoom_in As HiFiSimControls.HiFiButton
    Friend WithEvents btn_zoom_out As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_range As System.Windows.Forms.Label
    Friend WithEvents btn_legend As HiFiSimControls.HiFiButton
    Friend WithEvents btn_refresh As HiFiSimControls.HiFiButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents slide_gamma As HiFiSimControls.HiFiTrackBar
    Friend WithEvents tmr_lock As System.Windows.Forms.Timer

End Class

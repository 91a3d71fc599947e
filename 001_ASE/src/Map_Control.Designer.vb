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
        Me.pic_map = New System.Windows.Forms.PictureBox
        Me.txt_seek_station = New System.Windows.Forms.TextBox
        Me.chk_METREPs = New System.Windows.Forms.CheckBox
        Me.chk_lock_to_FS_position = New System.Windows.Forms.CheckBox
        Me.slide_gamma = New HiFiSimControls.HiFiTrackBar
        CType(Me.pic_map, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_map
        '
        Me.pic_map.BackColor = System.Drawing.Color.Black
        Me.pic_map.Location = New System.Drawing.Point(6, 6)
        Me.pic_map.Size = New System.Drawing.Size(700, 525)
        Me.pic_map.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_map.TabIndex = 0
        Me.pic_map.TabStop = False
        Me.pic_map.Name = "pic_map"
        '
        'txt_seek_station
        '
        Me.txt_seek_station.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_seek_station.Location = New System.Drawing.Point(716, 10)
        Me.txt_seek_station.Size = New System.Drawing.Size(80, 21)
        Me.txt_seek_station.TabIndex = 1
        Me.txt_seek_station.Name = "txt_seek_station"
        '
        'chk_METREPs
        '
        Me.chk_METREPs.AutoSize = True
        Me.chk_METREPs.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_METREPs.Location = New System.Drawing.Point(716, 42)
        Me.chk_METREPs.TabIndex = 2
        Me.chk_METREPs.Text = "METARs / Reports"
        Me.chk_METREPs.Name = "chk_METREPs"
        '
        'chk_lock_to_FS_position
        '
        Me.chk_lock_to_FS_position.AutoSize = True
        Me.chk_lock_to_FS_position.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_lock_to_FS_position.Location = New System.Drawing.Point(716, 66)
        Me.chk_lock_to_FS_position.TabIndex = 3
        Me.chk_lock_to_FS_position.Text = "Lock To FS Position"
        Me.chk_lock_to_FS_position.Name = "chk_lock_to_FS_position"
        '
        'slide_gamma
        '
        Me.slide_gamma.BackColor = System.Drawing.Color.Transparent
        Me.slide_gamma.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.slide_gamma.Location = New System.Drawing.Point(712, 96)
        Me.slide_gamma.Maximum = 100
        Me.slide_gamma.Minimum = 0
        Me.slide_gamma.Size = New System.Drawing.Size(190, 38)
        Me.slide_gamma.TabIndex = 4
        Me.slide_gamma.TickColor = System.Drawing.Color.WhiteSmoke
        Me.slide_gamma.TickFrequency = 10
        Me.slide_gamma.Value = 50
        Me.slide_gamma.Name = "slide_gamma"
        '
        'Map_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.slide_gamma)
        Me.Controls.Add(Me.chk_lock_to_FS_position)
        Me.Controls.Add(Me.chk_METREPs)
        Me.Controls.Add(Me.txt_seek_station)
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
    Friend WithEvents txt_seek_station As System.Windows.Forms.TextBox
    Friend WithEvents chk_METREPs As System.Windows.Forms.CheckBox
    Friend WithEvents chk_lock_to_FS_position As System.Windows.Forms.CheckBox
    Friend WithEvents slide_gamma As HiFiSimControls.HiFiTrackBar

End Class

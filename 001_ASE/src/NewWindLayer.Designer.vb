<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewWindLayer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewWindLayer))
        Me.Label34 = New System.Windows.Forms.Label
        Me.cbo_WindShear = New System.Windows.Forms.ComboBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.cbo_WindTurb = New System.Windows.Forms.ComboBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.txt_WindTemp = New System.Windows.Forms.TextBox
        Me.txt_WindAlt = New System.Windows.Forms.TextBox
        Me.txt_WindDir = New System.Windows.Forms.TextBox
        Me.txt_WindSpd = New System.Windows.Forms.TextBox
        Me.txt_WindDew = New System.Windows.Forms.TextBox
        Me.lbl_Cancel = New System.Windows.Forms.Label
        Me.btn_Cancel = New HiFiSimControls.HiFiButton
        Me.lbl_OK = New System.Windows.Forms.Label
        Me.btn_Ok = New HiFiSimControls.HiFiButton
        Me.btn_Apply = New HiFiSimControls.HiFiButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label34.Location = New System.Drawing.Point(233, 129)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label34.Size = New System.Drawing.Size(45, 13)
        Me.Label34.TabIndex = 9
        Me.Label34.Text = "Shear"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbo_WindShear
        '
        Me.cbo_WindShear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_WindShear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_WindShear.FormattingEnabled = True
        Me.cbo_WindShear.Location = New System.Drawing.Point(233, 145)
        Me.cbo_WindShear.Name = "cbo_WindShear"
        Me.cbo_WindShear.Size = New System.Drawing.Size(148, 21)
        Me.cbo_WindShear.TabIndex = 11
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label35.Location = New System.Drawing.Point(233, 87)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label35.Size = New System.Drawing.Size(92, 13)
        Me.Label35.TabIndex = 5
        Me.Label35.Text = "Temperature"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label24.Location = New System.Drawing.Point(61, 84)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(83, 13)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "Wind Speed"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label15.Location = New System.Drawing.Point(64, 38)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label15.Size = New System.Drawing.Size(87, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Altitude MSL"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label29.Location = New System.Drawing.Point(233, 38)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label29.Size = New System.Drawing.Size(102, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Wind Direction"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label31.Location = New System.Drawing.Point(64, 175)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label31.Size = New System.Drawing.Size(80, 13)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "Turbulence"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbo_WindTurb
        '
        Me.cbo_WindTurb.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_WindTurb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_WindTurb.FormattingEnabled = True
        Me.cbo_WindTurb.Location = New System.Drawing.Point(64, 191)
        Me.cbo_WindTurb.Name = "cbo_WindTurb"
        Me.cbo_WindTurb.Size = New System.Drawing.Size(158, 21)
        Me.cbo_WindTurb.TabIndex = 13
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label32.Location = New System.Drawing.Point(64, 129)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label32.Size = New System.Drawing.Size(67, 13)
        Me.Label32.TabIndex = 8
        Me.Label32.Text = "Dewpoint"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_WindTemp
        '
        Me.txt_WindTemp.Location = New System.Drawing.Point(233, 103)
        Me.txt_WindTemp.Name = "txt_WindTemp"
        Me.txt_WindTemp.Size = New System.Drawing.Size(147, 20)
        Me.txt_WindTemp.TabIndex = 7
        '
        'txt_WindAlt
        '
        Me.txt_WindAlt.Location = New System.Drawing.Point(64, 54)
        Me.txt_WindAlt.Name = "txt_WindAlt"
        Me.txt_WindAlt.Size = New System.Drawing.Size(158, 20)
        Me.txt_WindAlt.TabIndex = 2
        '
        'txt_WindDir
        '
        Me.txt_WindDir.Location = New System.Drawing.Point(233, 54)
        Me.txt_WindDir.Name = "txt_WindDir"
        Me.txt_WindDir.Size = New System.Drawing.Size(147, 20)
        Me.txt_WindDir.TabIndex = 3
        '
        'txt_WindSpd
        '
        Me.txt_WindSpd.Location = New System.Drawing.Point(64, 103)
        Me.txt_WindSpd.Name = "txt_WindSpd"
        Me.txt_WindSpd.Size = New System.Drawing.Size(147, 20)
        Me.txt_WindSpd.TabIndex = 6
        '
        'txt_WindDew
        '
        Me.txt_WindDew.Location = New System.Drawing.Point(64, 146)
        Me.txt_WindDew.Name = "txt_WindDew"
        Me.txt_WindDew.Size = New System.Drawing.Size(147, 20)
        Me.txt_WindDew.TabIndex = 10
        '
        'lbl_Cancel
        '
        Me.lbl_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Cancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cancel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Cancel.Location = New System.Drawing.Point(390, 278)
        Me.lbl_Cancel.Name = "lbl_Cancel"
        Me.lbl_Cancel.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Cancel.TabIndex = 190
        Me.lbl_Cancel.Text = "Cancel"
        Me.lbl_Cancel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_Cancel
        '
        Me.btn_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Cancel.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Cancel.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Cancel.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Cancel.ButtonImageDisabled = CType(resources.GetObject("btn_Cancel.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonImageDown = CType(resources.GetObject("btn_Cancel.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonImageNormal = CType(resources.GetObject("btn_Cancel.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonImageOver = CType(resources.GetObject("btn_Cancel.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonShadowOffset = 0
        Me.btn_Cancel.ButtonStyleIsImage = True
        Me.btn_Cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_Cancel.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.IconImage = Nothing
        Me.btn_Cancel.IconPaddingX = 0
        Me.btn_Cancel.IconPaddingY = 0
        Me.btn_Cancel.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large48
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.ImagePaddingX = 0
        Me.btn_Cancel.ImagePaddingY = 0
        Me.btn_Cancel.Location = New System.Drawing.Point(390, 227)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(48, 48)
        Me.btn_Cancel.SizeToLabel = False
        Me.btn_Cancel.TabIndex = 189
        Me.btn_Cancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Cancel.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Cancel.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Cancel.TextColorHover = System.Drawing.Color.White
        Me.btn_Cancel.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Cancel.TextPaddingX = 0
        Me.btn_Cancel.TextPaddingY = 0
        Me.btn_Cancel.TextShadowOffset = 0
        '
        'lbl_OK
        '
        Me.lbl_OK.BackColor = System.Drawing.Color.Transparent
        Me.lbl_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OK.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_OK.Location = New System.Drawing.Point(256, 278)
        Me.lbl_OK.Name = "lbl_OK"
        Me.lbl_OK.Size = New System.Drawing.Size(48, 13)
        Me.lbl_OK.TabIndex = 188
        Me.lbl_OK.Text = "OK"
        Me.lbl_OK.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_Ok
        '
        Me.btn_Ok.BackColor = System.Drawing.Color.Transparent
        Me.btn_Ok.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Ok.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Ok.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Ok.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Ok.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Ok.ButtonImageDisabled = CType(resources.GetObject("btn_Ok.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Ok.ButtonImageDown = CType(resources.GetObject("btn_Ok.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Ok.ButtonImageNormal = CType(resources.GetObject("btn_Ok.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Ok.ButtonImageOver = CType(resources.GetObject("btn_Ok.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Ok.ButtonShadowOffset = 0
        Me.btn_Ok.ButtonStyleIsImage = True
        Me.btn_Ok.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_Ok.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Ok.IconImage = Nothing
        Me.btn_Ok.IconPaddingX = 0
        Me.btn_Ok.IconPaddingY = 0
        Me.btn_Ok.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large48
        Me.btn_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Ok.ImagePaddingX = 0
        Me.btn_Ok.ImagePaddingY = 0
        Me.btn_Ok.Location = New System.Drawing.Point(256, 227)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(48, 48)
        Me.btn_Ok.SizeToLabel = False
        Me.btn_Ok.TabIndex = 187
        Me.btn_Ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Ok.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Ok.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Ok.TextColorHover = System.Drawing.Color.White
        Me.btn_Ok.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Ok.TextPaddingX = 0
        Me.btn_Ok.TextPaddingY = 0
        Me.btn_Ok.TextShadowOffset = 0
        '
        'btn_Apply
        '
        Me.btn_Apply.BackColor = System.Drawing.Color.Transparent
        Me.btn_Apply.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Apply.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Apply.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Apply.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Apply.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Apply.ButtonImageDisabled = CType(resources.GetObject("btn_Apply.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Apply.ButtonImageDown = CType(resources.GetObject("btn_Apply.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Apply.ButtonImageNormal = CType(resources.GetObject("btn_Apply.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Apply.ButtonImageOver = CType(resources.GetObject("btn_Apply.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Apply.ButtonShadowOffset = 0
        Me.btn_Apply.ButtonStyleIsImage = True
        Me.btn_Apply.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_Apply.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Apply.IconImage = Nothing
        Me.btn_Apply.IconPaddingX = 0
        Me.btn_Apply.IconPaddingY = 0
        Me.btn_Apply.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large48
        Me.btn_Apply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Apply.ImagePaddingX = 0
        Me.btn_Apply.ImagePaddingY = 0
        Me.btn_Apply.Location = New System.Drawing.Point(321, 227)
        Me.btn_Apply.Name = "btn_Apply"
        Me.btn_Apply.Size = New System.Drawing.Size(48, 48)
        Me.btn_Apply.SizeToLabel = False
        Me.btn_Apply.TabIndex = 319
        Me.btn_Apply.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Apply.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Apply.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Apply.TextColorHover = System.Drawing.Color.White
        Me.btn_Apply.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Apply.TextPaddingX = 0
        Me.btn_Apply.TextPaddingY = 0
        Me.btn_Apply.TextShadowOffset = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(326, 278)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 320
        Me.Label5.Text = "Apply"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NewWindLayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(450, 300)
        Me.Controls.Add(Me.btn_Apply)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbl_Cancel)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.lbl_OK)
        Me.Controls.Add(Me.btn_Ok)
        Me.Controls.Add(Me.txt_WindDew)
        Me.Controls.Add(Me.txt_WindSpd)
        Me.Controls.Add(Me.txt_WindDir)
        Me.Controls.Add(Me.txt_WindAlt)
        Me.Controls.Add(Me.txt_WindTemp)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.cbo_WindShear)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.cbo_WindTurb)
        Me.Controls.Add(Me.Label32)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NewWindLayer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add New Wind Layer"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cbo_WindShear As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cbo_WindTurb As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txt_WindTemp As System.Windows.Forms.TextBox
    Friend WithEvents txt_WindAlt As System.Windows.Forms.TextBox
    Friend WithEvents txt_WindDir As System.Windows.Forms.TextBox
    Friend WithEvents txt_WindSpd As System.Windows.Forms.TextBox
    Friend WithEvents txt_WindDew As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cancel As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_OK As System.Windows.Forms.Label
    Friend WithEvents btn_Ok As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Apply As HiFiSimControls.HiFiButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class

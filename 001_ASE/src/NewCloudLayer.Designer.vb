<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewCloudLayer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewCloudLayer))
        Me.Label34 = New System.Windows.Forms.Label
        Me.cbo_CloudShear = New System.Windows.Forms.ComboBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.cbo_CloudIcing = New System.Windows.Forms.ComboBox
        Me.cbo_CloudCover = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.cbo_CloudTurb = New System.Windows.Forms.ComboBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.cbo_CloudType = New System.Windows.Forms.ComboBox
        Me.txt_CloudAlt = New System.Windows.Forms.TextBox
        Me.txt_CloudThickness = New System.Windows.Forms.TextBox
        Me.btn_Apply = New HiFiSimControls.HiFiButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbl_Cancel = New System.Windows.Forms.Label
        Me.btn_Cancel = New HiFiSimControls.HiFiButton
        Me.lbl_OK = New System.Windows.Forms.Label
        Me.btn_Ok = New HiFiSimControls.HiFiButton
        Me.SuspendLayout()
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label34.Location = New System.Drawing.Point(63, 131)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label34.Size = New System.Drawing.Size(45, 13)
        Me.Label34.TabIndex = 8
        Me.Label34.Text = "Shear"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbo_CloudShear
        '
        Me.cbo_CloudShear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_CloudShear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CloudShear.FormattingEnabled = True
        Me.cbo_CloudShear.Location = New System.Drawing.Point(66, 147)
        Me.cbo_CloudShear.Name = "cbo_CloudShear"
        Me.cbo_CloudShear.Size = New System.Drawing.Size(149, 21)
        Me.cbo_CloudShear.TabIndex = 10
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label35.Location = New System.Drawing.Point(237, 131)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label35.Size = New System.Drawing.Size(40, 13)
        Me.Label35.TabIndex = 9
        Me.Label35.Text = "Icing"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbo_CloudIcing
        '
        Me.cbo_CloudIcing.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_CloudIcing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CloudIcing.FormattingEnabled = True
        Me.cbo_CloudIcing.Location = New System.Drawing.Point(231, 147)
        Me.cbo_CloudIcing.Name = "cbo_CloudIcing"
        Me.cbo_CloudIcing.Size = New System.Drawing.Size(149, 21)
        Me.cbo_CloudIcing.TabIndex = 11
        '
        'cbo_CloudCover
        '
        Me.cbo_CloudCover.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_CloudCover.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CloudCover.FormattingEnabled = True
        Me.cbo_CloudCover.Location = New System.Drawing.Point(233, 101)
        Me.cbo_CloudCover.Name = "cbo_CloudCover"
        Me.cbo_CloudCover.Size = New System.Drawing.Size(150, 21)
        Me.cbo_CloudCover.TabIndex = 7
        '
        'Label24
        '
        Me.Label24.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label24.Location = New System.Drawing.Point(234, 85)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(69, 13)
        Me.Label24.TabIndex = 5
        Me.Label24.Text = "Coverage"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label15.Location = New System.Drawing.Point(66, 38)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label15.Size = New System.Drawing.Size(87, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Altitude AGL"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label29.Location = New System.Drawing.Point(237, 38)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label29.Size = New System.Drawing.Size(72, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Thickness"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label31.Location = New System.Drawing.Point(66, 177)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label31.Size = New System.Drawing.Size(80, 13)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "Turbulence"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbo_CloudTurb
        '
        Me.cbo_CloudTurb.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_CloudTurb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CloudTurb.FormattingEnabled = True
        Me.cbo_CloudTurb.Location = New System.Drawing.Point(66, 193)
        Me.cbo_CloudTurb.Name = "cbo_CloudTurb"
        Me.cbo_CloudTurb.Size = New System.Drawing.Size(149, 21)
        Me.cbo_CloudTurb.TabIndex = 13
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label32.Location = New System.Drawing.Point(66, 85)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label32.Size = New System.Drawing.Size(39, 13)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "Type"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbo_CloudType
        '
        Me.cbo_CloudType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_CloudType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CloudType.FormattingEnabled = True
        Me.cbo_CloudType.Location = New System.Drawing.Point(66, 101)
        Me.cbo_CloudType.Name = "cbo_CloudType"
        Me.cbo_CloudType.Size = New System.Drawing.Size(149, 21)
        Me.cbo_CloudType.TabIndex = 6
        '
        'txt_CloudAlt
        '
        Me.txt_CloudAlt.Location = New System.Drawing.Point(66, 54)
        Me.txt_CloudAlt.Name = "txt_CloudAlt"
        Me.txt_CloudAlt.Size = New System.Drawing.Size(149, 20)
        Me.txt_CloudAlt.TabIndex = 2
        '
        'txt_CloudThickness
        '
        Me.txt_CloudThickness.Location = New System.Drawing.Point(233, 54)
        Me.txt_CloudThickness.Name = "txt_CloudThickness"
        Me.txt_CloudThickness.Size = New System.Drawing.Size(149, 20)
        Me.txt_CloudThickness.TabIndex = 3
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
        Me.btn_Apply.Location = New System.Drawing.Point(321, 229)
        Me.btn_Apply.Name = "btn_Apply"
        Me.btn_Apply.Size = New System.Drawing.Size(48, 48)
        Me.btn_Apply.SizeToLabel = False
        Me.btn_Apply.TabIndex = 325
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
        Me.Label5.Location = New System.Drawing.Point(326, 280)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 326
        Me.Label5.Text = "Apply"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_Cancel
        '
        Me.lbl_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Cancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cancel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Cancel.Location = New System.Drawing.Point(390, 280)
        Me.lbl_Cancel.Name = "lbl_Cancel"
        Me.lbl_Cancel.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Cancel.TabIndex = 324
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
        Me.btn_Cancel.Location = New System.Drawing.Point(390, 229)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(48, 48)
        Me.btn_Cancel.SizeToLabel = False
        Me.btn_Cancel.TabIndex = 323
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
        Me.lbl_OK.Location = New System.Drawing.Point(256, 280)
        Me.lbl_OK.Name = "lbl_OK"
        Me.lbl_OK.Size = New System.Drawing.Size(48, 13)
        Me.lbl_OK.TabIndex = 322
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
        Me.btn_Ok.Location = New System.Drawing.Point(256, 229)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(48, 48)
        Me.btn_Ok.SizeToLabel = False
        Me.btn_Ok.TabIndex = 321
        Me.btn_Ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Ok.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Ok.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Ok.TextColorHover = System.Drawing.Color.White
        Me.btn_Ok.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Ok.TextPaddingX = 0
        Me.btn_Ok.TextPaddingY = 0
        Me.btn_Ok.TextShadowOffset = 0
        '
        'NewCloudLayer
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
        Me.Controls.Add(Me.txt_CloudThickness)
        Me.Controls.Add(Me.txt_CloudAlt)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.cbo_CloudShear)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.cbo_CloudIcing)
        Me.Controls.Add(Me.cbo_CloudCover)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.cbo_CloudTurb)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.cbo_CloudType)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NewCloudLayer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add New Cloud Layer"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cbo_CloudShear As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents cbo_CloudIcing As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CloudCover As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cbo_CloudTurb As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cbo_CloudType As System.Windows.Forms.ComboBox
    Friend WithEvents txt_CloudAlt As System.Windows.Forms.TextBox
    Friend WithEvents txt_CloudThickness As System.Windows.Forms.TextBox
    Friend WithEvents btn_Apply As HiFiSimControls.HiFiButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cancel As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_OK As System.Windows.Forms.Label
    Friend WithEvents btn_Ok As HiFiSimControls.HiFiButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExtendedIntegration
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExtendedIntegration))
        Me.Label15 = New System.Windows.Forms.Label
        Me.txt_NumberofSets = New System.Windows.Forms.TextBox
        Me.lbl_Cancel = New System.Windows.Forms.Label
        Me.btn_Cancel = New HiFiSimControls.HiFiButton
        Me.lbl_OK = New System.Windows.Forms.Label
        Me.btn_Ok = New HiFiSimControls.HiFiButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cb_wxcat = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lbl_fsmodeinfo = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label15.Location = New System.Drawing.Point(303, 107)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label15.Size = New System.Drawing.Size(186, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Number of sets to generate"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_NumberofSets
        '
        Me.txt_NumberofSets.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txt_NumberofSets.Location = New System.Drawing.Point(303, 123)
        Me.txt_NumberofSets.MaxLength = 45
        Me.txt_NumberofSets.Name = "txt_NumberofSets"
        Me.txt_NumberofSets.Size = New System.Drawing.Size(48, 20)
        Me.txt_NumberofSets.TabIndex = 2
        Me.txt_NumberofSets.Text = "20"
        '
        'lbl_Cancel
        '
        Me.lbl_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Cancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cancel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Cancel.Location = New System.Drawing.Point(303, 421)
        Me.lbl_Cancel.Name = "lbl_Cancel"
        Me.lbl_Cancel.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Cancel.TabIndex = 324
        Me.lbl_Cancel.Text = "Cancel"
        Me.lbl_Cancel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Cancel.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Cancel.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Cancel.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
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
        Me.btn_Cancel.IconSize = HiFiSimControls.HiFiButton.IconSizes.Medium48
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.ImagePaddingX = 0
        Me.btn_Cancel.ImagePaddingY = 0
        Me.btn_Cancel.Location = New System.Drawing.Point(303, 370)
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
        Me.lbl_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_OK.BackColor = System.Drawing.Color.Transparent
        Me.lbl_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OK.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_OK.Location = New System.Drawing.Point(229, 421)
        Me.lbl_OK.Name = "lbl_OK"
        Me.lbl_OK.Size = New System.Drawing.Size(48, 13)
        Me.lbl_OK.TabIndex = 322
        Me.lbl_OK.Text = "OK"
        Me.lbl_OK.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_Ok
        '
        Me.btn_Ok.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Ok.BackColor = System.Drawing.Color.Transparent
        Me.btn_Ok.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Ok.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Ok.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Ok.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Ok.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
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
        Me.btn_Ok.IconSize = HiFiSimControls.HiFiButton.IconSizes.Medium48
        Me.btn_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Ok.ImagePaddingX = 0
        Me.btn_Ok.ImagePaddingY = 0
        Me.btn_Ok.Location = New System.Drawing.Point(229, 370)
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
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(17, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(558, 22)
        Me.Label1.TabIndex = 327
        Me.Label1.Text = "ASE Supports Extended Integration with Graphic add-ons including ASG and XG."
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(17, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(558, 43)
        Me.Label2.TabIndex = 328
        Me.Label2.Text = "Here, you can choose to automatically generate wx-influenced sets from ASG or XG " & _
            "which are imported into the ASE Snapshot system." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(33, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(226, 37)
        Me.Label3.TabIndex = 329
        Me.Label3.Text = "We recommend generating at least 6 sets initially, with 20 recommended."
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(33, 242)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(508, 58)
        Me.Label4.TabIndex = 330
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'cb_wxcat
        '
        Me.cb_wxcat.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cb_wxcat.FormattingEnabled = True
        Me.cb_wxcat.Items.AddRange(New Object() {"All Types", "Universal", "Clear", "Stormy", "IMC", "Snow", "Rain", "Overcast"})
        Me.cb_wxcat.Location = New System.Drawing.Point(303, 184)
        Me.cb_wxcat.Name = "cb_wxcat"
        Me.cb_wxcat.Size = New System.Drawing.Size(121, 21)
        Me.cb_wxcat.TabIndex = 331
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(306, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label5.Size = New System.Drawing.Size(166, 13)
        Me.Label5.TabIndex = 332
        Me.Label5.Text = "Wx-Influenced Category"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Location = New System.Drawing.Point(33, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(226, 55)
        Me.Label6.TabIndex = 333
        Me.Label6.Text = "Select your wx-influenced category to generate and assign these sets to, or choose" & _
            " All Types."
        '
        'lbl_fsmodeinfo
        '
        Me.lbl_fsmodeinfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_fsmodeinfo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_fsmodeinfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_fsmodeinfo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_fsmodeinfo.Location = New System.Drawing.Point(33, 305)
        Me.lbl_fsmodeinfo.Name = "lbl_fsmodeinfo"
        Me.lbl_fsmodeinfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_fsmodeinfo.Size = New System.Drawing.Size(508, 62)
        Me.lbl_fsmodeinfo.TabIndex = 334
        Me.lbl_fsmodeinfo.Text = "FSX Mode is Active:  XG will be used for processing."
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'ExtendedIntegration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(588, 470)
        Me.Controls.Add(Me.lbl_fsmodeinfo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cb_wxcat)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_Cancel)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.lbl_OK)
        Me.Controls.Add(Me.btn_Ok)
        Me.Controls.Add(Me.txt_NumberofSets)
        Me.Controls.Add(Me.Label15)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ExtendedIntegration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Extended Integration"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_NumberofSets As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cancel As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_OK As System.Windows.Forms.Label
    Friend WithEvents btn_Ok As HiFiSimControls.HiFiButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cb_wxcat As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_fsmodeinfo As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class

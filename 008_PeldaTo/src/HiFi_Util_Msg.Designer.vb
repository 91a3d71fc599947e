<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HiFi_Util_Msg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HiFi_Util_Msg))
        Me.lbl_Header = New System.Windows.Forms.Label
        Me.lbl_Message = New System.Windows.Forms.Label
        Me.pic_Icon = New System.Windows.Forms.PictureBox
        Me.pg_bar = New System.Windows.Forms.ProgressBar
        Me.txt_NewName = New System.Windows.Forms.TextBox
        Me.lbl_Cancel = New System.Windows.Forms.Label
        Me.btn_Cancel = New HiFiSimControls.HiFiButton
        Me.lbl_OK = New System.Windows.Forms.Label
        Me.btn_OK = New HiFiSimControls.HiFiButton
        Me.cbo_selection = New System.Windows.Forms.ComboBox
        CType(Me.pic_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Header
        '
        Me.lbl_Header.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Header.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Header.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Header.Location = New System.Drawing.Point(69, 9)
        Me.lbl_Header.Name = "lbl_Header"
        Me.lbl_Header.Size = New System.Drawing.Size(313, 41)
        Me.lbl_Header.TabIndex = 2
        Me.lbl_Header.Text = "ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ"
        Me.lbl_Header.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Message
        '
        Me.lbl_Message.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Message.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Message.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Message.Location = New System.Drawing.Point(139, 62)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(299, 131)
        Me.lbl_Message.TabIndex = 3
        Me.lbl_Message.Text = "Label1"
        '
        'pic_Icon
        '
        Me.pic_Icon.BackColor = System.Drawing.Color.Transparent
        Me.pic_Icon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pic_Icon.InitialImage = CType(resources.GetObject("pic_Icon.InitialImage"), System.Drawing.Image)
        Me.pic_Icon.Location = New System.Drawing.Point(23, 64)
        Me.pic_Icon.Name = "pic_Icon"
        Me.pic_Icon.Size = New System.Drawing.Size(110, 110)
        Me.pic_Icon.TabIndex = 4
        Me.pic_Icon.TabStop = False
        '
        'pg_bar
        '
        Me.pg_bar.Location = New System.Drawing.Point(8, 243)
        Me.pg_bar.Name = "pg_bar"
        Me.pg_bar.Size = New System.Drawing.Size(433, 23)
        Me.pg_bar.TabIndex = 6
        '
        'txt_NewName
        '
        Me.txt_NewName.Location = New System.Drawing.Point(142, 207)
        Me.txt_NewName.Name = "txt_NewName"
        Me.txt_NewName.Size = New System.Drawing.Size(296, 20)
        Me.txt_NewName.TabIndex = 7
        Me.txt_NewName.Visible = False
        '
        'lbl_Cancel
        '
        Me.lbl_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Cancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cancel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Cancel.Location = New System.Drawing.Point(326, 281)
        Me.lbl_Cancel.Name = "lbl_Cancel"
        Me.lbl_Cancel.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Cancel.TabIndex = 186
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
        Me.btn_Cancel.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.ImagePaddingX = 0
        Me.btn_Cancel.ImagePaddingY = 0
        Me.btn_Cancel.Location = New System.Drawing.Point(326, 230)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(48, 48)
        Me.btn_Cancel.SizeToLabel = False
        Me.btn_Cancel.TabIndex = 185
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
        Me.lbl_OK.Location = New System.Drawing.Point(394, 281)
        Me.lbl_OK.Name = "lbl_OK"
        Me.lbl_OK.Size = New System.Drawing.Size(48, 13)
        Me.lbl_OK.TabIndex = 184
        Me.lbl_OK.Text = "OK"
        Me.lbl_OK.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_OK
        '
        Me.btn_OK.BackColor = System.Drawing.Color.Transparent
        Me.btn_OK.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_OK.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_OK.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_OK.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_OK.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_OK.ButtonImageDisabled = CType(resources.GetObject("btn_OK.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonImageDown = CType(resources.GetObject("btn_OK.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonImageNormal = CType(resources.GetObject("btn_OK.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonImageOver = CType(resources.GetObject("btn_OK.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonShadowOffset = 0
        Me.btn_OK.ButtonStyleIsImage = True
        Me.btn_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_OK.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.IconImage = Nothing
        Me.btn_OK.IconPaddingX = 0
        Me.btn_OK.IconPaddingY = 0
        Me.btn_OK.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.ImagePaddingX = 0
        Me.btn_OK.ImagePaddingY = 0
        Me.btn_OK.Location = New System.Drawing.Point(394, 230)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(48, 48)
        Me.btn_OK.SizeToLabel = False
        Me.btn_OK.TabIndex = 183
        Me.btn_OK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_OK.TextColorDefault = System.Drawing.Color.Black
        Me.btn_OK.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_OK.TextColorHover = System.Drawing.Color.White
        Me.btn_OK.TextColorNormal = System.Drawing.Color.Black
        Me.btn_OK.TextPaddingX = 0
        Me.btn_OK.TextPaddingY = 0
        Me.btn_OK.TextShadowOffset = 0
        '
        'cbo_selection
        '
        Me.cbo_selection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_selection.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_selection.ForeColor = System.Drawing.Color.DarkBlue
        Me.cbo_selection.FormattingEnabled = True
        Me.cbo_selection.Location = New System.Drawing.Point(142, 207)
        Me.cbo_selection.Name = "cbo_selection"
        Me.cbo_selection.Size = New System.Drawing.Size(296, 21)
        Me.cbo_selection.TabIndex = 187
        Me.cbo_selection.Visible = False
        '
        'HiFi_Util_Msg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(450, 300)
        Me.Controls.Add(Me.cbo_selection)
        Me.Controls.Add(Me.txt_NewName)
        Me.Controls.Add(Me.pic_Icon)
        Me.Controls.Add(Me.lbl_Message)
        Me.Controls.Add(Me.lbl_Header)
        Me.Controls.Add(Me.pg_bar)
        Me.Controls.Add(Me.lbl_Cancel)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.lbl_OK)
        Me.Controls.Add(Me.btn_OK)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "HiFi_Util_Msg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HiFi Message Box"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.SlateGray
        CType(Me.pic_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Header As System.Windows.Forms.Label
    Friend WithEvents lbl_Message As System.Windows.Forms.Label
    Friend WithEvents pic_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents pg_bar As System.Windows.Forms.ProgressBar
    Friend WithEvents txt_NewName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cancel As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_OK As System.Windows.Forms.Label
    Friend WithEvents btn_OK As HiFiSimControls.HiFiButton
    Friend WithEvents cbo_selection As System.Windows.Forms.ComboBox
End Class

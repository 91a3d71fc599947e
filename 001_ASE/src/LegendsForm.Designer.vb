<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LegendsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LegendsForm))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.lbl_Cancel = New System.Windows.Forms.Label
        Me.btn_Close = New HiFiSimControls.HiFiButton
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(12, 13)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScrollBarsEnabled = False
        Me.WebBrowser1.Size = New System.Drawing.Size(480, 587)
        Me.WebBrowser1.TabIndex = 0
        '
        'lbl_Cancel
        '
        Me.lbl_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Cancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cancel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Cancel.Location = New System.Drawing.Point(227, 654)
        Me.lbl_Cancel.Name = "lbl_Cancel"
        Me.lbl_Cancel.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Cancel.TabIndex = 326
        Me.lbl_Cancel.Text = "Close"
        Me.lbl_Cancel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_Close
        '
        Me.btn_Close.BackColor = System.Drawing.Color.Transparent
        Me.btn_Close.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Close.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Close.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Close.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Close.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Close.ButtonImageDisabled = CType(resources.GetObject("btn_Close.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Close.ButtonImageDown = CType(resources.GetObject("btn_Close.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Close.ButtonImageNormal = CType(resources.GetObject("btn_Close.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Close.ButtonImageOver = CType(resources.GetObject("btn_Close.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Close.ButtonShadowOffset = 0
        Me.btn_Close.ButtonStyleIsImage = True
        Me.btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_Close.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.IconImage = Nothing
        Me.btn_Close.IconPaddingX = 0
        Me.btn_Close.IconPaddingY = 0
        Me.btn_Close.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_48px
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.ImagePaddingX = 0
        Me.btn_Close.ImagePaddingY = 0
        Me.btn_Close.Location = New System.Drawing.Point(227, 606)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(48, 48)
        Me.btn_Close.SizeToLabel = False
        Me.btn_Close.TabIndex = 325
        Me.btn_Close.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Close.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Close.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Close.TextColorHover = System.Drawing.Color.White
        Me.btn_Close.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Close.TextPaddingX = 0
        Me.btn_Close.TextPaddingY = 0
        Me.btn_Close.TextShadowOffset = 0
        '
        'LegendsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(504, 684)
        Me.Controls.Add(Me.lbl_Cancel)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.WebBrowser1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LegendsForm"
        Me.Text = "Map Legends"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents lbl_Cancel As System.Windows.Forms.Label
    Friend WithEvents btn_Close As HiFiSimControls.HiFiButton
End Class

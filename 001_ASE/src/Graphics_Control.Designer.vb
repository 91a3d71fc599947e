<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Graphics_Control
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Graphics_Control))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_screenshot = New HiFiSimControls.HiFiButton()
        Me.btn_capture = New HiFiSimControls.HiFiButton()
        Me.btn_install_capture = New HiFiSimControls.HiFiButton()
        Me.btn_reassign_wxinf = New HiFiSimControls.HiFiButton()
        Me.btn_delete_capture = New HiFiSimControls.HiFiButton()
        Me.chk_autoselect = New System.Windows.Forms.CheckBox()
        Me.btn_Extended = New HiFiSimControls.HiFiButton()
        Me.pic_screenshot = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tv_capture = New System.Windows.Forms.TreeView()
        Me.imgTreeView = New System.Windows.Forms.ImageList(Me.components)
        Me.Label57 = New System.Windows.Forms.Label()
        Me.lbl_Description = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_installed_capture_heading = New System.Windows.Forms.Label()
        Me.lbl_installed_capture = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.pic_screenshot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_screenshot
        '
        Me.btn_screenshot.BackColor = System.Drawing.Color.Transparent
        Me.btn_screenshot.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_screenshot.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_screenshot.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_screenshot.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_screenshot.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_screenshot.ButtonImageDisabled = CType(resources.GetObject("btn_screenshot.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_screenshot.ButtonImageDown = CType(resources.GetObject("btn_screenshot.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_screenshot.ButtonImageNormal = CType(resources.GetObject("btn_screenshot.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_screenshot.ButtonImageOver = CType(resources.GetObject("btn_screenshot.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_screenshot.ButtonShadowOffset = 0
        Me.btn_screenshot.ButtonStyleIsImage = True
        Me.btn_screenshot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_screenshot.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_screenshot.IconImage = Nothing
        Me.btn_screenshot.IconPaddingX = 0
        Me.btn_screenshot.IconPaddingY = 0
        Me.btn_screenshot.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_48x48
        Me.btn_screenshot.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_screenshot.ImagePaddingX = 0
        Me.btn_screenshot.ImagePaddingY = 0
        Me.btn_screenshot.Location = New System.Drawing.Point(838, 443)
        Me.btn_screenshot.Name = "btn_screenshot"
        Me.btn_screenshot.Size = New System.Drawing.Size(48, 48)
        Me.btn_screenshot.SizeToLabel = False
        Me.btn_screenshot.TabIndex = 283
        Me.btn_screenshot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_screenshot.TextColorDefault = System.Drawing.Color.Black
        Me.btn_screenshot.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_screenshot.TextColorHover = System.Drawing.Color.White
        Me.btn_screenshot.TextColorNormal = System.Drawing.Color.Black
        Me.btn_screenshot.TextPaddingX = 0
        Me.btn_screenshot.TextPaddingY = 0
        Me.btn_screenshot.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_screenshot, "Save  image from  clipboard into this snapshot")
        '
        'btn_capture
        '
        Me.btn_capture.BackColor = System.Drawing.Color.Transparent
        Me.btn_capture.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_capture.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_capture.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_capture.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_capture.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_capture.ButtonImageDisabled = CType(resources.GetObject("btn_capture.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_capture.ButtonImageDown = CType(resources.GetObject("btn_capture.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_capture.ButtonImageNormal = CType(resources.GetObject("btn_capture.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_capture.ButtonImageOver = CType(resources.GetObject("btn_capture.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_capture.ButtonShadowOffset = 0
        Me.btn_capture.ButtonStyleIsImage = True
        Me.btn_capture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_capture.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_capture.IconImage = Nothing
        Me.btn_capture.IconPaddingX = 0
        Me.btn_capture.IconPaddingY = 0
        Me.btn_capture.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_48x48
        Me.btn_capture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_capture.ImagePaddingX = 0
        Me.btn_capture.ImagePaddingY = 0
        Me.btn_capture.Location = New System.Drawing.Point(754, 443)
        Me.btn_capture.Name = "btn_capture"
        Me.btn_capture.Size = New System.Drawing.Size(48, 48)
        Me.btn_capture.SizeToLabel = False
        Me.btn_capture.TabIndex = 325
        Me.btn_capture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_capture.TextColorDefault = System.Drawing.Color.Black
        Me.btn_capture.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_capture.TextColorHover = System.Drawing.Color.White
        Me.btn_capture.TextColorNormal = System.Drawing.Color.Black
        Me.btn_capture.TextPaddingX = 0
        Me.btn_capture.TextPaddingY = 0
        Me.btn_capture.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_capture, "Make a new shapshot of current FS graphics")
        '
        'btn_install_capture
        '
        Me.btn_install_capture.BackColor = System.Drawing.Color.Transparent
        Me.btn_install_capture.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_install_capture.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_install_capture.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_install_capture.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_install_capture.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_install_capture.ButtonImageDisabled = CType(resources.GetObject("btn_install_capture.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_install_capture.ButtonImageDown = CType(resources.GetObject("btn_install_capture.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_install_capture.ButtonImageNormal = CType(resources.GetObject("btn_install_capture.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_install_capture.ButtonImageOver = CType(resources.GetObject("btn_install_capture.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_install_capture.ButtonShadowOffset = 0
        Me.btn_install_capture.ButtonStyleIsImage = True
        Me.btn_install_capture.Enabled = False
        Me.btn_install_capture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_install_capture.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_install_capture.IconImage = Nothing
        Me.btn_install_capture.IconPaddingX = 0
        Me.btn_install_capture.IconPaddingY = 0
        Me.btn_install_capture.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_48x48
        Me.btn_install_capture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_install_capture.ImagePaddingX = 0
        Me.btn_install_capture.ImagePaddingY = 0
        Me.btn_install_capture.Location = New System.Drawing.Point(668, 443)
        Me.btn_install_capture.Name = "btn_install_capture"
        Me.btn_install_capture.Size = New System.Drawing.Size(48, 48)
        Me.btn_install_capture.SizeToLabel = False
        Me.btn_install_capture.TabIndex = 328
        Me.btn_install_capture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_install_capture.TextColorDefault = System.Drawing.Color.Black
        Me.btn_install_capture.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_install_capture.TextColorHover = System.Drawing.Color.White
        Me.btn_install_capture.TextColorNormal = System.Drawing.Color.Black
        Me.btn_install_capture.TextPaddingX = 0
        Me.btn_install_capture.TextPaddingY = 0
        Me.btn_install_capture.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_install_capture, "Click to install selected snapshot")
        '
        'btn_reassign_wxinf
        '
        Me.btn_reassign_wxinf.BackColor = System.Drawing.Color.Transparent
        Me.btn_reassign_wxinf.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_reassign_wxinf.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_reassign_wxinf.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_reassign_wxinf.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_reassign_wxinf.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_reassign_wxinf.ButtonImageDisabled = CType(resources.GetObject("btn_reassign_wxinf.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_reassign_wxinf.ButtonImageDown = CType(resources.GetObject("btn_reassign_wxinf.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_reassign_wxinf.ButtonImageNormal = CType(resources.GetObject("btn_reassign_wxinf.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_reassign_wxinf.ButtonImageOver = CType(resources.GetObject("btn_reassign_wxinf.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_reassign_wxinf.ButtonShadowOffset = 0
        Me.btn_reassign_wxinf.ButtonStyleIsImage = True
        Me.btn_reassign_wxinf.Enabled = False
        Me.btn_reassign_wxinf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_reassign_wxinf.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_reassign_wxinf.IconImage = Nothing
        Me.btn_reassign_wxinf.IconPaddingX = 0
        Me.btn_reassign_wxinf.IconPaddingY = 0
        Me.btn_reassign_wxinf.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_48x48
        Me.btn_reassign_wxinf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_reassign_wxinf.ImagePaddingX = 0
        Me.btn_reassign_wxinf.ImagePaddingY = 0
        Me.btn_reassign_wxinf.Location = New System.Drawing.Point(491, 443)
        Me.btn_reassign_wxinf.Name = "btn_reassign_wxinf"
        Me.btn_reassign_wxinf.Size = New System.Drawing.Size(48, 48)
        Me.btn_reassign_wxinf.SizeToLabel = False
        Me.btn_reassign_wxinf.TabIndex = 331
        Me.btn_reassign_wxinf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_reassign_wxinf.TextColorDefault = System.Drawing.Color.Black
        Me.btn_reassign_wxinf.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_reassign_wxinf.TextColorHover = System.Drawing.Color.White
        Me.btn_reassign_wxinf.TextColorNormal = System.Drawing.Color.Black
        Me.btn_reassign_wxinf.TextPaddingX = 0
        Me.btn_reassign_wxinf.TextPaddingY = 0
        Me.btn_reassign_wxinf.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_reassign_wxinf, "Click to reassign Wx Influence")
        '
        'btn_delete_capture
        '
        Me.btn_delete_capture.BackColor = System.Drawing.Color.Transparent
        Me.btn_delete_capture.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete_capture.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_delete_capture.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_delete_capture.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete_capture.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_delete_capture.ButtonImageDisabled = CType(resources.GetObject("btn_delete_capture.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_delete_capture.ButtonImageDown = CType(resources.GetObject("btn_delete_capture.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_delete_capture.ButtonImageNormal = CType(resources.GetObject("btn_delete_capture.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_delete_capture.ButtonImageOver = CType(resources.GetObject("btn_delete_capture.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_delete_capture.ButtonShadowOffset = 0
        Me.btn_delete_capture.ButtonStyleIsImage = True
        Me.btn_delete_capture.Enabled = False
        Me.btn_delete_capture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_delete_capture.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete_capture.IconImage = Nothing
        Me.btn_delete_capture.IconPaddingX = 0
        Me.btn_delete_capture.IconPaddingY = 0
        Me.btn_delete_capture.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_48x48
        Me.btn_delete_capture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete_capture.ImagePaddingX = 0
        Me.btn_delete_capture.ImagePaddingY = 0
        Me.btn_delete_capture.Location = New System.Drawing.Point(579, 443)
        Me.btn_delete_capture.Name = "btn_delete_capture"
        Me.btn_delete_capture.Size = New System.Drawing.Size(48, 48)
        Me.btn_delete_capture.SizeToLabel = False
        Me.btn_delete_capture.TabIndex = 340
        Me.btn_delete_capture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_delete_capture.TextColorDefault = System.Drawing.Color.Black
        Me.btn_delete_capture.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_delete_capture.TextColorHover = System.Drawing.Color.White
        Me.btn_delete_capture.TextColorNormal = System.Drawing.Color.Black
        Me.btn_delete_capture.TextPaddingX = 0
        Me.btn_delete_capture.TextPaddingY = 0
        Me.btn_delete_capture.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_delete_capture, "Click to delete selected snapshot")
        '
        'chk_autoselect
        '
        Me.chk_autoselect.AutoSize = True
        Me.chk_autoselect.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_autoselect.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_autoselect.Location = New System.Drawing.Point(6, 385)
        Me.chk_autoselect.Name = "chk_autoselect"
        Me.chk_autoselect.Size = New System.Drawing.Size(259, 17)
        Me.chk_autoselect.TabIndex = 333
        Me.chk_autoselect.Text = "Enable selected snapshot for Auto Select"
        Me.ToolTip1.SetToolTip(Me.chk_autoselect, "When checked, the selected capture item will be used in wx-influenced automatic s" & _
        "elections.  If unchecked, it will not be considered.")
        Me.chk_autoselect.UseVisualStyleBackColor = True
        '
        'btn_Extended
        '
        Me.btn_Extended.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.btn_Extended.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Extended.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Extended.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Extended.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Extended.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Extended.ButtonImageDisabled = CType(resources.GetObject("btn_Extended.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Extended.ButtonImageDown = CType(resources.GetObject("btn_Extended.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Extended.ButtonImageNormal = CType(resources.GetObject("btn_Extended.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Extended.ButtonImageOver = CType(resources.GetObject("btn_Extended.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Extended.ButtonShadowOffset = 0
        Me.btn_Extended.ButtonStyleIsImage = True
        Me.btn_Extended.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Extended.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Extended.IconImage = Nothing
        Me.btn_Extended.IconPaddingX = 0
        Me.btn_Extended.IconPaddingY = 0
        Me.btn_Extended.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_48x48
        Me.btn_Extended.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Extended.ImagePaddingX = 0
        Me.btn_Extended.ImagePaddingY = 0
        Me.btn_Extended.Location = New System.Drawing.Point(401, 443)
        Me.btn_Extended.Name = "btn_Extended"
        Me.btn_Extended.Size = New System.Drawing.Size(48, 48)
        Me.btn_Extended.SizeToLabel = False
        Me.btn_Extended.TabIndex = 343
        Me.btn_Extended.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Extended.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Extended.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Extended.TextColorHover = System.Drawing.Color.White
        Me.btn_Extended.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Extended.TextPaddingX = 0
        Me.btn_Extended.TextPaddingY = 0
        Me.btn_Extended.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_Extended, "Click for extented integration features with graphic add-ons")
        '
        'pic_screenshot
        '
        Me.pic_screenshot.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.pic_screenshot.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pic_screenshot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_screenshot.Location = New System.Drawing.Point(300, 10)
        Me.pic_screenshot.Name = "pic_screenshot"
        Me.pic_screenshot.Size = New System.Drawing.Size(602, 402)
        Me.pic_screenshot.TabIndex = 0
        Me.pic_screenshot.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label12.Location = New System.Drawing.Point(818, 493)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 13)
        Me.Label12.TabIndex = 324
        Me.Label12.Text = "Save Screenshot"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(738, 493)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 27)
        Me.Label1.TabIndex = 326
        Me.Label1.Text = "Take New Snapshot" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tv_capture
        '
        Me.tv_capture.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.tv_capture.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tv_capture.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tv_capture.ImageIndex = 0
        Me.tv_capture.ImageList = Me.imgTreeView
        Me.tv_capture.LineColor = System.Drawing.Color.WhiteSmoke
        Me.tv_capture.Location = New System.Drawing.Point(3, 10)
        Me.tv_capture.Name = "tv_capture"
        Me.tv_capture.SelectedImageIndex = 0
        Me.tv_capture.Size = New System.Drawing.Size(291, 369)
        Me.tv_capture.TabIndex = 327
        '
        'imgTreeView
        '
        Me.imgTreeView.ImageStream = CType(resources.GetObject("imgTreeView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        ' Blank art: the nine tree icons are not in the .resx.
        If Me.imgTreeView.Images.Count = 0 Then Me.imgTreeView.Images.AddStrip(New System.Drawing.Bitmap(16 * 9, 16))
        Me.imgTreeView.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTreeView.Images.SetKeyName(0, "folder")
        Me.imgTreeView.Images.SetKeyName(1, "cloud")
        Me.imgTreeView.Images.SetKeyName(2, "Sun.ico")
        Me.imgTreeView.Images.SetKeyName(3, "Thundershower.ico")
        Me.imgTreeView.Images.SetKeyName(4, "Brume Day.ico")
        Me.imgTreeView.Images.SetKeyName(5, "Rain.ico")
        Me.imgTreeView.Images.SetKeyName(6, "Snow.ico")
        Me.imgTreeView.Images.SetKeyName(7, "Overcast.ico")
        Me.imgTreeView.Images.SetKeyName(8, "plane.ico")
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label57.Location = New System.Drawing.Point(652, 493)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(80, 13)
        Me.Label57.TabIndex = 329
        Me.Label57.Text = "Install Selected"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_Description
        '
        Me.lbl_Description.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lbl_Description.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Description.ForeColor = System.Drawing.Color.White
        Me.lbl_Description.Location = New System.Drawing.Point(3, 415)
        Me.lbl_Description.Name = "lbl_Description"
        Me.lbl_Description.Size = New System.Drawing.Size(377, 93)
        Me.lbl_Description.TabIndex = 330
        Me.lbl_Description.Text = "Label2"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(475, 493)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 332
        Me.Label2.Text = "Reassign Wx Inf"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_installed_capture_heading
        '
        Me.lbl_installed_capture_heading.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lbl_installed_capture_heading.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_installed_capture_heading.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_installed_capture_heading.Location = New System.Drawing.Point(3, 520)
        Me.lbl_installed_capture_heading.Name = "lbl_installed_capture_heading"
        Me.lbl_installed_capture_heading.Size = New System.Drawing.Size(167, 13)
        Me.lbl_installed_capture_heading.TabIndex = 338
        Me.lbl_installed_capture_heading.Text = "Current Installed  Snapshot:"
        Me.lbl_installed_capture_heading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_installed_capture
        '
        Me.lbl_installed_capture.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lbl_installed_capture.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_installed_capture.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_installed_capture.Location = New System.Drawing.Point(176, 520)
        Me.lbl_installed_capture.Name = "lbl_installed_capture"
        Me.lbl_installed_capture.Size = New System.Drawing.Size(703, 13)
        Me.lbl_installed_capture.TabIndex = 339
        Me.lbl_installed_capture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(563, 493)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 341
        Me.Label3.Text = "Delete Selected"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(390, 376)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(428, 34)
        Me.Label4.TabIndex = 342
        Me.Label4.Text = "Important Notice:  Graphics Snapshots contain copyrighted content provided from y" & _
    "our graphics packages and/or FS itself.  They cannot be shared!"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(386, 493)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 27)
        Me.Label5.TabIndex = 344
        Me.Label5.Text = "Extended Integration"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Graphics_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btn_Extended)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btn_delete_capture)
        Me.Controls.Add(Me.lbl_installed_capture)
        Me.Controls.Add(Me.lbl_installed_capture_heading)
        Me.Controls.Add(Me.chk_autoselect)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_reassign_wxinf)
        Me.Controls.Add(Me.lbl_Description)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.btn_install_capture)
        Me.Controls.Add(Me.tv_capture)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_capture)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btn_screenshot)
        Me.Controls.Add(Me.pic_screenshot)
        Me.DoubleBuffered = True
        Me.Name = "Graphics_Control"
        Me.Size = New System.Drawing.Size(912, 541)
        CType(Me.pic_screenshot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pic_screenshot As System.Windows.Forms.PictureBox
    Friend WithEvents btn_screenshot As HiFiSimControls.HiFiButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_capture As HiFiSimControls.HiFiButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tv_capture As System.Windows.Forms.TreeView
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents btn_install_capture As HiFiSimControls.HiFiButton
    Friend WithEvents imgTreeView As System.Windows.Forms.ImageList
    Friend WithEvents lbl_Description As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_reassign_wxinf As HiFiSimControls.HiFiButton
    Friend WithEvents chk_autoselect As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_installed_capture_heading As System.Windows.Forms.Label
    Friend WithEvents lbl_installed_capture As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_delete_capture As HiFiSimControls.HiFiButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_Extended As HiFiSimControls.HiFiButton
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class

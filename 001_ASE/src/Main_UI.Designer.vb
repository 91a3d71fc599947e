<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main_UI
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main_UI))
        Me.Label2 = New System.Windows.Forms.Label
        Me.btn_options = New HiFiSimControls.HiFiButton
        Me.btn_minimise = New HiFiSimControls.HiFiButton
        Me.btn_exit = New HiFiSimControls.HiFiButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.btn_help = New HiFiSimControls.HiFiButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.btn_fsx_start = New HiFiSimControls.HiFiButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.btn_quick_start = New HiFiSimControls.HiFiButton
        Me.lbl_build = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_briefing = New HiFiSimControls.HiFiButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.btn_map = New HiFiSimControls.HiFiButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.btn_report = New HiFiSimControls.HiFiButton
        Me.lbl_debug = New System.Windows.Forms.Label
        Me.btn_Send_To_Tooltray = New HiFiSimControls.HiFiButton
        Me.ASANotify = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifyMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitXHangerToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.ResetScreenLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label6 = New System.Windows.Forms.Label
        Me.btn_wx_config = New HiFiSimControls.HiFiButton
        Me.btn_save = New HiFiSimControls.HiFiButton
        Me.btn_download = New HiFiSimControls.HiFiButton
        Me.btn_refresh = New HiFiSimControls.HiFiButton
        Me.btn_open = New HiFiSimControls.HiFiButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.btn_wx_finder = New HiFiSimControls.HiFiButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label_Date = New System.Windows.Forms.Label
        Me.Label_Time = New System.Windows.Forms.Label
        Me.lbl_download_prog = New System.Windows.Forms.Label
        Me.lbl_depict_prog = New System.Windows.Forms.Label
        Me.lbl_synth_prog = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.btn_Sigmet = New HiFiSimControls.HiFiButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.btn_Graphics_Capture = New HiFiSimControls.HiFiButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.opt_SyncSimTime = New System.Windows.Forms.CheckBox
        Me.opt_SyncReal = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.lbl_FSMode = New System.Windows.Forms.Label
        Me.NotifyMenu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Location = New System.Drawing.Point(539, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 123
        Me.Label2.Text = "Options"
        '
        'btn_options
        '
        Me.btn_options.BackColor = System.Drawing.Color.Transparent
        Me.btn_options.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_options.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_options.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_options.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_options.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_options.ButtonImageDisabled = CType(resources.GetObject("btn_options.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_options.ButtonImageDown = CType(resources.GetObject("btn_options.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_options.ButtonImageNormal = CType(resources.GetObject("btn_options.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_options.ButtonImageOver = CType(resources.GetObject("btn_options.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_options.ButtonShadowOffset = 0
        Me.btn_options.ButtonStyleIsImage = True
        Me.btn_options.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_options.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_options.IconImage = Nothing
        Me.btn_options.IconPaddingX = 0
        Me.btn_options.IconPaddingY = 0
        Me.btn_options.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_options.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_options.ImagePaddingX = 0
        Me.btn_options.ImagePaddingY = 0
        Me.btn_options.Location = New System.Drawing.Point(540, 81)
        Me.btn_options.Name = "btn_options"
        Me.btn_options.Size = New System.Drawing.Size(48, 48)
        Me.btn_options.SizeToLabel = False
        Me.btn_options.TabIndex = 122
        Me.btn_options.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_options.TextColorDefault = System.Drawing.Color.Black
        Me.btn_options.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_options.TextColorHover = System.Drawing.Color.White
        Me.btn_options.TextColorNormal = System.Drawing.Color.Black
        Me.btn_options.TextPaddingX = 0
        Me.btn_options.TextPaddingY = 0
        Me.btn_options.TextShadowOffset = 0
        '
        'btn_minimise
        '
        Me.btn_minimise.BackColor = System.Drawing.Color.Transparent
        Me.btn_minimise.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_minimise.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_minimise.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_minimise.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_minimise.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_minimise.ButtonImageDisabled = CType(resources.GetObject("btn_minimise.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonImageDown = CType(resources.GetObject("btn_minimise.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonImageNormal = CType(resources.GetObject("btn_minimise.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonImageOver = CType(resources.GetObject("btn_minimise.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonShadowOffset = 0
        Me.btn_minimise.ButtonStyleIsImage = True
        Me.btn_minimise.Font = New System.Drawing.Font("Arial Black", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_minimise.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_minimise.IconImage = Nothing
        Me.btn_minimise.IconPaddingX = 0
        Me.btn_minimise.IconPaddingY = 0
        Me.btn_minimise.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_minimise.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_minimise.ImagePaddingX = 0
        Me.btn_minimise.ImagePaddingY = 0
        Me.btn_minimise.Location = New System.Drawing.Point(885, 21)
        Me.btn_minimise.Name = "btn_minimise"
        Me.btn_minimise.Size = New System.Drawing.Size(38, 38)
        Me.btn_minimise.SizeToLabel = False
        Me.btn_minimise.TabIndex = 129
        Me.btn_minimise.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_minimise.TextColorDefault = System.Drawing.Color.Gold
        Me.btn_minimise.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_minimise.TextColorHover = System.Drawing.Color.Yellow
        Me.btn_minimise.TextColorNormal = System.Drawing.Color.Gold
        Me.btn_minimise.TextPaddingX = 0
        Me.btn_minimise.TextPaddingY = -6
        Me.btn_minimise.TextShadowOffset = 0
        '
        'btn_exit
        '
        Me.btn_exit.BackColor = System.Drawing.Color.Transparent
        Me.btn_exit.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_exit.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_exit.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_exit.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_exit.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_exit.ButtonImageDisabled = CType(resources.GetObject("btn_exit.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonImageDown = CType(resources.GetObject("btn_exit.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonImageNormal = CType(resources.GetObject("btn_exit.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonImageOver = CType(resources.GetObject("btn_exit.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonShadowOffset = 0
        Me.btn_exit.ButtonStyleIsImage = True
        Me.btn_exit.Font = New System.Drawing.Font("Arial Black", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_exit.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_exit.IconImage = Nothing
        Me.btn_exit.IconPaddingX = 0
        Me.btn_exit.IconPaddingY = 0
        Me.btn_exit.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_exit.ImagePaddingX = 0
        Me.btn_exit.ImagePaddingY = 0
        Me.btn_exit.Location = New System.Drawing.Point(923, 21)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(38, 38)
        Me.btn_exit.SizeToLabel = False
        Me.btn_exit.TabIndex = 128
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_exit.TextColorDefault = System.Drawing.Color.DarkRed
        Me.btn_exit.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_exit.TextColorHover = System.Drawing.Color.Red
        Me.btn_exit.TextColorNormal = System.Drawing.Color.DarkRed
        Me.btn_exit.TextPaddingX = 0
        Me.btn_exit.TextPaddingY = 0
        Me.btn_exit.TextShadowOffset = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DimGray
        Me.Label4.Location = New System.Drawing.Point(850, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 163
        Me.Label4.Text = "Help"
        '
        'btn_help
        '
        Me.btn_help.BackColor = System.Drawing.Color.Transparent
        Me.btn_help.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_help.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_help.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_help.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_help.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_help.ButtonImageDisabled = CType(resources.GetObject("btn_help.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_help.ButtonImageDown = CType(resources.GetObject("btn_help.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_help.ButtonImageNormal = CType(resources.GetObject("btn_help.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_help.ButtonImageOver = CType(resources.GetObject("btn_help.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_help.ButtonShadowOffset = 0
        Me.btn_help.ButtonStyleIsImage = True
        Me.btn_help.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_help.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_help.IconImage = Nothing
        Me.btn_help.IconPaddingX = 0
        Me.btn_help.IconPaddingY = 0
        Me.btn_help.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_help.ImagePaddingX = 0
        Me.btn_help.ImagePaddingY = 0
        Me.btn_help.Location = New System.Drawing.Point(842, 81)
        Me.btn_help.Name = "btn_help"
        Me.btn_help.Size = New System.Drawing.Size(48, 48)
        Me.btn_help.SizeToLabel = False
        Me.btn_help.TabIndex = 162
        Me.btn_help.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_help.TextColorDefault = System.Drawing.Color.Black
        Me.btn_help.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_help.TextColorHover = System.Drawing.Color.White
        Me.btn_help.TextColorNormal = System.Drawing.Color.Black
        Me.btn_help.TextPaddingX = 0
        Me.btn_help.TextPaddingY = 0
        Me.btn_help.TextShadowOffset = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(900, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 165
        Me.Label5.Text = "Start FS"
        '
        'btn_fsx_start
        '
        Me.btn_fsx_start.BackColor = System.Drawing.Color.Transparent
        Me.btn_fsx_start.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_fsx_start.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_fsx_start.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_fsx_start.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_fsx_start.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_fsx_start.ButtonImageDisabled = CType(resources.GetObject("btn_fsx_start.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_fsx_start.ButtonImageDown = CType(resources.GetObject("btn_fsx_start.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_fsx_start.ButtonImageNormal = CType(resources.GetObject("btn_fsx_start.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_fsx_start.ButtonImageOver = CType(resources.GetObject("btn_fsx_start.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_fsx_start.ButtonShadowOffset = 0
        Me.btn_fsx_start.ButtonStyleIsImage = True
        Me.btn_fsx_start.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_fsx_start.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_fsx_start.IconImage = Nothing
        Me.btn_fsx_start.IconPaddingX = 0
        Me.btn_fsx_start.IconPaddingY = 0
        Me.btn_fsx_start.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_fsx_start.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_fsx_start.ImagePaddingX = 0
        Me.btn_fsx_start.ImagePaddingY = 0
        Me.btn_fsx_start.Location = New System.Drawing.Point(902, 81)
        Me.btn_fsx_start.Name = "btn_fsx_start"
        Me.btn_fsx_start.Size = New System.Drawing.Size(48, 48)
        Me.btn_fsx_start.SizeToLabel = False
        Me.btn_fsx_start.TabIndex = 164
        Me.btn_fsx_start.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_fsx_start.TextColorDefault = System.Drawing.Color.Black
        Me.btn_fsx_start.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_fsx_start.TextColorHover = System.Drawing.Color.White
        Me.btn_fsx_start.TextColorNormal = System.Drawing.Color.Black
        Me.btn_fsx_start.TextPaddingX = 0
        Me.btn_fsx_start.TextPaddingY = 0
        Me.btn_fsx_start.TextShadowOffset = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DimGray
        Me.Label7.Location = New System.Drawing.Point(54, 130)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 169
        Me.Label7.Text = "Main"
        '
        'btn_quick_start
        '
        Me.btn_quick_start.BackColor = System.Drawing.Color.Transparent
        Me.btn_quick_start.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_quick_start.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_quick_start.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_quick_start.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_quick_start.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_quick_start.ButtonImageDisabled = CType(resources.GetObject("btn_quick_start.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_quick_start.ButtonImageDown = CType(resources.GetObject("btn_quick_start.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_quick_start.ButtonImageNormal = CType(resources.GetObject("btn_quick_start.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_quick_start.ButtonImageOver = CType(resources.GetObject("btn_quick_start.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_quick_start.ButtonShadowOffset = 0
        Me.btn_quick_start.ButtonStyleIsImage = True
        Me.btn_quick_start.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_quick_start.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_quick_start.IconImage = Nothing
        Me.btn_quick_start.IconPaddingX = 0
        Me.btn_quick_start.IconPaddingY = 0
        Me.btn_quick_start.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_quick_start.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_quick_start.ImagePaddingX = 0
        Me.btn_quick_start.ImagePaddingY = 0
        Me.btn_quick_start.Location = New System.Drawing.Point(47, 81)
        Me.btn_quick_start.Name = "btn_quick_start"
        Me.btn_quick_start.Size = New System.Drawing.Size(48, 48)
        Me.btn_quick_start.SizeToLabel = False
        Me.btn_quick_start.TabIndex = 168
        Me.btn_quick_start.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_quick_start.TextColorDefault = System.Drawing.Color.Black
        Me.btn_quick_start.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_quick_start.TextColorHover = System.Drawing.Color.White
        Me.btn_quick_start.TextColorNormal = System.Drawing.Color.Black
        Me.btn_quick_start.TextPaddingX = 0
        Me.btn_quick_start.TextPaddingY = 0
        Me.btn_quick_start.TextShadowOffset = 0
        '
        'lbl_build
        '
        Me.lbl_build.BackColor = System.Drawing.Color.Transparent
        Me.lbl_build.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_build.ForeColor = System.Drawing.Color.Silver
        Me.lbl_build.Location = New System.Drawing.Point(45, 729)
        Me.lbl_build.Name = "lbl_build"
        Me.lbl_build.Size = New System.Drawing.Size(167, 16)
        Me.lbl_build.TabIndex = 172
        Me.lbl_build.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(288, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 242
        Me.Label1.Text = "Briefing"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_briefing
        '
        Me.btn_briefing.BackColor = System.Drawing.Color.Transparent
        Me.btn_briefing.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_briefing.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_briefing.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_briefing.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_briefing.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_briefing.ButtonImageDisabled = CType(resources.GetObject("btn_briefing.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_briefing.ButtonImageDown = CType(resources.GetObject("btn_briefing.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_briefing.ButtonImageNormal = CType(resources.GetObject("btn_briefing.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_briefing.ButtonImageOver = CType(resources.GetObject("btn_briefing.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_briefing.ButtonShadowOffset = 0
        Me.btn_briefing.ButtonStyleIsImage = True
        Me.btn_briefing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_briefing.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_briefing.IconImage = Nothing
        Me.btn_briefing.IconPaddingX = 0
        Me.btn_briefing.IconPaddingY = 0
        Me.btn_briefing.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_briefing.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_briefing.ImagePaddingX = 0
        Me.btn_briefing.ImagePaddingY = 0
        Me.btn_briefing.Location = New System.Drawing.Point(289, 81)
        Me.btn_briefing.Name = "btn_briefing"
        Me.btn_briefing.Size = New System.Drawing.Size(48, 48)
        Me.btn_briefing.SizeToLabel = False
        Me.btn_briefing.TabIndex = 241
        Me.btn_briefing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_briefing.TextColorDefault = System.Drawing.Color.Black
        Me.btn_briefing.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_briefing.TextColorHover = System.Drawing.Color.White
        Me.btn_briefing.TextColorNormal = System.Drawing.Color.Black
        Me.btn_briefing.TextPaddingX = 0
        Me.btn_briefing.TextPaddingY = 0
        Me.btn_briefing.TextShadowOffset = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(237, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 244
        Me.Label3.Text = "Map"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_map
        '
        Me.btn_map.BackColor = System.Drawing.Color.Transparent
        Me.btn_map.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_map.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_map.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_map.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_map.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_map.ButtonImageDisabled = CType(resources.GetObject("btn_map.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_map.ButtonImageDown = CType(resources.GetObject("btn_map.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_map.ButtonImageNormal = CType(resources.GetObject("btn_map.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_map.ButtonImageOver = CType(resources.GetObject("btn_map.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_map.ButtonShadowOffset = 0
        Me.btn_map.ButtonStyleIsImage = True
        Me.btn_map.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_map.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_map.IconImage = Nothing
        Me.btn_map.IconPaddingX = 0
        Me.btn_map.IconPaddingY = 0
        Me.btn_map.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_map.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_map.ImagePaddingX = 0
        Me.btn_map.ImagePaddingY = 0
        Me.btn_map.Location = New System.Drawing.Point(228, 81)
        Me.btn_map.Name = "btn_map"
        Me.btn_map.Size = New System.Drawing.Size(48, 48)
        Me.btn_map.SizeToLabel = False
        Me.btn_map.TabIndex = 243
        Me.btn_map.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_map.TextColorDefault = System.Drawing.Color.Black
        Me.btn_map.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_map.TextColorHover = System.Drawing.Color.White
        Me.btn_map.TextColorNormal = System.Drawing.Color.Black
        Me.btn_map.TextPaddingX = 0
        Me.btn_map.TextPaddingY = 0
        Me.btn_map.TextShadowOffset = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DimGray
        Me.Label9.Location = New System.Drawing.Point(107, 130)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 250
        Me.Label9.Text = "Report"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_report
        '
        Me.btn_report.BackColor = System.Drawing.Color.Transparent
        Me.btn_report.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_report.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_report.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_report.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_report.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_report.ButtonImageDisabled = CType(resources.GetObject("btn_report.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_report.ButtonImageDown = CType(resources.GetObject("btn_report.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_report.ButtonImageNormal = CType(resources.GetObject("btn_report.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_report.ButtonImageOver = CType(resources.GetObject("btn_report.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_report.ButtonShadowOffset = 0
        Me.btn_report.ButtonStyleIsImage = True
        Me.btn_report.Enabled = False
        Me.btn_report.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_report.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_report.IconImage = Nothing
        Me.btn_report.IconPaddingX = 0
        Me.btn_report.IconPaddingY = 0
        Me.btn_report.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_report.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_report.ImagePaddingX = 0
        Me.btn_report.ImagePaddingY = 0
        Me.btn_report.Location = New System.Drawing.Point(106, 81)
        Me.btn_report.Name = "btn_report"
        Me.btn_report.Size = New System.Drawing.Size(48, 48)
        Me.btn_report.SizeToLabel = False
        Me.btn_report.TabIndex = 249
        Me.btn_report.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_report.TextColorDefault = System.Drawing.Color.Black
        Me.btn_report.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_report.TextColorHover = System.Drawing.Color.White
        Me.btn_report.TextColorNormal = System.Drawing.Color.Black
        Me.btn_report.TextPaddingX = 0
        Me.btn_report.TextPaddingY = 0
        Me.btn_report.TextShadowOffset = 0
        '
        'lbl_debug
        '
        Me.lbl_debug.BackColor = System.Drawing.Color.Transparent
        Me.lbl_debug.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_debug.ForeColor = System.Drawing.Color.Silver
        Me.lbl_debug.Location = New System.Drawing.Point(225, 729)
        Me.lbl_debug.Name = "lbl_debug"
        Me.lbl_debug.Size = New System.Drawing.Size(501, 16)
        Me.lbl_debug.TabIndex = 255
        '
        'btn_Send_To_Tooltray
        '
        Me.btn_Send_To_Tooltray.BackColor = System.Drawing.Color.Transparent
        Me.btn_Send_To_Tooltray.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Send_To_Tooltray.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_Send_To_Tooltray.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Send_To_Tooltray.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Send_To_Tooltray.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Send_To_Tooltray.ButtonImageDisabled = CType(resources.GetObject("btn_Send_To_Tooltray.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Send_To_Tooltray.ButtonImageDown = CType(resources.GetObject("btn_Send_To_Tooltray.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Send_To_Tooltray.ButtonImageNormal = CType(resources.GetObject("btn_Send_To_Tooltray.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Send_To_Tooltray.ButtonImageOver = CType(resources.GetObject("btn_Send_To_Tooltray.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Send_To_Tooltray.ButtonShadowOffset = 0
        Me.btn_Send_To_Tooltray.ButtonStyleIsImage = True
        Me.btn_Send_To_Tooltray.Font = New System.Drawing.Font("Arial Black", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Send_To_Tooltray.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Send_To_Tooltray.IconImage = Nothing
        Me.btn_Send_To_Tooltray.IconPaddingX = 0
        Me.btn_Send_To_Tooltray.IconPaddingY = 0
        Me.btn_Send_To_Tooltray.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_Send_To_Tooltray.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Send_To_Tooltray.ImagePaddingX = 0
        Me.btn_Send_To_Tooltray.ImagePaddingY = 0
        Me.btn_Send_To_Tooltray.Location = New System.Drawing.Point(847, 21)
        Me.btn_Send_To_Tooltray.Name = "btn_Send_To_Tooltray"
        Me.btn_Send_To_Tooltray.Size = New System.Drawing.Size(38, 38)
        Me.btn_Send_To_Tooltray.SizeToLabel = False
        Me.btn_Send_To_Tooltray.TabIndex = 256
        Me.btn_Send_To_Tooltray.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Send_To_Tooltray.TextColorDefault = System.Drawing.Color.Gold
        Me.btn_Send_To_Tooltray.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_Send_To_Tooltray.TextColorHover = System.Drawing.Color.Yellow
        Me.btn_Send_To_Tooltray.TextColorNormal = System.Drawing.Color.Gold
        Me.btn_Send_To_Tooltray.TextPaddingX = 0
        Me.btn_Send_To_Tooltray.TextPaddingY = -6
        Me.btn_Send_To_Tooltray.TextShadowOffset = 0
        '
        'ASANotify
        '
        Me.ASANotify.ContextMenuStrip = Me.NotifyMenu
        Me.ASANotify.Icon = CType(resources.GetObject("ASANotify.Icon"), System.Drawing.Icon)
        Me.ASANotify.Text = "Active Sky Evolution"
        '
        'NotifyMenu
        '
        Me.NotifyMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ExitXHangerToolStripMenuItem, Me.ResetScreenLocationToolStripMenuItem, Me.CloseToolStripMenuItem})
        Me.NotifyMenu.Name = "NotifyMenu"
        Me.NotifyMenu.Size = New System.Drawing.Size(190, 98)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.OpenToolStripMenuItem.Text = "Open ASE"
        '
        'ExitXHangerToolStripMenuItem
        '
        Me.ExitXHangerToolStripMenuItem.Name = "ExitXHangerToolStripMenuItem"
        Me.ExitXHangerToolStripMenuItem.Size = New System.Drawing.Size(186, 6)
        '
        'ResetScreenLocationToolStripMenuItem
        '
        Me.ResetScreenLocationToolStripMenuItem.Name = "ResetScreenLocationToolStripMenuItem"
        Me.ResetScreenLocationToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ResetScreenLocationToolStripMenuItem.Text = "Reset Screen Location"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.CloseToolStripMenuItem.Text = "Close ASE"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DimGray
        Me.Label6.Location = New System.Drawing.Point(343, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 258
        Me.Label6.Text = "Wx Config"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_wx_config
        '
        Me.btn_wx_config.BackColor = System.Drawing.Color.Transparent
        Me.btn_wx_config.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wx_config.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_wx_config.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_wx_config.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wx_config.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_wx_config.ButtonImageDisabled = CType(resources.GetObject("btn_wx_config.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_wx_config.ButtonImageDown = CType(resources.GetObject("btn_wx_config.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_wx_config.ButtonImageNormal = CType(resources.GetObject("btn_wx_config.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_wx_config.ButtonImageOver = CType(resources.GetObject("btn_wx_config.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_wx_config.ButtonShadowOffset = 0
        Me.btn_wx_config.ButtonStyleIsImage = True
        Me.btn_wx_config.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_wx_config.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wx_config.IconImage = Nothing
        Me.btn_wx_config.IconPaddingX = 0
        Me.btn_wx_config.IconPaddingY = 0
        Me.btn_wx_config.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_wx_config.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wx_config.ImagePaddingX = 0
        Me.btn_wx_config.ImagePaddingY = 0
        Me.btn_wx_config.Location = New System.Drawing.Point(350, 81)
        Me.btn_wx_config.Name = "btn_wx_config"
        Me.btn_wx_config.Size = New System.Drawing.Size(48, 48)
        Me.btn_wx_config.SizeToLabel = False
        Me.btn_wx_config.TabIndex = 257
        Me.btn_wx_config.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_wx_config.TextColorDefault = System.Drawing.Color.Black
        Me.btn_wx_config.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_wx_config.TextColorHover = System.Drawing.Color.White
        Me.btn_wx_config.TextColorNormal = System.Drawing.Color.Black
        Me.btn_wx_config.TextPaddingX = 0
        Me.btn_wx_config.TextPaddingY = 0
        Me.btn_wx_config.TextShadowOffset = 0
        '
        'btn_save
        '
        Me.btn_save.BackColor = System.Drawing.Color.Transparent
        Me.btn_save.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_save.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_save.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_save.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_save.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_save.ButtonImageDisabled = CType(resources.GetObject("btn_save.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_save.ButtonImageDown = CType(resources.GetObject("btn_save.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_save.ButtonImageNormal = CType(resources.GetObject("btn_save.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_save.ButtonImageOver = CType(resources.GetObject("btn_save.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_save.ButtonShadowOffset = 0
        Me.btn_save.ButtonStyleIsImage = True
        Me.btn_save.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_save.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.IconImage = Nothing
        Me.btn_save.IconPaddingX = 0
        Me.btn_save.IconPaddingY = 0
        Me.btn_save.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.ImagePaddingX = 0
        Me.btn_save.ImagePaddingY = 0
        Me.btn_save.Location = New System.Drawing.Point(601, 81)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(48, 48)
        Me.btn_save.SizeToLabel = False
        Me.btn_save.TabIndex = 259
        Me.btn_save.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_save.TextColorDefault = System.Drawing.Color.Black
        Me.btn_save.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_save.TextColorHover = System.Drawing.Color.White
        Me.btn_save.TextColorNormal = System.Drawing.Color.Black
        Me.btn_save.TextPaddingX = 0
        Me.btn_save.TextPaddingY = 0
        Me.btn_save.TextShadowOffset = 0
        '
        'btn_download
        '
        Me.btn_download.BackColor = System.Drawing.Color.Transparent
        Me.btn_download.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_download.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_download.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_download.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_download.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_download.ButtonImageDisabled = CType(resources.GetObject("btn_download.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_download.ButtonImageDown = CType(resources.GetObject("btn_download.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_download.ButtonImageNormal = CType(resources.GetObject("btn_download.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_download.ButtonImageOver = CType(resources.GetObject("btn_download.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_download.ButtonShadowOffset = 0
        Me.btn_download.ButtonStyleIsImage = True
        Me.btn_download.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_download.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_download.IconImage = Nothing
        Me.btn_download.IconPaddingX = 0
        Me.btn_download.IconPaddingY = 0
        Me.btn_download.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_download.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_download.ImagePaddingX = 0
        Me.btn_download.ImagePaddingY = 0
        Me.btn_download.Location = New System.Drawing.Point(723, 81)
        Me.btn_download.Name = "btn_download"
        Me.btn_download.Size = New System.Drawing.Size(48, 48)
        Me.btn_download.SizeToLabel = False
        Me.btn_download.TabIndex = 260
        Me.btn_download.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_download.TextColorDefault = System.Drawing.Color.Black
        Me.btn_download.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_download.TextColorHover = System.Drawing.Color.White
        Me.btn_download.TextColorNormal = System.Drawing.Color.Black
        Me.btn_download.TextPaddingX = 0
        Me.btn_download.TextPaddingY = 0
        Me.btn_download.TextShadowOffset = 0
        '
        'btn_refresh
        '
        Me.btn_refresh.BackColor = System.Drawing.Color.Transparent
        Me.btn_refresh.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_refresh.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_refresh.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_refresh.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_refresh.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_refresh.ButtonImageDisabled = CType(resources.GetObject("btn_refresh.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_refresh.ButtonImageDown = CType(resources.GetObject("btn_refresh.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_refresh.ButtonImageNormal = CType(resources.GetObject("btn_refresh.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_refresh.ButtonImageOver = CType(resources.GetObject("btn_refresh.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_refresh.ButtonShadowOffset = 0
        Me.btn_refresh.ButtonStyleIsImage = True
        Me.btn_refresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_refresh.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_refresh.IconImage = Nothing
        Me.btn_refresh.IconPaddingX = 0
        Me.btn_refresh.IconPaddingY = 0
        Me.btn_refresh.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_refresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_refresh.ImagePaddingX = 0
        Me.btn_refresh.ImagePaddingY = 0
        Me.btn_refresh.Location = New System.Drawing.Point(784, 81)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.Size = New System.Drawing.Size(48, 48)
        Me.btn_refresh.SizeToLabel = False
        Me.btn_refresh.TabIndex = 261
        Me.btn_refresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_refresh.TextColorDefault = System.Drawing.Color.Black
        Me.btn_refresh.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_refresh.TextColorHover = System.Drawing.Color.White
        Me.btn_refresh.TextColorNormal = System.Drawing.Color.Black
        Me.btn_refresh.TextPaddingX = 0
        Me.btn_refresh.TextPaddingY = 0
        Me.btn_refresh.TextShadowOffset = 0
        '
        'btn_open
        '
        Me.btn_open.BackColor = System.Drawing.Color.Transparent
        Me.btn_open.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_open.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_open.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_open.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_open.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_open.ButtonImageDisabled = CType(resources.GetObject("btn_open.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_open.ButtonImageDown = CType(resources.GetObject("btn_open.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_open.ButtonImageNormal = CType(resources.GetObject("btn_open.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_open.ButtonImageOver = CType(resources.GetObject("btn_open.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_open.ButtonShadowOffset = 0
        Me.btn_open.ButtonStyleIsImage = True
        Me.btn_open.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_open.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_open.IconImage = Nothing
        Me.btn_open.IconPaddingX = 0
        Me.btn_open.IconPaddingY = 0
        Me.btn_open.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_open.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_open.ImagePaddingX = 0
        Me.btn_open.ImagePaddingY = 0
        Me.btn_open.Location = New System.Drawing.Point(662, 81)
        Me.btn_open.Name = "btn_open"
        Me.btn_open.Size = New System.Drawing.Size(48, 48)
        Me.btn_open.SizeToLabel = False
        Me.btn_open.TabIndex = 262
        Me.btn_open.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_open.TextColorDefault = System.Drawing.Color.Black
        Me.btn_open.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_open.TextColorHover = System.Drawing.Color.White
        Me.btn_open.TextColorNormal = System.Drawing.Color.Black
        Me.btn_open.TextPaddingX = 0
        Me.btn_open.TextPaddingY = 0
        Me.btn_open.TextShadowOffset = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.DimGray
        Me.Label8.Location = New System.Drawing.Point(608, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 263
        Me.Label8.Text = "Save"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DimGray
        Me.Label10.Location = New System.Drawing.Point(668, 130)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 264
        Me.Label10.Text = "Open"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(716, 130)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 265
        Me.Label11.Text = "Historical"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DimGray
        Me.Label12.Location = New System.Drawing.Point(783, 130)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 13)
        Me.Label12.TabIndex = 266
        Me.Label12.Text = "Refresh"
        '
        'btn_wx_finder
        '
        Me.btn_wx_finder.BackColor = System.Drawing.Color.Transparent
        Me.btn_wx_finder.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wx_finder.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_wx_finder.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_wx_finder.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wx_finder.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_wx_finder.ButtonImageDisabled = CType(resources.GetObject("btn_wx_finder.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_wx_finder.ButtonImageDown = CType(resources.GetObject("btn_wx_finder.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_wx_finder.ButtonImageNormal = CType(resources.GetObject("btn_wx_finder.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_wx_finder.ButtonImageOver = CType(resources.GetObject("btn_wx_finder.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_wx_finder.ButtonShadowOffset = 0
        Me.btn_wx_finder.ButtonStyleIsImage = True
        Me.btn_wx_finder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_wx_finder.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wx_finder.IconImage = Nothing
        Me.btn_wx_finder.IconPaddingX = 0
        Me.btn_wx_finder.IconPaddingY = 0
        Me.btn_wx_finder.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_wx_finder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wx_finder.ImagePaddingX = 0
        Me.btn_wx_finder.ImagePaddingY = 0
        Me.btn_wx_finder.Location = New System.Drawing.Point(415, 81)
        Me.btn_wx_finder.Name = "btn_wx_finder"
        Me.btn_wx_finder.Size = New System.Drawing.Size(48, 48)
        Me.btn_wx_finder.SizeToLabel = False
        Me.btn_wx_finder.TabIndex = 267
        Me.btn_wx_finder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_wx_finder.TextColorDefault = System.Drawing.Color.Black
        Me.btn_wx_finder.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_wx_finder.TextColorHover = System.Drawing.Color.White
        Me.btn_wx_finder.TextColorNormal = System.Drawing.Color.Black
        Me.btn_wx_finder.TextPaddingX = 0
        Me.btn_wx_finder.TextPaddingY = 0
        Me.btn_wx_finder.TextShadowOffset = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DimGray
        Me.Label13.Location = New System.Drawing.Point(408, 130)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 268
        Me.Label13.Text = "Wx Finder"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(192, 154)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(122, 14)
        Me.Label14.TabIndex = 269
        Me.Label14.Text = "Active Date and Time"
        '
        'Label_Date
        '
        Me.Label_Date.BackColor = System.Drawing.Color.Transparent
        Me.Label_Date.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Date.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label_Date.Location = New System.Drawing.Point(315, 152)
        Me.Label_Date.Name = "Label_Date"
        Me.Label_Date.Size = New System.Drawing.Size(78, 19)
        Me.Label_Date.TabIndex = 270
        Me.Label_Date.Text = "29/28/2007"
        Me.Label_Date.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Time
        '
        Me.Label_Time.BackColor = System.Drawing.Color.Transparent
        Me.Label_Time.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Time.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label_Time.Location = New System.Drawing.Point(390, 153)
        Me.Label_Time.Name = "Label_Time"
        Me.Label_Time.Size = New System.Drawing.Size(125, 16)
        Me.Label_Time.TabIndex = 271
        Me.Label_Time.Text = "00:00 GMT"
        Me.Label_Time.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_download_prog
        '
        Me.lbl_download_prog.AutoSize = True
        Me.lbl_download_prog.BackColor = System.Drawing.Color.Transparent
        Me.lbl_download_prog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_download_prog.ForeColor = System.Drawing.Color.White
        Me.lbl_download_prog.Location = New System.Drawing.Point(549, 730)
        Me.lbl_download_prog.Name = "lbl_download_prog"
        Me.lbl_download_prog.Size = New System.Drawing.Size(84, 14)
        Me.lbl_download_prog.TabIndex = 278
        Me.lbl_download_prog.Text = "Download Idle"
        Me.lbl_download_prog.Visible = False
        '
        'lbl_depict_prog
        '
        Me.lbl_depict_prog.AutoSize = True
        Me.lbl_depict_prog.BackColor = System.Drawing.Color.Transparent
        Me.lbl_depict_prog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_depict_prog.ForeColor = System.Drawing.Color.White
        Me.lbl_depict_prog.Location = New System.Drawing.Point(323, 730)
        Me.lbl_depict_prog.Name = "lbl_depict_prog"
        Me.lbl_depict_prog.Size = New System.Drawing.Size(121, 14)
        Me.lbl_depict_prog.TabIndex = 277
        Me.lbl_depict_prog.Text = "Depiction Output Idle"
        Me.lbl_depict_prog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl_depict_prog.Visible = False
        '
        'lbl_synth_prog
        '
        Me.lbl_synth_prog.AutoSize = True
        Me.lbl_synth_prog.BackColor = System.Drawing.Color.Transparent
        Me.lbl_synth_prog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_synth_prog.ForeColor = System.Drawing.Color.White
        Me.lbl_synth_prog.Location = New System.Drawing.Point(130, 730)
        Me.lbl_synth_prog.Name = "lbl_synth_prog"
        Me.lbl_synth_prog.Size = New System.Drawing.Size(85, 14)
        Me.lbl_synth_prog.TabIndex = 276
        Me.lbl_synth_prog.Text = "Synthesis Idle"
        Me.lbl_synth_prog.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DimGray
        Me.Label15.Location = New System.Drawing.Point(160, 130)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 280
        Me.Label15.Text = "Met/Reps"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_Sigmet
        '
        Me.btn_Sigmet.BackColor = System.Drawing.Color.Transparent
        Me.btn_Sigmet.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Sigmet.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Sigmet.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Sigmet.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Sigmet.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Sigmet.ButtonImageDisabled = CType(resources.GetObject("btn_Sigmet.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Sigmet.ButtonImageDown = CType(resources.GetObject("btn_Sigmet.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Sigmet.ButtonImageNormal = CType(resources.GetObject("btn_Sigmet.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Sigmet.ButtonImageOver = CType(resources.GetObject("btn_Sigmet.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Sigmet.ButtonShadowOffset = 0
        Me.btn_Sigmet.ButtonStyleIsImage = True
        Me.btn_Sigmet.Enabled = False
        Me.btn_Sigmet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_Sigmet.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Sigmet.IconImage = Nothing
        Me.btn_Sigmet.IconPaddingX = 0
        Me.btn_Sigmet.IconPaddingY = 0
        Me.btn_Sigmet.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_Sigmet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Sigmet.ImagePaddingX = 0
        Me.btn_Sigmet.ImagePaddingY = 0
        Me.btn_Sigmet.Location = New System.Drawing.Point(167, 81)
        Me.btn_Sigmet.Name = "btn_Sigmet"
        Me.btn_Sigmet.Size = New System.Drawing.Size(48, 48)
        Me.btn_Sigmet.SizeToLabel = False
        Me.btn_Sigmet.TabIndex = 279
        Me.btn_Sigmet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Sigmet.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Sigmet.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Sigmet.TextColorHover = System.Drawing.Color.White
        Me.btn_Sigmet.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Sigmet.TextPaddingX = 0
        Me.btn_Sigmet.TextPaddingY = 0
        Me.btn_Sigmet.TextShadowOffset = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.DimGray
        Me.Label16.Location = New System.Drawing.Point(477, 130)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 282
        Me.Label16.Text = "Graphics"
        '
        'btn_Graphics_Capture
        '
        Me.btn_Graphics_Capture.BackColor = System.Drawing.Color.Transparent
        Me.btn_Graphics_Capture.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Graphics_Capture.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Graphics_Capture.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Graphics_Capture.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Graphics_Capture.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Graphics_Capture.ButtonImageDisabled = CType(resources.GetObject("btn_Graphics_Capture.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Graphics_Capture.ButtonImageDown = CType(resources.GetObject("btn_Graphics_Capture.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Graphics_Capture.ButtonImageNormal = CType(resources.GetObject("btn_Graphics_Capture.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Graphics_Capture.ButtonImageOver = CType(resources.GetObject("btn_Graphics_Capture.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Graphics_Capture.ButtonShadowOffset = 0
        Me.btn_Graphics_Capture.ButtonStyleIsImage = True
        Me.btn_Graphics_Capture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_Graphics_Capture.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Graphics_Capture.IconImage = Nothing
        Me.btn_Graphics_Capture.IconPaddingX = 0
        Me.btn_Graphics_Capture.IconPaddingY = 0
        Me.btn_Graphics_Capture.IconSize = CType(HiFiSimControls.HiFiButton.IconSizes.Size48x48, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_Graphics_Capture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Graphics_Capture.ImagePaddingX = 0
        Me.btn_Graphics_Capture.ImagePaddingY = 0
        Me.btn_Graphics_Capture.Location = New System.Drawing.Point(478, 81)
        Me.btn_Graphics_Capture.Name = "btn_Graphics_Capture"
        Me.btn_Graphics_Capture.Size = New System.Drawing.Size(48, 48)
        Me.btn_Graphics_Capture.SizeToLabel = False
        Me.btn_Graphics_Capture.TabIndex = 281
        Me.btn_Graphics_Capture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Graphics_Capture.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Graphics_Capture.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Graphics_Capture.TextColorHover = System.Drawing.Color.White
        Me.btn_Graphics_Capture.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Graphics_Capture.TextPaddingX = 0
        Me.btn_Graphics_Capture.TextPaddingY = 0
        Me.btn_Graphics_Capture.TextShadowOffset = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(518, 146)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Size = New System.Drawing.Size(127, 25)
        Me.GroupBox1.TabIndex = 283
        Me.GroupBox1.TabStop = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Location = New System.Drawing.Point(70, 7)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton2.TabIndex = 275
        Me.RadioButton2.Text = "Local"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(9, 7)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(49, 17)
        Me.RadioButton1.TabIndex = 274
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "GMT"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.opt_SyncSimTime)
        Me.GroupBox2.Controls.Add(Me.opt_SyncReal)
        Me.GroupBox2.Location = New System.Drawing.Point(650, 146)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.Size = New System.Drawing.Size(267, 25)
        Me.GroupBox2.TabIndex = 284
        Me.GroupBox2.TabStop = False
        '
        'opt_SyncSimTime
        '
        Me.opt_SyncSimTime.AutoSize = True
        Me.opt_SyncSimTime.Location = New System.Drawing.Point(152, 8)
        Me.opt_SyncSimTime.Name = "opt_SyncSimTime"
        Me.opt_SyncSimTime.Size = New System.Drawing.Size(111, 17)
        Me.opt_SyncSimTime.TabIndex = 279
        Me.opt_SyncSimTime.Text = "Force to Sim Time"
        Me.opt_SyncSimTime.UseVisualStyleBackColor = True
        '
        'opt_SyncReal
        '
        Me.opt_SyncReal.AutoSize = True
        Me.opt_SyncReal.Checked = True
        Me.opt_SyncReal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.opt_SyncReal.Location = New System.Drawing.Point(11, 8)
        Me.opt_SyncReal.Name = "opt_SyncReal"
        Me.opt_SyncReal.Size = New System.Drawing.Size(116, 17)
        Me.opt_SyncReal.TabIndex = 278
        Me.opt_SyncReal.Text = "Force to Real Time"
        Me.opt_SyncReal.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(878, 55)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 285
        Me.Button1.Text = "Test Trigger"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(78, 154)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(54, 14)
        Me.Label17.TabIndex = 286
        Me.Label17.Text = "FS Mode"
        '
        'lbl_FSMode
        '
        Me.lbl_FSMode.BackColor = System.Drawing.Color.Transparent
        Me.lbl_FSMode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FSMode.ForeColor = System.Drawing.Color.DarkGreen
        Me.lbl_FSMode.Location = New System.Drawing.Point(134, 152)
        Me.lbl_FSMode.Name = "lbl_FSMode"
        Me.lbl_FSMode.Size = New System.Drawing.Size(39, 19)
        Me.lbl_FSMode.TabIndex = 287
        Me.lbl_FSMode.Text = "FSX"
        Me.lbl_FSMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Main_UI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1000, 750)
        Me.Controls.Add(Me.lbl_FSMode)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.btn_Graphics_Capture)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_Sigmet)
        Me.Controls.Add(Me.lbl_download_prog)
        Me.Controls.Add(Me.lbl_depict_prog)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lbl_synth_prog)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btn_wx_finder)
        Me.Controls.Add(Me.Label_Time)
        Me.Controls.Add(Me.Label_Date)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btn_open)
        Me.Controls.Add(Me.btn_refresh)
        Me.Controls.Add(Me.btn_download)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btn_wx_config)
        Me.Controls.Add(Me.btn_Send_To_Tooltray)
        Me.Controls.Add(Me.lbl_debug)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btn_report)
        Me.Controls.Add(Me.btn_map)
        Me.Controls.Add(Me.lbl_build)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_briefing)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btn_quick_start)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btn_fsx_start)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btn_help)
        Me.Controls.Add(Me.btn_minimise)
        Me.Controls.Add(Me.btn_exit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_options)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main_UI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Active Sky Evolution"
        Me.NotifyMenu.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_options As HiFiSimControls.HiFiButton
    Friend WithEvents btn_minimise As HiFiSimControls.HiFiButton
    Friend WithEvents btn_exit As HiFiSimControls.HiFiButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_help As HiFiSimControls.HiFiButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_fsx_start As HiFiSimControls.HiFiButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btn_quick_start As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_build As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_briefing As HiFiSimControls.HiFiButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_map As HiFiSimControls.HiFiButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_report As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_debug As System.Windows.Forms.Label
    Friend WithEvents btn_Send_To_Tooltray As HiFiSimControls.HiFiButton
    Friend WithEvents ASANotify As System.Windows.Forms.NotifyIcon
    Friend WithEvents NotifyMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitXHangerToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_wx_config As HiFiSimControls.HiFiButton
    Friend WithEvents btn_save As HiFiSimControls.HiFiButton
    Friend WithEvents btn_download As HiFiSimControls.HiFiButton
    Friend WithEvents btn_refresh As HiFiSimControls.HiFiButton
    Friend WithEvents btn_open As HiFiSimControls.HiFiButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_wx_finder As HiFiSimControls.HiFiButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label_Date As System.Windows.Forms.Label
    Friend WithEvents Label_Time As System.Windows.Forms.Label
    Friend WithEvents lbl_download_prog As System.Windows.Forms.Label
    Friend WithEvents lbl_depict_prog As System.Windows.Forms.Label
    Friend WithEvents lbl_synth_prog As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btn_Sigmet As HiFiSimControls.HiFiButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btn_Graphics_Capture As HiFiSimControls.HiFiButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents opt_SyncSimTime As System.Windows.Forms.CheckBox
    Friend WithEvents opt_SyncReal As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbl_FSMode As System.Windows.Forms.Label
    Friend WithEvents ResetScreenLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class

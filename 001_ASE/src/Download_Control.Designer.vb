<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Download_Control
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Download_Control))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.btn_Download = New HiFiSimControls.HiFiButton()
        Me.btn_delete_row = New HiFiSimControls.HiFiButton()
        Me.btn_add_row = New HiFiSimControls.HiFiButton()
        Me.btn_clear_rows = New HiFiSimControls.HiFiButton()
        Me.HiFiButton1 = New HiFiSimControls.HiFiButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_description = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgDownload = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgDownload, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(91, 98)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(119, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Muliple Dates/Times"
        Me.ToolTip1.SetToolTip(Me.RadioButton2, "Create multiple dates and time for the download criteria")
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(91, 75)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(105, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Single Date/Time"
        Me.ToolTip1.SetToolTip(Me.RadioButton1, "Use a single date and time")
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'btn_Download
        '
        Me.btn_Download.BackColor = System.Drawing.Color.Transparent
        Me.btn_Download.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Download.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Download.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Download.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Download.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Download.ButtonImageDisabled = CType(resources.GetObject("btn_Download.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Download.ButtonImageDown = CType(resources.GetObject("btn_Download.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Download.ButtonImageNormal = CType(resources.GetObject("btn_Download.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Download.ButtonImageOver = CType(resources.GetObject("btn_Download.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Download.ButtonShadowOffset = 0
        Me.btn_Download.ButtonStyleIsImage = True
        Me.btn_Download.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_Download.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Download.IconImage = Nothing
        Me.btn_Download.IconPaddingX = 0
        Me.btn_Download.IconPaddingY = 0
        Me.btn_Download.IconSize = HiFiSimControls.HiFiButton.IconSizes.isSmall
        Me.btn_Download.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Download.ImagePaddingX = 0
        Me.btn_Download.ImagePaddingY = 0
        Me.btn_Download.Location = New System.Drawing.Point(822, 221)
        Me.btn_Download.Name = "btn_Download"
        Me.btn_Download.Size = New System.Drawing.Size(48, 48)
        Me.btn_Download.SizeToLabel = False
        Me.btn_Download.TabIndex = 276
        Me.btn_Download.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Download.TextColorDefault = System.Drawing.Color.Black
        Me.btn_Download.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_Download.TextColorHover = System.Drawing.Color.White
        Me.btn_Download.TextColorNormal = System.Drawing.Color.Black
        Me.btn_Download.TextPaddingX = 0
        Me.btn_Download.TextPaddingY = 0
        Me.btn_Download.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_Download, "Download weather data using current criteria")
        '
        'btn_delete_row
        '
        Me.btn_delete_row.BackColor = System.Drawing.Color.Transparent
        Me.btn_delete_row.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete_row.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_delete_row.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_delete_row.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete_row.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_delete_row.ButtonImageDisabled = CType(resources.GetObject("btn_delete_row.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_delete_row.ButtonImageDown = CType(resources.GetObject("btn_delete_row.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_delete_row.ButtonImageNormal = CType(resources.GetObject("btn_delete_row.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_delete_row.ButtonImageOver = CType(resources.GetObject("btn_delete_row.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_delete_row.ButtonShadowOffset = 0
        Me.btn_delete_row.ButtonStyleIsImage = True
        Me.btn_delete_row.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_delete_row.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete_row.IconImage = Nothing
        Me.btn_delete_row.IconPaddingX = 0
        Me.btn_delete_row.IconPaddingY = 0
        Me.btn_delete_row.IconSize = HiFiSimControls.HiFiButton.IconSizes.isSmall
        Me.btn_delete_row.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete_row.ImagePaddingX = 0
        Me.btn_delete_row.ImagePaddingY = 0
        Me.btn_delete_row.Location = New System.Drawing.Point(822, 85)
        Me.btn_delete_row.Name = "btn_delete_row"
        Me.btn_delete_row.Size = New System.Drawing.Size(48, 48)
        Me.btn_delete_row.SizeToLabel = False
        Me.btn_delete_row.TabIndex = 278
        Me.btn_delete_row.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_delete_row.TextColorDefault = System.Drawing.Color.Black
        Me.btn_delete_row.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_delete_row.TextColorHover = System.Drawing.Color.White
        Me.btn_delete_row.TextColorNormal = System.Drawing.Color.Black
        Me.btn_delete_row.TextPaddingX = 0
        Me.btn_delete_row.TextPaddingY = 0
        Me.btn_delete_row.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_delete_row, "Delete selected row")
        '
        'btn_add_row
        '
        Me.btn_add_row.BackColor = System.Drawing.Color.Transparent
        Me.btn_add_row.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_add_row.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_add_row.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_add_row.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_add_row.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_add_row.ButtonImageDisabled = CType(resources.GetObject("btn_add_row.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_add_row.ButtonImageDown = CType(resources.GetObject("btn_add_row.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_add_row.ButtonImageNormal = CType(resources.GetObject("btn_add_row.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_add_row.ButtonImageOver = CType(resources.GetObject("btn_add_row.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_add_row.ButtonShadowOffset = 0
        Me.btn_add_row.ButtonStyleIsImage = True
        Me.btn_add_row.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_add_row.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_add_row.IconImage = Nothing
        Me.btn_add_row.IconPaddingX = 0
        Me.btn_add_row.IconPaddingY = 0
        Me.btn_add_row.IconSize = HiFiSimControls.HiFiButton.IconSizes.isSmall
        Me.btn_add_row.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_add_row.ImagePaddingX = 0
        Me.btn_add_row.ImagePaddingY = 0
        Me.btn_add_row.Location = New System.Drawing.Point(823, 17)
        Me.btn_add_row.Name = "btn_add_row"
        Me.btn_add_row.Size = New System.Drawing.Size(48, 48)
        Me.btn_add_row.SizeToLabel = False
        Me.btn_add_row.TabIndex = 280
        Me.btn_add_row.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_add_row.TextColorDefault = System.Drawing.Color.Black
        Me.btn_add_row.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_add_row.TextColorHover = System.Drawing.Color.White
        Me.btn_add_row.TextColorNormal = System.Drawing.Color.Black
        Me.btn_add_row.TextPaddingX = 0
        Me.btn_add_row.TextPaddingY = 0
        Me.btn_add_row.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_add_row, "Add a new row")
        '
        'btn_clear_rows
        '
        Me.btn_clear_rows.BackColor = System.Drawing.Color.Transparent
        Me.btn_clear_rows.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_clear_rows.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_clear_rows.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_clear_rows.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_clear_rows.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_clear_rows.ButtonImageDisabled = CType(resources.GetObject("btn_clear_rows.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_clear_rows.ButtonImageDown = CType(resources.GetObject("btn_clear_rows.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_clear_rows.ButtonImageNormal = CType(resources.GetObject("btn_clear_rows.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_clear_rows.ButtonImageOver = CType(resources.GetObject("btn_clear_rows.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_clear_rows.ButtonShadowOffset = 0
        Me.btn_clear_rows.ButtonStyleIsImage = True
        Me.btn_clear_rows.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_clear_rows.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_clear_rows.IconImage = Nothing
        Me.btn_clear_rows.IconPaddingX = 0
        Me.btn_clear_rows.IconPaddingY = 0
        Me.btn_clear_rows.IconSize = HiFiSimControls.HiFiButton.IconSizes.isSmall
        Me.btn_clear_rows.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_clear_rows.ImagePaddingX = 0
        Me.btn_clear_rows.ImagePaddingY = 0
        Me.btn_clear_rows.Location = New System.Drawing.Point(822, 153)
        Me.btn_clear_rows.Name = "btn_clear_rows"
        Me.btn_clear_rows.Size = New System.Drawing.Size(48, 48)
        Me.btn_clear_rows.SizeToLabel = False
        Me.btn_clear_rows.TabIndex = 282
        Me.btn_clear_rows.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_clear_rows.TextColorDefault = System.Drawing.Color.Black
        Me.btn_clear_rows.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_clear_rows.TextColorHover = System.Drawing.Color.White
        Me.btn_clear_rows.TextColorNormal = System.Drawing.Color.Black
        Me.btn_clear_rows.TextPaddingX = 0
        Me.btn_clear_rows.TextPaddingY = 0
        Me.btn_clear_rows.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_clear_rows, "Clear all rows")
        '
        'HiFiButton1
        '
        Me.HiFiButton1.BackColor = System.Drawing.Color.Transparent
        Me.HiFiButton1.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton1.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.HiFiButton1.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.HiFiButton1.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton1.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.HiFiButton1.ButtonImageDisabled = CType(resources.GetObject("HiFiButton1.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonImageDown = CType(resources.GetObject("HiFiButton1.ButtonImageDown"), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonImageNormal = CType(resources.GetObject("HiFiButton1.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonImageOver = CType(resources.GetObject("HiFiButton1.ButtonImageOver"), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonShadowOffset = 0
        Me.HiFiButton1.ButtonStyleIsImage = True
        Me.HiFiButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HiFiButton1.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton1.IconImage = Nothing
        Me.HiFiButton1.IconPaddingX = 0
        Me.HiFiButton1.IconPaddingY = 0
        Me.HiFiButton1.IconSize = HiFiSimControls.HiFiButton.IconSizes.isSmall
        Me.HiFiButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton1.ImagePaddingX = 0
        Me.HiFiButton1.ImagePaddingY = 0
        Me.HiFiButton1.Location = New System.Drawing.Point(616, 88)
        Me.HiFiButton1.Name = "HiFiButton1"
        Me.HiFiButton1.Size = New System.Drawing.Size(48, 48)
        Me.HiFiButton1.SizeToLabel = False
        Me.HiFiButton1.TabIndex = 287
        Me.HiFiButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.HiFiButton1.TextColorDefault = System.Drawing.Color.Black
        Me.HiFiButton1.TextColorDisabled = System.Drawing.Color.Black
        Me.HiFiButton1.TextColorHover = System.Drawing.Color.White
        Me.HiFiButton1.TextColorNormal = System.Drawing.Color.Black
        Me.HiFiButton1.TextPaddingX = 0
        Me.HiFiButton1.TextPaddingY = 0
        Me.HiFiButton1.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.HiFiButton1, "Apply the selected date/time to the active session")
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(524, 130)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(54, 17)
        Me.RadioButton4.TabIndex = 292
        Me.RadioButton4.Text = "Local"
        Me.ToolTip1.SetToolTip(Me.RadioButton4, "Set via Local Time")
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Location = New System.Drawing.Point(447, 130)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(50, 17)
        Me.RadioButton3.TabIndex = 291
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "GMT"
        Me.ToolTip1.SetToolTip(Me.RadioButton3, "Set via GMT time")
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"00", "05", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55"})
        Me.ComboBox2.Location = New System.Drawing.Point(524, 103)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(48, 21)
        Me.ComboBox2.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.ComboBox2, "Select the desired minute")
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.ComboBox1.Location = New System.Drawing.Point(447, 103)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(48, 21)
        Me.ComboBox1.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.ComboBox1, "Select the desired hour")
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(174, 103)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(242, 21)
        Me.DateTimePicker1.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.DateTimePicker1, "Select the desired date")
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(88, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(663, 46)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lbl_description)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.btn_clear_rows)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.btn_add_row)
        Me.GroupBox1.Controls.Add(Me.dgDownload)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btn_Download)
        Me.GroupBox1.Controls.Add(Me.btn_delete_row)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Location = New System.Drawing.Point(14, 221)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(885, 292)
        Me.GroupBox1.TabIndex = 272
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Offline Static Data"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Location = New System.Drawing.Point(345, 234)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(454, 46)
        Me.Label6.TabIndex = 286
        Me.Label6.Text = "After selecting the desired date/time(s), click Download.  The files will be auto" & _
    "matically downloaded and saved, and your current session will activate in offlin" & _
    "e mode based on this start date/time."
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Location = New System.Drawing.Point(15, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(326, 46)
        Me.Label5.TabIndex = 285
        Me.Label5.Text = "Historical data (static) is also available in offline mode.  You can download and" & _
    " save specific date/time weather using the options below."
        '
        'lbl_description
        '
        Me.lbl_description.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_description.Location = New System.Drawing.Point(15, 129)
        Me.lbl_description.Name = "lbl_description"
        Me.lbl_description.Size = New System.Drawing.Size(311, 151)
        Me.lbl_description.TabIndex = 0
        Me.lbl_description.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(823, 202)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 283
        Me.Label4.Text = "Clear All"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(822, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 281
        Me.Label2.Text = "Add Row"
        '
        'dgDownload
        '
        Me.dgDownload.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.dgDownload.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgDownload.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDownload.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgDownload.Location = New System.Drawing.Point(348, 20)
        Me.dgDownload.MultiSelect = False
        Me.dgDownload.Name = "dgDownload"
        Me.dgDownload.Size = New System.Drawing.Size(451, 211)
        Me.dgDownload.TabIndex = 275
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Location = New System.Drawing.Point(815, 134)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 279
        Me.Label1.Text = "Delete Row"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Location = New System.Drawing.Point(819, 270)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 13)
        Me.Label11.TabIndex = 277
        Me.Label11.Text = "Download"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.HiFiButton1)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox2.Location = New System.Drawing.Point(14, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(885, 190)
        Me.GroupBox2.TabIndex = 284
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Online Dynamic Data"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label12.Location = New System.Drawing.Point(624, 136)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 288
        Me.Label12.Text = "Apply"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label10.Location = New System.Drawing.Point(521, 84)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 16)
        Me.Label10.TabIndex = 290
        Me.Label10.Text = "Minute"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Location = New System.Drawing.Point(444, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 16)
        Me.Label9.TabIndex = 289
        Me.Label9.Text = "Hour"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.Location = New System.Drawing.Point(171, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 16)
        Me.Label8.TabIndex = 288
        Me.Label8.Text = "Date"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(505, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(10, 16)
        Me.Label7.TabIndex = 287
        Me.Label7.Text = ":"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Download_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "Download_Control"
        Me.Size = New System.Drawing.Size(912, 541)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgDownload, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents dgDownload As System.Windows.Forms.DataGridView
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btn_Download As HiFiSimControls.HiFiButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_delete_row As HiFiSimControls.HiFiButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_add_row As HiFiSimControls.HiFiButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_clear_rows As HiFiSimControls.HiFiButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_description As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents HiFiButton1 As HiFiSimControls.HiFiButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton

End Class

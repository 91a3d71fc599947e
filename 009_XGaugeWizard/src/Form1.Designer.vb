<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.txt_Title = New System.Windows.Forms.Label
        Me.txt_detail = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.btn_minimise = New HiFiSimControls.HiFiButton
        Me.btn_exit = New HiFiSimControls.HiFiButton
        Me.SuspendLayout()
        '
        'txt_Title
        '
        Me.txt_Title.BackColor = System.Drawing.Color.Transparent
        Me.txt_Title.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Title.ForeColor = System.Drawing.Color.MidnightBlue
        Me.txt_Title.Location = New System.Drawing.Point(44, 63)
        Me.txt_Title.Name = "txt_Title"
        Me.txt_Title.Size = New System.Drawing.Size(622, 43)
        Me.txt_Title.TabIndex = 0
        Me.txt_Title.Text = "Label1"
        '
        'txt_detail
        '
        Me.txt_detail.BackColor = System.Drawing.Color.Transparent
        Me.txt_detail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_detail.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.txt_detail.Location = New System.Drawing.Point(30, 133)
        Me.txt_detail.Name = "txt_detail"
        Me.txt_detail.Size = New System.Drawing.Size(636, 247)
        Me.txt_detail.TabIndex = 1
        Me.txt_detail.Text = "Label2"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(590, 473)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(76, 25)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Next >"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(501, 473)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(83, 25)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "< Previous"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.RadioButton1.Location = New System.Drawing.Point(45, 404)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(105, 17)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "APPEND Mode"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Checked = True
        Me.RadioButton2.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.RadioButton2.Location = New System.Drawing.Point(45, 427)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton2.TabIndex = 5
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "INSERT Mode"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBox1.Location = New System.Drawing.Point(607, 400)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(48, 21)
        Me.ComboBox1.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label1.Location = New System.Drawing.Point(496, 403)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Window Number:"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton3.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.RadioButton3.Location = New System.Drawing.Point(45, 450)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(123, 17)
        Me.RadioButton3.TabIndex = 8
        Me.RadioButton3.Text = "UNINSTALL Mode"
        Me.RadioButton3.UseVisualStyleBackColor = False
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
        Me.btn_minimise.IconSize = HiFiSimControls.HiFiButton.IconSizes.Medium
        Me.btn_minimise.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_minimise.ImagePaddingX = 0
        Me.btn_minimise.ImagePaddingY = 0
        Me.btn_minimise.Location = New System.Drawing.Point(627, 14)
        Me.btn_minimise.Name = "btn_minimise"
        Me.btn_minimise.Size = New System.Drawing.Size(28, 28)
        Me.btn_minimise.SizeToLabel = False
        Me.btn_minimise.TabIndex = 131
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
        Me.btn_exit.IconSize = HiFiSimControls.HiFiButton.IconSizes.Medium
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_exit.ImagePaddingX = 0
        Me.btn_exit.ImagePaddingY = 0
        Me.btn_exit.Location = New System.Drawing.Point(657, 14)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(28, 28)
        Me.btn_exit.SizeToLabel = False
        Me.btn_exit.TabIndex = 130
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_exit.TextColorDefault = System.Drawing.Color.DarkRed
        Me.btn_exit.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_exit.TextColorHover = System.Drawing.Color.Red
        Me.btn_exit.TextColorNormal = System.Drawing.Color.DarkRed
        Me.btn_exit.TextPaddingX = 0
        Me.btn_exit.TextPaddingY = 0
        Me.btn_exit.TextShadowOffset = 0
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(700, 525)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_minimise)
        Me.Controls.Add(Me.btn_exit)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txt_detail)
        Me.Controls.Add(Me.txt_Title)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.MidnightBlue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XGauge Installation Wizard"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_Title As System.Windows.Forms.Label
    Friend WithEvents txt_detail As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents btn_minimise As HiFiSimControls.HiFiButton
    Friend WithEvents btn_exit As HiFiSimControls.HiFiButton


End Class

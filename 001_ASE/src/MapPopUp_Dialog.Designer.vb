<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MapPopUp_Dialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MapPopUp_Dialog))
        Me.Label_METAR = New System.Windows.Forms.Label
        Me.Label_Decoded = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label_Name = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label_METAR
        '
        Me.Label_METAR.BackColor = System.Drawing.Color.Transparent
        Me.Label_METAR.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_METAR.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_METAR.Location = New System.Drawing.Point(46, 57)
        Me.Label_METAR.Name = "Label_METAR"
        Me.Label_METAR.Size = New System.Drawing.Size(416, 37)
        Me.Label_METAR.TabIndex = 1
        Me.Label_METAR.Text = "METAR"
        '
        'Label_Decoded
        '
        Me.Label_Decoded.BackColor = System.Drawing.Color.Transparent
        Me.Label_Decoded.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Decoded.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Decoded.Location = New System.Drawing.Point(46, 94)
        Me.Label_Decoded.Name = "Label_Decoded"
        Me.Label_Decoded.Size = New System.Drawing.Size(416, 147)
        Me.Label_Decoded.TabIndex = 2
        Me.Label_Decoded.Text = "Decoded"
        '
        'Timer1
        '
        '
        'Label_Name
        '
        Me.Label_Name.BackColor = System.Drawing.Color.Transparent
        Me.Label_Name.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Name.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Name.Location = New System.Drawing.Point(46, 25)
        Me.Label_Name.Name = "Label_Name"
        Me.Label_Name.Size = New System.Drawing.Size(416, 32)
        Me.Label_Name.TabIndex = 3
        Me.Label_Name.Text = "ID and Name"
        '
        'MapPopUp_Dialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(511, 260)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label_Name)
        Me.Controls.Add(Me.Label_Decoded)
        Me.Controls.Add(Me.Label_METAR)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MapPopUp_Dialog"
        Me.Text = "Details"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label_METAR As System.Windows.Forms.Label
    Friend WithEvents Label_Decoded As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label_Name As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Report_Control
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
        Me.components = New System.ComponentModel.Container
        Me.TextBox_ID = New System.Windows.Forms.TextBox
        Me.CheckBox_Synctoclosest = New System.Windows.Forms.CheckBox
        Me.txt_report = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'TextBox_ID
        '
        Me.TextBox_ID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox_ID.Location = New System.Drawing.Point(10, 10)
        Me.TextBox_ID.Size = New System.Drawing.Size(80, 21)
        Me.TextBox_ID.TabIndex = 0
        Me.TextBox_ID.Name = "TextBox_ID"
        '
        'CheckBox_Synctoclosest
        '
        Me.CheckBox_Synctoclosest.AutoSize = True
        Me.CheckBox_Synctoclosest.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox_Synctoclosest.Location = New System.Drawing.Point(104, 12)
        Me.CheckBox_Synctoclosest.TabIndex = 1
        Me.CheckBox_Synctoclosest.Text = "Sync To Closest Station"
        Me.CheckBox_Synctoclosest.Name = "CheckBox_Synctoclosest"
        '
        'txt_report
        '
        Me.txt_report.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.txt_report.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txt_report.Location = New System.Drawing.Point(10, 40)
        Me.txt_report.Multiline = True
        Me.txt_report.ReadOnly = True
        Me.txt_report.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_report.Size = New System.Drawing.Size(886, 489)
        Me.txt_report.TabIndex = 2
        Me.txt_report.Name = "txt_report"
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'Report_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.txt_report)
        Me.Controls.Add(Me.CheckBox_Synctoclosest)
        Me.Controls.Add(Me.TextBox_ID)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.LightGray
        Me.Name = "Report_Control"
        Me.Size = New System.Drawing.Size(912, 541)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox_ID As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_Synctoclosest As System.Windows.Forms.CheckBox
    Friend WithEvents txt_report As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class

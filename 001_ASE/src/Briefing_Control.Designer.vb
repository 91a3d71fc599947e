<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Briefing_Control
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
        Me.btn_ChangeFlightPlan = New HiFiSimControls.HiFiButton
        Me.txt_briefing = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btn_ChangeFlightPlan
        '
        Me.btn_ChangeFlightPlan.BackColor = System.Drawing.Color.Transparent
        Me.btn_ChangeFlightPlan.Location = New System.Drawing.Point(10, 10)
        Me.btn_ChangeFlightPlan.Size = New System.Drawing.Size(137, 30)
        Me.btn_ChangeFlightPlan.TabIndex = 0
        Me.btn_ChangeFlightPlan.Text = "Change Flight Plan"
        Me.btn_ChangeFlightPlan.TextColorNormal = System.Drawing.Color.WhiteSmoke
        Me.btn_ChangeFlightPlan.Name = "btn_ChangeFlightPlan"
        '
        'txt_briefing
        '
        Me.txt_briefing.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.txt_briefing.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txt_briefing.Location = New System.Drawing.Point(10, 50)
        Me.txt_briefing.Multiline = True
        Me.txt_briefing.ReadOnly = True
        Me.txt_briefing.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_briefing.Size = New System.Drawing.Size(886, 479)
        Me.txt_briefing.TabIndex = 1
        Me.txt_briefing.Name = "txt_briefing"
        '
        'Briefing_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.txt_briefing)
        Me.Controls.Add(Me.btn_ChangeFlightPlan)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.LightGray
        Me.Name = "Briefing_Control"
        Me.Size = New System.Drawing.Size(912, 541)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_ChangeFlightPlan As HiFiSimControls.HiFiButton
    Friend WithEvents txt_briefing As System.Windows.Forms.TextBox

End Class

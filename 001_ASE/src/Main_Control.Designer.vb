<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Main_Control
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main_Control))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("View Weather Information")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Specify your flight plan")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modify the weather")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Load a weather file")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Save the current weather")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Common Tasks", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5})
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("User Guide")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Map Legends")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Documentation", New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode8})
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Support Forum")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Contact Support")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Support", New System.Windows.Forms.TreeNode() {TreeNode10, TreeNode11})
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_NavHome = New HiFiSimControls.HiFiButton
        Me.btn_BrowserRefresh = New HiFiSimControls.HiFiButton
        Me.btn_BrowserBack = New HiFiSimControls.HiFiButton
        Me.btn_BrowserFwd = New HiFiSimControls.HiFiButton
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.TextBox_ASLog = New System.Windows.Forms.TextBox
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cbo_URL = New System.Windows.Forms.ComboBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressBar_Status = New System.Windows.Forms.ProgressBar
        Me.Label_Status = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_NavHome
        '
        Me.btn_NavHome.BackColor = System.Drawing.Color.Transparent
        Me.btn_NavHome.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_NavHome.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_NavHome.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_NavHome.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_NavHome.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_NavHome.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_NavHome.ButtonImageDisabled = CType(resources.GetObject("btn_NavHome.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_NavHome.ButtonImageDown = CType(resources.GetObject("btn_NavHome.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_NavHome.ButtonImageNormal = CType(resources.GetObject("btn_NavHome.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_NavHome.ButtonImageOver = CType(resources.GetObject("btn_NavHome.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_NavHome.ButtonShadowOffset = 0
        Me.btn_NavHome.ButtonStyleIsImage = True
        Me.btn_NavHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_NavHome.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_NavHome.IconImage = Nothing
        Me.btn_NavHome.IconPaddingX = 0
        Me.btn_NavHome.IconPaddingY = 0
        Me.btn_NavHome.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_Small
        Me.btn_NavHome.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_NavHome.ImagePaddingX = 14
        Me.btn_NavHome.ImagePaddingY = 5
        Me.btn_NavHome.Location = New System.Drawing.Point(833, 0)
        Me.btn_NavHome.Name = "btn_NavHome"
        Me.btn_NavHome.Size = New System.Drawing.Size(32, 32)
        Me.btn_NavHome.SizeToLabel = False
        Me.btn_NavHome.TabIndex = 135
        Me.btn_NavHome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_NavHome.TextColorDefault = System.Drawing.Color.Black
        Me.btn_NavHome.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_NavHome.TextColorHover = System.Drawing.Color.White
        Me.btn_NavHome.TextColorNormal = System.Drawing.Color.Black
        Me.btn_NavHome.TextPaddingX = 2
        Me.btn_NavHome.TextPaddingY = 5
        Me.btn_NavHome.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_NavHome, "ASA User Home Page")
        '
        'btn_BrowserRefresh
        '
        Me.btn_BrowserRefresh.BackColor = System.Drawing.Color.Transparent
        Me.btn_BrowserRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_BrowserRefresh.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_BrowserRefresh.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_BrowserRefresh.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_BrowserRefresh.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_BrowserRefresh.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_BrowserRefresh.ButtonImageDisabled = CType(resources.GetObject("btn_BrowserRefresh.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_BrowserRefresh.ButtonImageDown = CType(resources.GetObject("btn_BrowserRefresh.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_BrowserRefresh.ButtonImageNormal = CType(resources.GetObject("btn_BrowserRefresh.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_BrowserRefresh.ButtonImageOver = CType(resources.GetObject("btn_BrowserRefresh.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_BrowserRefresh.ButtonShadowOffset = 0
        Me.btn_BrowserRefresh.ButtonStyleIsImage = True
        Me.btn_BrowserRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_BrowserRefresh.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_BrowserRefresh.IconImage = Nothing
        Me.btn_BrowserRefresh.IconPaddingX = 0
        Me.btn_BrowserRefresh.IconPaddingY = 0
        Me.btn_BrowserRefresh.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_Small
        Me.btn_BrowserRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_BrowserRefresh.ImagePaddingX = 14
        Me.btn_BrowserRefresh.ImagePaddingY = 5
        Me.btn_BrowserRefresh.Location = New System.Drawing.Point(867, 0)
        Me.btn_BrowserRefresh.Name = "btn_BrowserRefresh"
        Me.btn_BrowserRefresh.Size = New System.Drawing.Size(32, 32)
        Me.btn_BrowserRefresh.SizeToLabel = False
        Me.btn_BrowserRefresh.TabIndex = 134
        Me.btn_BrowserRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_BrowserRefresh.TextColorDefault = System.Drawing.Color.Black
        Me.btn_BrowserRefresh.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_BrowserRefresh.TextColorHover = System.Drawing.Color.White
        Me.btn_BrowserRefresh.TextColorNormal = System.Drawing.Color.Black
        Me.btn_BrowserRefresh.TextPaddingX = 2
        Me.btn_BrowserRefresh.TextPaddingY = 5
        Me.btn_BrowserRefresh.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_BrowserRefresh, "Refresh Page")
        '
        'btn_BrowserBack
        '
        Me.btn_BrowserBack.BackColor = System.Drawing.Color.Transparent
        Me.btn_BrowserBack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_BrowserBack.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_BrowserBack.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_BrowserBack.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_BrowserBack.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_BrowserBack.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_BrowserBack.ButtonImageDisabled = CType(resources.GetObject("btn_BrowserBack.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_BrowserBack.ButtonImageDown = CType(resources.GetObject("btn_BrowserBack.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_BrowserBack.ButtonImageNormal = CType(resources.GetObject("btn_BrowserBack.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_BrowserBack.ButtonImageOver = CType(resources.GetObject("btn_BrowserBack.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_BrowserBack.ButtonShadowOffset = 0
        Me.btn_BrowserBack.ButtonStyleIsImage = True
        Me.btn_BrowserBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_BrowserBack.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_BrowserBack.IconImage = Nothing
        Me.btn_BrowserBack.IconPaddingX = 0
        Me.btn_BrowserBack.IconPaddingY = 0
        Me.btn_BrowserBack.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_Small
        Me.btn_BrowserBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_BrowserBack.ImagePaddingX = 14
        Me.btn_BrowserBack.ImagePaddingY = 5
        Me.btn_BrowserBack.Location = New System.Drawing.Point(4, 1)
        Me.btn_BrowserBack.Name = "btn_BrowserBack"
        Me.btn_BrowserBack.Size = New System.Drawing.Size(32, 32)
        Me.btn_BrowserBack.SizeToLabel = False
        Me.btn_BrowserBack.TabIndex = 131
        Me.btn_BrowserBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_BrowserBack.TextColorDefault = System.Drawing.Color.Black
        Me.btn_BrowserBack.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_BrowserBack.TextColorHover = System.Drawing.Color.White
        Me.btn_BrowserBack.TextColorNormal = System.Drawing.Color.Black
        Me.btn_BrowserBack.TextPaddingX = 2
        Me.btn_BrowserBack.TextPaddingY = 5
        Me.btn_BrowserBack.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_BrowserBack, "Go Back to your previous page")
        '
        'btn_BrowserFwd
        '
        Me.btn_BrowserFwd.BackColor = System.Drawing.Color.Transparent
        Me.btn_BrowserFwd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_BrowserFwd.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_BrowserFwd.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_BrowserFwd.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_BrowserFwd.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_BrowserFwd.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_BrowserFwd.ButtonImageDisabled = CType(resources.GetObject("btn_BrowserFwd.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_BrowserFwd.ButtonImageDown = CType(resources.GetObject("btn_BrowserFwd.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_BrowserFwd.ButtonImageNormal = CType(resources.GetObject("btn_BrowserFwd.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_BrowserFwd.ButtonImageOver = CType(resources.GetObject("btn_BrowserFwd.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_BrowserFwd.ButtonShadowOffset = 0
        Me.btn_BrowserFwd.ButtonStyleIsImage = True
        Me.btn_BrowserFwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_BrowserFwd.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_BrowserFwd.IconImage = Nothing
        Me.btn_BrowserFwd.IconPaddingX = 0
        Me.btn_BrowserFwd.IconPaddingY = 0
        Me.btn_BrowserFwd.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size_Small
        Me.btn_BrowserFwd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_BrowserFwd.ImagePaddingX = 14
        Me.btn_BrowserFwd.ImagePaddingY = 5
        Me.btn_BrowserFwd.Location = New System.Drawing.Point(38, 1)
        Me.btn_BrowserFwd.Name = "btn_BrowserFwd"
        Me.btn_BrowserFwd.Size = New System.Drawing.Size(32, 32)
        Me.btn_BrowserFwd.SizeToLabel = False
        Me.btn_BrowserFwd.TabIndex = 132
        Me.btn_BrowserFwd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_BrowserFwd.TextColorDefault = System.Drawing.Color.Black
        Me.btn_BrowserFwd.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_BrowserFwd.TextColorHover = System.Drawing.Color.White
        Me.btn_BrowserFwd.TextColorNormal = System.Drawing.Color.Black
        Me.btn_BrowserFwd.TextPaddingX = 2
        Me.btn_BrowserFwd.TextPaddingY = 5
        Me.btn_BrowserFwd.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_BrowserFwd, "Go Forward")
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.Color.Gainsboro
        Me.TreeView1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TreeView1.Enabled = False
        Me.TreeView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.ForeColor = System.Drawing.Color.SteelBlue
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HotTracking = True
        Me.TreeView1.Indent = 15
        Me.TreeView1.Location = New System.Drawing.Point(2, 362)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "Node1"
        TreeNode1.Text = "View Weather Information"
        TreeNode2.Name = "Node2"
        TreeNode2.Text = "Specify your flight plan"
        TreeNode3.Name = "Node3"
        TreeNode3.Text = "Modify the weather"
        TreeNode4.Name = "Node4"
        TreeNode4.Text = "Load a weather file"
        TreeNode5.Name = "Node5"
        TreeNode5.Text = "Save the current weather"
        TreeNode6.Name = "Node0"
        TreeNode6.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode6.Text = "Common Tasks"
        TreeNode7.Name = "Node9"
        TreeNode7.Text = "User Guide"
        TreeNode8.Name = "Node10"
        TreeNode8.Text = "Map Legends"
        TreeNode9.Name = "Node8"
        TreeNode9.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode9.Text = "Documentation"
        TreeNode10.Name = "Node21"
        TreeNode10.Text = "Support Forum"
        TreeNode11.Name = "Node22"
        TreeNode11.Text = "Contact Support"
        TreeNode12.Name = "Node18"
        TreeNode12.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode12.Text = "Support"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode6, TreeNode9, TreeNode12})
        Me.TreeView1.ShowPlusMinus = False
        Me.TreeView1.Size = New System.Drawing.Size(268, 168)
        Me.TreeView1.TabIndex = 303
        Me.ToolTip1.SetToolTip(Me.TreeView1, "Select a navigation action")
        '
        'TextBox_ASLog
        '
        Me.TextBox_ASLog.BackColor = System.Drawing.Color.Gainsboro
        Me.TextBox_ASLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox_ASLog.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_ASLog.ForeColor = System.Drawing.Color.SteelBlue
        Me.TextBox_ASLog.Location = New System.Drawing.Point(270, 362)
        Me.TextBox_ASLog.Multiline = True
        Me.TextBox_ASLog.Name = "TextBox_ASLog"
        Me.TextBox_ASLog.ReadOnly = True
        Me.TextBox_ASLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_ASLog.Size = New System.Drawing.Size(635, 168)
        Me.TextBox_ASLog.TabIndex = 304
        Me.ToolTip1.SetToolTip(Me.TextBox_ASLog, "ASA Log")
        Me.TextBox_ASLog.WordWrap = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(2, 36)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(903, 286)
        Me.WebBrowser1.TabIndex = 301
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.Panel1.Controls.Add(Me.btn_NavHome)
        Me.Panel1.Controls.Add(Me.cbo_URL)
        Me.Panel1.Controls.Add(Me.btn_BrowserRefresh)
        Me.Panel1.Controls.Add(Me.btn_BrowserBack)
        Me.Panel1.Controls.Add(Me.btn_BrowserFwd)
        Me.Panel1.Location = New System.Drawing.Point(2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(903, 33)
        Me.Panel1.TabIndex = 302
        '
        'cbo_URL
        '
        Me.cbo_URL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_URL.FormattingEnabled = True
        Me.cbo_URL.Location = New System.Drawing.Point(76, 7)
        Me.cbo_URL.Name = "cbo_URL"
        Me.cbo_URL.Size = New System.Drawing.Size(751, 21)
        Me.cbo_URL.TabIndex = 133
        '
        'Timer1
        '
        '
        'ProgressBar_Status
        '
        Me.ProgressBar_Status.BackColor = System.Drawing.Color.AliceBlue
        Me.ProgressBar_Status.Location = New System.Drawing.Point(2, 340)
        Me.ProgressBar_Status.Name = "ProgressBar_Status"
        Me.ProgressBar_Status.Size = New System.Drawing.Size(903, 22)
        Me.ProgressBar_Status.TabIndex = 305
        '
        'Label_Status
        '
        Me.Label_Status.BackColor = System.Drawing.Color.White
        Me.Label_Status.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Status.ForeColor = System.Drawing.Color.Maroon
        Me.Label_Status.Location = New System.Drawing.Point(2, 324)
        Me.Label_Status.Name = "Label_Status"
        Me.Label_Status.Size = New System.Drawing.Size(903, 16)
        Me.Label_Status.TabIndex = 306
        Me.Label_Status.Text = "Please wait while initial weather processes complete..."
        Me.Label_Status.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Main_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.ProgressBar_Status)
        Me.Controls.Add(Me.Label_Status)
        Me.Controls.Add(Me.TextBox_ASLog)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.DoubleBuffered = True
        Me.Name = "Main_Control"
        Me.Size = New System.Drawing.Size(912, 541)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_NavHome As HiFiSimControls.HiFiButton
    Friend WithEvents cbo_URL As System.Windows.Forms.ComboBox
    Friend WithEvents btn_BrowserRefresh As HiFiSimControls.HiFiButton
    Friend WithEvents btn_BrowserBack As HiFiSimControls.HiFiButton
    Friend WithEvents btn_BrowserFwd As HiFiSimControls.HiFiButton
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TextBox_ASLog As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ProgressBar_Status As System.Windows.Forms.ProgressBar
    Friend WithEvents Label_Status As System.Windows.Forms.Label
End Class

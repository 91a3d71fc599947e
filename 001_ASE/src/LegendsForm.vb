''' <summary>
''' Shows the map legends page in a browser and lets the user drag the window: MouseDown stores the
''' grab offset, MouseMove follows the cursor with it, and MouseUp stops dragging.
''' </summary>
Public Class LegendsForm

    Public Sub New()
        InitializeComponent()
        AddHandler MouseDown, AddressOf LegendsForm_MouseDown
    End Sub

    Private Sub LegendsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The same legends page the main screen's task tree opens.
        WebBrowser1.Navigate("file:///" & ASAAppPath & "/Documentation/MapLegends.htm")
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Dim mouse_offset As Point
    Private Sub LegendsForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        ' The press's Y is -mouse_offset.Y, so only grabs in the top 75 pixels drag the window.
        If e.Button = Windows.Forms.MouseButtons.Left And -mouse_offset.Y < 75 Then
            Dim mouse As Point = Control.MousePosition
            mouse.Offset(mouse_offset.X, mouse_offset.Y)
            Location = mouse
        End If

    End Sub


    Private Sub LegendsForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Pressing at (30, 20) stores (-30, -20); with the cursor at screen (500, 400) the form
        ' then moves to (470, 380).
        mouse_offset = New Point(-e.X, -e.Y)
    End Sub

    Private Sub LegendsForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ' A Y of -100 fails the 75-pixel test in MouseMove until the next press.
        mouse_offset.Y = -100
    End Sub
End Class

''' <summary>
''' Shows a station's ID, METAR and decoded text, which callers set in the public fields; the timer
''' started on load copies them to the title and labels.
''' </summary>
Public Class MapPopUp_Dialog

    Private Sub MapPopUp_Dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub


    Public IDString As String = Nothing
    Public METARString As String = Nothing
    Public DecodedString As String = Nothing

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick


        ' Because only the ID is compared, new METAR or decoded text with an unchanged ID is not
        ' shown.
        If Me.Text <> IDString Then
            Me.Text = IDString
            Label_Name.Text = IDString
            Label_METAR.Text = METARString
            Label_Decoded.Text = DecodedString
            If Me.Visible = True Then
                Me.Update()
            End If
        End If

    End Sub
End Class

''' <summary>
''' The briefing screen (index 3). Least form: the members its callers use; the briefing and the
''' flight plan change are still to be written.
''' </summary>
Public Class Briefing_Control

    Public Sub btn_ChangeFlightPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChangeFlightPlan.Click
    End Sub

End Class

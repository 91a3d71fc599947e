' Polls the shared startup state on each timer tick and copies the progress value and message to
' the splash bar and label. Once ASA_Data.mMainUI exists and reports InitComplete, it stops the
' timer, runs ASA_Engine.New_Part_2 and closes.
Partial Public Class ASASplash

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        pg_splash.Value = ASA_Data.Init_Progress
        pg_splash.Update()
        pg_splash.Refresh()
        lbl_Progress.Text = ASA_Data.Init_Message
        lbl_Progress.Update()
        Refresh()
        If ASA_Data.mMainUI IsNot Nothing Then
            If ASA_Data.mMainUI.InitComplete = True Then
                Timer1.Enabled = False
                ASA_Engine.New_Part_2()
                Me.Close()

            End If
        End If
    End Sub

End Class

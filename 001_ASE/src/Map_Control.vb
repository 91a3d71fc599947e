Imports WorldData

''' <summary>
''' The map screen (index 2): shows ASAMapImage rendered around its reference point, with the
''' layer toggles, pan and zoom, lock to the aircraft, station seek, the station popup on a click,
''' the legend and the display gamma (kept in the registry as MapGamma with the other active
''' settings).
''' </summary>
Public Class Map_Control
    ' The ranges the imagery tables know (wind arrow spacing); Range is the view's span in NM.
    Private Shared ReadOnly Ranges() As Integer = {5, 10, 20, 30, 50, 75, 100, 150, 200, 300, 500, 1000, 2000, 3000, 5000}
    Private bLoading As Boolean
    Friend mPopUp As MapPopUp_Dialog
    Friend mLegends As LegendsForm

    ''' <summary>
    ''' Sets the layer boxes from the map image's toggles, as LoadActiveItems restored them.
    ''' </summary>
    Public Sub LoadWeather()
        bLoading = True
        chk_Stations.Checked = ASAMapImage.Toggle_Stations
        chk_Airports.Checked = ASAMapImage.Toggle_Airports
        chk_VORNDBs.Checked = ASAMapImage.Toggle_VORNDBs
        chk_METREPs.Checked = ASAMapImage.Toggle_METREPs
        chk_Route.Checked = ASAMapImage.Toggle_Route
        chk_Clouds.Checked = ASAMapImage.Toggle_Clouds
        chk_Precip.Checked = ASAMapImage.Toggle_Precip
        chk_Vis.Checked = ASAMapImage.Toggle_Vis
        chk_Winds.Checked = ASAMapImage.Toggle_Winds
        cbo_WindsLevel.SelectedIndex = ASAMapImage.WindsLevel
        bLoading = False
    End Sub

    ''' <summary>
    ''' Restores the gamma and shows the map: on the seek station, or where the caller has already
    ''' put the reference point when noseek is set.
    ''' </summary>
    Public Sub WeatherMap_UI_Loadit(ByVal noseek As Boolean)
        bLoading = True
        Dim aKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\HiFi\ASE\ActiveSettings", False)
        If aKey IsNot Nothing Then
            slide_gamma.Value = CInt(aKey.GetValue("MapGamma", slide_gamma.Value))
            aKey.Close()
        End If
        bLoading = False
        txt_seek_station.Text = SeekStation
        If Not noseek Then Go_ID()
        If pic_map.Image Is Nothing Then Refresh_Map()
    End Sub

    ''' <summary>
    ''' Centres the map on the station id in txt_seek_station.
    ''' </summary>
    Public Sub Go_ID()
        Dim id As String = txt_seek_station.Text.Trim.ToUpper
        Dim sd As Station.StationStruct = Station.StationLookup(id, True)
        If sd.ICAOID Is Nothing Then
            lbl_status.Text = "Selected Station not recognized"
            Exit Sub
        End If
        chk_lock_to_FS_position.Checked = False
        SeekStation = sd.ICAOID
        ASAMapImage.RefLat = sd.Latitude
        ASAMapImage.RefLon = sd.Longitude
        Refresh_Map()
        lbl_status.Text = sd.ICAOID & "  " & sd.Name
    End Sub

    ''' <summary>
    ''' Renders the map image (on the aircraft when locked) and shows it with the gamma applied.
    ''' </summary>
    Public Sub Refresh_Map()
        If ASAMapImage Is Nothing Then Exit Sub
        If chk_lock_to_FS_position.Checked Then
            ASAMapImage.RefLat = FS_Latitude
            ASAMapImage.RefLon = FS_Longitude
        End If
        ASAMapImage.DrawAirplane = chk_lock_to_FS_position.Checked
        Dim shown As Bitmap
        SyncLock ASAMapImage
            ASAMapImage.Render_Map()
            Dim w As Integer = ASAMapImage.ThisImage.Width
            Dim h As Integer = ASAMapImage.ThisImage.Height
            shown = New Bitmap(w, h)
            ' Gamma 1 at the slider's middle, 2 (darker) at its left end, 0.5 (lighter) at its right.
            Using g As Graphics = Graphics.FromImage(shown), ia As New Imaging.ImageAttributes
                ia.SetGamma(CSng(2 ^ ((50 - slide_gamma.Value) / 50)))
                g.DrawImage(ASAMapImage.ThisImage, New Rectangle(0, 0, w, h), 0, 0, w, h, GraphicsUnit.Pixel, ia)
            End Using
        End SyncLock
        Dim old As Image = pic_map.Image
        pic_map.Image = shown
        If old IsNot Nothing Then old.Dispose()
        lbl_range.Text = String.Format("{0:0.00}  {1:0.00}   Range {2} NM", ASAMapImage.RefLat, ASAMapImage.RefLon, ASAMapImage.Range)
    End Sub

    ''' <summary>
    ''' Index in ActiveDTL of the shown station drawn at (x, y), or -1.
    ''' </summary>
    Friend Function Station_At(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim dtl As ASA_Imagery.DataTagStruct = ASAMapImage.ActiveDTL
        Dim hit As Integer = -1
        If Not ASAMapImage.Toggle_Stations Or dtl.Items Is Nothing Then Return hit
        ' The nearest of the stations whose click box holds the point.
        For i As Integer = 0 To UBound(dtl.Items)
            Dim dx As Integer = Math.Abs(dtl.Items(i).RenderedPosition.X - x)
            Dim dy As Integer = Math.Abs(dtl.Items(i).RenderedPosition.Y - y)
            If dx <= dtl.ClickSize.Width / 2 And dy <= dtl.ClickSize.Height / 2 Then
                If hit < 0 OrElse dx + dy < Math.Abs(dtl.Items(hit).RenderedPosition.X - x) + Math.Abs(dtl.Items(hit).RenderedPosition.Y - y) Then hit = i
            End If
        Next
        Return hit
    End Function

    Private Sub pic_map_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_map.MouseClick
        Dim i As Integer = Station_At(e.X, e.Y)
        If i < 0 Then
            If mPopUp IsNot Nothing Then mPopUp.Hide()
            Exit Sub
        End If
        Dim item As ASA_Imagery.DTIStruct = ASAMapImage.ActiveDTL.Items(i)
        Dim sd As Station.StationStruct = Station.IndexedStationData(item.StationLIndex).StationData(item.StationDataIndex)
        Dim wx As Weather.WeatherType = GetInterpolatedWx(sd.Latitude, sd.Longitude, 0, False, sd.ICAOID, False, False, False)
        If mPopUp Is Nothing OrElse mPopUp.IsDisposed Then mPopUp = New MapPopUp_Dialog
        mPopUp.IDString = sd.ICAOID & " - " & sd.Name
        mPopUp.METARString = If(Weather.GetPointData(sd.ICAOID).SourceStrings.METAR, "No report")
        mPopUp.DecodedString = DecodedTextString(SetNonSpecific(wx))
        mPopUp.StartPosition = FormStartPosition.Manual
        mPopUp.Location = pic_map.PointToScreen(New Point(e.X + 10, e.Y + 10))
        mPopUp.Show(ParentForm)
    End Sub

    Private Sub txt_seek_station_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_seek_station.KeyDown
        If e.KeyCode = Keys.Enter Then Go_ID()
    End Sub

    Private Sub btn_seek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_seek.Click
        Go_ID()
    End Sub

    Private Sub chk_Toggles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Stations.CheckedChanged, chk_Airports.CheckedChanged, chk_VORNDBs.CheckedChanged, chk_METREPs.CheckedChanged, chk_Route.CheckedChanged, chk_Clouds.CheckedChanged, chk_Precip.CheckedChanged, chk_Vis.CheckedChanged, chk_Winds.CheckedChanged, cbo_WindsLevel.SelectedIndexChanged
        If bLoading Then Exit Sub
        ASAMapImage.Toggle_Stations = chk_Stations.Checked
        ASAMapImage.Toggle_Airports = chk_Airports.Checked
        ASAMapImage.Toggle_VORNDBs = chk_VORNDBs.Checked
        ASAMapImage.Toggle_METREPs = chk_METREPs.Checked
        ASAMapImage.Toggle_Route = chk_Route.Checked
        ASAMapImage.Toggle_Clouds = chk_Clouds.Checked
        ASAMapImage.Toggle_Precip = chk_Precip.Checked
        ASAMapImage.Toggle_Vis = chk_Vis.Checked
        ASAMapImage.Toggle_Winds = chk_Winds.Checked
        ASAMapImage.WindsLevel = Math.Max(cbo_WindsLevel.SelectedIndex, 0)
        Refresh_Map()
    End Sub

    Private Sub chk_lock_to_FS_position_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_lock_to_FS_position.CheckedChanged
        tmr_lock.Enabled = chk_lock_to_FS_position.Checked
        If chk_lock_to_FS_position.Checked Then Refresh_Map()
    End Sub

    Private Sub tmr_lock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_lock.Tick
        If Visible Then Refresh_Map()
    End Sub

    Private Sub btn_pan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_north.Click, btn_south.Click, btn_east.Click, btn_west.Click
        chk_lock_to_FS_position.Checked = False
        ' Half a view span per press.
        ASAMapImage.PanReferencePosition(CType(sender, Control).Text, 0.5!)
        Refresh_Map()
    End Sub

    Private Sub btn_zoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_zoom_in.Click, btn_zoom_out.Click
        Dim i As Integer = Array.IndexOf(Ranges, ASAMapImage.Range)
        If i < 0 Then i = Array.IndexOf(Ranges, 500)
        i = Math.Max(0, Math.Min(UBound(Ranges), i + If(sender Is btn_zoom_in, -1, 1)))
        ASAMapImage.Range = Ranges(i)
        Refresh_Map()
    End Sub

    Private Sub btn_refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_refresh.Click
        Refresh_Map()
    End Sub

    Private Sub btn_legend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_legend.Click
        If mLegends Is Nothing OrElse mLegends.IsDisposed Then mLegends = New LegendsForm
        mLegends.Show()
        mLegends.BringToFront()
    End Sub

    Private Sub slide_gamma_ValueChanged(ByVal sender As Object, ByVal value As Decimal) Handles slide_gamma.ValueChanged
        If bLoading Then Exit Sub
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\HiFi\ASE\ActiveSettings").SetValue("MapGamma", CInt(value), Microsoft.Win32.RegistryValueKind.DWord)
        Refresh_Map()
    End Sub
End Class

' Fills two grids, one of SIGMETs and one of PIREPs, from the lists held by ASA_Air_and_Sigmets.
' It refreshes them from a timer whenever that module's update time moves forward. Double-clicking
' a row centres the map on that report. For a SIGMET, the handler reads back the "(lat/lon)" text
' that PopulateDataGrid wrote into the Area cell and collects the points in structBounderies.
' GetCenterLatLon then averages them and the array is cleared. The add-row button opens the
' NewPirep dialog, prefilled with a position string, but only when live simulator data is
' available.
Imports AvMath.LLFuncs
Public Class Sigmet_Control

    ''' <summary>
    ''' Rebuilds every row on each call. The Area cell joins the boundaries as "REF (lat/lon) - REF
    ''' (lat/lon)". For example, A at 10/20 and B at 11.5/21 become "A (10.0/20.0) - B (11.5/21.0)".
    ''' The double-click handler parses this exact layout, so changing the format here breaks map
    ''' centring.
    ''' </summary>
    Public Sub PopulateDataGrid()
        Dim BoundariesString As String
        Dim tDate_Issue As String
        Dim tDate_Until As String

        DataGridView1.Rows.Clear()
        ' Columns are created only when the grid has none, so repeated refreshes keep the existing
        ' columns and widths.
        If DataGridView1.ColumnCount < 1 Then
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("Name", "Name")
            DataGridView1.Columns.Add("Message", "Message")
            DataGridView1.Columns.Add("Area", "Area")
            DataGridView1.Columns.Add("Issued", "Issued")
            DataGridView1.Columns.Add("ValidUntil", "Valid Until")
            DataGridView1.Columns("Name").Width = 100
            DataGridView1.Columns("Message").Width = 200
            DataGridView1.Columns("Area").Width = 200
            DataGridView1.Columns("Issued").Width = 180
            DataGridView1.Columns("ValidUntil").Width = 180
        End If

        If ASA_Air_and_Sigmets.MetsList Is Nothing Then
            'do nothing - nothing to update
        Else
            For Each tmets As ASA_Air_and_Sigmets.MetsStruct In ASA_Air_and_Sigmets.MetsList
                tDate_Issue = tmets.IssuedTime.ToString & " GMT"
                tDate_Until = tmets.ValidUntilTime.ToString & " GMT"
                ' Reset per entry, so a SIGMET with no boundaries leaves Area empty and the
                ' Substring below is skipped.
                BoundariesString = Nothing
                For Each tBound As ASA_Air_and_Sigmets.BoundariesStruct In tmets.Boundaries
                    ' Points are kept to one decimal place, so a map centre derived from this text
                    ' is only as precise as 0.1 degree.
                    BoundariesString += " - " & tBound.RefString & " (" & tBound.Latitude.ToString("0.0") & "/" & tBound.Longitude.ToString("0.0") & ")"

                Next
                ' Drops the leading " - " that the first boundary added.
                If BoundariesString IsNot Nothing Then BoundariesString = BoundariesString.Substring(3)

                DataGridView1.Rows.Add(tmets.MetName, tmets.MetText, BoundariesString, tDate_Issue, tDate_Until)

            Next
        End If
        DataGridView1.Update()
    End Sub

    ''' <summary>
    ''' Follows the same rebuild pattern as PopulateDataGrid. The Latitude and Longitude cells are
    ''' later read back with CSng by the PIREP double-click handler.
    ''' </summary>
    Public Sub PopulatePirepGrid()
        Dim tDate_Issue As String

        DataGridView2.Rows.Clear()
        If DataGridView2.ColumnCount < 1 Then
            DataGridView2.Columns.Clear()
            DataGridView2.Columns.Add("Issued", "Issued")
            DataGridView2.Columns.Add("AircraftType", "Aircraft Type")
            DataGridView2.Columns.Add("PositionText", "Position Text")
            DataGridView2.Columns.Add("PirepString", "Pirep")
            DataGridView2.Columns.Add("Latitude", "Latitude")
            DataGridView2.Columns.Add("Longitude", "Longitude")
            DataGridView2.Columns("Issued").Width = 180
            DataGridView2.Columns("AircraftType").Width = 50
            DataGridView2.Columns("PositionText").Width = 200
            DataGridView2.Columns("PirepString").Width = 328
            DataGridView2.Columns("Latitude").Width = 60
            DataGridView2.Columns("Longitude").Width = 60
        End If

        If ASA_Air_and_Sigmets.PirepsList Is Nothing Then
            'do nothing - nothing to update
        Else
            For Each tPireps As ASA_Air_and_Sigmets.PirepStruct In ASA_Air_and_Sigmets.PirepsList
                tDate_Issue = tPireps.UpdateDate.ToString & " GMT"
                ' The "000.000" format pads the values, so 45.5 shows as "045.500" and -12.25 as
                ' "-012.250"; CSng still parses both.
                DataGridView2.Rows.Add(tDate_Issue, tPireps.AicraftType, tPireps.LocationText, tPireps.PirepString, tPireps.Latitude.ToString("000.000"), tPireps.Longitude.ToString("000.000"))
            Next
        End If
        DataGridView2.Update()
    End Sub

    ''' <summary>
    ''' Returns the arithmetic mean of the stored points, so (10,20) and (12,24) give (11,22). When
    ''' the array is Nothing, the ByRef arguments are left untouched.
    ''' </summary>
    Private Sub GetCenterLatLon(ByRef returnLat As Single, ByRef returnLong As Single)
        Dim tLat As Single
        Dim tLon As Single
        Dim testLatLong() As Single = Nothing

        If structBounderies Is Nothing Then
        Else
            For t1 As Integer = 0 To structBounderies.Length - 1
                tLat += structBounderies(t1).posnLat
                tLon += structBounderies(t1).posnLong
            Next
            returnLat = tLat / structBounderies.Length
            returnLong = tLon / structBounderies.Length
        End If


    End Sub

    ''' <summary>
    ''' Holds one distinct boundary point collected from the selected Area text.
    ''' </summary>
    Structure SigmetBounderies
        Friend posnLat As Single
        Friend posnLong As Single
    End Structure

    ''' <summary>
    ''' Scratch array shared by the SIGMET double-click handler and GetCenterLatLon. It is filled,
    ''' read and then set to Nothing within a single click.
    ''' </summary>
    Dim structBounderies() As SigmetBounderies

    ''' <summary>
    ''' Uses CurrentRow rather than e.RowIndex to pick the row whose Area text is parsed.
    ''' </summary>
    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        Dim ITEM As String
        Dim tI As Integer
        Dim tj As Integer
        Dim tK As Integer
        Dim varData() As String
        Dim blnvisited As Boolean
        Dim newlat As Single
        Dim newlong As Single
        Dim postionArray() As String
        Dim centerLat As Single
        Dim centerLong As Single


        ITEM = CStr(DataGridView1.Item("Area", DataGridView1.CurrentRow.Index).Value)

        ' Splitting on spaces yields tokens such as "(10.0/20.0)". Reference names and the "-"
        ' separators are ignored because they do not start with "(".
        varData = ITEM.Split(" "c)
        If varData Is Nothing Then
        Else
            For tI = 0 To varData.Length - 1
                If varData(tI).StartsWith("(") Then
                    blnvisited = False
                    postionArray = varData(tI).Split("/"c)
                    ' Strips the parentheses, so "(10.0" becomes "10.0" before conversion to
                    ' Single.
                    newlat = CSng(PeldaTo.DraroFen_String_Methods.removeCharactor(postionArray(0), "("))
                    newlong = CSng(PeldaTo.DraroFen_String_Methods.removeCharactor(postionArray(1), ")"))

                    ' Repeated points are skipped, so a closed outline whose last point equals its
                    ' first does not count that point twice in the average.
                    If structBounderies Is Nothing Then
                    Else
                        For tj = 0 To structBounderies.Length - 1
                            If structBounderies(tj).posnLat = newlat And structBounderies(tj).posnLong = newlong Then
                                blnvisited = True
                                Exit For
                            End If
                        Next
                    End If

                    If blnvisited = False Then
                        ' tK is local and starts at 0 on each click. The array grows by one slot
                        ' for every new distinct point.
                        ReDim Preserve structBounderies(tK)
                        structBounderies(tK).posnLat = newlat
                        structBounderies(tK).posnLong = newlong
                        tK += 1
                    End If


                End If
            Next
        End If

        ' If no point was parsed, centerLat and centerLong stay at 0.
        GetCenterLatLon(centerLat, centerLong)
        If varData Is Nothing Then
        Else
            ReDim varData(0)
        End If

        If structBounderies Is Nothing Then
        Else
            ' Cleared so that the next double-click starts with no points from this one.
            structBounderies = Nothing
        End If

        ASA_Data.ASAMapImage.Toggle_METREPs = True
        ASA_Data.ASAMapImage.DrawAirplane = False
        ASA_Data.ASAMapImage.RefLat = centerLat
        ASA_Data.ASAMapImage.RefLon = centerLong

        ' RefLat and RefLon are assigned again after LoadMapControl, so the chosen centre replaces
        ' whatever that call leaves in them.
        ASA_Engine.LoadMapControl(True)
        ASA_Data.ASAMapImage.RefLat = centerLat
        ASA_Data.ASAMapImage.RefLon = centerLong
        ' Turns on the METREP overlay, then switches the UI to the map state.
        ASA_Data.mMap.chk_METREPs.Checked = True
        ASA_Engine.HideControls(EnumStates.Map)
        ASA_Data.mMainUI.EnableButtons(EnumStates.Map)


    End Sub

    Private Sub DataGridView2_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentDoubleClick
        Dim tmpLat As Single
        Dim tmpLon As Single

        ' The position comes straight from the grid cells, that is, the padded strings written by
        ' PopulatePirepGrid.
        tmpLat = CSng(DataGridView2.Item("Latitude", DataGridView2.CurrentRow.Index).Value)
        tmpLon = CSng(DataGridView2.Item("Longitude", DataGridView2.CurrentRow.Index).Value)

        ASA_Data.ASAMapImage.DrawAirplane = False
        ASA_Data.ASAMapImage.RefLat = tmpLat
        ASA_Data.ASAMapImage.RefLon = tmpLon
        ASA_Data.ASAMapImage.Toggle_METREPs = True
        ASA_Engine.LoadMapControl(True)
        ASA_Data.ASAMapImage.RefLat = tmpLat
        ASA_Data.ASAMapImage.RefLon = tmpLon
        ASA_Data.mMap.chk_METREPs.Checked = True
        ASA_Engine.HideControls(EnumStates.Map)
        ASA_Data.mMainUI.EnableButtons(EnumStates.Map)

    End Sub

    ''' <summary>
    ''' Nothing for a DateTime is its default value, which marks that no update has been seen yet.
    ''' </summary>
    Dim trackLastupdateTime As DateTime = Nothing

    ''' <summary>
    ''' Works only while this control is visible and the main window is not minimized. Both grids,
    ''' PIREPs included, are refreshed whenever the SIGMET update time is set for the first time or
    ''' becomes later than the last one seen.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim refreshData As Boolean
        If Me.Visible = True And ASA_Data.mMainUI.WindowState <> FormWindowState.Minimized Then
            refreshData = False
            If trackLastupdateTime = Nothing Then
                If ASA_Air_and_Sigmets.sigmetLastupdatetime = Nothing Then
                Else
                    trackLastupdateTime = ASA_Air_and_Sigmets.sigmetLastupdatetime
                    refreshData = True
                End If
            Else
                If ASA_Air_and_Sigmets.sigmetLastupdatetime > trackLastupdateTime Then
                    trackLastupdateTime = ASA_Air_and_Sigmets.sigmetLastupdatetime
                    refreshData = True
                End If
            End If

            If refreshData = True Then
                PopulateDataGrid()
                PopulatePirepGrid()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Live data requires all four of these: the AutomaticDownloads option is on, mConnect exists,
    ''' FS is connected, and StoreActiveTime lies within 30 minutes of the current UTC time.
    ''' </summary>
    Private Sub btn_add_row_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_add_row.Click
        Dim useLiveData As Boolean
        Dim Errorbox As PeldaTo.HiFi_Util_Msg
        Dim tHifi_NewWind As NewPirep
        Dim Location_Text As String

        useLiveData = False
        If CBool(ASA_Data.ASAOptions("AutomaticDownloads")) = True Then
            If ASA_SimEvents.mConnect Is Nothing = False Then
                If ASA_Data.FS_Connected = True Then
                    ' Math.Abs makes the test symmetric: a difference of 25 minutes either way
                    ' counts as live, while 30 minutes does not.
                    If Math.Abs(DateDiff(DateInterval.Minute, Now.ToUniversalTime, ASA_Data.StoreActiveTime)) < 30 Then
                        useLiveData = True
                    End If
                End If
            End If
        End If
        If useLiveData = False Then
            Errorbox = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            Errorbox.StartPosition = FormStartPosition.CenterScreen
            Errorbox.Message = "You must be online using real-time data and connected to FS in order to make a Pilot Report!  Please try again."
            Errorbox.Title = "Not live"
            Errorbox.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkOnly
            Errorbox.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgInformation
            Errorbox.ShowDialog()
            Errorbox.Close()
            Errorbox.Dispose()
            Exit Sub
        End If

        tHifi_NewWind = New NewPirep
        ' Builds text such as "12 NM BRG 045 FROM XXXX AT FL350" from the closest station. The
        ' bearing is computed with the station's coordinates passed first and the simulator
        ' position second.
        Location_Text = WorldData.Station.ClosestStations.Closest.RangeNM.ToString("0") & " NM "
        Location_Text = Location_Text & "BRG " & _
            Calculate_Bearing(WorldData.Station.IndexedStationData(WorldData.Station.ClosestStations.Closest.StationLIndex).StationData( _
            WorldData.Station.ClosestStations.Closest.StationDataIndex).Latitude, _
            WorldData.Station.IndexedStationData(WorldData.Station.ClosestStations.Closest.StationLIndex).StationData( _
            WorldData.Station.ClosestStations.Closest.StationDataIndex).Longitude, _
            CSng(ASA_Data.FS_Latitude), CSng(ASA_Data.FS_Longitude)).ToString("000") & " "
        Location_Text = Location_Text & "FROM " & WorldData.Station.ClosestStations.Closest.ICAOID & " "
        ' An altitude of 35000 gives 350.0, shown as "350"; 4500 gives "045".
        Location_Text = Location_Text & "AT FL" & (ASA_Data.FS_Altitude / 100.0).ToString("000")
        tHifi_NewWind.txt_Location.Text = Location_Text
        ' Opens the dialog modally, then closes and disposes it once it returns.
        tHifi_NewWind.ShowDialog()
        tHifi_NewWind.Close()
        tHifi_NewWind.Dispose()

    End Sub
End Class

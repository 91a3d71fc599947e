' A user control for choosing historical UTC dates and hours and loading the weather for them,
' either by downloading a file for each chosen time or by applying one date/time offset. The grid
' holds one row per date and hour, and the selected DateType caps how many rows it may have and
' which buttons are enabled. The Download button checks the grid, copies it into
' dateCollectionArray and starts a worker thread. That thread downloads and saves a file for each
' entry, then refreshes the weather, and Timer1 on the UI thread polls DLComplete to close the
' progress message. ConfigureDownloadScreen must run once before the grid is used.
Imports PeldaTo

Public Class Download_Control

    ''' <summary>
    ''' The numeric values matter because selectedDateType starts at 0, so a new control behaves as
    ''' SINGLEDAY until a radio button changes it.
    ''' </summary>
    Public Enum DateType
        SINGLEDAY = 0
        MULTIDAY = 1
        RANGE = 2
    End Enum
    ''' <summary>
    ''' One download request: the date plus the hour as an integer from 0 to 23.
    ''' </summary>
    Public Structure datecollection
        Friend theDate As Date
        ''' <summary>
        ''' Hour taken from the first two characters of the time cell, so "07:00" gives "07" and
        ''' then 7.
        ''' </summary>
        Friend theTime As Integer
    End Structure

    ''' <summary>
    ''' Filled on the UI thread by btn_Download_Click and then read by the worker thread, so it must
    ''' not be changed while ManualDownloadThread is alive.
    ''' </summary>
    Private dateCollectionArray() As datecollection
    Private selectedDateType As DateType
    ''' <summary>
    ''' True only while InitializeComponent runs, so designer-set radio states do not clear or
    ''' refill a grid whose columns do not exist yet.
    ''' </summary>
    Private bLoading As Boolean
    ''' <summary>
    ''' Kept so that a second Download click can see whether a download is still in progress and
    ''' ignore the click.
    ''' </summary>
    Private ManualDownloadThread As Threading.Thread
    ''' <summary>
    ''' Modeless progress message; it is shown on the UI thread and closed only by Timer1_Tick.
    ''' </summary>
    Private mymsg As PeldaTo.HiFi_Util_Msg
    ''' <summary>
    ''' Set by the worker thread when every file is saved, and polled by Timer1_Tick on the UI
    ''' thread.
    ''' </summary>
    Private DLComplete As Boolean = False
    Private thedate As Date = Nothing
    Private thetime As Integer = 0

    Public Sub New()

        bLoading = True
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        bLoading = False
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from dateCollectionArray and fills only the date column; the time cells
    ''' stay empty.
    ''' </summary>
    Private Sub updateGrid()
        dgDownload.Rows.Clear()

        Dim mylp As Integer
        If Not dateCollectionArray Is Nothing Then
            For mylp = 0 To dateCollectionArray.Length - 1
                dgDownload.Rows.Add()
                dgDownload.Item(0, mylp).Value = dateCollectionArray(mylp).theDate.ToString
            Next
        End If
    End Sub

    ''' <summary>
    ''' Linear search for an entry whose Date equals mDate exactly, including its time part; a
    ''' Nothing array gives False.
    ''' </summary>
    Private Function checkDateAdded(ByVal mDate As Date) As Boolean
        Dim mylp As Integer
        Dim returnval As Boolean = False
        If Not dateCollectionArray Is Nothing Then
            For mylp = 0 To dateCollectionArray.Length - 1
                If dateCollectionArray(mylp).theDate = mDate Then
                    returnval = True
                    Exit For
                End If
            Next
        End If
        Return returnval
    End Function

    ''' <summary>
    ''' Calling this a second time would add the two grid columns again, because
    ''' configureDataGridView appends columns without checking what is already there.
    ''' </summary>
    Public Sub ConfigureDownloadScreen()
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        configureDataGridView()
        PopDescriptionLabel()
        ' Adds the first row for the current selectedDateType, which is SINGLEDAY on a fresh
        ' control.
        RowsAdd(1)
    End Sub

    Private Sub PopDescriptionLabel()
        Dim mStr As String
        mStr = ("Select the date types required using the Radio buttons above." & vbCrLf & vbCrLf)
        mStr = mStr & "Now add the number of rows required to cover the dates and times you wish to download.  " & vbCrLf & vbCrLf
        mStr = mStr & "Single Date: will allow just one download. You will only be able to add one row for this selection" & vbCrLf & vbCrLf
        mStr = mStr & "Multiple Dates: will allow as many individual downloads as you require. NOTE: The more you add the longer the download time" & vbCrLf & vbCrLf

        mStr = mStr & "Date Range: will specify a start date/time plus an end date/time. All metars between these dates/times will be downloaded. You will need to add 2 rows to facilite the start and end of the date/time range. " & vbCrLf & vbCrLf
        mStr = mStr & "Any dates that are in the future will be set to current date and previous hour" & vbCrLf & vbCrLf

        mStr = mStr & "For selection you can either edit the date value directly or click to open a calendar popup."
        lbl_description.Text = mStr
    End Sub

    Private Sub configureDataGridView()
        With Me.dgDownload
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            ' Column 0 holds the date and column 1 holds the hour; the rest of the code reads and
            ' writes cells by these indexes.
            Dim DownloadDate As New HiFi_CalendarColumn
            With DownloadDate
                .Name = "DownloadDate"
                .HeaderText = "METAR Download Date GMT"
                .Width = 200
            End With
            Dim DownloadTime As New DataGridViewComboBoxColumn
            With DownloadTime
                .Name = "DownloadTime"
                .HeaderText = "METAR Download Time GMT"
                .Width = 200
            End With
            ' Time cells must match one of these strings exactly; the code elsewhere builds values
            ' such as "04:00" with a leading zero to match them.
            addComboValues(DownloadTime)

            .Columns.Add(DownloadDate)
            .Columns.Add(DownloadTime)
        End With
    End Sub
    ''' <summary>
    ''' Offers whole hours only; every later reader takes the first two characters as the hour and
    ''' ignores the minutes.
    ''' </summary>
    Private Sub addComboValues(ByVal ctl As DataGridViewComboBoxColumn)
        With ctl
            .Items.Add("00:00")
            .Items.Add("01:00")
            .Items.Add("02:00")
            .Items.Add("03:00")
            .Items.Add("04:00")
            .Items.Add("05:00")
            .Items.Add("06:00")
            .Items.Add("07:00")
            .Items.Add("08:00")
            .Items.Add("09:00")
            .Items.Add("10:00")
            .Items.Add("11:00")
            .Items.Add("12:00")
            .Items.Add("13:00")
            .Items.Add("14:00")
            .Items.Add("15:00")
            .Items.Add("16:00")
            .Items.Add("17:00")
            .Items.Add("18:00")
            .Items.Add("19:00")
            .Items.Add("20:00")
            .Items.Add("21:00")
            .Items.Add("22:00")
            .Items.Add("23:00")

        End With
    End Sub

    Private Sub RemoveExcessRows(ByVal maxRows As Integer)
        ' -1 means no limit, as used for MULTIDAY.
        If maxRows = -1 Then
        Else
            ' Removes from the end, so the newest rows go first.
            While dgDownload.Rows.Count > maxRows
                dgDownload.Rows.RemoveAt(dgDownload.Rows.Count - 1)
            End While
        End If
        DisableButtons()
    End Sub
    Private Sub ClearAllRows()
        dgDownload.Rows.Clear()
        DisableButtons()
    End Sub

    ''' <summary>
    ''' Adds up to numRows rows, each with today's UTC date and the previous UTC hour, then trims to
    ''' the limit for the date type. With numRows below 1 the loop never runs, numrowsactive stays 0
    ''' and every row is removed.
    ''' </summary>
    Private Sub RowsAdd(ByVal numRows As Integer)
        Dim mylp As Integer
        Dim mflag As Boolean = True
        Dim numrowsactive As Integer
        ' Rows.Add with a one-element array fills only the date cell; the hour is set separately
        ' below.
        Dim rowvals(0) As String
        rowvals(0) = FormatDateTime(Now.ToUniversalTime, DateFormat.ShortDate)

        For mylp = 1 To numRows
            Select Case selectedDateType
                Case DateType.SINGLEDAY
                    ' mflag keeps its value between iterations, so once one row exists every later
                    ' pass in SINGLEDAY adds nothing.
                    If dgDownload.Rows.Count > 0 Then
                        mflag = False
                    Else

                    End If
                    numrowsactive = 1
                Case DateType.MULTIDAY
                    mflag = True
                    numrowsactive = -1
                Case DateType.RANGE
                    ' RANGE allows exactly a start row and an end row.
                    If dgDownload.Rows.Count < 2 Then
                        mflag = True
                    Else
                        mflag = False
                    End If
                    numrowsactive = 2
            End Select
            If mflag Then
                dgDownload.Rows.Add(rowvals)
                ' For example, at 14:35 UTC this gives "13", which becomes "13:00"; at 05:10 it
                ' gives "4", which becomes "04:00".
                Dim strHour As String = (Now.ToUniversalTime.Hour - 1).ToString
                ' At 00:xx UTC the hour minus one is -1, and this clamps it to "00:00" on the same
                ' date instead of rolling back to the previous day.
                If strHour < 0 Then strHour = 0
                If strHour < 10 Then
                    strHour = "0" & strHour & ":00"
                Else
                    strHour = strHour & ":00"
                End If

                dgDownload.Item(1, dgDownload.Rows.Count - 1).Value = (strHour)
            End If
        Next
        ' Acts as a safety net in case rows already went over the limit before this call.
        RemoveExcessRows(numrowsactive)
        DisableButtons()
    End Sub
    ''' <summary>
    ''' Despite the name, this both enables and disables: Add follows the row limit for the type,
    ''' while Delete and Clear need at least one row.
    ''' </summary>
    Private Sub DisableButtons()
        Dim mflag As Boolean
        Select Case selectedDateType
            Case DateType.SINGLEDAY
                mflag = dgDownload.Rows.Count = 0
            Case DateType.MULTIDAY
                mflag = True
            Case DateType.RANGE
                mflag = dgDownload.Rows.Count < 2
        End Select

        ' IIf returns Object here, which is converted back to Boolean when assigned.
        btn_add_row.Enabled = IIf(mflag, True, False)
        btn_delete_row.Enabled = IIf(dgDownload.Rows.Count > 0, True, False)
        btn_clear_rows.Enabled = IIf(dgDownload.Rows.Count > 0, True, False)
    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            selectedDateType = DateType.SINGLEDAY
            ' Changing the type throws away the old rows and starts again with one default row.
            If Not bLoading Then
                ClearAllRows()
                RowsAdd(1)
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            selectedDateType = DateType.MULTIDAY
            If Not bLoading Then
                ClearAllRows()
                RowsAdd(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the last grid row is checked against the allowed range before the download starts.
    ''' </summary>
    Private Sub btn_Download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Download.Click

        ' Ignores the click while a previous download thread is still running, which keeps
        ' dateCollectionArray from being replaced under it.
        If ManualDownloadThread IsNot Nothing AndAlso ManualDownloadThread.IsAlive Then Exit Sub
        If dgDownload.Rows.Count = 0 Then Exit Sub
        ' Commits any cell still being edited, so the values read below include the user's last
        ' change.
        dgDownload.EndEdit()
        'Verify dates here
        Dim mdatetime As String
        ' The string goes through the current culture's long date format and CDate parses it back,
        ' which combines the date with the first two characters of the hour cell.
        mdatetime = CDate(dgDownload.Rows(dgDownload.Rows.Count - 1).Cells(0).Value).ToLongDateString
        mdatetime = mdatetime & " " & Mid(dgDownload.Rows(dgDownload.Rows.Count - 1).Cells(1).Value, 1, 2) & ":00:00"

        Dim dDateTime As Date = CDate(mdatetime)

        Dim dToTime As Date = dDateTime
        Dim dFromTime As Date = Now.ToUniversalTime

        ' Check the Date from is > 1 January 2007 and not greater than the current date
        If dToTime > dFromTime Or dToTime < New Date(2007, 1, 1, 0, 1, 0) Then
            Dim msg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
            msg.StartPosition = FormStartPosition.CenterScreen
            msg.Message = "You must select a date/time between January 1, 2007 and now.  Please try again."
            msg.Title = "Invalid Date/Time selected"
            msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
            msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
            msg.ShowDialog()
            msg.Close()
            msg.Dispose()
            Exit Sub
        End If

        ' Starts again with one element. For RANGE neither case below fills it, so it keeps a
        ' default Date and hour 0.
        ReDim dateCollectionArray(0)
        Dim mylp As Integer
        Select Case selectedDateType
            Case DateType.SINGLEDAY
                ' In SINGLEDAY only row 0 exists, because RowsAdd and DisableButtons stop a second
                ' row from being added.
                dateCollectionArray(0).theDate = dgDownload.Rows(0).Cells(0).Value
                If Not dgDownload.Rows(0).Cells(1).Value = Nothing Then
                    ' An empty time cell leaves theTime at 0, which means midnight.
                    dateCollectionArray(0).theTime = Mid(dgDownload.Rows(0).Cells(1).Value, 1, 2)
                End If
            Case DateType.MULTIDAY
                For mylp = 0 To dgDownload.Rows.Count - 1
                    ' Grows the array one slot per row while keeping earlier entries; for the
                    ' first row the array already has a single slot.
                    ReDim Preserve dateCollectionArray(mylp)
                    dateCollectionArray(mylp).theDate = dgDownload.Rows(mylp).Cells(0).Value
                    If Not dgDownload.Rows(mylp).Cells(1).Value = Nothing Then
                        dateCollectionArray(mylp).theTime = Mid(dgDownload.Rows(mylp).Cells(1).Value, 1, 2)
                    End If
                Next
        End Select
        ' Reset before the thread starts so that Timer1 does not close the new progress message
        ' straight away.
        DLComplete = False
        mymsg = New HiFi_Util_Msg(ASA_Data.autoScaleSize)
        mymsg.StartPosition = FormStartPosition.CenterScreen
        mymsg.Message = "Downloading, decrypting and storing.  This can take up to 2 minutes per date/time.  Please wait..."
        mymsg.Title = "Please Wait"
        mymsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.None
        mymsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgProgress
        ' Show, not ShowDialog, so the UI thread stays free to run Timer1.
        mymsg.Show()
        Timer1.Enabled = True


        ASA_Data.mMainUI.opt_SyncReal.Checked = False
        ASA_Data.mMainUI.opt_SyncSimTime.Checked = False


        ' Turning automatic downloads off stops them from replacing the historical weather being
        ' loaded here.
        ASA_Data.ASAOptions.SetOption("AutomaticDownloads", False)
        ASA_Data.mOptions.chk_automatic_downloads.Checked = False


        ' The download runs off the UI thread; it shares dateCollectionArray and DLComplete with
        ' this control.
        ManualDownloadThread = New System.Threading.Thread(AddressOf ManualDownloadThreadCode)
        ManualDownloadThread.Start()

    End Sub
    ''' <summary>
    ''' For each entry in turn: move the sim clock offset to that time, download the global weather,
    ''' and save it under a name built from the date and hour. When all entries are done it signals
    ''' the timer, shows the result and refreshes the weather.
    ''' </summary>
    Private Sub ManualDownloadThreadCode()
        System.Threading.Thread.CurrentThread.Priority = Threading.ThreadPriority.Highest
        ' Asks any download the main UI reports as in progress to stop before this one starts.
        If ASA_Data.mMainUI.progDownload > 0 Then
            ASA_WxDownload.CancelDownload = True

        End If

        Dim myLp As Integer
        For myLp = 0 To dateCollectionArray.Length - 1
            Dim mdatetime As String
            mdatetime = dateCollectionArray(myLp).theDate.ToLongDateString
            mdatetime = mdatetime & " " & dateCollectionArray(myLp).theTime.ToString("00") & ":00:00"
            Dim dDateTime As Date = CDate(mdatetime)


            Dim dToTime As Date = dDateTime
            Dim dFromTime As Date = Now.ToUniversalTime

            ' Get the difference between the desired time and the actual time
            ' Now apply the difference between the current Sim Date/Time and the desired start Date/Time
            ASA_WxDownload.lastcomptime = Nothing
            ' DateDiff counts minutes from the target time to now, and the sign is flipped. For
            ' example, a target two hours ago gives 120, so the offset is -120. The value left
            ' after the loop comes from the last entry.
            ASA_Data.ActiveDateTime_Modifier = -DateDiff(DateInterval.Minute, dToTime, dFromTime, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

            ' The hour goes in as "0" format with no leading zero, for example "6", while the file
            ' name below uses "06".
            ASA_WxDownload.Download_Global_Wx(dateCollectionArray(myLp).theDate, dateCollectionArray(myLp).theTime.ToString("0"))
            Dim myfilename As String
            ' For 7 March 2015 at hour 6 this gives "<AppData>\Weather\2015-03-07_06Z.wx".
            myfilename = ASA_Data.ASAAppData & "\Weather\" & dateCollectionArray(myLp).theDate.ToString("yyyy-MM-dd") & "_" & dateCollectionArray(myLp).theTime.ToString("00") & "Z.wx"
            ASA_FilesDB.Save_Weather_File(myfilename)
        Next
        ' Set before the modal message below, so Timer1 can close the progress message while this
        ' thread waits on its own dialog.
        DLComplete = True
        Dim msg2 As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
        msg2.StartPosition = FormStartPosition.CenterScreen
        msg2.Message = "Your historical offline file(s) has/have been download and saved, and the weather system will now refresh with the new data..."
        msg2.Title = "Historical Date/Time Activated"
        msg2.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
        msg2.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgInformation
        ' ShowDialog here is called from the worker thread, so this thread waits until the user
        ' closes the dialog, and only then is the weather refreshed.
        msg2.ShowDialog()
        msg2.Close()
        msg2.Dispose()

        ' Clears the cancel request so that later downloads are not stopped by it.
        ASA_WxDownload.CancelDownload = False
        Call ASA_Synthesis.RefreshWx(False)
    End Sub

    Private Sub btn_delete_row_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete_row.Click
        If dgDownload.Rows.Count > 0 Then
            ' Removes the row that has focus, not necessarily the last row.
            dgDownload.Rows.RemoveAt(dgDownload.CurrentRow.Index)
        End If
        DisableButtons()
    End Sub

    Private Sub btn_add_row_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add_row.Click
        RowsAdd(1)
    End Sub

    Private Sub btn_clear_rows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_clear_rows.Click
        ClearAllRows()
    End Sub

    ''' <summary>
    ''' Keeps edits from pointing to the future. A date after today's UTC date becomes today, and an
    ''' hour on today's date that is later than the previous UTC hour becomes that previous hour.
    ''' Writing a corrected value raises this event again, but the second pass finds nothing to
    ''' correct and stops.
    ''' </summary>
    Private Sub dgDownload_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDownload.CellValueChanged
        Dim rowidx, colidx As Integer
        rowidx = e.RowIndex
        colidx = e.ColumnIndex
        Dim mdate As Date
        Dim mtime As String
        ' Reads both cells whichever column changed, because correcting the hour depends on the
        ' date in the same row.
        mdate = CDate(dgDownload.Item(0, rowidx).Value)
        mtime = dgDownload.Item(1, rowidx).Value

        If colidx = 0 Then
            If mdate > Now.ToUniversalTime Then
                dgDownload.Item(0, rowidx).Value = FormatDateTime(Now.ToUniversalTime, DateFormat.ShortDate)
            End If
        Else
            ' Compares with today's UTC date at midnight, so only rows dated today are limited by
            ' the hour.
            If mdate = CDate(FormatDateTime(Now.ToUniversalTime, DateFormat.ShortDate)) Then
                ' For example, at 09:20 UTC a choice of "12:00" is greater than 8 and is replaced
                ' with "08:00".
                If CInt(Mid(mtime, 1, 2)) > (Now.ToUniversalTime.Hour - 1) Then
                    Dim strHour As String = (Now.ToUniversalTime.Hour - 1).ToString
                    If strHour < 0 Then strHour = 0
                    If strHour < 10 Then
                        strHour = "0" & strHour & ":00"
                    Else
                        strHour = strHour & ":00"
                    End If

                    dgDownload.Item(1, rowidx).Value = (strHour)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so the progress message is closed on the thread that showed it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If DLComplete Then
            Timer1.Enabled = False
            ' The timer is stopped first so that a slow Close cannot let the next tick start a
            ' second close.
            mymsg.Close()
            ' Under Mono a Close() while the download's modal message is up is ignored; the timer
            ' then tries again.
            Timer1.Enabled = Not mymsg.IsDisposed
        End If
    End Sub

    ''' <summary>
    ''' Applies one historical date and time as a clock offset without downloading anything. Unlike
    ''' the Download path, it turns automatic downloads back on.
    ''' </summary>
    Private Sub HiFiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HiFiButton1.Click
        If ASA_Data.mMainUI.progDownload > 0 Then
            ASA_WxDownload.CancelDownload = True
        End If
        ASA_Data.mMainUI.opt_SyncReal.Checked = False
        ASA_Data.mMainUI.opt_SyncSimTime.Checked = False

        Dim mdatetime As String
        mdatetime = DateTimePicker1.Value.ToLongDateString
        ' ComboBox1 and ComboBox2 supply the hour and minute positions of the string, for example
        ' "… 06:30:00".
        mdatetime = mdatetime & " " & ComboBox1.SelectedItem.ToString & ":" & ComboBox2.SelectedItem.ToString & ":00"


        Dim dDateTime As Date = CDate(mdatetime)


        Dim dToTime As Date = dDateTime
        Dim dFromTime As Date = Now.ToUniversalTime

        ' Check the Date from is > 1 January 2007 and not greater than the current date
        If dToTime > dFromTime Or dToTime < New Date(2007, 1, 1) Then
            Dim msg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
            msg.StartPosition = FormStartPosition.CenterScreen
            msg.Message = "You must select a date/time between January 1, 2007 and now.  Please try again."
            msg.Title = "Invalid Date/Time selected"
            msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
            msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
            msg.ShowDialog()
            msg.Close()
            msg.Dispose()
            Exit Sub
        End If

        ' Get the difference between the desired time and the actual time
        ' Now apply the difference between the current Sim Date/Time and the desired start Date/Time
        ASA_Data.ActiveDateTime_Modifier = -DateDiff(DateInterval.Minute, dToTime, dFromTime, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

        ' Automatic downloads are switched back on so that weather for the offset time is fetched.
        ASA_Data.ASAOptions.SetOption("AutomaticDownloads", True)
        ASA_Data.mOptions.chk_automatic_downloads.Checked = True

        Dim msg2 As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
        msg2.StartPosition = FormStartPosition.CenterScreen
        msg2.Message = "Your historical date/time has been activated, and the weather system will now refresh with the new data..."
        msg2.Title = "Historical Date/Time Activated"
        msg2.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
        msg2.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgInformation
        msg2.ShowDialog()
        msg2.Close()
        msg2.Dispose()

        ASA_WxDownload.CancelDownload = False
        ' Runs on the UI thread after the user closes the dialog above.
        ASA_Synthesis.RefreshWx(False)
    End Sub

End Class

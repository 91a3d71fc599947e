' Runs the application's main window. Its navigation buttons swap the centre screen through
' ASA_Engine, and each button is disabled while its own screen is showing. Timer1_Tick drives the
' periodic work: it finishes the start-up progress, refreshes the status labels and the date/time
' display, and, when sim-time sync is on, turns the sim's clock into a stored UTC time that shifts
' the active time offset. A background thread started from the constructor waits for InitComplete,
' then keeps trying to connect to the sim and updates the closest station until
' ASA_Data.ForceShutDown is set. Every close request ends in ShutDownASX, which saves options
' before the form really closes.
Imports PeldaTo.DraroFen_Logging
Imports System.Threading
Public Class Main_UI
    Inherits System.Windows.Forms.Form
    Private mouse_offset As Point
    ''' <summary>
    ''' Rebuilt from scratch on each setTooltips call; the old instance is disposed first.
    ''' </summary>
    Private mTooltip As ToolTip 'use with the tooltips class
    Private bLoading As Boolean
    ''' <summary>
    ''' The background thread stays in its one-second wait loop until this becomes True.
    ''' </summary>
    Public InitComplete As Boolean = False
    Private DTRefreshCtr As Integer = 0
    ''' <summary>
    ''' Progress values that other code writes. Update_Progbars only checks for non-zero to show a
    ''' label, and caps any value above 100 back in this field.
    ''' </summary>
    Public progSynthesis As Integer = 0
    Public progDownload As Integer = 0
    Public progDepict As Integer = 0
    ''' <summary>
    ''' Tracks whether each status label was shown on the last refresh, so a label is hidden only
    ''' once after its activity drops to zero.
    ''' </summary>
    Private prevDepictActive As Boolean = False
    Private prevSynActive As Boolean = False
    Private prevDLActive As Boolean = False
    ''' <summary>
    ''' Tick counter for Update_Progbars: starting from 0, the labels refresh on the fourth call and
    ''' on every fourth call after that.
    ''' </summary>
    Private progctr As Integer = 0
    Private proglmt As Integer = 3
    Private progctr2 As Integer = 0
    Private proglmt2 As Integer = 30
    Private doingbyx As Boolean = False
    ''' <summary>
    ''' Counts timer ticks before sim-time sync starts. It is never reset, so once it reaches 20 the
    ''' sync runs on every tick while the option stays checked.
    ''' </summary>
    Private trctr As Integer = 0
    ''' <summary>
    ''' The default Date equals Nothing, which Update_SimTime treats as "no sim time seen yet" and
    ''' which forces the first weather refresh.
    ''' </summary>
    Private LastSimTime As Date = New Date
    ''' <summary>
    ''' Set once the first download is judged complete, then consumed by the next block in the same
    ''' tick to enable the toolbar.
    ''' </summary>
    Public EnableTrigger As Boolean = False
    ''' <summary>
    ''' This instance is replaced in ASA_Initialization before any thread is started.
    ''' </summary>
    Private ASAMainThread As New Thread(AddressOf ASAMainThread_Proc)
    ''' <summary>
    ''' While True, FormClosing cancels the close and sends it through ShutDownASX. ShutDownASX
    ''' clears it so that its own Me.Close goes through.
    ''' </summary>
    Private AltF4 As Boolean = True

    'declare the routine here so that we can overload the base subroutine
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' On window message &H313, the tray menu opens at the current cursor position. The message
        ' still reaches the base handler afterwards.
        If m.Msg = &H313 Then
            Dim x As Integer = System.Windows.Forms.Cursor.Position.X
            Dim y As Integer = System.Windows.Forms.Cursor.Position.Y
            x -= 0
            y -= 0
            Me.NotifyMenu.Show(x, y)
        End If
        MyBase.WndProc(m)
    End Sub
    Public Sub New()


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Declare all pen and text refresh points
        'to properly initialize
        'prevent flickering during load
        '***************************************
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' Double buffering together with user painting keeps the form from flickering while it
        ' loads. UpdateStyles applies the flags.
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)

        UpdateStyles()
        ' Starts the background thread while the form is still being built; the thread sleeps
        ' until InitComplete is set.
        ASA_Initialization()
        ' Wired by hand; the matching MouseUp and MouseMove handlers use Handles clauses.
        AddHandler Me.MouseDown, AddressOf Main_UI_MouseDown
    End Sub

    Private Sub Main_UI_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The offset from the cursor to the form's corner; MouseMove drags by it.
        mouse_offset = New Point(-e.X, -e.Y)
    End Sub
    Private Sub Main_UI_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Sets -Y to 100, which fails the "< 75" test in MouseMove, so nothing drags until the
        ' next MouseDown.
        mouse_offset.Y = -100
    End Sub
    Private Sub Main_UI_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Drags only while the left button is held and the grab point was less than 75 pixels
        ' below the form's top edge. A press at Y = 40 stores -40 and drags; a press at Y = 120
        ' does not.
        If (e.Button = Windows.Forms.MouseButtons.Left And -mouse_offset.Y < 75) Then
            Dim mousePos As Point = MousePosition
            ' Subtracts the grab point from the screen cursor position, so the spot under the
            ' cursor stays put while the form moves.
            mousePos.Offset(mouse_offset.X, mouse_offset.Y)
            Me.Location = mousePos
        End If
    End Sub

    Private Sub setTooltips()
        'value during runtime (in case they want to disable tooltips
        ' via some menu somewhere

        If Not (mTooltip Is Nothing) Then mTooltip.Dispose()

        mTooltip = New ToolTip()
        ' Tooltips appear after half a second and stay up for ten seconds.
        mTooltip.AutoPopDelay = 10000
        mTooltip.InitialDelay = 500
        mTooltip.ReshowDelay = 500
        mTooltip.ShowAlways = False
        mTooltip.ShowAlways = True
        'cycle this off to force the tooltip to start
        mTooltip.Active = False

        mTooltip.SetToolTip(btn_quick_start, "Click to view the 'Main' screen.")
        mTooltip.SetToolTip(btn_briefing, "Click to view the 'Briefing' screen.")
        mTooltip.SetToolTip(btn_map, "Click to view the 'Map' screen.")
        mTooltip.SetToolTip(btn_report, "Click to view the 'Report' screen.")
        mTooltip.SetToolTip(btn_options, "Click to view the 'Options' screen.")
        mTooltip.SetToolTip(btn_download, "Click to download latest weather data.")
        mTooltip.SetToolTip(btn_Graphics_Capture, "Click to view the 'Graphics Capture' screen.")
        mTooltip.SetToolTip(btn_open, "Click to open a .wx file.  This will disable automatic updates.")
        mTooltip.SetToolTip(btn_save, "Click to save current weather to a local file.")
        mTooltip.SetToolTip(btn_help, "Click to open the documentation.")
        mTooltip.SetToolTip(btn_fsx_start, "Click to launch Flight Simulator.")
        mTooltip.SetToolTip(btn_refresh, "Click to refresh the weather data.")
        mTooltip.SetToolTip(btn_Sigmet, "Click to view the 'Sigmet/Airmet' screen.")
        mTooltip.SetToolTip(btn_wx_config, "Click to view the 'Wx Config' screen.")
        mTooltip.SetToolTip(btn_wx_finder, "Click to view the 'Wx Finder' screen.")
        mTooltip.SetToolTip(btn_Send_To_Tooltray, "Click to send ASE to the system tray.")
        mTooltip.SetToolTip(btn_minimise, "Click to minimize ASE.")
        mTooltip.SetToolTip(btn_exit, "Click to close ASE.")

        ' The tooltip is turned back on only after all the texts are set, then ShowAlways is
        ' cycled again so tips show even when the form is inactive.
        mTooltip.Active = True
        mTooltip.ShowAlways = False
        mTooltip.ShowAlways = True

    End Sub
    ''' <summary>
    ''' Enables all ten screen buttons except the one whose index equals except. The indexes follow
    ''' EnumStates, so except = 2 leaves only the map button disabled; a value outside 0 to 9
    ''' enables every one.
    ''' </summary>
    Public Sub EnableButtons(ByVal except As Integer)
        btn_quick_start.Enabled = IIf(except = 0, False, True)
        btn_report.Enabled = IIf(except = 1, False, True)
        btn_map.Enabled = IIf(except = 2, False, True)
        btn_briefing.Enabled = IIf(except = 3, False, True)
        btn_wx_config.Enabled = IIf(except = 4, False, True)
        btn_wx_finder.Enabled = IIf(except = 5, False, True)
        btn_options.Enabled = IIf(except = 6, False, True)
        btn_download.Enabled = IIf(except = 7, False, True)
        btn_Sigmet.Enabled = IIf(except = 8, False, True)
        btn_Graphics_Capture.Enabled = IIf(except = 9, False, True)

        'fs start button
        EnableFSButton()
    End Sub
    ''' <summary>
    ''' Enables the launch button only when the selected version's executable exists under its
    ''' configured folder and the sim is not set as non-local. For any other version string the
    ''' button keeps its current state.
    ''' </summary>
    Private Sub EnableFSButton()
        Select Case ASA_Data.fsVersion
            Case "FSX"
                If (IO.File.Exists(ASA_Data.FSXPath & "\fsx.exe") And ASA_Data.bFSNonLocal = False) Then
                    btn_fsx_start.Enabled = True
                Else
                    btn_fsx_start.Enabled = False
                End If
            Case "FS9"
                If (IO.File.Exists(ASA_Data.FS9Path & "\fs9.exe") And ASA_Data.bFSNonLocal = False) Then
                    btn_fsx_start.Enabled = True
                Else
                    btn_fsx_start.Enabled = False
                End If
        End Select
    End Sub
    Private Sub popDescriptionLabel(ByVal index As Integer)
        Dim s As String = ""

        Select Case index
            Case 0 : s = "This is the main control screen"
            Case 1 : s = "This is the options screen"
            Case 2 : s = "This is the manifest screen"
            Case 3 : s = "This is the seating diagram screen"
            Case 4 : s = "This is the report screen"
            Case 5 : s = "This is the aircraft screen"
        End Select

    End Sub
    ''' <summary>
    ''' Records the screen name, fills its controls, hides the others and disables its button.
    ''' Screens that need extra setup do it before or after calling this.
    ''' </summary>
    Private Sub LoadControls(ByVal name As String, ByVal index As Integer)
        ASA_Data.currControl = name

        'in the center screen, load in all text headers

        ASA_Engine.popControls(ASA_Data.currControl)
        ASA_Engine.HideControls(index)
        EnableButtons(index)

        popDescriptionLabel(index)
    End Sub
    Private Sub Update_Progbars()
        '***************************************************
        'this routine updates the progress indicator labels
        '***************************************************
        If progctr >= proglmt Then
            progctr = 0

            'Synthesis
            '---------------
            If (progSynthesis <> 0) Then
                If progSynthesis > 100 Then progSynthesis = 100
                lbl_synth_prog.Visible = True
                lbl_synth_prog.Text = "Synthesis Active"
                lbl_synth_prog.ForeColor = Color.LawnGreen
                lbl_synth_prog.Update()
                prevSynActive = True
            ElseIf prevSynActive = True Then
                prevSynActive = False
                lbl_synth_prog.Visible = False
                lbl_synth_prog.Update()

            End If
            '---------------

            'Depiction
            '---------------
            If (progDepict <> 0) Then
                If progDepict > 100 Then progDepict = 100
                lbl_depict_prog.Visible = True
                lbl_depict_prog.Text = "Depiction Output Active"
                lbl_depict_prog.ForeColor = Color.LawnGreen
                lbl_depict_prog.Update()
                prevDepictActive = True
            ElseIf prevDepictActive = True Then
                prevDepictActive = False
                lbl_depict_prog.Visible = False
                lbl_depict_prog.Update()

            End If
            '---------------

            'Download
            '---------------
            If (progDownload <> 0) Then

                If progDownload > 100 Then progDownload = 100
                lbl_download_prog.Visible = True
                lbl_download_prog.Text = "Download Active"
                lbl_download_prog.ForeColor = Color.LawnGreen
                lbl_download_prog.Update()
                prevDLActive = True
            ElseIf prevDLActive = True Then
                prevDLActive = False
                lbl_download_prog.Visible = False
                lbl_download_prog.Update()

            End If
            '---------------

        Else
            progctr += 1

        End If

        ' progctr2 wraps from 30 back to 0.
        If progctr2 >= proglmt2 Then
            progctr2 = 0
        Else
            progctr2 += 1
        End If
    End Sub
    Private Sub ShutDownASX(Optional ByVal fastexit As Boolean = False)
        ' ******************************************
        ' This subroutine is the main ASE shutdown procedure.
        ' ******************************************

        AltF4 = False
        'warn if user wants to exit with fsx running
        Try
            ' The running-process check applies only when virtual stations are enabled and the
            ' caller did not ask for a fast exit.
            If ASA_Data.ASAOptions("CreateVirtualStations") And Not fastexit Then
                Dim fs As New System.Diagnostics.Process
                Dim allproc As System.Diagnostics.Process()
                allproc = System.Diagnostics.Process.GetProcesses

                For Each p As System.Diagnostics.Process In allproc
                    ' At most one prompt is shown: Exit For stops at the first matching process,
                    ' and a Cancel returns without shutting down.
                    If p.ProcessName = "fsx" Then
                        Dim newMsg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                        newMsg.StartPosition = FormStartPosition.CenterScreen
                        newMsg.Message = "FSX is still running.  If you exit ASE now, FSX will freeze while virtual wx stations are removed.  It is recommended to exit FSX first.  Continue and exit ASE?"
                        newMsg.Title = "Warning!"
                        newMsg.ButtonStyle = 1
                        newMsg.MessageIcon = 1
                        newMsg.ShowDialog()
                        If newMsg.ButtonDialogResult <> PeldaTo.HiFi_Util_Msg.eResult.OK Then
                            'they chose not to.
                            If Not (newMsg.IsDisposed) Then
                                newMsg.Close()
                                newMsg.Dispose()
                            End If
                            Return
                        Else
                            'they chose to.  continue..
                            If Not (newMsg.IsDisposed) Then
                                newMsg.Close()
                                newMsg.Dispose()

                            End If
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ' Setting this flag ends the background thread's loop on its next pass, which can be up to
        ' ten seconds later.
        ASA_Data.ForceShutDown = True
        'save all options/settings to db
        ASA_Data.ASAOptions.SaveActiveItems()

        ' Options are saved before the shutdown flag is set and the form is closed.
        ASA_Data.ASA_ShuttingDown = True
        'End of shutdown
        'terminate exec
        Me.Close()
    End Sub
    Private Sub ASAMainThread_Proc()
        ' ******************************************
        ' This procedure waits for initialization, then keeps
        ' the sim connection alive and updates the closest station
        ' ******************************************
        Thread.CurrentThread.Priority = ThreadPriority.BelowNormal
        ' Polls once a second, so start-up work can finish before the first connection attempt.
        Do Until InitComplete = True
            System.Threading.Thread.Sleep(1000)
        Loop
        Do Until ASA_Data.ForceShutDown = True

            ' First establish connection to Flight Sim
            ' ******************************************
            If ASA_SimEvents.mConnect IsNot Nothing AndAlso ASA_Data.FS_Connected = False Then
                ' A connection is attempted only when the connection object exists and the sim is
                ' not already connected. Otherwise the pass just updates the closest station.
                ASA_UpdateProcs.Attempt_SimConnect_Connection()
            End If
            '***************************
            ASA_UpdateProcs.Update_ClosestStation()
            ' Each pass is ten seconds apart. That is also how long shutdown may wait for this
            ' loop to see ForceShutDown.
            Thread.Sleep(10000)
        Loop


    End Sub
    Public Sub ASA_Initialization()
        If Not ASAMainThread Is Nothing Then ASAMainThread = Nothing
        ' A fresh Thread object is needed because a Thread can only be started once.
        ASAMainThread = New Thread(AddressOf ASAMainThread_Proc)

        ' ******************************************
        ' This sub will get the ASA system ready for execution
        ' ******************************************

        ' First update the local log
        ' ******************************************
        LogMessage(ASA_Data.ASAAppData, "Initializing ASE", "ASE_Log.txt", True, True)
        ' ******************************************
        ASAMainThread.Start()

    End Sub
    ''' <summary>
    ''' Refresh the date and time display on ASA
    ''' </summary>
    Public Sub Refresh_DT()
        ' The displayed value is the PC clock shifted by ActiveDateTime_Modifier minutes. When
        ' sim-time sync is on and a sim time has been stored, the stored sim time is shown
        ' instead, converted to GMT if that option is selected.
        Dim dtToDisp As Date

        'force to realtime/GMT
        If opt_SyncReal.Checked = True Then
            dtToDisp = Now
            ' Real-time sync zeroes the minute offset, so the calculation below gives the current
            ' PC time.
            ASA_Data.ActiveDateTime_Modifier = 0.0
            'set to GMT
            If RadioButton1.Checked = True Then dtToDisp = dtToDisp.ToUniversalTime
        End If

        'calc the active date/time
        dtToDisp = DateAdd(DateInterval.Minute, ASA_Data.ActiveDateTime_Modifier, Now)

        'force to simtime
        If opt_SyncSimTime.Checked = True And Not ASA_Data.StoreSimTime = Nothing Then
            ' StoreSimTime is built from parsed sim values and is compared with UTC elsewhere.
            ' ToLocalTime treats a value of unspecified kind as UTC.
            dtToDisp = ASA_Data.StoreSimTime.ToLocalTime
        End If


        'set to GMT
        If RadioButton1.Checked = True Then dtToDisp = dtToDisp.ToUniversalTime

        Label_Date.Text = dtToDisp.ToShortDateString
        ' Hours and minutes are zero-padded, so 9:05 shows as "09:05" followed by the zone suffix.
        Label_Time.Text = dtToDisp.Hour.ToString("00") & ":" & dtToDisp.Minute.ToString("00")
        If RadioButton1.Checked = True Then
            Label_Time.Text = Label_Time.Text & " GMT"
        Else
            Label_Time.Text = Label_Time.Text & " Local PC"
        End If

    End Sub
    ''' <summary>
    ''' Runs on its own STA thread, started by btn_open_Click, because the file dialog needs a
    ''' single-threaded apartment.
    ''' </summary>
    Private Sub LWF_Thread()
        Dim lwfd As New OpenFileDialog

        'set options
        lwfd.InitialDirectory = ASA_FilesDB.Get_ASA_Weather_Folder
        lwfd.Filter = "ASE Weather Files (*.Wx)|*.wx"
        lwfd.Multiselect = False

        'show dialog
        If lwfd.ShowDialog = DialogResult.OK Then
            If Not lwfd.FileName Is Nothing Then
                LogMessage(ASA_Data.ASAAppData, "Loading weather file: " & lwfd.FileName, "ASE_Log.txt", True, True)
                ASA_FilesDB.Load_Weather_File(lwfd.FileName)
                ' Clearing the last completion time changes the start-up completion test in
                ' Timer1_Tick.
                ASA_WxDownload.lastcomptime = Nothing
            End If
        End If

    End Sub
    Private Sub Main_UI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'show the build no in the label
        Dim bv As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.MinorRevision.ToString
        lbl_build.Text = "Build: " & bv

        'set tooltips timing
        setTooltips()

        'update main menu screen
        ASA_Data.currControl = "Main"
        ' Opens on the Main screen (index 0) without going through LoadControls.
        ASA_Engine.popControls(ASA_Data.currControl)
        ASA_Engine.HideControls(0)
        popDescriptionLabel(0)
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' The main screen's own items refresh on every tick, but only while that screen is
        ' visible.
        If Not ASA_Data.mMain Is Nothing AndAlso ASA_Data.mMain.Visible Then ASA_Data.mMain.Update_Form_Items()
        ' The main screen's init bar follows the first weather download; once weather is held, that
        ' download has ended or automatic downloads are off, it completes and the buttons are enabled.
        If Not ASA_Data.mMain Is Nothing AndAlso ASA_Data.mMain.NewProgPercentage < 100 Then
            ASA_Data.mMain.NewProgPercentage = progDownload
            ' Start-up counts as complete when any of three things holds: weather has been
            ' received, a download has completed and nothing is in progress, or automatic
            ' downloads are off.
            If WorldData.Weather.LastUpdate <> Nothing Or (ASA_WxDownload.lastcomptime <> Nothing And progDownload = 0) Or Not CBool(ASA_Data.ASAOptions("AutomaticDownloads")) Then
                ASA_Data.mMain.NewProgPercentage = 100
                Me.EnableTrigger = True
            End If
        End If
        '***************************
        'If the main ASA form is active and not minimised,
        'Update the progress bars, DT and ASA sim mode
        '***************************
        If Me.EnableTrigger Then
            ' The timer is paused while the toolbar is enabled, and EnableTrigger is cleared so
            ' this runs once.
            Timer1.Enabled = False
            ' Index 0 leaves the Main button disabled, because the Main screen is the one showing.
            EnableButtons(0)
            btn_save.Enabled = True
            btn_open.Enabled = True
            btn_refresh.Enabled = True
            btn_help.Enabled = True
            Me.EnableTrigger = False
            Timer1.Enabled = True
        End If
        ' Status labels and the sim mode update only while the form is shown and not minimised.
        If Me.WindowState = FormWindowState.Normal And Me.Visible = True Then
            Update_Progbars()
            lbl_FSMode.Text = ASA_Data.fsVersion
            If ASA_Data.FS_Connected Then
                lbl_FSMode.ForeColor = Color.DarkGreen
            Else
                lbl_FSMode.ForeColor = Color.DarkRed
            End If
        End If

        'refresh the dt every 10 ticks
        If DTRefreshCtr >= 10 Then
            DTRefreshCtr = 0
            Refresh_DT()
        Else
            DTRefreshCtr += 1
        End If

        'store the current active datetime
        ASA_Data.StoreActiveTime = DateAdd(DateInterval.Minute, ASA_Data.ActiveDateTime_Modifier, Now).ToUniversalTime

        'if the user wants to sync to sim time, do here
        If opt_SyncSimTime.Checked Then
            If trctr >= 20 Then

                'set the Simtime var
                If ASA_SimEvents.mConnect IsNot Nothing AndAlso ASA_Data.FS_Connected AndAlso ASA_Data.FS_Time > 0 Then
                    ' A new sim time is built only while connected and with a positive
                    ' time-of-day. Otherwise Update_SimTime below reuses the last stored value.
                    Dim FSD As Integer = ASA_Data.FS_Day
                    Dim FSM As Integer = ASA_Data.FS_Month
                    Dim FSY As Integer = ASA_Data.FS_Year
                    Dim FSMin As Integer = 0
                    Dim FSHour As Integer = 0

                    Dim tmpsecs As Integer = ASA_Data.FS_Time
                    Dim secs As Integer = 0
                    Dim mins As Integer = 0
                    Dim hours As Integer = 0

                    ' Splits FS_Time, a count of seconds, into hours, minutes and seconds. For
                    ' example, 45296 seconds gives 754 minutes and 56 seconds, and then 12 hours
                    ' and 34 minutes, so 12:34:56.
                    While tmpsecs > 59
                        tmpsecs -= 60
                        mins += 1
                    End While
                    secs = tmpsecs
                    tmpsecs = mins
                    While tmpsecs > 59
                        tmpsecs -= 60
                        hours += 1
                    End While
                    mins = tmpsecs

                    'Any FS date before January 2006 is bumped to January 1, 2007
                    'and Force to Sim Time is switched off.

                    Dim sdt As Date = Date.Parse(FSY.ToString("0000") & "-" & FSM.ToString("00") & "-" & FSD.ToString("00") & " " & hours.ToString("00") & ":" & mins.ToString("00") & ":" & secs.ToString)
                    If sdt < New Date(2006, 1, 1) Then
                        sdt = Date.Parse("2007-01-01 " & hours.ToString("00") & ":" & mins.ToString("00") & ":" & secs.ToString)
                        If opt_SyncSimTime.Checked Then
                            ' The timer stops while the modal warning is open, so no further ticks
                            ' run meanwhile. Unchecking the option ends sim-time sync.
                            Timer1.Enabled = False
                            Dim newMsg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                            newMsg.StartPosition = FormStartPosition.CenterScreen
                            newMsg.Message = "Your FS Date is set prior to January 1, 2007 (earlier than available wx data), using Force to Sim Time.  Your active date has been set to January 1, 2007 and Force to Sim Time will been disabled to allow dynamic updates from this point forward."
                            newMsg.Title = "Warning!"
                            newMsg.ButtonStyle = 1
                            newMsg.MessageIcon = 1
                            newMsg.ShowDialog()
                            newMsg.Close()
                            opt_SyncSimTime.Checked = False
                            Timer1.Enabled = True
                        End If
                    End If

                    'safeguard to ensure that a FutureDate is never sent.
                    If sdt > Now.ToUniversalTime Then sdt = Now.ToUniversalTime
                    ASA_Data.StoreSimTime = sdt

                End If
                'refresh weather if we've gone over 5mins of simtime
                Update_SimTime()
            Else
                trctr += 1
            End If
        End If

    End Sub
    ''' <summary>
    ''' Moves the active time to the stored sim time and derives the minute offset that Refresh_DT
    ''' and Timer1_Tick apply to the PC clock. Weather refreshes on the first sim time seen and
    ''' whenever the sim time jumps.
    ''' </summary>
    Private Sub Update_SimTime()
        'if the user wants to force to the given simtime,
        'do it here
        '************************************************
        Dim tt As Date = ASA_Data.StoreSimTime

        If Not tt = Nothing Then
            ASA_Data.StoreActiveTime = tt
            'set ActiveDateTime_Modifier to sync
            ASA_Data.ActiveDateTime_Modifier = DateDiff(DateInterval.Minute, tt, Now.ToUniversalTime) * -1
            'If the sim time jumps more than 5 mins either way, refresh the active time

            If LastSimTime = Nothing Or Math.Abs(DateDiff(DateInterval.Minute, LastSimTime, tt)) > 5 Then
                LastSimTime = tt
                ASA_Synthesis.RefreshWx(False)
            End If

            ' LastSimTime follows every call, so each check compares with the previous call's sim
            ' time rather than the last refresh. Slow steady progress therefore never triggers a
            ' refresh.
            If Not LastSimTime = Nothing Then LastSimTime = tt

        End If

    End Sub
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        doingbyx = True
        ShutDownASX()
    End Sub
    Private Sub btn_minimise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_minimise.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    Private Sub btn_Send_To_Tooltray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Send_To_Tooltray.Click
        ' Hides the window and shows the tray icon. Double-clicking the icon, or the Open and
        ' Reset items on its menu, bring the window back.
        Me.Hide()
        ASANotify.Visible = True
    End Sub

    Private Sub btn_quick_start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_quick_start.Click

        Me.LoadControls("Main", 0)

    End Sub
    Public Sub btn_report_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_report.Click
        ' The reports control is loaded before the screen switch, so LoadControls can fill it.
        ASA_Engine.LoadReportsControl()

        Me.LoadControls("Reports", 1)
    End Sub
    Private Sub btn_Sigmet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sigmet.Click
        Me.LoadControls("Sigmet", 8)
    End Sub

    Private Sub btn_map_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_map.Click
        ' The map screen does not use LoadControls, so currControl is not changed and popControls
        ' is not called. It hides the other screens and sets the buttons directly.
        ASA_Engine.LoadMapControl(False)

        'ensure that the appropriate station is loaded
        If Not ASA_Data.mReports Is Nothing Then ASA_Data.SeekStation = ASA_Data.mReports.TextBox_ID.Text
        ASA_Data.mMap.txt_seek_station.Text = ASA_Data.SeekStation
        ' The map is recentred on the station only when it is not locked to the sim position and
        ' the lookup returned an ICAO id.
        If Not ASA_Data.mMap.chk_lock_to_FS_position.Checked Then
            Dim tStation As WorldData.Station.StationStruct = WorldData.Station.StationLookup(ASA_Data.SeekStation, True)
            If Not tStation.ICAOID Is Nothing Then
                ASA_Data.ASAMapImage.RefLat = tStation.Latitude
                ASA_Data.ASAMapImage.RefLon = tStation.Longitude
            End If

        End If

        ASA_Data.mMap.Refresh_Map()

        ASA_Engine.HideControls(2)
        EnableButtons(2)
    End Sub
    Public Sub btn_briefing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_briefing.Click
        Me.LoadControls("Briefing", 3)
    End Sub
    Public Sub btn_wx_config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_wx_config.Click
        Me.LoadControls("WxConfig", 4)

        'ensure that the appropriate station is loaded
        ASA_Data.mWxConfig.WxConfigCurrStation = ASA_Data.SeekStation
        ASA_Data.mWxConfig.loadCurrWeather()
        ASA_Data.mWxConfig.txt_StationID.Text = ASA_Data.SeekStation
        ASA_Data.mWxConfig.btn_Summary.Enabled = False
        ' Each unit box starts on its first entry when nothing is selected (SelectedIndex -1).
        If ASA_Data.mWxConfig.cb_visunits.SelectedIndex < 0 Then ASA_Data.mWxConfig.cb_visunits.SelectedIndex = 0
        If ASA_Data.mWxConfig.cb_pressunits.SelectedIndex < 0 Then ASA_Data.mWxConfig.cb_pressunits.SelectedIndex = 0

    End Sub
    Private Sub btn_wx_finder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_wx_finder.Click
        Me.LoadControls("WxFinder", 5)
    End Sub
    Private Sub btn_Graphics_Capture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Graphics_Capture.Click
        Me.LoadControls("Graphics", 9)
    End Sub
    Private Sub btn_options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_options.Click
        Me.LoadControls("Options", 6)
    End Sub
    Private Sub btn_help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_help.Click
        Try
            Dim tpath As String = Replace(ASA_Data.ASAAppPath, "\", "/")
            Dim docpath As String = "file:///" & tpath & "/Documentation/ASE.pdf"
            Process.Start(docpath)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btn_fsx_start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_fsx_start.Click
        Dim fspath As String = Nothing
        ' For a version string that matches neither case, fspath stays Nothing, File.Exists
        ' returns False, and nothing is launched.
        Select Case ASA_Data.fsVersion
            Case "FSX"
                fspath = ASA_Data.FSXPath & "fsx.exe"
            Case "FS9"
                fspath = ASA_Data.FS9Path & "fs9.exe"
        End Select

        If System.IO.File.Exists(fspath) Then
            ASA_Engine.LaunchFS()
        End If
    End Sub
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        ASA_Data.mMainUI.Show()
        If ASA_Data.mMainUI.WindowState = FormWindowState.Minimized Then ASA_Data.mMainUI.WindowState = FormWindowState.Normal

        ASANotify.Visible = False
    End Sub
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        ' Me.Close raises FormClosing, which still sends the request through ShutDownASX while
        ' AltF4 is set.
        ASA_Data.ASA_ShuttingDown = True
        Me.Close()
    End Sub
    Private Sub ResetScreenLocationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetScreenLocationToolStripMenuItem.Click
        ' Puts the window at (100, 100) and restores it, for a form that has been dragged
        ' off-screen.
        ASA_Data.mMainUI.Location = New Point(100, 100)
        ASA_Data.mMainUI.WindowState = FormWindowState.Normal
        ASA_Data.mMainUI.Show()

        ASANotify.Visible = False
    End Sub


    Private Sub ASANotify_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ASANotify.MouseDoubleClick
        If Me.Visible = False Then
            Me.Show()
            ASANotify.Visible = False

        End If

    End Sub
    Public Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        ' Saving is refused until point data exists at index 104 of the indexed weather.
        If WorldData.Weather.IndexedPointData(104).PointData Is Nothing Then
            LogMessage(ASA_Data.ASAAppData, "No weather has yet been loaded - Cannot save", "ASE_Log.txt", True, True)
            MsgBox("Cannot save weather as weather has not yet been loaded!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim sf As New SaveFileDialog

        'set options
        sf.InitialDirectory = ASA_FilesDB.Get_ASA_Weather_Folder
        sf.Filter = "ASE Weather Files (*.Wx)|*.wx"
        sf.DefaultExt = "*.Wx"
        ' The default file name is the current UTC date and hour followed by "Z".
        sf.FileName = Now.ToUniversalTime.ToString("yyyy-MM-dd HH") & "Z"

        'show dialog
        If sf.ShowDialog = DialogResult.OK Then
            If Not sf.FileName Is Nothing Then ASA_FilesDB.Save_Weather_File(sf.FileName)
        End If
    End Sub
    Public Sub btn_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_open.Click
        Dim th As New Thread(AddressOf LWF_Thread)
        ' The STA apartment lets the file dialog run outside the UI thread; at lowest priority,
        ' loading the file does not compete with the UI.
        th.SetApartmentState(ApartmentState.STA)
        th.Priority = ThreadPriority.Lowest
        th.Start()
    End Sub
    Private Sub btn_download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_download.Click
        Me.LoadControls("Download", 7)
    End Sub
    Private Sub btn_refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_refresh.Click
        LogMessage(ASA_Data.ASAAppData, "Manual Wx Refresh Requested....", "ASE_Log.txt", True, True)
        ASA_Synthesis.RefreshWx(False)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each click flips the global-switch flag.
        If ASA_Data.bASASwitchtoGlobal Then
            ASA_Data.bASASwitchtoGlobal = False
        Else
            ASA_Data.bASASwitchtoGlobal = True
        End If
    End Sub
    Private Sub opt_SyncReal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_SyncReal.CheckedChanged
        ' The two sync options exclude each other. Unchecking the other one raises its handler,
        ' which does nothing because it is now unchecked.
        If opt_SyncReal.Checked Then
            opt_SyncSimTime.Checked = False
        End If
    End Sub

    Private Sub opt_SyncSimTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_SyncSimTime.CheckedChanged
        If opt_SyncSimTime.Checked Then
            opt_SyncReal.Checked = False
        End If
    End Sub

    Private Sub Main_UI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close request, whether Alt+F4, the title bar or the tray menu, is cancelled here and
        ' handed to ShutDownASX, which may prompt, saves options and closes again with AltF4
        ' cleared.
        If AltF4 Then
            e.Cancel = True
            ShutDownASX()
        End If
    End Sub

    Private Sub NotifyMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NotifyMenu.Opening

    End Sub
End Class
''' <summary>
''' The screen indexes that LoadControls, HideControls and EnableButtons take.
''' </summary>
Public Enum EnumStates
    ''' <summary>
    ''' For example, Map = 2 is the index btn_map_Click passes to HideControls and EnableButtons.
    ''' </summary>
    Main = 0
    Reports = 1
    Map = 2
    Briefing = 3
    WxConfig = 4
    WxFinder = 5
    Options = 6
    Download = 7
    Sigmet = 8
    Graphics = 9
End Enum

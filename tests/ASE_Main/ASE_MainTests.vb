Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Microsoft.FlightSimulator.SimConnect
Imports Xunit
Imports ASE
Imports WorldData

''' <summary>
''' The SIGMET/PIREP screen and pilot-report posting, the Main screen and the main window.
''' </summary>
Public Class ASE_MainTests
    ''' <summary>
    ''' Shared across the tests of this class, so the main window is built and shown only once; the
    ''' licence step and the shutdown flags are still reset on each call.
    ''' </summary>
    Private Shared mStarted As Boolean
    ''' <summary>
    ''' Reflection flags that reach private handlers and controls on the screens as well as the
    ''' shared fields of ASA_Data.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' Tries a property first and falls back to a field, because the objects looked up here expose
    ''' their members in either form.
    ''' </summary>
    Private Shared Function Ctl(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, Flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Calls a member by name, private ones included; an exception it throws arrives wrapped in a
    ''' TargetInvocationException.
    ''' </summary>
    Private Shared Sub Invoke(ByVal o As Object, ByVal name As String, ParamArray args() As Object)
        o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Sub

    ''' <summary>
    ''' Calls the named handler directly with o as sender, so it runs whether or not the button is
    ''' enabled or visible.
    ''' </summary>
    Private Shared Sub Click(ByVal o As Object, ByVal handler As String)
        Invoke(o, handler, o, EventArgs.Empty)
    End Sub

    Private Shared Sub SetD(ByVal name As String, ByVal value As Object)
        GetType(ASA_Data).GetField(name, Flags).SetValue(Nothing, value)
    End Sub

    ''' <summary>The start behind the licence check (as tests/ASE/ASE_StartTests.vb); no key is made.</summary>
    Private Shared Function Start() As String
        Dim appData As String = ASEStart.BehindLicence()
        ' Reset on every call because the exit test sets both flags.
        SetD("ASA_ShuttingDown", False)
        ASA_Data.ForceShutDown = False
        If mStarted Then Return appData
        ' A new window is made when none exists or the one held was disposed.
        If ASA_Data.mMainUI Is Nothing OrElse ASA_Data.mMainUI.IsDisposed Then ASA_Data.mMainUI = New Main_UI
        ASA_Data.mMainUI.InitComplete = True
        If ASA_Data.ASAMapImage Is Nothing Then ASA_Data.ASAMapImage = New ASA_Imagery
        ASA_Data.mMainUI.Show()
        ' Fills the Main and Options screens, then returns the window to its Main state.
        ASA_Engine.popControls("Main")
        ASA_Engine.popControls("Options")
        ASA_Engine.HideControls(EnumStates.Main)
        ASA_Data.SeekStation = "KSEA"
        mStarted = True
        Return appData
    End Function

    ''' <summary>The stand-in server on a free port over a copy of its data; the options point at it.</summary>
    Private Shared Function StartServer(ByRef folder As String) As WxServer.WxServer
        ' The server works on a copy of the data files, so the reports it stores go to the copy
        ' and can be read back without changing the originals.
        folder = Path.Combine(Path.GetTempPath(), "wxsrv_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data"), "*.txt")
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)))
        Next
        Dim srv As New WxServer.WxServer(FreePort(), folder)
        srv.Start()
        ASA_Data.ASAOptions.SetOption("WeatherServerURL", srv.Url)
        ' The pilot report posts go to the same server under its post path.
        ASA_Data.ASAOptions.SetOption("PirepURL", srv.Url & "awas/pirep/post_pirep.php")
        Return srv
    End Function

    ''' <summary>
    ''' Binding to port 0 lets the system choose a free port; the listener is stopped at once and
    ''' only the number is returned.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>
    ''' Answers the dialogs the program shows, from a background thread, and notes each: a message
    ''' box by its title (clicking Answer), a pilot report dialog filled with Report and sent, any
    ''' other window by its type name and caption (closed).
    ''' </summary>
    Private Class Closer
        Implements IDisposable
        ''' <summary>
        ''' Filled from the background thread under a lock on the list itself.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)
        ''' <summary>
        ''' The button clicked on message dialogs; it may be changed while the Closer is running.
        ''' </summary>
        Public Answer As String = "btn_OK"
        ''' <summary>
        ''' Aircraft type and report text typed into each pilot report dialog.
        ''' </summary>
        Public Report() As String = {"B738", "MOD TURB FL350"}
        Private mRun As Boolean = True
        ''' <summary>
        ''' Each form is handled only once, even if it is still open on the next pass.
        ''' </summary>
        Private ReadOnly mDone As New HashSet(Of Form)

        Public Sub New()
            ' A background thread does not keep the process alive, and it runs while the test
            ' thread is blocked in a modal dialog or ShowDialog.
            Dim t As New Threading.Thread(AddressOf Run) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Run()
            Do While mRun
                Try
                    ' Enumerates a copy because forms open and close while the loop runs.
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        ' The main window is never touched; forms without a handle are skipped
                        ' because BeginInvoke needs one.
                        If TypeOf f Is Main_UI OrElse Not f.IsHandleCreated OrElse Not f.Visible OrElse mDone.Contains(f) Then Continue For
                        Dim msg As PeldaTo.HiFi_Util_Msg = TryCast(f, PeldaTo.HiFi_Util_Msg)
                        ' A message with no buttons has nothing to click and is neither recorded
                        ' nor answered.
                        If msg IsNot Nothing AndAlso msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.None Then Continue For
                        mDone.Add(f)
                        SyncLock Seen
                            ' Messages are recorded by title, pilot report dialogs by type name
                            ' alone, and any other window as type name, ":" and caption.
                            Seen.Add(If(msg IsNot Nothing, msg.Title, f.GetType().Name & If(TypeOf f Is NewPirep, "", ":" & f.Text)))
                        End SyncLock
                        ' Answer and Report are read before the action is posted, so a later
                        ' change by the test does not affect a form already found.
                        Dim a As String = Answer
                        If msg IsNot Nothing Then
                            ' The click is posted to the form's own thread rather than run from
                            ' this one.
                            f.BeginInvoke(New MethodInvoker(Sub() CType(f.Controls.Find(a, True)(0), Button).PerformClick()))
                        ElseIf TypeOf f Is NewPirep Then
                            Dim r() As String = Report
                            f.BeginInvoke(New MethodInvoker(Sub()
                                                                f.Controls.Find("txt_AircraftType", True)(0).Text = r(0)
                                                                f.Controls.Find("txt_PirepString", True)(0).Text = r(1)
                                                                CType(f.Controls.Find("btn_Ok", True)(0), Button).PerformClick()
                                                            End Sub))
                        Else
                            ' Windows of any other kind, such as file dialogs, are closed
                            ' unanswered.
                            f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                        End If
                    Next
                Catch ex As Exception
                End Try
                Threading.Thread.Sleep(100)
            Loop
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Only clears the flag; the thread ends after its current sleep.
            mRun = False
        End Sub
    End Class

    ''' <summary>The rows of a grid as lists of cell texts.</summary>
    Private Shared Function Rows(ByVal g As DataGridView) As List(Of String())
        ' Each cell value converted with CStr, so an empty cell gives Nothing.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray()).ToList()
    End Function

    <Fact>
    Public Sub ASE_Main_SigmetScreen_ShowsAdvisoriesWithPositionsAndReports()
        Start()
        Dim folder As String = Nothing
        Dim srv As WxServer.WxServer = StartServer(folder)
        Try
            ' Fills the advisory and report lists from the local server.
            Assert.True(ASA_WxDownload.Download_Global_Wx())
            Click(ASA_Data.mMainUI, "btn_Sigmet_Click")
            Dim s As Sigmet_Control = ASA_Data.mSigmet
            Assert.True(s.Visible)
            ' The tick fills both grids; it is called directly instead of waiting for the timer.
            Invoke(s, "Timer1_Tick", Nothing, EventArgs.Empty)
            Dim mets As List(Of String()) = Rows(CType(Ctl(s, "DataGridView1"), DataGridView))
            Assert.Equal(4, mets.Count)
            Dim sea As Station.VORNDBStruct = Station.VORLookup("SEA")
            Dim olm As Station.VORNDBStruct = Station.VORLookup("OLM")
            Dim sierra() As String = mets.Single(Function(r) r(0) = "SIERRA 1")
            ' Each navigation point is shown with its position rounded to one decimal place.
            Assert.StartsWith("SEA (" & sea.Lat.ToString("0.0") & "/" & sea.Lon.ToString("0.0") & ") - 20W OLM (", sierra(2))
            Assert.Equal("IFR CIG BLW 010/VIS BLW 3SM FG BR. CONDS ENDG 1600Z.", sierra(1))
            Assert.Contains("OLM (" & olm.Lat.ToString("0.0") & "/" & olm.Lon.ToString("0.0") & ")", mets.Single(Function(r) r(0) = "OSCAR 2")(2))
            Dim pireps As List(Of String()) = Rows(CType(Ctl(s, "DataGridView2"), DataGridView))
            Assert.Equal(2, pireps.Count)
            ' The first cell is skipped; the rest are type, position, raw report, latitude and
            ' longitude.
            Assert.Equal({"B738", "10 NM BRG 180 FROM KPAE AT FL080", "UA /OV PAE180010/TM 1120/FL080/TP B738/SK OVC080/TA M02/TB LGT", "047.800", "-122.300"}, pireps(0).Skip(1).ToArray())
            ' Double-clicking a report opens the map there; the SIGMET screen left is disposed.
            Dim g2 As DataGridView = CType(Ctl(s, "DataGridView2"), DataGridView)
            g2.CurrentCell = g2.Rows(0).Cells(0)
            ' The report's latitude, 47.8, becomes the map's reference, and the map button is
            ' disabled because the map is now the current screen.
            Invoke(s, "DataGridView2_CellContentDoubleClick", g2, New DataGridViewCellEventArgs(0, 0))
            Assert.True(ASA_Data.mMap.Visible)
            Assert.Equal(47.8F, ASA_Data.ASAMapImage.RefLat)
            Assert.True(s.IsDisposed)
            Assert.False(CType(Ctl(ASA_Data.mMainUI, "btn_map"), Control).Enabled)
        Finally
            srv.Stop()
            ' The window returns to the Main state even when an assertion fails.
            ASA_Engine.HideControls(EnumStates.Main)
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Main_NewPirep_PostedFromTheSimPosition_ComesBackInTheNextDownload()
        Dim appData As String = Start()
        Dim folder As String = Nothing
        Dim srv As WxServer.WxServer = StartServer(folder)
        Dim sigmet As New Sigmet_Control
        Try
            ' The aircraft south of KSEA at 8000 ft, connected, on live data.
            FSXSim.Running = True
            FSXSim.Seed("PLANE LATITUDE", "47.3")
            FSXSim.Seed("PLANE LONGITUDE", "-122.3")
            FSXSim.Seed("PLANE ALTITUDE", "8000")
            ' Any earlier connection is closed so that the new one is the only one.
            If ASA_SimEvents.mConnect IsNot Nothing Then ASA_SimEvents.mConnect.FSClose()
            ASA_SimEvents.mConnect = New ZalnoBex.Sim_Main("FSX", appData)
            ASA_UpdateProcs.Attempt_SimConnect_Connection()
            ASA_UpdateProcs.Update_ClosestStation()
            ASA_Data.ASAOptions.SetOption("AutomaticDownloads", True)
            ' Active time is set to now in UTC, alongside automatic downloads turned on.
            ASA_Data.StoreActiveTime = Now.ToUniversalTime
            Using c As New Closer
                Click(sigmet, "btn_add_row_Click")
                ' Exactly two windows: the report dialog, filled and sent, and the acceptance
                ' message.
                Assert.Equal({"NewPirep", "Pirep Accepted"}, c.Seen.ToArray())
            End Using
            Dim stored As String = File.ReadAllText(Path.Combine(folder, "pireps.txt"))
            ' One stored line: position to three decimals, a distance and bearing from a
            ' four-letter station, the flight level, the type, a UTC timestamp and the text,
            ' ending in a newline.
            Assert.Matches("^PIREP\|47\.300\|-122\.300\|\d+ NM BRG \d{3} FROM \w{4} AT FL080\|B738\|[-0-9T:]+Z\|MOD TURB FL350\n$", stored)
            Assert.Equal("MOD TURB FL350", ASA_Air_and_Sigmets.PirepsList.Last().PirepString)
            Assert.True(ASA_WxDownload.Download_Global_Wx())
            ' The next download returns the two reports in the data plus the one just posted.
            Assert.Equal(3, ASA_Air_and_Sigmets.PirepsList.Length)
            Assert.Equal("B738", ASA_Air_and_Sigmets.PirepsList.Last().AicraftType)
            Assert.Equal(47.3F, ASA_Air_and_Sigmets.PirepsList.Last().Latitude)
        Finally
            srv.Stop()
            sigmet.Dispose()
            If ASA_SimEvents.mConnect IsNot Nothing Then ASA_SimEvents.mConnect.FSClose()
            ASA_SimEvents.mConnect = Nothing
            ' The connected flag is cleared so later tests start disconnected.
            SetD("FS_Connected", False)
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Main_NewPirep_NotLive_ServerDown_EmptyReport()
        Start()
        Dim folder As String = Nothing
        Dim srv As WxServer.WxServer = StartServer(folder)
        Try
            ' Not connected to the simulator: refused before any dialog.
            SetD("FS_Connected", False)
            Using c As New Closer, s As New Sigmet_Control
                Click(s, "btn_add_row_Click")
                Assert.Equal({"Not live"}, c.Seen.ToArray())
            End Using
            ' The server answers an empty report with a refusal: five tries, then the code's message.
            Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
            Using c As New Closer
                c.Report = {"C172", ""}
                Using p As New NewPirep
                    p.ShowDialog()
                End Using
                Assert.Equal({"NewPirep", "Pirep Submit Error"}, c.Seen.ToArray())
            End Using
            ' The bounds check that the five tries together take at least 14 s and finish within
            ' 40 s.
            Assert.InRange(sw.ElapsedMilliseconds, 14000, 40000)
            Assert.False(File.Exists(Path.Combine(folder, "pireps.txt")))
            ' With the server down the same.
            srv.Stop()
            ' A freshly freed port with nothing listening, so every post fails to connect.
            ASA_Data.ASAOptions.SetOption("PirepURL", "http://127.0.0.1:" & FreePort() & "/awas/pirep/post_pirep.php")
            Using c As New Closer
                Using p As New NewPirep
                    p.ShowDialog()
                End Using
                Assert.Equal({"NewPirep", "Pirep Submit Error"}, c.Seen.ToArray())
            End Using
        Finally
            srv.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Main_TaskTree_EachNodeOpensWhatItNames()
        Dim appData As String = Start()
        Dim folder As String = Nothing
        Dim srv As WxServer.WxServer = StartServer(folder)
        Assert.True(ASA_WxDownload.Download_Global_Wx())
        srv.Stop()
        Dim m As Main_Control = ASA_Data.mMain
        Dim tree As TreeView = CType(Ctl(m, "TreeView1"), TreeView)
        ' Keys the second-level nodes by their text; two nodes with the same text would make
        ' ToDictionary throw.
        Dim nodes As Dictionary(Of String, TreeNode) = tree.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).ToDictionary(Function(n) n.Text)
        ' Simulates a left click on the named node through the tree's click handler.
        Dim node As Action(Of String) = Sub(t) Invoke(m, "TreeView1_Click", tree, New TreeNodeMouseClickEventArgs(nodes(t), MouseButtons.Left, 1, 0, 0))
        Try
            Using c As New Closer
                node("View Weather Information")
                Assert.True(ASA_Data.mReports.Visible)
                node("Modify the weather")
                Assert.True(ASA_Data.mWxConfig.Visible)
                ' Leaving the reports screen disposes it and clears its slot.
                Assert.Null(ASA_Data.mReports)
                node("Specify your flight plan")
                Assert.True(ASA_Data.mBriefing.Visible)
                Assert.StartsWith("Main_UI:", c.Seen.Last())
                c.Seen.Clear()
                ' Load opens the file dialog on its own thread.
                node("Load a weather file")
                Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
                ' The file dialog opens on another thread, so the test pumps messages for up to 5
                ' s until the Closer has seen it.
                Do While c.Seen.Count = 0 And sw.ElapsedMilliseconds < 5000
                    Application.DoEvents()
                Loop
                ' Single requires that exactly one window was seen.
                Assert.Contains("Open", c.Seen.Single())
                ' Save with weather held opens the save dialog.
                c.Seen.Clear()
                node("Save the current weather")
                Assert.Contains("Save", c.Seen.Single())
            End Using
            For Each t As String In {"User Guide", "Map Legends"}
                node(t)
            Next
            ' Only the presence of the two documents is checked; what the nodes open is not.
            Assert.True(File.Exists(Application.StartupPath & "/Documentation/ASE.pdf"))
            Assert.True(File.Exists(Application.StartupPath & "/Documentation/MapLegends.htm"))
        Finally
            ASA_Engine.HideControls(EnumStates.Main)
        End Try
    End Sub

    <Fact>
    Public Sub ASE_Main_NavigationButtons_ShowTheirScreen_DisposeTheOneLeft()
        Start()
        Dim folder As String = Nothing
        Dim srv As WxServer.WxServer = StartServer(folder)
        Assert.True(ASA_WxDownload.Download_Global_Wx())
        srv.Stop()
        Dim ui As Main_UI = ASA_Data.mMainUI
        ' Index i maps to the ASA_Data slot of the screen that buttons(i) opens; both arrays must
        ' stay in the same order.
        Dim screen As Func(Of Integer, Control) = Function(i) CType(GetType(ASA_Data).GetField({"mMain", "mReports", "mMap", "mBriefing", "mWxConfig", "mWxFinder", "mOptions", "mDownload", "mSigmet", "mGraphics"}(i), Flags).GetValue(Nothing), Control)
        Dim buttons() As String = {"btn_quick_start", "btn_report", "btn_map", "btn_briefing", "btn_wx_config", "btn_wx_finder", "btn_options", "btn_download", "btn_Sigmet", "btn_Graphics_Capture"}
        Using c As New Closer
            Dim prev As Control = Nothing, prevIndex As Integer = -1
            ' Every screen is visited, then 8 and 1 again, so the Sigmet and reports screens are
            ' reopened after having been disposed.
            For Each i As Integer In {1, 2, 3, 4, 5, 6, 7, 8, 9, 0, 8, 1}
                Click(ui, buttons(i) & "_Click")
                Dim shown As Control = screen(i)
                ' Assertion messages carry the button name to show which step failed.
                Assert.True(shown IsNot Nothing AndAlso shown.Visible AndAlso ui.Controls.Contains(shown), buttons(i))
                Assert.False(CType(Ctl(ui, buttons(i)), Control).Enabled)
                If prevIndex >= 0 Then Assert.True(CType(Ctl(ui, buttons(prevIndex)), Control).Enabled, buttons(prevIndex))
                If prev IsNot Nothing Then
                    ' Main (0), briefing (3) and options (6) are hidden and kept; every other
                    ' screen is disposed and its slot cleared. For example, going from reports (1)
                    ' to map (2) disposes the reports screen and re-enables btn_report.
                    If prevIndex = 0 Or prevIndex = 3 Or prevIndex = 6 Then
                        Assert.False(prev.IsDisposed Or prev.Visible, buttons(prevIndex))
                    Else
                        Assert.True(prev.IsDisposed AndAlso screen(prevIndex) Is Nothing, buttons(prevIndex))
                    End If
                End If
                prev = shown : prevIndex = i
            Next
        End Using
        ASA_Engine.HideControls(EnumStates.Main)
    End Sub

    <Fact>
    Public Sub ASE_Main_MainScreenAndWindow_LogInitBarTimeTray()
        Start()
        Dim ui As Main_UI = ASA_Data.mMainUI
        Dim m As Main_Control = ASA_Data.mMain
        ' The log pane takes the queued messages.
        PeldaTo.DraroFen_Logging.LogMessage(Path.GetTempPath(), "Test line for the log pane", "ASE_Log.txt", True, True)
        Threading.Thread.Sleep(20)
        m.Update_Form_Items()
        Assert.Contains("Test line for the log pane", CType(Ctl(m, "TextBox_ASLog"), TextBox).Text)
        ' Buttons disabled at the start; the first download ended: the bar completes, the buttons are enabled.
        CType(Ctl(ui, "btn_report"), Control).Enabled = False
        m.NewProgPercentage = 0
        ' With the progress at 0 and the last completion time set to now, the first tick completes
        ' the bar at 100 and the second enables the buttons again.
        ui.progDownload = 0
        ASA_WxDownload.lastcomptime = Now
        Click(ui, "Timer1_Tick")
        Assert.Equal(100, m.NewProgPercentage)
        Click(ui, "Timer1_Tick")
        Assert.True(CType(Ctl(ui, "btn_report"), Control).Enabled)
        Invoke(m, "Timer1_Tick", Nothing, EventArgs.Empty)
        Assert.Equal("Weather initialized and ready!", CType(Ctl(m, "Label_Status"), Label).Text)
        Assert.True(CType(Ctl(m, "TreeView1"), TreeView).Enabled)
        ' Time display: GMT or local, the sync options exclude each other.
        CType(Ctl(ui, "opt_SyncReal"), CheckBox).Checked = True
        Assert.False(CType(Ctl(ui, "opt_SyncSimTime"), CheckBox).Checked)
        ' This radio button selects GMT display, which the label then shows as "HH:mm GMT".
        CType(Ctl(ui, "RadioButton1"), RadioButton).Checked = True
        ui.Refresh_DT()
        Assert.Equal(Now.ToUniversalTime.ToString("HH:mm") & " GMT", CType(Ctl(ui, "Label_Time"), Label).Text)
        ' The tray: sent there, opened again, location reset.
        Click(ui, "btn_Send_To_Tooltray_Click")
        Assert.False(ui.Visible)
        Assert.True(CType(Ctl(ui, "ASANotify"), NotifyIcon).Visible)
        Click(ui, "ResetScreenLocationToolStripMenuItem_Click")
        Assert.True(ui.Visible)
        Assert.Equal(New Point(100, 100), ui.Location)
        Assert.False(CType(Ctl(ui, "ASANotify"), NotifyIcon).Visible)
    End Sub

    <Fact>
    Public Sub ASE_Main_Exit_WarnsWithSimRunning_SavesActiveItemsAndEnds()
        Start()
        ' The shared window is restored in Finally, so the tests that follow still find it.
        Dim keep As Main_UI = ASA_Data.mMainUI
        ' A separate window is closed here instead of the shared one.
        Dim ui As New Main_UI With {.InitComplete = True}
        Dim fsx As String = Path.Combine(Path.GetTempPath(), "fsx")
        ' A copy of the system sleep program named "fsx" runs for 60 s, so a process by that name
        ' exists while the exit handler runs.
        File.Copy("/bin/sleep", fsx, True)
        Dim p As Process = Process.Start(fsx, "60")
        Try
            ASA_Data.mMainUI = ui
            ui.Show()
            ui.Location = New Point(120, 140)
            ASA_Data.SeekStation = "KBFI"
            ASA_Data.ASAOptions.SetOption("CreateVirtualStations", True)
            Using c As New Closer
                ' Cancelling the warning leaves the program running and the window undisposed.
                c.Answer = "btn_Cancel"
                Click(ui, "btn_exit_Click")
                Assert.Equal({"Warning!"}, c.Seen.ToArray())
                Assert.False(ASA_Data.ForceShutDown Or ui.IsDisposed)
                ' Confirming it closes the window and sets both shutdown flags.
                c.Answer = "btn_OK"
                Click(ui, "btn_exit_Click")
                Assert.Equal({"Warning!", "Warning!"}, c.Seen.ToArray())
            End Using
            Assert.True(ui.IsDisposed)
            Assert.True(ASA_Data.ForceShutDown)
            Assert.True(CBool(GetType(ASA_Data).GetField("ASA_ShuttingDown", Flags).GetValue(Nothing)))
            ' The exit saves the active items: the seek station and the window's X position, 120.
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\HiFi\ASE\ActiveSettings")
                Assert.Equal("KBFI", k.GetValue("SeekStation"))
                Assert.Equal(120, k.GetValue("WindowPosX"))
            End Using
        Finally
            ' The sleeping process is ended and the options and flags changed here are put back.
            p.Kill()
            ASA_Data.mMainUI = keep
            ASA_Data.ASAOptions.SetOption("CreateVirtualStations", False)
            SetD("ASA_ShuttingDown", False)
            ASA_Data.ForceShutDown = False
        End Try
    End Sub
End Class

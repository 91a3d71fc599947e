' A home page, a browser history drop-down and a log pane, with a tree of tasks that either
' navigate the embedded browser or call handlers on other forms. Every navigation passes through
' WebBrowser1_Navigated, which appends the URL to webBrowserHistory, removes duplicates and
' rebuilds cbo_URL, while the bloadingCurrURL flag keeps that rebuild from starting a new
' navigation. Timer1, started by Init_Form_Items, moves the progress bar to NewProgPercentage and,
' at 100, hides it and enables the tree.
Imports ASE.ASA_Data

Imports System.IO
Imports System.Drawing.Drawing2D

Imports System.Timers


Public Class Main_Control
    Public NewProgPercentage As Integer = 0
    ''' <summary>
    ''' Navigated URLs in first-visit order with no duplicates; it stays Nothing until the first
    ''' navigation completes.
    ''' </summary>
    Private webBrowserHistory As String()
    ''' <summary>
    ''' True only while Navigated sets cbo_URL.SelectedIndex in code, so that the
    ''' SelectedIndexChanged handler does not navigate again.
    ''' </summary>
    Private bloadingCurrURL As Boolean

    Private mToolTip As ToolTip
    ''' <summary>
    ''' Update_Form_Items shows the log queue only when its LastUpdate is later than this time.
    ''' </summary>
    Private MessageTimeTracker As DateTime = Now

    Public Sub New()
        ' This call is required by the designer.
        Call InitializeComponent()
        ' Double buffering with user painting keeps the control from flickering on redraw.
        Call SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Call SetStyle(ControlStyles.DoubleBuffer, True)
        Call SetStyle(ControlStyles.UserPaint, True)
        Call UpdateStyles()
        setUpToolTips()
        ' GoHome does nothing if ASAOptions or its HomePageURL entry is Nothing at construction
        ' time.
        GoHome()
    End Sub

    ''' <summary>Shows the home page: the option HomePageURL.</summary>
    Private Sub GoHome()
        If ASAOptions IsNot Nothing AndAlso ASAOptions("HomePageURL") IsNot Nothing Then WebBrowser1.Navigate(CStr(ASAOptions("HomePageURL")))
    End Sub

    ''' <summary>
    ''' Any earlier ToolTip is disposed first, so calling this again does not leave a second set of
    ''' tips attached.
    ''' </summary>
    Private Sub setUpToolTips()
        If Not (mToolTip Is Nothing) Then
            mToolTip.Dispose()
        End If
        mToolTip = New ToolTip
        mToolTip.AutoPopDelay = 10000
        mToolTip.InitialDelay = 500
        mToolTip.ReshowDelay = 500
        '   Force the ToolTip text to be displayed whether or not the form is active.
        mToolTip.ShowAlways = False
        mToolTip.ShowAlways = True

        '   Set up the ToolTip text for the object.
        mToolTip.Active = False
        mToolTip.SetToolTip(btn_BrowserBack, "Move back")
        mToolTip.SetToolTip(btn_BrowserFwd, "Move forward")
        mToolTip.SetToolTip(btn_BrowserRefresh, "Click refresh the current page")
        mToolTip.SetToolTip(btn_NavHome, "Click to return to the home page")
        mToolTip.SetToolTip(cbo_URL, "Click to select a page from the browser history")
        mToolTip.Active = True
        mToolTip.ShowAlways = False
        mToolTip.ShowAlways = True
    End Sub
    ''' <summary>
    ''' Nodes(0) must exist, or this throws.
    ''' </summary>
    Public Sub SetUpTreeView()
        'collapse all nodes
        Me.TreeView1.CollapseAll()
        'expand the first node
        Me.TreeView1.Nodes(0).Expand()

    End Sub
    ''' <summary>
    ''' When no item matches, the function ends without a Return and gives the Integer default of 0,
    ''' which selects the first entry.
    ''' </summary>
    Private Function returnURLIndexToSelect(ByVal urlName As String) As Integer
        For i As Integer = 0 To cbo_URL.Items.Count - 1
            If cbo_URL.Items(i) = urlName Then Return CInt(i)
        Next
    End Function
    ''' <summary>
    ''' Keeps the first occurrence of each URL in its original order: {a, b, a, c} gives {a, b, c}.
    ''' An empty input leaves output as Nothing.
    ''' </summary>
    Private Function popFreshHistoryArray(ByVal webHistoryArray As String()) As String()
        Dim output() As String = Nothing
        Dim exists As Boolean
        Dim arrayIndex As Integer
        For lStepThru As Integer = 0 To webHistoryArray.Length - 1
            If lStepThru = 0 Then
                ReDim output(0)
                output(0) = webHistoryArray(0)
            Else
                exists = False
                For lSearches As Integer = 0 To output.Length - 1
                    If output(lSearches) = webHistoryArray(lStepThru) Then
                        exists = True
                        Exit For
                    End If
                Next
                If Not (exists) Then
                    'increases the array by 1 and preserves the additional values
                    arrayIndex += 1
                    ' The array grows one slot for each new URL, so arrayIndex is always its last
                    ' index.
                    ReDim Preserve output(arrayIndex)
                    output(arrayIndex) = webHistoryArray(lStepThru)
                    exists = False
                End If
            End If
        Next
        Return output
    End Function

    Public Sub Update_Form_Items()

        ' LastUpdate <> Nothing skips a DateTime that was never set; the time check blocks showing
        ' the same queue twice.
        If Not (PeldaTo.DraroFen_Logging.MessageQueue Is Nothing) AndAlso _
        ((PeldaTo.DraroFen_Logging.LastUpdate <> Nothing) And (PeldaTo.DraroFen_Logging.LastUpdate > MessageTimeTracker)) Then
            ' Past 30000 characters the log is emptied before the new text is added, which keeps
            ' the TextBox from growing without limit.
            If TextBox_ASLog.Text.Length > 30000 Then
                TextBox_ASLog.Text = Nothing
            End If
            MessageTimeTracker = Now

            Dim sLines As String
            Dim PreviousLineLength As Long
            TextBox_ASLog.Text = TextBox_ASLog.Text & PeldaTo.DraroFen_Logging.MessageQueue
            sLines = PeldaTo.DraroFen_Logging.MessageQueue
            ' Drops the trailing two-character line break so that LastIndexOf finds the break
            ' before the final line. For a queue "A\r\nBC\r\n" (7 chars), sLines is "A\r\nBC" (5),
            ' the break is at index 1, 5 - 1 = 4, and text length minus 4 puts the caret on "B".
            sLines = sLines.Substring(0, sLines.Length - 2)
            PreviousLineLength = sLines.LastIndexOf(vbNewLine)
            If PreviousLineLength < 0 Then PreviousLineLength = 0
            PreviousLineLength = sLines.Length - PreviousLineLength
            PreviousLineLength = TextBox_ASLog.Text.Length - PreviousLineLength
            ' The queue is cleared once it has been copied, so its next contents are only the
            ' newer messages.
            PeldaTo.DraroFen_Logging.ClearMessageQueue()
            TextBox_ASLog.SelectionStart = CInt(PreviousLineLength)
            TextBox_ASLog.ScrollToCaret()
            TextBox_ASLog.Update()
        End If
    End Sub

    Public Sub Init_Form_Items()
        TreeView1.Nodes(0).Expand()
        Timer1.Enabled = True
    End Sub
    Public Sub CloseMe()
        Timer1.Enabled = False
    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Values above 100 are clamped because ProgressBar.Value throws outside Minimum to
        ' Maximum.
        If NewProgPercentage > 100 Then NewProgPercentage = 100
        ProgressBar_Status.Value = NewProgPercentage
        ProgressBar_Status.Update()

        If ProgressBar_Status.Value = 100 Then
            Label_Status.Text = "Weather initialized and ready!"
            Label_Status.Update()

            ' The timer stops before the sleep so that no second tick repeats this block.
            Timer1.Enabled = False

            ' Blocks the UI thread for one second so the ready message stays visible before the
            ' bar and label are hidden.
            System.Threading.Thread.Sleep(1000)
            ProgressBar_Status.Visible = False
            Label_Status.Visible = False
            Label_Status.Update()
            ProgressBar_Status.Update()

            ' The browser grows to fill the space the hidden status controls leave free.
            WebBrowser1.Height = CInt(323 * autoScaleSize)

            TreeView1.Enabled = True

        End If
    End Sub
    Private Sub btn_BrowserBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BrowserBack.Click
        WebBrowser1.GoBack()
    End Sub

    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        ' Redirects and back/forward moves also arrive here, so they are recorded the same way.
        Dim currURL As String = WebBrowser1.Url.ToString
        cbo_URL.Items.Clear()
        If Not (webBrowserHistory Is Nothing) Then
            Dim length As Integer = webBrowserHistory.Length
            ' Adds one slot at the end for the current URL; if it was already in the list,
            ' deduplication keeps its earlier position, and returnURLIndexToSelect finds it there.
            ReDim Preserve webBrowserHistory(length)
            webBrowserHistory(length) = currURL
            webBrowserHistory = popFreshHistoryArray(webBrowserHistory)
            For lSteps As Integer = 0 To webBrowserHistory.Length - 1
                cbo_URL.Items.Add(webBrowserHistory(lSteps))
            Next
            bloadingCurrURL = True
            cbo_URL.SelectedIndex = returnURLIndexToSelect(currURL)
            bloadingCurrURL = False
        Else
            ReDim webBrowserHistory(0)
            webBrowserHistory(0) = WebBrowser1.Url.ToString
            cbo_URL.Items.Add(webBrowserHistory(0))
            bloadingCurrURL = True
            cbo_URL.SelectedIndex = 0
            bloadingCurrURL = False
        End If
        ' The buttons follow the browser's own travel log, not webBrowserHistory.
        btn_BrowserFwd.Enabled = WebBrowser1.CanGoForward
        btn_BrowserBack.Enabled = WebBrowser1.CanGoBack
    End Sub

    Private Sub btn_BrowserRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BrowserRefresh.Click
        WebBrowser1.Refresh()
    End Sub

    Private Sub cbo_URL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_URL.SelectedIndexChanged
        'check to see if the event call was raised by loading the current url - if so, do nothing
        If bloadingCurrURL = False Then
            ' Choosing an entry navigates to it, and that navigation then rebuilds the list
            ' through Navigated.
            WebBrowser1.Navigate(cbo_URL.Items(cbo_URL.SelectedIndex))
        End If
    End Sub

    Private Sub btn_BrowserFwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BrowserFwd.Click
        WebBrowser1.GoForward()
    End Sub

    Private Sub btn_NavHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NavHome.Click
        GoHome()
    End Sub

    Private Sub TreeView1_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        If e.Node.Text Is Nothing Then
            Exit Sub
        Else
            ' Nodes are matched by their upper-cased text, so renaming a node in the tree breaks
            ' its case here, and a node whose text matches no case does nothing.
            Select Case UCase(e.Node.Text)
                Case Is = "ASE USER HOME"
                    GoHome()
                Case Is = "VIEW WEATHER INFORMATION"
                    mMainUI.btn_report_Click(sender, e)
                Case Is = "SPECIFY YOUR FLIGHT PLAN"
                    ' The briefing view is opened first, and its flight-plan handler runs after
                    ' it.
                    mMainUI.btn_briefing_Click(sender, e)
                    mBriefing.btn_ChangeFlightPlan_Click(sender, e)
                Case Is = "MODIFY THE WEATHER"
                    mMainUI.btn_wx_config_Click(sender, e)
                Case Is = "LOAD A WEATHER FILE"
                    mMainUI.btn_open_Click(sender, e)
                Case Is = "SAVE THE CURRENT WEATHER"
                    mMainUI.btn_save_Click(sender, e)
                Case Is = "USER GUIDE"
                    WebBrowser1.Navigate("file:///" & ASAAppPath & "/Documentation/ASE.pdf")
                Case Is = "MAP LEGENDS"
                    WebBrowser1.Navigate("file:///" & ASAAppPath & "/Documentation/MapLegends.htm")
                Case Is = "SUPPORT FORUM"
                    WebBrowser1.Navigate("http://www2.weather-vendor.example/forum")
                Case Is = "CONTACT SUPPORT"
                    System.Diagnostics.Process.Start("mailto:support@weather-vendor.example")
            End Select
        End If
    End Sub
End Class

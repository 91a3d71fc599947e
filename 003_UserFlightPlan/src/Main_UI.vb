' Collects a flight plan's departure, destination and alternate airports, speed and cruise
' altitude, either typed in or imported from a .pln file, and hands the result to FlightPlan.
' Import and Load fill the text boxes through getFpData and lock the airport boxes. Process then
' either rebuilds the plan from the typed IDs through station lookups or only appends a new
' alternate to the loaded plan. The plan and the constructor's settings live in Shared fields, so
' they outlive one form instance and a reopened form recalls the last plan. Close and Clear mark
' the plan cancelled, and a successful Process clears that mark.
Imports FlightPlan
Imports Microsoft.Win32
Imports System.IO

Public Class Main_UI

    ''' <summary>
    ''' Shared, so the plan built here survives closing the form and is recalled by Main_UI_Load on
    ''' the next instance; Process resets it only in manual-entry mode.
    ''' </summary>
    Shared mFPStruct As FPStruct
    Shared mFPDept As GenericStruct
    Shared mFPDest As GenericStruct
    Shared mFPAlt As GenericStruct
    ''' <summary>
    ''' Reused for every waypoint that Process adds; each of its fields is overwritten before it is
    ''' stored in Waypoints.
    ''' </summary>
    Shared mFPWaypoint As Waypoint
    Dim DeptID As String
    Dim DeptLat As Single
    Dim DeptLon As Single
    Dim DestID As String
    Dim DestLat As Single
    Dim DestLon As Single
    Dim AltID As String
    Dim AltLat As Single
    Dim AltLon As Single
    Dim FPCruise As Integer
    Dim FPSpd As Integer
    ''' <summary>
    ''' Set by the constructor and passed to FlightPlan.importFlightPlan when a .pln file is read.
    ''' </summary>
    Shared ASAAppPath As String
    Shared mAutoscaleSize As Single
    Shared mMyDocsPath As String
    ''' <summary>
    ''' Decides which registry value Import writes the last plan folder to.
    ''' </summary>
    Shared mfsversion As String

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click

        ' Tells the caller that no plan was accepted; the stored plan in mFPStruct is left as it
        ' is.
        FlightPlan.FlightPlanCancelled = True
        Me.Close()

    End Sub
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click

        OpenFileDialog1.InitialDirectory = mMyDocsPath
        OpenFileDialog1.Filter = "Plan files (*.pln)|*.pln"
        OpenFileDialog1.FileName = Nothing
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            ' An imported plan fixes departure and destination and leaves only the alternate
            ' editable; the disabled departure box also sends Process down its append-alternate
            ' branch.
            txtDeptID.Enabled = False
            txtDestID.Enabled = False
            txtAltID.Enabled = True
            Dim PlnFilePathName As String
            PlnFilePathName = OpenFileDialog1.FileName
            getFpData(PlnFilePathName)

            Dim subKey As String = "Software\HiFi\ASE"
            Dim sKeyName As String

            ' Any value other than exactly "FSX" selects the FS9 value name.
            sKeyName = IIf(mfsversion = "FSX", "FSXLastPlanPath", "FS9LastPlanPath")    'set keyname for FSX or FS9 version of ASE

            Dim UsrPlanPath As String
            UsrPlanPath = Path.GetDirectoryName(PlnFilePathName)
            ' GetDirectoryName gives "C:\Plans" for "C:\Plans\a.pln", which is stored as
            ' "C:\Plans\"; a root such as "C:\" already ends in a backslash and is kept as is.
            If UsrPlanPath.EndsWith("\") = False Then UsrPlanPath = UsrPlanPath & "\"

            Dim localkey As Microsoft.Win32.RegistryKey
            ' Opened writable; if the key does not exist, OpenSubKey returns Nothing, so nothing
            ' is written and the key is not created.
            localkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(subKey, True)
            If localkey IsNot Nothing Then
                localkey.SetValue(sKeyName, UsrPlanPath, Microsoft.Win32.RegistryValueKind.String)
                localkey.Close()
            End If

        End If
    End Sub
    Private Sub btn_Process_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Process.Click

        Dim Station As WorldData.Station.StationStruct
        Dim x As Integer
        Dim departureError As PeldaTo.HiFi_Util_Msg
        Dim destinationError As PeldaTo.HiFi_Util_Msg

        ' An enabled departure box means manual entry, so the whole plan is rebuilt; a disabled
        ' one means an imported or recalled plan that is only extended.
        If txtDeptID.Enabled = True Then

            mFPStruct = Nothing

            DeptID = txtDeptID.Text.Trim
            If DeptID.Trim.Length = 0 Then
                MsgBox("you must enter as departure airport for this flight")
                Exit Sub
            End If

            DestID = txtDestID.Text.Trim
            AltID = txtAltID.Text.Trim
            ' These early reads are replaced further down by the values after defaults are
            ' applied.
            If txtSpeed.Text.Trim.Length > 0 Then FPSpd = txtSpeed.Text.Trim Else FPSpd = 0
            If txtCruiseAlt.Text.Trim.Length > 0 Then FPCruise = txtCruiseAlt.Text.Trim Else FPCruise = 0

            Station = WorldData.Station.StationLookup(DeptID.Trim.ToUpper, True)

            mFPDept.AirportICAO = Station.ICAOID
            mFPDept.AirportDecimalLat = Station.Latitude
            mFPDept.AirportDecimalLon = Station.Longitude
            mFPDept.AirportName = Station.Name
            mFPStruct.Departure = mFPDept
            mFPWaypoint.ICAO = mFPDept.AirportICAO
            mFPWaypoint.DecLat = mFPDept.AirportDecimalLat
            mFPWaypoint.DecLon = mFPDept.AirportDecimalLon
            mFPWaypoint.wpRouteTye = WPRouteTypes.Departure
            mFPWaypoint.wpType = Station.StationType
            ' Three fixed slots: 0 departure, 1 destination, 2 alternate; a slot whose ID is blank
            ' keeps its default value.
            ReDim mFPStruct.Waypoints(2)
            mFPStruct.Waypoints(0) = mFPWaypoint

            If DestID.Trim.Length > 0 Then

                Station = WorldData.Station.StationLookup(DestID.Trim.ToUpper, True)

                mFPDest.AirportICAO = Station.ICAOID
                mFPDest.AirportDecimalLat = Station.Latitude
                mFPDest.AirportDecimalLon = Station.Longitude
                mFPDest.AirportName = Station.Name
                mFPStruct.Destination = mFPDest
                mFPWaypoint.ICAO = mFPDest.AirportICAO
                mFPWaypoint.DecLat = mFPDest.AirportDecimalLat
                mFPWaypoint.DecLon = mFPDest.AirportDecimalLon
                mFPWaypoint.wpRouteTye = WPRouteTypes.Destination
                mFPWaypoint.wpType = Station.StationType
                mFPStruct.Waypoints(1) = mFPWaypoint

            End If

            If AltID.Trim.Length > 0 Then

                Station = WorldData.Station.StationLookup(AltID.Trim.ToUpper, True)

                mFPAlt.AirportICAO = Station.ICAOID
                mFPAlt.AirportDecimalLat = Station.Latitude
                mFPAlt.AirportDecimalLon = Station.Longitude
                mFPAlt.AirportName = Station.Name
                mFPStruct.Alternate = mFPAlt
                mFPWaypoint.ICAO = mFPAlt.AirportICAO
                mFPWaypoint.DecLat = mFPAlt.AirportDecimalLat
                mFPWaypoint.DecLon = mFPAlt.AirportDecimalLon
                mFPWaypoint.wpRouteTye = WPRouteTypes.Alternate
                mFPWaypoint.wpType = Station.StationType
                mFPStruct.Waypoints(2) = mFPWaypoint

            End If
        Else
            'only handles adding or removing of alternate ID as well as waypoint info
            AltID = txtAltID.Text.Trim

            Dim aryWPfound As Boolean = False
            If mFPStruct.Waypoints IsNot Nothing Then
                ' Checks whether the alternate is already in the route by comparing the trimmed
                ' text exactly, without upper-casing, against each waypoint's ICAO.
                For x = 0 To UBound(mFPStruct.Waypoints)
                    If mFPStruct.Waypoints(x).ICAO = AltID Then
                        aryWPfound = True
                        Exit For
                    End If
                Next
            End If

            If AltID.Trim.Length > 0 And aryWPfound = False Then
                Station = WorldData.Station.StationLookup(AltID.Trim.ToUpper, True)

                mFPAlt.AirportICAO = Station.ICAOID
                mFPAlt.AirportDecimalLat = Station.Latitude
                mFPAlt.AirportDecimalLon = Station.Longitude
                mFPAlt.AirportName = Station.Name
                mFPStruct.Alternate = mFPAlt
                mFPWaypoint.ICAO = mFPAlt.AirportICAO
                mFPWaypoint.DecLat = mFPAlt.AirportDecimalLat
                mFPWaypoint.DecLon = mFPAlt.AirportDecimalLon
                mFPWaypoint.wpRouteTye = WPRouteTypes.Alternate
                mFPWaypoint.wpType = Station.StationType
                ' Grows the array by one and puts the alternate last; for example, a loaded route
                ' with UBound 3 becomes UBound 4 with the alternate at index 4.
                ReDim Preserve mFPStruct.Waypoints(UBound(mFPStruct.Waypoints) + 1)

                mFPStruct.Waypoints(UBound(mFPStruct.Waypoints)) = mFPWaypoint

            End If

        End If

        ' Empty boxes fall back to 200 for speed and 5000 for cruise altitude, and the form shows
        ' those values.
        If txtSpeed.Text Is Nothing Or txtSpeed.Text = "" Then txtSpeed.Text = "200"
        If txtCruiseAlt.Text Is Nothing Or txtCruiseAlt.Text = "" Then txtCruiseAlt.Text = "5000"

        ' Implicit string-to-Integer conversion; the KeyPress handlers limit typed input to
        ' digits.
        FPSpd = txtSpeed.Text.Trim
        FPCruise = txtCruiseAlt.Text.Trim

        mFPStruct.FPSpd = FPSpd
        mFPStruct.FPAlt = FPCruise
        ' The plan is published before validation, so the checks below read it back from
        ' FlightPlan.
        FlightPlan.FlightPlanData = mFPStruct

        ' An ICAO of Nothing means no departure was stored or the lookup returned none, and the
        ' form stays open for correction. In manual mode a blank destination leaves that field
        ' empty, so the second check fires.
        If FlightPlan.FlightPlanData.Departure.AirportICAO Is Nothing Then
            departureError = New PeldaTo.HiFi_Util_Msg(mAutoscaleSize)
            departureError.Message = "Please choose a proper Departure ICAO ID"
            departureError.Title = "Departure ID not found"
            departureError.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkOnly
            departureError.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgInformation

            departureError.ShowDialog()
            Exit Sub
        ElseIf FlightPlan.FlightPlanData.Destination.AirportICAO Is Nothing Then
            destinationError = New PeldaTo.HiFi_Util_Msg(mAutoscaleSize)
            destinationError.Message = "Please choose a proper Destination ICAO ID"
            destinationError.Title = "Destination ID not found"
            destinationError.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkOnly
            destinationError.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgInformation

            destinationError.ShowDialog()
            Exit Sub
        End If

        ' A processed plan is not cancelled, also after Clear marked it so.
        FlightPlan.FlightPlanCancelled = False
        Me.Close()

    End Sub
    ''' <summary>
    ''' With a file name, the plan is read from the .pln file; without one, the stored plan is
    ''' reused, so the call only refreshes the text boxes.
    ''' </summary>
    Private Sub getFpData(Optional ByVal FPName As String = Nothing)

        If FPName IsNot Nothing Then
            mFPStruct = FlightPlan.importFlightPlan(FPName, ASAAppPath)
        Else
            mFPStruct = FlightPlanData
        End If

        txtDeptID.Text = mFPStruct.Departure.AirportICAO
        txtDestID.Text = mFPStruct.Destination.AirportICAO
        txtAltID.Text = mFPStruct.Alternate.AirportICAO
        txtSpeed.Text = mFPStruct.FPSpd
        txtCruiseAlt.Text = mFPStruct.FPAlt

    End Sub

    ''' <summary>
    ''' Declared without a type, so callers receive the stored FPStruct as Object.
    ''' </summary>
    Public Shared ReadOnly Property FlightPlanData()
        Get
            FlightPlanData = mFPStruct
        End Get
    End Property

    Private Sub txtSpeed_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSpeed.KeyPress
        'Make sure that only numbers can be entered
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> vbBack Then
            ' Replacing the character with NullChar drops the keystroke; digits and backspace pass
            ' through.
            e.KeyChar = ControlChars.NullChar
            Beep()
        End If
    End Sub

    Private Sub txtCruiseAlt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCruiseAlt.KeyPress
        'Make sure that only numbers can be entered
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> vbBack Then
            e.KeyChar = ControlChars.NullChar
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' The settings go into Shared fields, so each new instance overwrites them for all instances.
    ''' </summary>
    Public Sub New(ByVal autoscaleSize As Single, ByVal fsversion As String, ByVal AppPath As String, ByVal MyDocsPath As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mAutoscaleSize = autoscaleSize
        ASAAppPath = AppPath
        mMyDocsPath = MyDocsPath
        mfsversion = fsversion

    End Sub

    Private Sub Main_UI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'RECALL PREVIOUS FLIGHT PLAN IF USER CLICKED BACK TO SCREEN - ELSE GET NEW IMPORT PLN FILE
        If mFPStruct.Departure.AirportICAO IsNot Nothing Then
            ' A stored departure means a plan exists, so its values are shown and all three ID
            ' boxes are locked; Process then keeps that plan and only appends.
            getFpData()
            txtDeptID.Enabled = False
            txtDestID.Enabled = False
            txtAltID.Enabled = False
        End If

    End Sub
    Private Sub btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear.Click
        txtDeptID.Text = Nothing
        txtDestID.Text = Nothing
        txtAltID.Text = Nothing
        txtSpeed.Text = Nothing
        txtCruiseAlt.Text = Nothing
        ' Re-enabling the departure box returns Process to manual mode, where the stored plan is
        ' reset; until then, mFPStruct keeps the old plan.
        txtDeptID.Enabled = True
        txtDestID.Enabled = True
        txtAltID.Enabled = True
        FlightPlan.FlightPlanCancelled = True

    End Sub
End Class

' Stands in for the managed SimConnect client class (Microsoft.FlightSimulator.SimConnect.SimConnect):
' one connection to the running simulator played by FSXSim. Calls are carried out on FSXSim at once;
' replies, errors and the simulator's own messages are queued and raised by ReceiveMessage, as the real
' one does. Data is answered from FSXSim.Vars, entry by entry in the definition's data types, and
' marshalled into the structure registered for the definition.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text

Public Class SimConnect
    Implements IDisposable

    Public Event OnRecvOpen(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_OPEN)
    Public Event OnRecvQuit(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV)
    Public Event OnRecvException(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_EXCEPTION)
    Public Event OnRecvSimobjectData(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_SIMOBJECT_DATA)
    Public Event OnRecvSimobjectDataBytype(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE)
    Public Event OnRecvWeatherObservation(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_WEATHER_OBSERVATION)
    Public Event OnRecvEvent(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_EVENT)
    Public Event OnRecvEventFilename(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_EVENT_FILENAME)
    Public Event OnRecvAssignedObjectId(ByVal sender As SimConnect, ByVal data As SIMCONNECT_RECV_ASSIGNED_OBJECT_ID)

    ' SIMCONNECT_EXCEPTION codes sent back for a call the simulator refuses.
    Private Const UNRECOGNIZED_ID As UInteger = 3, EVENT_ID_DUPLICATE As UInteger = 9, WEATHER_INVALID_METAR As UInteger = 14
    Private Const WEATHER_UNABLE_TO_GET_OBSERVATION As UInteger = 15, WEATHER_UNABLE_TO_CREATE_STATION As UInteger = 16
    Private Const WEATHER_UNABLE_TO_REMOVE_STATION As UInteger = 17, OUT_OF_BOUNDS As UInteger = 31, ALREADY_CREATED As UInteger = 32

    Private Class Request
        Public ID, Define As UInteger, Period As SIMCONNECT_PERIOD, Last As Date = Date.MinValue
    End Class

    Private ReadOnly mQueue As New Queue(Of SIMCONNECT_RECV)
    Private ReadOnly mDefs As New Dictionary(Of UInteger, List(Of KeyValuePair(Of String, SIMCONNECT_DATATYPE)))
    Private ReadOnly mDefTypes As New Dictionary(Of UInteger, Type)
    Private ReadOnly mRequests As New List(Of Request)
    Private ReadOnly mSystemEvents As New Dictionary(Of UInteger, String)
    Private ReadOnly mClientEvents As New Dictionary(Of UInteger, String)
    Private ReadOnly mClientDataNames As New Dictionary(Of String, UInteger)
    Private ReadOnly mClientAreas As New Dictionary(Of UInteger, Byte())
    Private ReadOnly mClientDefs As New Dictionary(Of UInteger, List(Of UInteger()))
    Private mSendID As UInteger
    Private mClosed, mQuit As Boolean
    Private mEventsSeen As Integer = FSXSim.SystemEvents.Count

    ''' <summary>Opens the connection; fails as the real one does when no simulator is running.</summary>
    Public Sub New(ByVal szName As String, ByVal hWnd As IntPtr, ByVal UserEventWin32 As UInteger, ByVal hEventHandle As System.Threading.WaitHandle, ByVal ConfigIndex As UInteger)
        ' The window handle, user message and event handle are ignored: the real class posts that
        ' message to the window or signals the handle when messages wait, while this stub signals
        ' nothing, so a client sees replies only when it calls ReceiveMessage itself.
        If Not FSXSim.Running Then Throw New COMException("Error HRESULT E_FAIL has been returned from a call to a COM component.", &H80004005)
        mQueue.Enqueue(New SIMCONNECT_RECV_OPEN)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mClosed = True
        mRequests.Clear()
    End Sub

    ''' <summary>Every call on a closed link, or after the simulator quit, fails with this error.</summary>
    Private Sub Live()
        If mClosed OrElse mQuit Then Throw New COMException("Exception from HRESULT: 0xC000020D", &HC000020D)
        mSendID += 1UI
    End Sub

    Private Sub Fault(ByVal code As UInteger)
        mQueue.Enqueue(New SIMCONNECT_RECV_EXCEPTION With {.dwException = code, .dwSendID = mSendID})
    End Sub

    Private Shared Function ID(ByVal e As [Enum]) As UInteger
        Return Convert.ToUInt32(e)
    End Function

    ''' <summary>Answers the data requests that are due, then raises every queued message in order.</summary>
    Public Sub ReceiveMessage()
        Live()
        If Not FSXSim.Running Then
            mQuit = True
            mQueue.Enqueue(New SIMCONNECT_RECV_QUIT)
        Else
            For Each r As Request In mRequests.ToArray()
                ' SECOND is held to one reply a second and ONCE replies once, but every other
                ' period replies on each ReceiveMessage call rather than per frame, and the
                ' request flags, origin, interval and limit are ignored, so a changed-only request
                ' still replies every time, unlike SimConnect.
                If r.Period = SIMCONNECT_PERIOD.SECOND AndAlso (Date.Now - r.Last).TotalSeconds < 1 Then Continue For
                r.Last = Date.Now
                If r.Period = SIMCONNECT_PERIOD.ONCE Then mRequests.Remove(r)
                mQueue.Enqueue(New SIMCONNECT_RECV_SIMOBJECT_DATA With {.dwRequestID = r.ID, .dwDefineID = r.Define, .dwentrynumber = 1, .dwoutof = 1, .dwData = UserAircraft(r.Define)})
            Next
            ' System events fired since the last receive reach this connection under the IDs it subscribed them with.
            For Each e As Tuple(Of String, UInteger, String) In FSXSim.SystemEvents.Skip(mEventsSeen).ToArray()
                For Each s As KeyValuePair(Of UInteger, String) In mSystemEvents
                    If s.Value <> e.Item1 Then Continue For
                    If e.Item3 Is Nothing Then mQueue.Enqueue(New SIMCONNECT_RECV_EVENT With {.uEventID = s.Key, .dwData = e.Item2}) Else mQueue.Enqueue(New SIMCONNECT_RECV_EVENT_FILENAME With {.uEventID = s.Key, .dwData = e.Item2, .szFileName = e.Item3})
                Next
            Next
            mEventsSeen = FSXSim.SystemEvents.Count
        End If
        Do While mQueue.Count > 0
            Dim m As SIMCONNECT_RECV = mQueue.Dequeue()
            If TypeOf m Is SIMCONNECT_RECV_OPEN Then
                RaiseEvent OnRecvOpen(Me, m)
            ElseIf TypeOf m Is SIMCONNECT_RECV_QUIT Then
                RaiseEvent OnRecvQuit(Me, m)
            ElseIf TypeOf m Is SIMCONNECT_RECV_EXCEPTION Then
                RaiseEvent OnRecvException(Me, m)
            ElseIf TypeOf m Is SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE Then
                RaiseEvent OnRecvSimobjectDataBytype(Me, m)
            ElseIf TypeOf m Is SIMCONNECT_RECV_SIMOBJECT_DATA Then
                RaiseEvent OnRecvSimobjectData(Me, m)
            ElseIf TypeOf m Is SIMCONNECT_RECV_WEATHER_OBSERVATION Then
                RaiseEvent OnRecvWeatherObservation(Me, m)
            ElseIf TypeOf m Is SIMCONNECT_RECV_EVENT_FILENAME Then
                RaiseEvent OnRecvEventFilename(Me, m)
            ElseIf TypeOf m Is SIMCONNECT_RECV_EVENT Then
                RaiseEvent OnRecvEvent(Me, m)
            ElseIf TypeOf m Is SIMCONNECT_RECV_ASSIGNED_OBJECT_ID Then
                RaiseEvent OnRecvAssignedObjectId(Me, m)
            End If
        Loop
    End Sub

#Region "System and key events, text"
    ''' <summary>"Sim" answers at once with the current state: 1, a flight is running.</summary>
    Public Sub SubscribeToSystemEvent(ByVal EventID As [Enum], ByVal SystemEventName As String)
        Live()
        mSystemEvents(ID(EventID)) = SystemEventName
        If SystemEventName = "Sim" Then mQueue.Enqueue(New SIMCONNECT_RECV_EVENT With {.uEventID = ID(EventID), .dwData = 1})
    End Sub

    Public Sub MapClientEventToSimEvent(ByVal EventID As [Enum], ByVal EventName As String)
        Live()
        If mClientEvents.ContainsKey(ID(EventID)) Then Fault(EVENT_ID_DUPLICATE) Else mClientEvents(ID(EventID)) = EventName
    End Sub

    ''' <summary>The simulator carries out the key event mapped to the client event ID.</summary>
    Public Sub TransmitClientEvent(ByVal ObjectID As UInteger, ByVal EventID As [Enum], ByVal dwData As UInteger, ByVal GroupID As [Enum], ByVal Flags As SIMCONNECT_EVENT_FLAG)
        Live()
        Dim name As String = Nothing
        ' Only the mapped name is recorded; ObjectID, dwData, group and flags are dropped, so an
        ' event's parameter, which SimConnect passes to the simulator, is lost here.
        If mClientEvents.TryGetValue(ID(EventID), name) Then FSXSim.EventsDone.Add(name) Else Fault(UNRECOGNIZED_ID)
    End Sub

    Public Sub Text(ByVal type As SIMCONNECT_TEXT_TYPE, ByVal fTimeSeconds As Single, ByVal EventID As [Enum], ByVal pDataSet As Object)
        Live()
        FSXSim.TextShown.Add(CStr(pDataSet))
    End Sub
#End Region

#Region "Simulation data"
    Public Sub AddToDataDefinition(ByVal DefineID As [Enum], ByVal DatumName As String, ByVal UnitsName As String, ByVal DatumType As SIMCONNECT_DATATYPE, ByVal fEpsilon As Single, ByVal DatumID As UInteger)
        Live()
        If Not mDefs.ContainsKey(ID(DefineID)) Then mDefs(ID(DefineID)) = New List(Of KeyValuePair(Of String, SIMCONNECT_DATATYPE))
        ' Units, epsilon and datum ID are dropped: SimConnect converts each variable into the
        ' units asked for, while this stub returns the text in FSXSim.Vars unconverted.
        mDefs(ID(DefineID)).Add(New KeyValuePair(Of String, SIMCONNECT_DATATYPE)(DatumName, DatumType))
    End Sub

    Public Sub RegisterDataDefineStruct(Of T)(ByVal dwID As [Enum])
        mDefTypes(ID(dwID)) = GetType(T)
    End Sub

    Public Sub RequestDataOnSimObject(ByVal RequestID As [Enum], ByVal DefineID As [Enum], ByVal ObjectID As UInteger, ByVal Period As SIMCONNECT_PERIOD, ByVal Flags As SIMCONNECT_DATA_REQUEST_FLAG, ByVal origin As UInteger, ByVal interval As UInteger, ByVal limit As UInteger)
        Live()
        mRequests.RemoveAll(Function(r) r.ID = ID(RequestID))
        If Not mDefs.ContainsKey(ID(DefineID)) Then
            Fault(UNRECOGNIZED_ID)
        ElseIf Period <> SIMCONNECT_PERIOD.NEVER Then
            mRequests.Add(New Request With {.ID = ID(RequestID), .Define = ID(DefineID), .Period = Period})
        End If
    End Sub

    ''' <summary>The only simulation object is the user aircraft, so it is the one reply within any radius.</summary>
    Public Sub RequestDataOnSimObjectType(ByVal RequestID As [Enum], ByVal DefineID As [Enum], ByVal dwRadiusMeters As UInteger, ByVal type As SIMCONNECT_SIMOBJECT_TYPE)
        Live()
        If Not mDefs.ContainsKey(ID(DefineID)) Then Fault(UNRECOGNIZED_ID) : Return
        mQueue.Enqueue(New SIMCONNECT_RECV_SIMOBJECT_DATA_BYTYPE With {.dwRequestID = ID(RequestID), .dwDefineID = ID(DefineID), .dwObjectID = 1, .dwentrynumber = 1, .dwoutof = 1, .dwData = UserAircraft(ID(DefineID))})
    End Sub

    ''' <summary>Writes the structure's values into the user aircraft's variables, entry by entry.</summary>
    Public Sub SetDataOnSimObject(ByVal DefineID As [Enum], ByVal ObjectID As UInteger, ByVal Flags As SIMCONNECT_DATA_SET_FLAG, ByVal pDataSet As Object)
        Live()
        If Not mDefs.ContainsKey(ID(DefineID)) Then Fault(UNRECOGNIZED_ID) : Return
        Dim b As Byte() = ToBytes(pDataSet), pos As Integer = 0
        For Each d As KeyValuePair(Of String, SIMCONNECT_DATATYPE) In mDefs(ID(DefineID))
            Dim n As Integer = Size(d.Value)
            If pos + n > b.Length Then Fault(OUT_OF_BOUNDS) : Return
            Dim v As String
            Select Case d.Value
                Case SIMCONNECT_DATATYPE.INT32 : v = BitConverter.ToInt32(b, pos).ToString(CultureInfo.InvariantCulture)
                Case SIMCONNECT_DATATYPE.INT64 : v = BitConverter.ToInt64(b, pos).ToString(CultureInfo.InvariantCulture)
                Case SIMCONNECT_DATATYPE.FLOAT32 : v = BitConverter.ToSingle(b, pos).ToString("R", CultureInfo.InvariantCulture)
                Case SIMCONNECT_DATATYPE.FLOAT64 : v = BitConverter.ToDouble(b, pos).ToString("R", CultureInfo.InvariantCulture)
                Case Else : v = Encoding.Default.GetString(b, pos, n).Split(ChrW(0))(0)
            End Select
            FSXSim.Vars(d.Key) = v
            pos += n
        Next
    End Sub

    Private Shared Function Size(ByVal t As SIMCONNECT_DATATYPE) As Integer
        Select Case t
            Case SIMCONNECT_DATATYPE.INT32, SIMCONNECT_DATATYPE.FLOAT32 : Return 4
            Case SIMCONNECT_DATATYPE.INT64, SIMCONNECT_DATATYPE.FLOAT64, SIMCONNECT_DATATYPE.STRING8 : Return 8
            Case SIMCONNECT_DATATYPE.STRING32 : Return 32
            Case SIMCONNECT_DATATYPE.STRING64 : Return 64
            Case SIMCONNECT_DATATYPE.STRING128 : Return 128
            Case SIMCONNECT_DATATYPE.STRING256 : Return 256
            Case Else : Return 260
        End Select
    End Function

    ''' <summary>
    ''' The user aircraft's values for a definition, each in its data type, end to end with no padding,
    ''' marshalled into the registered structure (a structure longer than the data gets zeros after it).
    ''' </summary>
    Private Function UserAircraft(ByVal define As UInteger) As Object()
        Dim data As New List(Of Byte)
        For Each d As KeyValuePair(Of String, SIMCONNECT_DATATYPE) In mDefs(define)
            Dim v As String = Nothing, x As Double = 0
            FSXSim.Vars.TryGetValue(d.Key, v)
            If v IsNot Nothing Then Double.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, x)
            Select Case d.Value
                Case SIMCONNECT_DATATYPE.INT32 : data.AddRange(BitConverter.GetBytes(CInt(Fix(x))))
                Case SIMCONNECT_DATATYPE.INT64 : data.AddRange(BitConverter.GetBytes(CLng(Fix(x))))
                Case SIMCONNECT_DATATYPE.FLOAT32 : data.AddRange(BitConverter.GetBytes(CSng(x)))
                Case SIMCONNECT_DATATYPE.FLOAT64 : data.AddRange(BitConverter.GetBytes(x))
                Case Else
                    Dim s(Size(d.Value) - 1) As Byte
                    If v IsNot Nothing Then Encoding.Default.GetBytes(v, 0, Math.Min(v.Length, s.Length - 1), s, 0)
                    data.AddRange(s)
            End Select
        Next
        Dim t As Type = Nothing
        If Not mDefTypes.TryGetValue(define, t) Then Return New Object() {data.ToArray()}
        Dim n As Integer = Math.Max(data.Count, Marshal.SizeOf(t))
        Dim p As IntPtr = Marshal.AllocHGlobal(n)
        Try
            Marshal.Copy(New Byte(n - 1) {}, 0, p, n)
            Marshal.Copy(data.ToArray(), 0, p, data.Count)
            Return New Object() {Marshal.PtrToStructure(p, t)}
        Finally
            Marshal.FreeHGlobal(p)
        End Try
    End Function

    Private Shared Function ToBytes(ByVal data As Object) As Byte()
        Dim n As Integer = Marshal.SizeOf(data)
        Dim p As IntPtr = Marshal.AllocHGlobal(n)
        Try
            Marshal.StructureToPtr(data, p, False)
            Dim b(n - 1) As Byte
            Marshal.Copy(p, b, 0, n)
            Return b
        Finally
            Marshal.FreeHGlobal(p)
        End Try
    End Function
#End Region

#Region "Client data areas"
    Public Sub MapClientDataNameToID(ByVal szClientDataName As String, ByVal ClientDataID As [Enum])
        Live()
        mClientDataNames(szClientDataName) = ID(ClientDataID)
    End Sub

    Public Sub CreateClientData(ByVal ClientDataID As [Enum], ByVal dwSize As UInteger, ByVal Flags As SIMCONNECT_CREATE_CLIENT_DATA_FLAG)
        Live()
        ' The area belongs to this connection alone and Flags are ignored; in SimConnect a client
        ' data area is shared by name among all clients, whereas the names given to
        ' MapClientDataNameToID are never looked up here.
        If mClientAreas.ContainsKey(ID(ClientDataID)) Then Fault(ALREADY_CREATED) Else mClientAreas(ID(ClientDataID)) = New Byte(CInt(dwSize) - 1) {}
    End Sub

    ''' <summary>An offset of FFFFFFFF places the entry right after the one before it.</summary>
    Public Sub AddToClientDataDefinition(ByVal DefineID As [Enum], ByVal dwOffset As UInteger, ByVal dwSizeOrType As UInteger, ByVal fEpsilon As Single, ByVal DatumID As UInteger)
        Live()
        If Not mClientDefs.ContainsKey(ID(DefineID)) Then mClientDefs(ID(DefineID)) = New List(Of UInteger())
        Dim entries As List(Of UInteger()) = mClientDefs(ID(DefineID))
        If dwOffset = &HFFFFFFFFUI Then dwOffset = If(entries.Count = 0, 0UI, entries(entries.Count - 1)(0) + entries(entries.Count - 1)(1))
        entries.Add(New UInteger() {dwOffset, dwSizeOrType})
    End Sub

    Public Sub SetClientData(ByVal ClientDataID As [Enum], ByVal DefineID As [Enum], ByVal Flags As SIMCONNECT_CLIENT_DATA_SET_FLAG, ByVal dwReserved As UInteger, ByVal pDataSet As Object)
        Live()
        If Not mClientAreas.ContainsKey(ID(ClientDataID)) OrElse Not mClientDefs.ContainsKey(ID(DefineID)) Then Fault(UNRECOGNIZED_ID) : Return
        Dim area As Byte() = mClientAreas(ID(ClientDataID)), b As Byte() = ToBytes(pDataSet), pos As Integer = 0
        For Each e As UInteger() In mClientDefs(ID(DefineID))
            If e(0) + e(1) > area.Length OrElse pos + e(1) > b.Length Then Fault(OUT_OF_BOUNDS) : Return
            Array.Copy(b, pos, area, CInt(e(0)), CInt(e(1)))
            pos += CInt(e(1))
        Next
    End Sub
#End Region

#Region "Weather"
    Public Sub WeatherSetDynamicUpdateRate(ByVal dwRate As UInteger)
        Live()
        FSXSim.DynamicUpdateRate = dwRate
    End Sub

    ''' <summary>"GLOB ..." sets the global weather; a station's ICAO first sets that station's.</summary>
    Public Sub WeatherSetObservation(ByVal Seconds As UInteger, ByVal szMETAR As String)
        Live()
        ' Only the first word is checked, and only for length; SimConnect parses the whole METAR,
        ' so a body it would reject is accepted here, and Seconds, its transition time, is
        ' ignored.
        Dim icao As String = szMETAR.Trim().Split(" "c)(0)
        If icao.Length <> 4 Then
            Fault(WEATHER_INVALID_METAR)
        ElseIf icao.ToUpperInvariant() = "GLOB" Then
            FSXSim.GlobalMetar = szMETAR.Trim()
        Else
            FSXSim.Observations(icao) = szMETAR.Trim()
        End If
    End Sub

    Public Sub WeatherRequestObservationAtStation(ByVal RequestID As [Enum], ByVal szICAO As String)
        Live()
        Observation(RequestID, szICAO)
    End Sub

    Public Sub WeatherRequestObservationAtNearestStation(ByVal RequestID As [Enum], ByVal lat As Single, ByVal lon As Single)
        Live()
        Observation(RequestID, FSXSim.NearestStation(lat, lon))
    End Sub

    Private Sub Observation(ByVal RequestID As [Enum], ByVal icao As String)
        Dim metar As String = If(icao Is Nothing, Nothing, FSXSim.Observe(icao))
        If metar Is Nothing Then Fault(WEATHER_UNABLE_TO_GET_OBSERVATION) : Return
        mQueue.Enqueue(New SIMCONNECT_RECV_WEATHER_OBSERVATION With {.dwRequestID = ID(RequestID), .szMetar = metar})
    End Sub

    Public Sub WeatherSetModeCustom()
        Live()
        FSXSim.WeatherMode = "Custom"
    End Sub

    Public Sub WeatherSetModeTheme(ByVal szThemeName As String)
        Live()
        ' The theme name is ignored, so no theme's weather is loaded; observations still come from
        ' GlobalMetar.
        FSXSim.WeatherMode = "Theme"
    End Sub

    Public Sub WeatherSetModeGlobal()
        Live()
        FSXSim.WeatherMode = "Global"
    End Sub

    Public Sub WeatherSetModeServer(ByVal dwPort As UInteger, ByVal dwSeconds As UInteger)
        Live()
        FSXSim.WeatherMode = "Server"
    End Sub

    Public Sub WeatherCreateStation(ByVal RequestID As [Enum], ByVal szICAO As String, ByVal szName As String, ByVal lat As Single, ByVal lon As Single, ByVal alt As Single)
        Live()
        If FSXSim.Stations.ContainsKey(szICAO) Then Fault(WEATHER_UNABLE_TO_CREATE_STATION) : Return
        FSXSim.Stations(szICAO) = New Single() {lat, lon, alt}
        FSXSim.CreatedStations.Add(szICAO.ToUpperInvariant())
    End Sub

    Public Sub WeatherRemoveStation(ByVal RequestID As [Enum], ByVal szICAO As String)
        Live()
        If Not FSXSim.CreatedStations.Remove(szICAO.ToUpperInvariant()) Then Fault(WEATHER_UNABLE_TO_REMOVE_STATION) : Return
        FSXSim.Stations.Remove(szICAO)
        FSXSim.Observations.Remove(szICAO)
    End Sub

    ''' <summary>The new thermal's object ID comes back as an assigned-object-ID message.</summary>
    Public Sub WeatherCreateThermal(ByVal RequestID As [Enum], ByVal lat As Single, ByVal lon As Single, ByVal alt As Single, ByVal radius As Single, ByVal height As Single, ByVal coreRate As Single, ByVal coreTurbulence As Single, ByVal sinkRate As Single, ByVal sinkTurbulence As Single, ByVal coreSize As Single, ByVal coreTransitionSize As Single, ByVal sinkLayerSize As Single, ByVal sinkTransitionSize As Single)
        Live()
        Dim objectID As UInteger = FSXSim.NextObjectID
        FSXSim.NextObjectID += 1UI
        FSXSim.Thermals(objectID) = New Single() {lat, lon, alt, radius, height, coreRate}
        mQueue.Enqueue(New SIMCONNECT_RECV_ASSIGNED_OBJECT_ID With {.dwRequestID = ID(RequestID), .dwObjectID = objectID})
    End Sub

    Public Sub WeatherRemoveThermal(ByVal ObjectID As UInteger)
        Live()
        If Not FSXSim.Thermals.Remove(ObjectID) Then Fault(UNRECOGNIZED_ID)
    End Sub
#End Region

End Class

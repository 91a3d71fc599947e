' Wraps a connection to the simulator through FSUIPC. Connect clears the shared state in
' FSUIPC_Data and runs the FSUIPC_Open handshake, which finds the sim window, registers a message,
' and creates a named atom and a shared memory mapping. It then reads the version values back.
' While connected, a 500 ms timer, or a caller when manualReceive is set, drives Receive. Receive
' polls the ready flag and a fixed chain of data readers. Every reader and writer works through
' the single FSUIPC_Data.mFSUIPCFunctions instance made in the constructor, and the results of the
' sub-reader classes are re-raised as this class's own events. The Send methods queue writes
' through helper classes and then call FSUIPC_Process. FSUIPC_Close releases the atom, view and
' mapping and stops polling.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Text
Imports CalleLor.FSUIPC_Structs

Public Class FSUIPC_Main

    ''' <summary>
    ''' Connection state goes out through simConnected and SimIsRunning, which several paths may
    ''' raise in quick succession. KillFSUIPC is raised only when the Receive request chain returns
    ''' a non-zero error, leaving the disconnect to the subscriber.
    ''' </summary>
    Public Event simConnected(ByVal value As Boolean)
    Public Event SimIsRunning(ByVal Value As Boolean)
    Public Event simCrashed()
    Public Event sendSimMessage(ByVal value As String)
    Public Event sendWeatherData(ByVal value As String)
    Public Event sendControlData(ByVal value As Struct6)
    Public Event sendEnvironmentData(ByVal value As Struct5)
    Public Event sendEngineData(ByVal value As Struct4)
    Public Event sendInstrumentData(ByVal value As Struct3)
    Public Event sendLightingData(ByVal value As Struct2)
    Public Event sendGeneralData(ByVal value As Struct1)
    Public Event sendPayloadData(ByVal value As Struct7)
    Public Event sendCofGData(ByVal value As Struct8)
    Public Event sendCommsData(ByVal value As Struct9)
    Public Event sendLocalAC(ByVal value As Struct11)
    Public Event FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String)
    Public Event KillFSUIPC()

    ''' <summary>
    ''' Fires Receive every 500 ms once Connect starts it. It is stopped only in FSUIPC_Close.
    ''' </summary>
    Private WithEvents mTimer As New Windows.Forms.Timer
    ''' <summary>
    ''' Declared WithEvents so the handlers at the end of the class can forward each reader's
    ''' sendData, connectionClosed and crashed events.
    ''' </summary>
    Private WithEvents mFSUIPCBaseData As New FSUIPC_BaseData
    Private WithEvents mFSUIPCInstruments As New FSUIPC_Instruments
    Private WithEvents mFSUIPCLights As New FSUIPC_Lights
    Private WithEvents mFSUIPCEngines As New FSUIPC_Engines
    Private WithEvents mFSUIPCEnvironment As New FSUIPC_Environment
    Private WithEvents mFSUIPCControls As New FSUIPC_Controls
    Private WithEvents mFSUIPCCofG As New FSUIPC_CofG
    Private WithEvents mFSUIPCComms As New FSUIPC_Comms
    Private WithEvents mFSUIPCReadPayload As New FSUIPC_Read_Payload
    Private WithEvents mFSUIPCWx As New FSUIPC_Wx_Main
    Private WithEvents mFSUIPCOtherAircraft As New FSUIPC_OtherAircraft
    ''' <summary>
    ''' These two are not declared WithEvents, so nothing they raise reaches this class.
    ''' </summary>
    Private mFSUIPC_Write_Payload As New CalleLor.FSUIPC_Write_Payload
    Private mFSUIPC_Send_Event As New CalleLor.FSUIPC_Send_Event


    ''' <summary>
    ''' Set True only after a successful FSUIPC_Open in Connect. FSUIPC_Close raises
    ''' simConnected(False) only while this is True, so a second Close stays silent.
    ''' </summary>
    Private mConnected As Boolean
    ''' <summary>
    ''' Counts open attempts over the instance's lifetime and becomes part of the atom and mapping
    ''' name, so each retry asks for a different name.
    ''' </summary>
    Private nTry As Integer = 0

    ''' <summary>
    ''' The functions object must exist before any reader or Send call, because Receive skips all
    ''' work while FSUIPC_Data.mFSUIPCFunctions is Nothing.
    ''' </summary>
    Public Sub New(ByVal loggingPath As String)
        ' Properly initialize the functions class so events get right
        ' through to the interface
        FSUIPC_Data.mFSUIPCFunctions = New FSUIPC_Functions()

        ' The logging path is kept in the shared data so Receive can write its forced-disconnect
        ' lines to ASAFSUIPC_Log.txt there.
        FSUIPC_Data.mLoggingPath = loggingPath

        ' Setting the interval does not start the timer; only Connect does that, and only when
        ' manualReceive is False.
        mTimer.Interval = 500
    End Sub

    Private Sub mTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTimer.Tick
        Receive()
    End Sub

    ''' <summary>
    ''' One polling pass, called by the timer or directly by the caller. Any exception from the
    ''' readers lands in the Catch, which reports a disconnect instead of letting the error escape
    ''' to the timer.
    ''' </summary>
    Public Sub Receive()
        Dim ErrType As Integer
        ' bRecurr starts True and nothing here changes it, so the request block below runs on
        ' every pass whatever bReadyFly holds.
        Dim bRecurr As Boolean = True

        '  request readyflag
        If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
            Try
                ' If FSUIPC failing - this will be the galivanting point
                ErrType = mFSUIPCBaseData.requestReadyToFly
                ' The flag is cleared before throwing so the next pass does not throw again for
                ' the same failure. The Catch then does the disconnect reporting.
                If mFSUIPCBaseData.killingconnect Then
                    mFSUIPCBaseData.killingconnect = False
                    Throw New System.Exception("Killing Connection due to comm failure...")
                End If
                ' Raised on every pass, so subscribers get the ready state at the timer rate even
                ' when it has not changed.
                RaiseEvent SimIsRunning(FSUIPC_Data.bReadyFly)
                '  request data for ci. read and fs control in sequence
                If FSUIPC_Data.bReadyFly Or bRecurr Then

                    '  request data for vehicle (aircraft) only
                    ' this order is crucial due to GetGrData comparisons
                    ErrType = mFSUIPCBaseData.requestData
                    ' Each reader runs only while the previous one returned 0. For example, if
                    ' Environment returns an error, Instruments and Comms are skipped and that
                    ' code reaches the check below.
                    If ErrType = 0 Then ErrType = mFSUIPCEnvironment.requestData
                    If ErrType = 0 Then ErrType = mFSUIPCInstruments.requestData
                    If ErrType = 0 Then ErrType = mFSUIPCComms.requestData
                    If ErrType = 0 Then ' No Error so...
                        ' Everything OK, so Sim must be Connected by defn
                        RaiseEvent simConnected(True)
                    End If

                    ' With Option Strict Off, any non-zero ErrType counts as True. Exit Sub means
                    ' simConnected(True) is never raised on a failed pass.
                    If ErrType Then ' Break out but send a good-though message to Sim 
                        ' via Client to send to *ALL* connected Clients/ACARS programs
                        PeldaTo.DraroFen_Logging.LogMessage(FSUIPC_Data.mLoggingPath, "Forcing Disconnect, error during requestData loop...", _
                                                            "ASAFSUIPC_Log.txt", False, True)
                        RaiseEvent KillFSUIPC()
                        Exit Sub
                    End If
                End If

            Catch ex As Exception
                ' will forcibly close connection if not handled (not an error & userflag not set).  typically ONLY occurs in a sockets blips.
                '  thrown by the FSUIPC base classes
                ' should be ErrType, ErrString
                Dim errMsg As String = ex.Message
                ' ErrType holds the last code set before the throw, or 0 if no request had
                ' returned yet. When HandleError reports the error as not handled, both flags go
                ' False right away.
                If Not FSUIPC_Err_Handler.HandleError(ErrType, "FSUIPC_Main: Receive: " & errMsg) Then
                    RaiseEvent simConnected(False)
                    RaiseEvent SimIsRunning(False)
                End If
                ' Added to quickly break the Simconnect Cycle on any error
                PeldaTo.DraroFen_Logging.LogMessage(FSUIPC_Data.mLoggingPath, "Forcing Disconnect...", _
                                                    "ASAFSUIPC_Log.txt", False, True)
                ' Runs whether or not the error was handled. Subscribers can therefore see
                ' SimIsRunning(False) followed at once by the current bReadyFly value.
                RaiseEvent simConnected(False)
                RaiseEvent SimIsRunning(CBool(FSUIPC_Data.bReadyFly))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' manualReceive True skips the timer, and the caller must then call Receive itself. Both
    ''' outcomes set backupConnectedFlag alongside mConnected so the two stay equal.
    ''' </summary>
    Public Sub Connect(ByVal manualReceive As Boolean)
        'open FS comms
        Dim dwResult As Integer
        ' Clears the shared handles first, so FSUIPC_Open always sees m_pView = 0 and performs a
        ' full new handshake.
        FSUIPC_Initialization()
        If Not FSUIPC_Open(0, dwResult) Then
            ' Tidied up into less FSX-specific wording 30/8/07
            RaiseEvent sendSimMessage("FSUIPC Cannot Be initialized, please ensure that FS9 is running")
            mConnected = False
            ' Added back in is the backupConnected flag to try to maintain a 
            ' consistent connection state
            FSUIPC_Data.backupConnectedFlag = False
            RaiseEvent simConnected(False)
        Else
            RaiseEvent sendSimMessage("Sim Msg: Connection request sent ...")
            ' The timer starts before mConnected is set, but the first Tick cannot run until this
            ' call returns to the message loop.
            If Not manualReceive Then mTimer.Start()
            mConnected = True
            FSUIPC_Data.backupConnectedFlag = True
            RaiseEvent simConnected(mConnected)
        End If
    End Sub

    '  *************** Arithmetic Functions***************************
    Public Sub Toggle(ByRef Arg1 As Byte)
        ' Any non-zero value becomes 0 and 0 becomes 1; for example, 5 gives 0 and calling again
        ' gives 1. The Short and Integer overloads below follow the same rule.
        If Arg1 = 0 Then
            Arg1 = 1
        Else
            Arg1 = 0
        End If
    End Sub
    Public Sub Toggle(ByRef Arg1 As Short)
        If Arg1 = 0 Then
            Arg1 = 1
        Else
            Arg1 = 0
        End If
    End Sub
    Public Sub Toggle(ByRef Arg1 As Integer)
        If Arg1 = 0 Then
            Arg1 = 1
        Else
            Arg1 = 0
        End If
    End Sub

    ''' <summary>
    ''' Safe to call on a half-open connection, which is why every failure branch of FSUIPC_Open
    ''' calls it. Each resource is released only if its handle is non-zero and is zeroed afterwards,
    ''' so repeated calls do nothing more.
    ''' </summary>
    Public Sub FSUIPC_Close()
        ' Close the connection

        Dim dwResult As Integer

        RaiseEvent sendSimMessage("Sim Msg: Connection closed")
        ' The timer is stopped before the view is unmapped so no Receive tick runs against
        ' released memory.
        mTimer.Stop()

        FSUIPC_Data.m_hWnd = 0
        FSUIPC_Data.m_msg = 0
        FSUIPC_Data.m_pNext = 0

        ' Release goes in reverse order of creation: atom, then view, then the mapping handle. The
        ' view is unmapped before the handle it came from is closed.
        If FSUIPC_Data.m_atom Then
            dwResult = FSUIPC_Declares.GlobalDeleteAtom(FSUIPC_Data.m_atom)
            FSUIPC_Data.m_atom = 0
        End If
        If FSUIPC_Data.m_pView Then
            dwResult = FSUIPC_Declares.UnmapViewOfFile(New System.IntPtr(FSUIPC_Data.m_pView))
            FSUIPC_Data.m_pView = 0
        End If
        If FSUIPC_Data.m_hMap Then
            dwResult = FSUIPC_Declares.CloseHandle(FSUIPC_Data.m_hMap)
            FSUIPC_Data.m_hMap = 0
        End If

        ' FSUIPC_Open's failure paths land here too, but on a first Connect mConnected is still
        ' False, so Connect raises simConnected(False) itself.
        If mConnected = True Then
            mConnected = False
            ' Added back in is the backupConnected flag to try to maintain a 
            ' consistent connection state
            FSUIPC_Data.backupConnectedFlag = False
            RaiseEvent simConnected(mConnected)
        End If
    End Sub

    ''' <summary>
    ''' Resets the request buffers and every handle so FSUIPC_Open starts from a known empty state.
    ''' </summary>
    Private Sub FSUIPC_Initialization()
        ' Initialize global data

        Dim n As Integer

        ' The bound is inclusive, so 65569 entries are cleared. Both IPC and IPCdr must be
        ' declared at least that large or this loop throws.
        For n = 0 To 65568
            FSUIPC_Data.IPC(n) = 0
            FSUIPC_Data.IPCdr(n) = False
        Next n
        FSUIPC_Data.IPCAlloc = 0

        FSUIPC_Data.m_hWnd = 0
        FSUIPC_Data.m_msg = 0
        FSUIPC_Data.m_atom = 0
        FSUIPC_Data.m_hMap = 0
        FSUIPC_Data.m_pView = 0
        FSUIPC_Data.m_pNext = 0

    End Sub

    ''' <summary>
    ''' Returns True only at the end of a full handshake; every failure sets dwResult and returns
    ''' False. Codes set here are 1 (already open), 2 (no window), 3 (message), 4 (atom), 5
    ''' (mapping), 6 (view), 7 or 14 (version check) and 8 (FS version mismatch). A dwFSReq of 0
    ''' accepts any FS version.
    ''' </summary>
    Public Function FSUIPC_Open(ByVal dwFSReq As Integer, ByRef dwResult As Integer) As Boolean
        Dim mach As Integer
        ' Open a connection to FS
        Dim dwSize As Integer
        Dim dwOffset As Integer
        Dim dwFSver As Integer
        Dim dwLibVer As Integer
        Dim bRet As Boolean
        Dim simConnect As Boolean
        Dim nn As Integer

        FSUIPC_Open = False
        simConnect = False
        nn = 0
        FSUIPC_Data.FSUIPC_Version = 0
        FSUIPC_Data.FSUIPC_FS_Version = 0

        If FSUIPC_Data.m_pView = 0 Then
            '  Find the main window
            Dim szName As String
            ' The first window class is tried first. simConnect records that the connection fell
            ' back to the second class, and that choice later picks 14 rather than 7 on a version
            ' failure.
            FSUIPC_Data.m_hWnd = FSUIPC_Declares.FindWindowEx(0, 0, "UIPCMAIN", vbNullString)
            If FSUIPC_Data.m_hWnd = 0 Then
                FSUIPC_Data.m_hWnd = FSUIPC_Declares.FindWindowEx(0, 0, "FS98MAIN", vbNullString)
                simConnect = True
                If FSUIPC_Data.m_hWnd = 0 Then
                    dwResult = 2 ' No FS is running
                    Exit Function
                End If
            End If
            '  Register the message
            FSUIPC_Data.m_msg = FSUIPC_Declares.RegisterWindowMessage("FSASMLIB:IPC")
            If FSUIPC_Data.m_msg = 0 Then
                dwResult = 3    'Failed to register the message for sending
                Exit Function
            End If
            '  Attempt to obtain an atom
            nTry = nTry + 1
            szName = "FSASMLIB:IPC:" & Hex(FSUIPC_Declares.GetCurrentProcessId) & ":" & Hex(nTry) & vbNullChar
            'the & vbNullChar was added to the VB.Net version to cope with the changes in the .Net framework after 2003
            If szName.Length > 23 Then
                ' Names longer than 23 characters are cut to 23 and get a new terminator. For
                ' example, process id hex 1F4 with nTry 1 gives FSASMLIB:IPC:1F4:1 plus the null,
                ' 19 characters, which is left alone.
                szName = szName.Substring(0, 23) & vbNullChar
            End If
            ' The same name string also names the file mapping below, so the atom and the mapping
            ' always carry the same name.
            FSUIPC_Data.m_atom = FSUIPC_Declares.GlobalAddAtom(szName)
            If FSUIPC_Data.m_atom = 0 Then
                dwResult = 4 'Failed to obtain an atom
                FSUIPC_Close()
                Exit Function
            End If
            '  Obtain a file mapping and check that it is allowed and no error
            FSUIPC_Data.m_hMap = FSUIPC_Declares.CreateFileMapping(-1, 0, &H4, 0, 32768, szName)

            ' The mapping is rejected if it failed, or if GetLastError reports that specific code,
            ' which prevents attaching to a mapping created by someone else under this name.
            If (FSUIPC_Data.m_hMap = 0) Or (FSUIPC_Declares.GetLastError() = 183) Then
                dwResult = 5 'Failed to get a file mapping
                FSUIPC_Close()
                Exit Function
            End If

            '  Obtain a view of the IPC
            FSUIPC_Data.m_pView = FSUIPC_Declares.MapViewOfFile(FSUIPC_Data.m_hMap, FSUIPC_Constants.FILE_MAP_WRITE, 0, 0, 0)
            ' m_pView non-zero is also what marks the connection as open for the next FSUIPC_Open
            ' call and for FSUIPC_Close.
            If FSUIPC_Data.m_pView = 0 Then
                dwResult = 6 'Failed to get a view
                FSUIPC_Close()
                Exit Function
            End If
            FSUIPC_Data.m_pNext = FSUIPC_Data.m_pView   ' Just to start, for write stacking

            '   we ask for the FS version and check Version until FS9.1 state is set in the FSUIPC.ipc structure
            Do
                ' Retries up to 5 times, 100 ms apart, while either version value reads back as 0.
                ' At worst this blocks about half a second.
                nn = nn + 1
                '  Request both
                dwSize = 4
                dwOffset = &H3304   ' FSUIPC_Version
                ' The reads here only queue requests. Values are taken with FSUIPC_Get after
                ' FSUIPC_Process returns.
                bRet = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, mach, dwResult)
                If Not bRet Then
                    FSUIPC_Close()
                    Exit Function
                End If
                ' This second 4-byte read fills dwFSver, which becomes FSUIPC_FS_Version.
                dwOffset = 13064
                bRet = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwFSver, dwResult)
                If Not bRet Then
                    FSUIPC_Close()
                    Exit Function
                End If
                dwSize = 2
                dwOffset = 13066
                ' The nn < 2 test limits the library-version write to the first pass. Because the
                ' condition uses And and not AndAlso, FSUIPC_Write is still called on later
                ' passes; only its failure is ignored there.
                If nn < 2 And Not FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, dwSize, dwLibVer, dwResult) Then
                    FSUIPC_Close()
                    Exit Function
                End If
                ' One Process call carries all requests queued above. Any failure closes
                ' everything and keeps Process's dwResult.
                bRet = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
                If Not bRet Then
                    FSUIPC_Close()
                    Exit Function
                End If
                ' The Get return values are overwritten and never checked, so only the loop
                ' condition judges whether the reads succeeded.
                bRet = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mach, FSUIPC_Data.FSUIPC_Version)
                bRet = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(dwFSver, FSUIPC_Data.FSUIPC_FS_Version)
                bRet = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(dwLibVer, FSUIPC_Data.FSUIPC_Lib_Version)
                FSUIPC_Declares.Sleep(100)
            Loop While (nn < 5) And ((FSUIPC_Data.FSUIPC_Version = 0) Or (FSUIPC_Data.FSUIPC_FS_Version = 0))

            '  Check the FSUIPC version and the FS signature
            If (FSUIPC_Data.FSUIPC_Version < &H19981005) Or _
                ((Not ((FSUIPC_Data.FSUIPC_FS_Version And &HFFFF0000) = &HFADE0000))) Then
                ' Reached when the version is below the minimum or the high 16 bits of the FS
                ' value lack the expected signature. Which code is set depends on which window
                ' class was found.
                If simConnect Then
                    dwResult = 14 ' There is a Simlink that is taking all the available FSUIPC slots
                Else
                    dwResult = 7 ' Earlier version of FSUIPC
                End If
                FSUIPC_Close()
                Exit Function
            End If

            '  Test FS version request
            FSUIPC_Data.FSUIPC_FS_Version = FSUIPC_Data.FSUIPC_FS_Version And &HFFFFL  ' Keep only the low 16 bits
            ' Example: a raw value of &HFADE0009 passes the signature test and is masked to 9. It
            ' is then accepted for dwFSReq 0 or 9 and rejected with code 8 for any other request.
            If (dwFSReq <> 0) And (dwFSReq <> FSUIPC_Data.FSUIPC_FS_Version) Then
                dwResult = 8 'Wrong version FS is running
                FSUIPC_Close()
                Exit Function
            End If
            '  All OK!
            dwResult = FSUIPC_Constants.FSUIPC_ERR_OK
            FSUIPC_Open = True
        Else
            ' We are already open
            dwResult = 1
        End If

    End Function

    ''' <summary>
    ''' Queues three writes in order and stops at the first non-OK code. Process runs only if all
    ''' three queued, and no error is reported to the caller.
    ''' </summary>
    Public Sub SendDynamics(ByVal dynValue As UShort, ByVal signature As UInteger)
        Dim err As Integer
        err = mFSUIPCWx.WriteDynamics(dynValue)
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            err = mFSUIPCWx.WriteCommand(4)
        End If
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            err = mFSUIPCWx.WriteSignature(signature)
        End If
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(err)
        End If

    End Sub

    ''' <summary>
    ''' Process is called only if the write queued cleanly; a failed Process is not reported.
    ''' </summary>
    Public Sub SendThermaltoFS(ByVal fpm As Integer)
        Dim err As Integer
        err = mFSUIPCWx.WriteVAS(fpm)
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(err)
        End If

    End Sub

    ''' <summary>
    ''' The speed is written only after the direction succeeded, so a failure never leaves a new
    ''' speed paired with an old direction.
    ''' </summary>
    Public Sub SendDWC(ByVal dir As Integer, ByVal speed As Integer)
        Dim err As Integer
        err = mFSUIPCWx.WriteDWC_Dir(dir)
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            err = mFSUIPCWx.WriteDWC_Speed(speed)
            If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(err)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as SendThermaltoFS: one write, then Process only on success.
    ''' </summary>
    Public Sub SendDVC(ByVal vis As Single)
        Dim err As Integer
        err = mFSUIPCWx.WriteDVC(vis)
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(err)
        End If

    End Sub

    ''' <summary>
    ''' Only RotationZ of the copied struct is sent; the other fields are ignored.
    ''' </summary>
    Public Sub SendRotation(ByVal s10 As FSUIPC_Structs.Struct10)
        Dim err As Integer
        Dim a As New Struct10
        a = s10
        err = 0
        err = mFSUIPCWx.WriteRotation(a.RotationZ)
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(err)
        End If
    End Sub

    ''' <summary>
    ''' Sends command 3 followed by the signature. The dynValue parameter is not used here.
    ''' </summary>
    Public Sub SendClearWeather(ByVal dynValue As UShort, ByVal signature As UInteger)
        Dim err As Integer
        err = mFSUIPCWx.WriteCommand(3)
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            err = mFSUIPCWx.WriteSignature(signature)
        End If
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(err)
        End If

    End Sub

    ''' <summary>
    ''' Passes straight through; value defaults to Nothing when the event takes no argument.
    ''' </summary>
    Public Sub SendEvents(ByVal eventID As Integer, Optional ByVal value As String = Nothing)
        mFSUIPC_Send_Event.SendEvent(eventID, value)
    End Sub

    ''' <summary>
    ''' Runs the full weather write in the weather class, which does its own processing; no Process
    ''' call happens here.
    ''' </summary>
    Public Sub SendWeather(ByVal mStoreType As FSUIPC_Structs.Store_Type)
        mFSUIPCWx.FSUIPC_new_weather_write(mStoreType)
    End Sub
    ''' <summary>
    ''' Unlike the other Send methods, this one reports failure. An error from either WriteCommand
    ''' or Process goes to HandleError, and if that does not handle it, both connection flags are
    ''' raised False.
    ''' </summary>
    Public Sub SendActivate()
        Dim err As Integer
        err = mFSUIPCWx.WriteCommand(256)
        If err = FSUIPC_Constants.FSUIPC_ERR_OK Then
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(err)
        End If
        ' Process writes into err, so this test covers both failures.
        If err <> FSUIPC_Constants.FSUIPC_ERR_OK Then
            If Not FSUIPC_Err_Handler.HandleError(err, "FSUIPC_Main:  SendActivate") Then
                RaiseEvent simConnected(False)
                RaiseEvent SimIsRunning(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Processing and error handling are left to WriteTime.
    ''' </summary>
    Public Sub SendTime(ByVal seconds As Integer)
        mFSUIPCBaseData.WriteTime(seconds)
    End Sub


    ''' <summary>
    ''' SetPayloadData and RefreshPayloadData hand the same three arguments to the payload writer's
    ''' two separate entry points.
    ''' </summary>
    Public Sub SetPayloadData(ByVal stationArray() As Double, ByVal numStations As Integer, ByVal emptyWeight As Double)
        mFSUIPC_Write_Payload.WriteData(stationArray, numStations, emptyWeight)
    End Sub

    Public Sub RefreshPayloadData(ByVal stationArray() As Double, ByVal numStations As Integer, ByVal emptyWeight As Double)
        mFSUIPC_Write_Payload.RefreshPayloadData(stationArray, numStations, emptyWeight)
    End Sub
    '  Specific simFSPilot3D Extensions
    Public Sub SendScrollMessage(ByVal strMessage As String)
        ' This Sends the Scroll Message to the Cockpit Info Window

        Dim bArray(128) As Byte
        ' bArray(128) holds 129 bytes, but only the first 128 are written. Unused slots stay 0, so
        ' a short message is zero-padded.
        Dim dwSize As Integer
        Dim dwOffset As Integer
        Dim dwErr As Integer
        Dim bRet As Boolean
        Dim i As Integer
        Dim str_Max As Integer

        bRet = False
        dwOffset = 13184
        dwSize = 128
        i = 0
        dwErr = 0

        ' Messages longer than 128 characters are cut to 128.
        If strMessage.Length > 128 Then
            str_Max = 128
        Else : str_Max = strMessage.Length
        End If
        For i = 0 To str_Max - 1
            ' Each character is converted to a single byte. Convert.ToByte throws
            ' OverflowException for a character above code 255, and nothing here catches it. For
            ' example, "Hi" fills bytes 0 and 1 and leaves 2 to 127 at zero.
            bArray(i) = System.Convert.ToByte(System.Convert.ToChar(Mid(strMessage, i + 1, 1)))
        Next
        ' Always writes the full 128 bytes, whatever the message length.
        bRet = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, dwSize, bArray, 0, dwErr)

        ' Queued before Process, so the text and the scroll setting go out together in the one
        ' Process call below.
        SetScrollParam() ' Update the Scroll Parameters e.g. Scrolling Text

        bRet = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwErr)

        ' Only Process's error is checked here; SetScrollParam handles its own error.
        If dwErr <> FSUIPC_Constants.FSUIPC_ERR_OK Then
            If Not FSUIPC_Err_Handler.HandleError(dwErr, "FSUIPC_Main:  SetScrollMessage") Then
                RaiseEvent simConnected(False)
                RaiseEvent SimIsRunning(False)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Queues a 2-byte write at offset 13050 and sends nothing by itself; it relies on the caller's
    ''' following FSUIPC_Process.
    ''' </summary>
    Private Sub SetScrollParam()
        ' Sets the Scroll Parameter

        Dim iArg As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Dim dwErr As Integer
        Dim bRet As Boolean

        bRet = False
        iArg = 0
        dwOffset = 13050
        dwSize = 2

        Dim ScrollVal As Short ' Must be negative value before it works.
        ScrollVal = -10
        ' ScrollVal and iArg are passed as they stand; with Option Strict Off they are converted
        ' to match the FSUIPC_Write overload.
        bRet = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, ScrollVal, iArg, dwErr)

        If dwErr <> FSUIPC_Constants.FSUIPC_ERR_OK Then
            If Not FSUIPC_Err_Handler.HandleError(dwErr, "FSUIPC_Main:  SetScrollParam") Then
                RaiseEvent simConnected(False)
                RaiseEvent SimIsRunning(False)
            End If
        End If

    End Sub

#Region " Other Aircraft "

    ''' <summary>
    ''' Results arrive later through the sendLocalAC event, not as a return value.
    ''' </summary>
    Public Sub Request_LocalAC()
        '  forces a read of local aircraft's position and orientation in LLA
        mFSUIPCOtherAircraft.requestData()
    End Sub

#End Region

#Region "All Class Event Handlers"

    ''' <summary>
    ''' Each sendData handler re-raises the reader's struct unchanged under this class's matching
    ''' event.
    ''' </summary>
    Private Sub mFSUIPCBaseData_sendData(ByVal value As Struct1) Handles mFSUIPCBaseData.sendData
        RaiseEvent sendGeneralData(value)
    End Sub

    Private Sub mFSUIPCControls_sendData(ByVal value As Struct6) Handles mFSUIPCControls.sendData
        RaiseEvent sendControlData(value)
    End Sub

    Private Sub mFSUIPCEngines_sendData(ByVal value As Struct4) Handles mFSUIPCEngines.sendData
        RaiseEvent sendEngineData(value)
    End Sub

    Private Sub mFSUIPCEnvironment_sendData(ByVal value As Struct5) Handles mFSUIPCEnvironment.sendData
        RaiseEvent sendEnvironmentData(value)
    End Sub

    Private Sub mFSUIPCOtherAircraft_sendData(ByVal value As Struct11) Handles mFSUIPCOtherAircraft.sendData
        RaiseEvent sendLocalAC(value)
    End Sub

    Private Sub mFSUIPCInstruments_sendData(ByVal value As Struct3) Handles mFSUIPCInstruments.sendData
        RaiseEvent sendInstrumentData(value)
    End Sub

    Private Sub mFSUIPCLights_sendData(ByVal value As Struct2) Handles mFSUIPCLights.sendData
        RaiseEvent sendLightingData(value)
    End Sub

    Private Sub mFSUIPCCofG_sendData(ByVal value As Struct8) Handles mFSUIPCCofG.sendData
        RaiseEvent sendCofGData(value)
    End Sub

    Private Sub mFSUIPCComms_sendData(ByVal value As Struct9) Handles mFSUIPCComms.sendData
        RaiseEvent sendCommsData(value)
    End Sub

    Private Sub mFSUIPCReadPayload_sendData(ByVal value As Struct7) Handles mFSUIPCReadPayload.sendData
        RaiseEvent sendPayloadData(value)
    End Sub

    ''' <summary>
    ''' Any reader's connectionClosed reports both flags False. backupConnectedFlag is left as it
    ''' is, unlike in the weather handler below.
    ''' </summary>
    Private Sub mFSUIPCBaseData_connectionClosed() Handles mFSUIPCBaseData.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)

    End Sub

    Private Sub mFSUIPCLights_connectionClosed() Handles mFSUIPCLights.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)

    End Sub

    Private Sub mFSUIPCInstruments_connectionClosed() Handles mFSUIPCInstruments.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)

    End Sub

    Private Sub mFSUIPCEnvironment_connectionClosed() Handles mFSUIPCEnvironment.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)

    End Sub

    Private Sub mFSUIPCEngines_connectionClosed() Handles mFSUIPCEngines.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)

    End Sub

    Private Sub mFSUIPCControls_connectionClosed() Handles mFSUIPCControls.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)

    End Sub

    Private Sub mFSUIPCCofG_connectionClosed() Handles mFSUIPCCofG.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)

    End Sub

    Private Sub mFSUIPCComms_connectionClosed() Handles mFSUIPCComms.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)

    End Sub

    ''' <summary>
    ''' A crash clears SimIsRunning but not simConnected, so subscribers may still see the
    ''' connection as up.
    ''' </summary>
    Private Sub mFSUIPCBaseData_crashed() Handles mFSUIPCBaseData.crashed
        RaiseEvent simCrashed()
        RaiseEvent SimIsRunning(False)
    End Sub

#End Region

#Region "Wx Event Handlers"
    ''' <summary>
    ''' This handler also clears backupConnectedFlag, while mConnected keeps its value until
    ''' FSUIPC_Close.
    ''' </summary>
    Private Sub mFSUIPCWx_connectionClosed() Handles mFSUIPCWx.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
        FSUIPC_Data.backupConnectedFlag = False
    End Sub

    ''' <summary>
    ''' Only the weather class's error event is forwarded to the caller.
    ''' </summary>
    Private Sub mFSUIPCWx_FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String) Handles mFSUIPCWx.FSUIPCErr
        RaiseEvent FSUIPCErr(mModule, mClass, msg)
    End Sub

#End Region

  
End Class

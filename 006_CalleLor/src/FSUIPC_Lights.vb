''' <summary>
''' Reads the simulator's two-byte lights word at &amp;HD0C in one chained Read, Process and Get
''' sequence. It then splits the word into ten on/off flags in the shared FSUIPC_Data.mStruct2 and
''' sends that struct through sendData. requestData runs RequestLights and then popLightValues, with
''' mResult carrying each stage's status. A nonzero status at either stage raises connectionClosed
''' instead of sendData, and no error handler is called.
''' </summary>
Public Class FSUIPC_Lights
#Region "private members"
    Private mResult As Integer     'used to pass back success/fail
#End Region
#Region "public events"
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct2)
    Public Event connectionClosed()
#End Region
    Friend Sub requestData()
        RequestLights()
        'get the light values into mStruct2
        If mResult = 0 Then
            popLightValues()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        'and send data to client
        If mResult = 0 Then RaiseEvent sendData(FSUIPC_Data.mStruct2) Else RaiseEvent connectionClosed()
    End Sub
    Private Sub RequestLights()
        Dim dwResult As Integer
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &HD0C : 'Lights
        Dim nBytes As Integer = 2
        Dim token As Integer = 0
        Dim nValue As Short
        Dim dwResult2 As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                ' Each call runs only if the one before it returned True.
                If fSuccess Then fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
                If fSuccess Then fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(token, nValue)
                If fSuccess Then FSUIPC_Data.mStruct2.lightsStates = nValue
                mResult = dwResult
            Else
                ' With no functions object the step counts as failed, so requestData raises
                ' connectionClosed.
                mResult = -1
            End If
        Catch
            mResult = -1
        End Try
    End Sub
    Private Sub popLightValues()
        Dim c As Long
        Dim i As Integer
        Dim lightvalues(9) As Integer
        Try
            ' Clearing first means an exception partway through leaves the flags not yet set as
            ' False rather than stale.
            resetStruct()
            c = FSUIPC_Data.mStruct2.lightsStates  'get the state of 10 lights eg 0101100111
            For i = 0 To lightvalues.Length - 1 'calc each individually
                ' Masking with 2^i keeps bit i, and dividing by 2^i scales it to 0 or 1. For c =
                ' 12 and i = 2: 12 And 4 = 4, and 4 / 4 = 1, so landingOn becomes True.
                lightvalues(i) = ((c And (2 ^ i)) / (2 ^ i))
            Next
            FSUIPC_Data.mStruct2.navOn = CBool(lightvalues(0))
            FSUIPC_Data.mStruct2.beaconOn = CBool(lightvalues(1))
            FSUIPC_Data.mStruct2.landingOn = CBool(lightvalues(2))
            FSUIPC_Data.mStruct2.taxiOn = CBool(lightvalues(3))
            FSUIPC_Data.mStruct2.strobeOn = CBool(lightvalues(4))
            FSUIPC_Data.mStruct2.panelOn = CBool(lightvalues(5))
            FSUIPC_Data.mStruct2.recognitionOn = CBool(lightvalues(6))
            FSUIPC_Data.mStruct2.wingOn = CBool(lightvalues(7))
            FSUIPC_Data.mStruct2.logoOn = CBool(lightvalues(8))
            FSUIPC_Data.mStruct2.cabinOn = CBool(lightvalues(9))
        Catch ex As Exception
            mResult = -1
        End Try
    End Sub
    Private Sub resetStruct()
        FSUIPC_Data.mStruct2.beaconOn = False
        FSUIPC_Data.mStruct2.cabinOn = False
        FSUIPC_Data.mStruct2.landingOn = False
        FSUIPC_Data.mStruct2.logoOn = False
        FSUIPC_Data.mStruct2.navOn = False
        FSUIPC_Data.mStruct2.panelOn = False
        FSUIPC_Data.mStruct2.recognitionOn = False
        FSUIPC_Data.mStruct2.strobeOn = False
        FSUIPC_Data.mStruct2.taxiOn = False
        FSUIPC_Data.mStruct2.wingOn = False
    End Sub
End Class

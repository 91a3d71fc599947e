' Reads nine flight values from the simulator through the shared FSUIPC functions object, converts
' them, and sends them out as a Struct3 through the sendData event. requestData runs in three
' stages that must stay in order. First, each RequestRead method queues a read and keeps its token
' in tokenArray. Next, one FSUIPC_Process call fetches them all. Finally, each RequestGet method
' pulls its value by the same token and writes the converted result into the shared
' FSUIPC_Data.mStruct3. Every step writes its status into mResult and passes any nonzero status to
' FSUIPC_Err_Handler.HandleError, raising connectionClosed when that returns False.
Imports System.Runtime.InteropServices
Public Class FSUIPC_Instruments
#Region "private members"
    ''' <summary>
    ''' Status of the latest step only: each Read and each Get overwrites it, so a later step
    ''' replaces an earlier code rather than adding to it.
    ''' </summary>
    Private mResult As Integer
    ''' <summary>
    ''' Nine slots, indices 0 to 8, one per value. A Read and its matching Get must use the same
    ''' index. The index follows the slot numbers in the methods below, not the call order; for
    ''' example, vertical speed uses slot 3 but is read eighth.
    ''' </summary>
    Private tokenArray(8) As Integer : 'array of command tokens
#End Region
#Region "public events"
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct3)
    Public Event connectionClosed()
#End Region
#Region "internal calls"
    ''' <summary>
    ''' Returns 0 when the Process call and the final Get succeed. A failed Process returns its code
    ''' at once, without running any Get or raising sendData.
    ''' </summary>
    Friend Function requestData() As Integer
        RequestReadGroundSpeed()
        RequestReadAirspeedTrue()
        RequestReadAirspeedIndicated()
        RequestReadBrakes()
        RequestReadStallWarning()
        RequestReadOverspeedWarning()
        RequestReadSimOnGround()
        RequestReadVerticalSpeed()
        RequestReadIndicatedAltitude()

        'now do the next stage in the chain
        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mResult)
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " requestData Process") Then RaiseEvent connectionClosed()
            Return mResult
        End If

        'Convert mStruct3 values to readable format
        'NB The display formats and conversions are defined within the Struct3
        RequestGetGroundSpeed()
        RequestGetAirspeedTrue()
        RequestGetAirspeedIndicated()
        RequestGetBrakes()
        RequestGetStallWarning()
        RequestGetOverspeedWarning()
        RequestGetSimOnGround()
        RequestGetVerticalSpeed()
        RequestGetIndicatedAltitude()

        ' sendData is raised after all the Gets, whatever each one reported. The returned mResult
        ' then holds the status of the last Get, the indicated altitude.
        RaiseEvent sendData(FSUIPC_Data.mStruct3)
        Return mResult
    End Function
#End Region
#Region "requests"
    ''' <summary>
    ''' Queues a 4-byte read at &amp;H2B4 and keeps its token in slot 0 for RequestGetGroundSpeed.
    ''' The value is only fetched later, by the FSUIPC_Process call in requestData.
    ''' </summary>
    Private Sub RequestReadGroundSpeed()
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &H2B4 : 'ground speed
        Dim nBytes As Integer = 4
        Dim token As Integer = 0
        Dim dwResult As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                ' fSuccess is not checked; the outcome is taken from dwResult, which is copied
                ' into mResult.
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                tokenArray(0) = token
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            ' An exception that comes with no earlier error code is forced to -1 so the check
            ' below still reports it; an existing nonzero code is kept.
            If mResult = 0 Then mResult = -1
        End Try
        ' HandleError gets the method name plus any exception message. A False result raises
        ' connectionClosed, but the method still returns normally, so requestData goes on with the
        ' next step.
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestReadGroundSpeed " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' Converts the value fetched through slot 0 into a Single in mStruct3. dwResult stays 0 on
    ''' success and becomes -1 when the Get fails, and in that case the old groundSpeed is left in
    ''' place.
    ''' </summary>
    Private Sub RequestGetGroundSpeed()
        Dim dwResult As Integer
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim nValue As Integer
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(0), nValue)
                If Not fSuccess Then dwResult = -1
                ' The 3600D literal makes the arithmetic Decimal, so multiplying a large Integer
                ' by 3600 cannot overflow Integer. Example: nValue 65536 gives 65536 * 3600 /
                ' 65536 / 1852, about 1.944.
                If fSuccess Then FSUIPC_Data.mStruct3.groundSpeed = CSng(nValue * 3600D / &H10000 / 1852)
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestGetGroundSpeed " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the ground speed read, for four bytes at &amp;H2B8 into slot 1.
    ''' </summary>
    Private Sub RequestReadAirspeedTrue()
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &H2B8 : 'airspeedtrue
        Dim nBytes As Integer = 4
        Dim token As Integer = 0
        Dim dwResult As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                tokenArray(1) = token
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestReadAirspeedTrue " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    Private Sub RequestGetAirspeedTrue()
        Dim dwResult As Integer
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim nValue As Integer
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(1), nValue)
                If Not fSuccess Then dwResult = -1
                ' The raw value is divided by 128, so 12800 becomes 100.0. In VB, / always
                ' produces a Double, so fractions survive until CSng.
                If fSuccess Then FSUIPC_Data.mStruct3.airspeedTrue = CSng(nValue / 128)
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestGetAirspeedTrue " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern, for four bytes at &amp;H2BC into slot 2.
    ''' </summary>
    Private Sub RequestReadAirspeedIndicated()
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &H2BC : 'airspeedIndicated
        Dim nBytes As Integer = 4
        Dim token As Integer = 0
        Dim dwResult As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                tokenArray(2) = token
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestReadAirspeedIndicated " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    Private Sub RequestGetAirspeedIndicated()
        Dim dwResult As Integer
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim nValue As Integer
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(2), nValue)
                If Not fSuccess Then dwResult = -1
                ' Same scaling by 128 as true airspeed; for example, 6400 becomes 50.0.
                If fSuccess Then FSUIPC_Data.mStruct3.airspeedIndicated = CSng(nValue / 128)
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestGetAirspeedIndicated " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern, for four bytes at &amp;H2C8 into slot 3.
    ''' </summary>
    Private Sub RequestReadVerticalSpeed()
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &H2C8 : 'vertical speed
        Dim nBytes As Integer = 4
        Dim token As Integer = 0
        Dim dwResult As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                tokenArray(3) = token
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestReadVerticalSpeed " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    Private Sub RequestGetVerticalSpeed()
        Dim dwResult As Integer
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim nValue As Integer
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(3), nValue)
                If Not fSuccess Then dwResult = -1
                'vertical speed is given as 256 * metres per second
                If fSuccess Then FSUIPC_Data.mStruct3.verticalSpeed = CSng(nValue / 256 * 3.2808399)
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestGetVerticalSpeed " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' Reads only two bytes at &amp;HBC8 into slot 4, so the matching Get fetches into a Short.
    ''' </summary>
    Private Sub RequestReadBrakes()
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &HBC8 : 'Brakes
        Dim nBytes As Integer = 2
        Dim token As Integer = 0
        Dim dwResult As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                tokenArray(4) = token
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestReadBrakes " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    Private Sub RequestGetBrakes()
        Dim dwResult As Integer
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim nValue As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(4), nValue)
                If Not fSuccess Then dwResult = -1
                ' Any positive value counts as set, so 1 and 16383 both give True, while zero and
                ' negative values give False. IIf returns Object, which is converted to the
                ' field's type on assignment.
                If fSuccess Then FSUIPC_Data.mStruct3.ParkingBrake = IIf(nValue > 0, True, False)
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestGetBrakes " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' Reads two bytes at &amp;H36C into slot 5. This range also covers &amp;H36D, where the
    ''' overspeed warning read starts.
    ''' </summary>
    Private Sub RequestReadStallWarning()
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &H36C : 'Stall warning
        Dim nBytes As Integer = 2
        Dim token As Integer = 0
        Dim dwResult As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                tokenArray(5) = token
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestReadStallWarning " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    Private Sub RequestGetStallWarning()
        Dim dwResult As Integer
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim nValue As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(5), nValue)
                If Not fSuccess Then dwResult = -1
                ' Only a low byte of exactly 1 counts as a warning. Any other value, including
                ' other nonzero ones, gives False.
                If fSuccess Then FSUIPC_Data.mStruct3.stallWarning = IIf((nValue And &HFF) = 1, True, False)
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestGetStallWarning " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' Reads two bytes from &amp;H36D into slot 6, overlapping the second byte of the stall warning
    ''' read.
    ''' </summary>
    Private Sub RequestReadOverspeedWarning()
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &H36D : 'Overspeed warning
        Dim nBytes As Integer = 2
        Dim token As Integer = 0
        Dim dwResult As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                tokenArray(6) = token
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestReadOverspeedWarning " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    Private Sub RequestGetOverspeedWarning()
        Dim dwResult As Integer
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim nValue As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(6), nValue)
                If Not fSuccess Then dwResult = -1
                ' Unlike the stall warning, the whole 16-bit value is compared here, so only
                ' exactly 1 gives True; 257, for example, gives False.
                If fSuccess Then FSUIPC_Data.mStruct3.overspeedWarning = IIf(nValue = 1, True, False)
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestGetOverspeedWarning " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern, for two bytes at &amp;H366 into slot 7.
    ''' </summary>
    Private Sub RequestReadSimOnGround()
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &H366 : 'Sim on ground
        Dim nBytes As Integer = 2
        Dim token As Integer = 0
        Dim dwResult As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                tokenArray(7) = token
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestReadSimOnGround " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    Private Sub RequestGetSimOnGround()
        Dim dwResult As Integer
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim nValue As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(7), nValue)
                If Not fSuccess Then dwResult = -1
                ' Only exactly 1 gives True; 0 and every other value give False.
                If fSuccess Then FSUIPC_Data.mStruct3.simOnGround = IIf(nValue = 1, True, False)
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestGetSimOnGround " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern, for four bytes at &amp;H574 into slot 8.
    ''' </summary>
    Private Sub RequestReadIndicatedAltitude()
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim dwOffset As Integer = &H574 : 'indicated altitude
        Dim nBytes As Integer = 4
        Dim token As Integer = 0
        Dim dwResult As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwOffset, nBytes, token, dwResult)
                tokenArray(8) = token
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestReadIndicatedAltitude " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
    ''' <summary>
    ''' This is the last Get in requestData, so its status becomes the value that requestData
    ''' returns.
    ''' </summary>
    Private Sub RequestGetIndicatedAltitude()
        Dim dwResult As Integer
        Dim resultString As String = Nothing
        Dim fSuccess As Boolean = False
        Dim nValue As Integer
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                fSuccess = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(8), nValue)
                If Not fSuccess Then dwResult = -1
                'convert from metres to feet
                If fSuccess Then FSUIPC_Data.mStruct3.indicatedAltitude = nValue * 3.2808399
                mResult = dwResult
            End If
        Catch ex As Exception
            resultString = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Instruments: " & _
               " RequestGetIndicatedAltitude " & resultString) Then RaiseEvent connectionClosed()
        End If
    End Sub
#End Region
End Class

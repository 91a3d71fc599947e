Option Strict On
Option Explicit On
''' <summary>
''' This class queues all three reads, exchanges them in one FSUIPC_Process call, and only then
''' collects the results. The other readers do one round trip per value.
''' </summary>
Public Class FSUIPC_Comms

    Private mResult As Integer
    ''' <summary>
    ''' Slot 0 holds the com 1 token, slot 1 com 2 and slot 2 the switch. Each Read must write the
    ''' slot its matching Get reads.
    ''' </summary>
    Private tokenArray(2) As Integer
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct9)
    Public Event connectionClosed()

    Friend Function requestData() As Integer
        RequestReadCom1Freq()
        RequestReadCom2Freq()
        RequestReadCommsSwitch()
        ' This single call serves all three queued reads, so it must come after every Read and
        ' before any Get.
        mResult = 0
        If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mResult)
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Comms:  requestData Process") = False Then RaiseEvent connectionClosed()
            Return mResult
        End If
        RequestGetCom1Freq()
        RequestGetCom2Freq()
        RequestGetCommsSwitch()
        ' sendData is raised even when a step failed; fields whose Get failed keep their previous
        ' values.
        RaiseEvent sendData(mStruct9)
        ' The Get steps never assign their local dwResult, so each sets mResult to 0 unless it
        ' throws. The returned value therefore reflects the last Get only.
        Return mResult
    End Function

#Region " Read "
    Private Sub RequestReadCom1Freq()

        'Description:   Request current com 1 frequency
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim strErrMsg As String = Nothing
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 846
        Const dwSizeVal = 2
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                ' Only the token is kept here; the value arrives after the shared FSUIPC_Process
                ' call in requestData.
                tokenArray(0) = dwToken
                mResult = dwResult
            End If
        Catch ex As Exception
            strErrMsg = ex.Message
            ' A nonzero code already reported is kept; -1 only marks an exception that arrived
            ' without one.
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            ' connectionClosed is raised only when the error handler returns False.
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Comms:  RequestReadCom1Freq " & strErrMsg) Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    Private Sub RequestGetCom1Freq()

        'Description:   Request current com 1 frequency
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim strErrMsg As String = Nothing
        Dim lResult As Boolean = False
        Dim lValue As UShort
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                lResult = mFSUIPCFunctions.FSUIPC_Get(tokenArray(0), lValue)
                ' On a failed Get the previous frequency stays in mStruct9.
                If lResult Then mStruct9.com1frequency = lValue
                mResult = dwResult
            End If
        Catch ex As Exception
            strErrMsg = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Comms:  RequestGetCom1Freq " & strErrMsg) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub RequestReadCom2Freq()

        'Description:   Request current com 2 frequency
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim strErrMsg As String = Nothing
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 12568
        Const dwSizeVal = 2
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                tokenArray(1) = dwToken
                mResult = dwResult
            End If
        Catch ex As Exception
            strErrMsg = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Comms:  RequestReadCom2Freq " & strErrMsg) Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    Private Sub RequestGetCom2Freq()

        'Description:   Request current com 2 frequency
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim strErrMsg As String = Nothing
        Dim lResult As Boolean = False
        Dim lValue As UShort
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                lResult = mFSUIPCFunctions.FSUIPC_Get(tokenArray(1), lValue)
                If lResult Then mStruct9.com2frequency = lValue
                mResult = dwResult
            End If
        Catch ex As Exception
            strErrMsg = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Comms:  RequestGetCom2Freq " & strErrMsg) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub RequestReadCommsSwitch()

        'Description:   Request current comms switch
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim strErrMsg As String = Nothing
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 12578
        Const dwSizeVal = 1
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                tokenArray(2) = dwToken
                mResult = dwResult
            End If
        Catch ex As Exception
            strErrMsg = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Comms:  RequestReadCommsSwitch " & strErrMsg) Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    Private Sub RequestGetCommsSwitch()

        'Description:   Request current comms switch
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim strErrMsg As String = Nothing
        Dim lResult As Boolean = False
        Dim lValue As Byte
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                lResult = mFSUIPCFunctions.FSUIPC_Get(tokenArray(2), lValue)
                ' The top three bits of the byte are matched as one value. 128 selects com 1 transmit
                ' and 64 selects com 2 transmit; adding 32 (160, 96) also sets receive all. Every
                ' assignment is guarded by lResult, so a failed Get leaves the previous flags
                ' unchanged even though lValue is then 0 and falls to Case Else.
                Select Case lValue And &HE0
                    Case 64
                        If lResult Then mStruct9.com1transmit = False
                        If lResult Then mStruct9.com2transmit = True
                        If lResult Then mStruct9.comreceiveall = False
                    Case 96
                        If lResult Then mStruct9.com1transmit = False
                        If lResult Then mStruct9.com2transmit = True
                        If lResult Then mStruct9.comreceiveall = True
                    Case 128
                        If lResult Then mStruct9.com1transmit = True
                        If lResult Then mStruct9.com2transmit = False
                        If lResult Then mStruct9.comreceiveall = False
                    Case 160
                        If lResult Then mStruct9.com1transmit = True
                        If lResult Then mStruct9.com2transmit = False
                        If lResult Then mStruct9.comreceiveall = True
                    ' Any other value, such as 0 or 224, clears all three flags.
                    Case Else
                        If lResult Then mStruct9.com1transmit = False
                        If lResult Then mStruct9.com2transmit = False
                        If lResult Then mStruct9.comreceiveall = False
                End Select
                mResult = dwResult
            End If
        Catch ex As Exception
            strErrMsg = ex.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Comms:  RequestGetCommsSwitch " & strErrMsg) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

#End Region

End Class

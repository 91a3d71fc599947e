' Reads one 8-byte Double from offset 12024 into the shared mStruct8.CofGPerc, then publishes
' mStruct8 through sendData or raises connectionClosed when the stored result code is nonzero.
Option Strict On
Option Explicit On
Public Class FSUIPC_CofG

    Private mResult As Integer
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct8)
    Public Event connectionClosed()

    Friend Sub requestData()
        RequestCofGPerc()
        ' RequestCofGPerc must run first because it sets mResult; an exception there sets -1, so
        ' connectionClosed is raised instead of sendData.
        If mResult = 0 Then RaiseEvent sendData(mStruct8) Else RaiseEvent connectionClosed()
    End Sub

    Private Sub RequestCofGPerc()

        'Description:   Request current centre of gravity % aft
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 12024
        Const dwSizeVal = 8
        Dim lValue As Double
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                ' The order Read, Process, Get is required: Read yields the token, Process fills
                ' the value, Get copies it out; each step runs only if the previous one returned
                ' True.
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    mStruct8.CofGPerc = lValue
                End If
                ' If any call returned False, CofGPerc keeps its previous value, yet a zero
                ' dwResult still lets sendData fire.
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

End Class

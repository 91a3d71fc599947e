Option Strict On
Option Explicit On
''' <summary>
''' Reads brakes, flap settings, flap position and gear for the host. Each value needs its own Read,
''' Process and Get round trip.
''' </summary>
Public Class FSUIPC_Controls

    ''' <summary>
    ''' Holds the step size from the last successful read; numFlapSettings is derived from it.
    ''' </summary>
    Private flapIncrements As Short
    Private mResult As Integer
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct6)
    Public Event connectionClosed()

    Friend Sub requestData()
        requestBrakes()
        ' Each step runs only while the previous ones left mResult at 0. The first failure raises
        ' connectionClosed and skips the remaining steps and sendData. A step that throws also
        ' raises connectionClosed itself, so handlers see it twice for that failure.
        If mResult = 0 Then requestNumFlapSettings() Else RaiseEvent connectionClosed() : Exit Sub
        ' requestFlapsPosn scales by mStruct6.numFlapSettings, so requestNumFlapSettings must run
        ' before it in the same pass.
        If mResult = 0 Then requestFlapsPosn() Else RaiseEvent connectionClosed() : Exit Sub
        If mResult = 0 Then requestGearPosn() Else RaiseEvent connectionClosed() : Exit Sub
        If mResult = 0 Then RaiseEvent sendData(mStruct6) Else RaiseEvent connectionClosed()
    End Sub

    Private Sub requestBrakes()

        'Description:   Request current brake position
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 3016
        Const dwSizeVal = 2
        Dim lValue As Short
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                ' Read only queues the request; Process performs the exchange and Get then copies
                ' the value for this token, so the three calls must stay in this order.
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    mStruct6.brakePosition = lValue
                End If
                ' requestData checks this value before starting the next step.
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub requestNumFlapSettings()

        'Description:   Request number of flap settings
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = &H3BFA
        Const dwSizeVal = 2
        Dim lValue As Short
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    flapIncrements = lValue
                    ' The division is done in Double: 16383 / 4095 + 1 = 5.0007, which CInt rounds
                    ' to 5 settings. A step of 0 means the aircraft has no flaps, which counts as
                    ' the single retracted setting.
                    If flapIncrements = 0 Then
                        mStruct6.numFlapSettings = 1
                    Else
                        mStruct6.numFlapSettings = CInt(16383 / flapIncrements + 1)
                    End If
                End If
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub requestFlapsPosn()

        'Description:   Request flaps position
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = &HBDC
        Const dwSizeVal = 4
        Dim lValue, lTheValue As Integer
        Dim lPercent As Single
        lValue = Nothing
        lPercent = 0
        lTheValue = 0
        lResult = False
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    ' 0 and 16383 map straight to the first and last setting, so no rounding
                    ' applies at the ends.
                    Select Case lValue
                        Case 0
                            mStruct6.flapsPosn = 0
                        Case 16383
                            mStruct6.flapsPosn = mStruct6.numFlapSettings - 1
                        Case Else
                            ' The value is rounded to a whole percent first, then scaled. 8192
                            ' gives 50%, and with 5 settings 4 / 100 * 50 = 2.0, so flapsPosn is
                            ' 2. CInt rounds halves to the even number.
                            lPercent = CInt(lValue / 16383 * 100)
                            lPercent = CSng((mStruct6.numFlapSettings - 1) / 100 * lPercent)
                            mStruct6.flapsPosn = CInt(lPercent)
                    End Select
                End If
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
            RaiseEvent connectionClosed()
        End Try

    End Sub

    ''' <summary>
    ''' Stores the 8-byte Double unchanged in mStruct6.aileronDeflection.
    ''' </summary>
    Private Sub requestAileronDeflection()

        'Description:   Request current aileron deflection
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 11944
        Const dwSizeVal = 8
        Dim lValue As Double
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    mStruct6.aileronDeflection = lValue
                End If
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
            RaiseEvent connectionClosed()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the 8-byte Double unchanged in mStruct6.rudderDeflection.
    ''' </summary>
    Private Sub requestRudderDeflection()

        'Description:   Request current rudder deflection
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 11960
        Const dwSizeVal = 8
        Dim lValue As Double
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    mStruct6.rudderDeflection = lValue
                End If
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
            RaiseEvent connectionClosed()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the 8-byte Double unchanged in mStruct6.elevatorDeflection.
    ''' </summary>
    Private Sub requestElevatorDeflection()

        'Description:   Request current elevator deflection
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 11928
        Const dwSizeVal = 8
        Dim lValue As Double
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    mStruct6.elevatorDeflection = lValue
                End If
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
            RaiseEvent connectionClosed()
        End Try
    End Sub

    Private Sub requestGearPosn()

        'Description:   Request gear position
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 3048
        Const dwSizeVal = 4
        Dim lValue As Integer
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    ' Only values above 0 give True; 0 and negative values give False.
                    mStruct6.gearPosn = CBool(IIf(lValue > 0, True, False))
                End If
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
            RaiseEvent connectionClosed()
        End Try
    End Sub

    Private Sub requestGearRetractables()

        'Description:   Request whether gear is retractable
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 1550
        Const dwSizeVal = 2
        Dim lValue As Short
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    ' Only values above 0 give True, the same test as gearPosn.
                    mStruct6.gearRetractable = CBool(IIf(lValue > 0, True, False))
                End If
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
            RaiseEvent connectionClosed()
        End Try
    End Sub

    Private Sub requestFlapsAvailable()

        'Description:   Request whether flaps are available
        'Parameters:    None

        'NOTE TO PROGRAMMERS:
        'This function is called frequently.  For performance reasons,
        'DO NOT perform error checking within this code module.

        Dim dwResult As Integer
        Dim lResult As Boolean = False
        Dim dwResultValue As Integer
        Dim dwOffset As Integer
        Dim dwSize As Integer
        Const dwOffsetVal = 1912
        Const dwSizeVal = 4
        Dim lValue As Integer
        Dim dwToken As Integer = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                dwOffset = 0
                dwOffset = dwOffsetVal
                dwSize = dwSizeVal
                lResult = mFSUIPCFunctions.FSUIPC_Read(dwOffset, dwSize, dwToken, dwResult)
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Process(dwResult)
                End If
                If lResult Then
                    lResult = mFSUIPCFunctions.FSUIPC_Get(dwToken, lValue)
                End If
                If lResult Then
                    ' Any nonzero value, negative included, gives True, unlike the gear checks,
                    ' which need a positive value.
                    mStruct6.flapsAvailable = (lValue <> 0)
                End If
                mResult = dwResult
            End If
        Catch ex As Exception
            mResult = -1
            RaiseEvent connectionClosed()
        End Try
    End Sub

End Class

''' <summary>
''' Reads twelve values from FSUIPC, one at a time: four engine-running flags, four hydraulic
''' pressures and four throttle lever positions. It stores each one in the shared
''' FSUIPC_Data.mStruct4 and raises sendData with that structure once all of them have been read.
''' Each private request routine does its own Read, Process and Get round trip through
''' FSUIPC_Data.mFSUIPCFunctions and leaves its status in mResult. requestData checks mResult after
''' every call. The first nonzero status raises connectionClosed and stops the pass, so sendData is
''' raised only after a pass in which every status was zero.
''' </summary>
Public Class FSUIPC_Engines
    ''' <summary>
    ''' Carries FSUIPC_Data.mStruct4 itself, after every one of the twelve reads in a pass has left
    ''' mResult at 0.
    ''' </summary>
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct4)
    ''' <summary>
    ''' Raised in place of sendData as soon as any read leaves a nonzero mResult, including the -1
    ''' set when an exception is caught.
    ''' </summary>
    Public Event connectionClosed()

    '
    '   This routine requests data from FSUIPC and sends an event when the data can be read
    '
    Friend Sub requestData()
        ' The first read has no status check before it, because its own call sets the mResult that
        ' the next check tests.
        requestEngine1Running()
        ' Every step repeats one pattern: continue only while the previous read left mResult at 0,
        ' otherwise report the closed connection and leave. Fields already stored in mStruct4
        ' during this pass stay updated, and the remaining fields keep their values from the last
        ' successful pass.
        If mResult = 0 Then
            requestEngine2Running()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        If mResult = 0 Then
            requestEngine3Running()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        If mResult = 0 Then
            requestEngine4Running()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        ' The four hydraulic reads follow the engine reads. This order affects only which field is
        ' the last one updated when a pass stops early.
        If mResult = 0 Then
            requestHydraulic1Pressure()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        If mResult = 0 Then
            requestHydraulic2Pressure()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        If mResult = 0 Then
            requestHydraulic3Pressure()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        If mResult = 0 Then
            requestHydraulic4Pressure()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        ' The four throttle reads come last, so a failure here still leaves all engine and
        ' hydraulic fields refreshed.
        If mResult = 0 Then
            requestThrottle1Postion()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        If mResult = 0 Then
            requestThrottle2Postion()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        If mResult = 0 Then
            requestThrottle3Postion()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
        If mResult = 0 Then
            requestThrottle4Postion()
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If

        ' Checks the status left by the fourth throttle read, which is the only read not checked
        ' inside the chain above.
        If mResult = 0 Then
            RaiseEvent sendData(FSUIPC_Data.mStruct4)
        Else
            RaiseEvent connectionClosed()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Status shared by all request routines and requestData. Each routine overwrites it with the
    ''' FSUIPC result code, or with -1 on an exception. When FSUIPC_Data.mFSUIPCFunctions is
    ''' Nothing, no routine touches it, so it keeps the value from the previous call.
    ''' </summary>
    Private mResult As Integer

    '
    '   This routine requests engine1Running and updates the global data when it reads the data.
    '
    Private Sub requestEngine1Running()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' The FSUIPC offset to read, passed as the first argument to FSUIPC_Read. Every request
        ' routine differs only in this value, the byte count, the type of mResults and the
        ' conversion applied when storing.
        Dim mDFunction As Integer = &H894
        ' Two bytes, matching the Short that FSUIPC_Get fills below.
        Dim mNBytes As Integer = 2
        Dim mResults As Short
        ' The same variable is handed to FSUIPC_Read and then to FSUIPC_Get, so Get can find the
        ' bytes that this Read requested.
        Dim mDwNextOffset As Integer = &H0

        Try
            ' With no function object there is nothing to read, so the whole routine does nothing,
            ' and mResult is not updated.
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                ' Queues the read of mNBytes bytes at mDFunction. The data is not available until
                ' FSUIPC_Process has run.
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                ' Each stage runs only if the previous one returned True. A False return skips the
                ' store below but does not by itself stop requestData, which looks only at
                ' mDwResult.
                If mDoRead Then
                    ' Sends the queued request and waits for the answer. Each routine does its own
                    ' Process call, so one requestData pass makes twelve separate round trips.
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    ' Copies the processed bytes into mResults.
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    ' CType to Boolean turns any nonzero Short into True and 0 into False. For
                    ' example, both 1 and -1 give True.
                    FSUIPC_Data.mStruct4.engine1Running = CType(mResults, Boolean)
                End If
                ' Copies the result code from the calls, so a nonzero code here makes requestData
                ' raise connectionClosed.
                mResult = mDwResult
            End If
        Catch ex As Exception
            ' Any exception from the FSUIPC calls becomes status -1, which requestData treats as a
            ' closed connection.
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests engine2Running and updates the global data when it reads the data.
    '
    Private Sub requestEngine2Running()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' Same steps as requestEngine1Running, reading a different offset and storing into
        ' engine2Running.
        Dim mDFunction As Integer = &H92C
        Dim mNBytes As Integer = 2
        Dim mResults As Short
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    ' Any nonzero value gives True.
                    FSUIPC_Data.mStruct4.engine2Running = CType(mResults, Boolean)
                End If
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests engine3Running and updates the global data when it reads the data.
    '
    Private Sub requestEngine3Running()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' Same steps as the other engine flags, with the result going to engine3Running.
        Dim mDFunction As Integer = &H9C4
        Dim mNBytes As Integer = 2
        Dim mResults As Short
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    FSUIPC_Data.mStruct4.engine3Running = CType(mResults, Boolean)
                End If
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests engine4Running and updates the global data when it reads the data.
    '
    Private Sub requestEngine4Running()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' Last engine flag. Same two-byte read, with the result stored in engine4Running.
        Dim mDFunction As Integer = &HA5C
        Dim mNBytes As Integer = 2
        Dim mResults As Short
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    FSUIPC_Data.mStruct4.engine4Running = CType(mResults, Boolean)
                End If
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub


    '
    '   This routine requests hydraulic1Pressure and updates the global data when it reads the data.
    '
    Private Sub requestHydraulic1Pressure()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        Dim mDFunction As Integer = &H8D8
        ' Four bytes, so mResults is an Integer rather than a Short.
        Dim mNBytes As Integer = 4
        Dim mResults As Integer
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    ' The raw value is divided by 4 as a Double and then rounded by CType, which
                    ' rounds halves to the even integer. For example, 1000 gives 250, 10 (2.5)
                    ' gives 2 and 14 (3.5) gives 4.
                    FSUIPC_Data.mStruct4.hydraulic1pressure = CType(mResults / 4, Integer)
                End If
                ' As in every routine, the status is recorded even when a False stage skipped the
                ' store.
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests hydraulic2Pressure and updates the global data when it reads the data.
    '
    Private Sub requestHydraulic2Pressure()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' Same four-byte read and divide-by-4 conversion as hydraulic 1, at a different offset.
        Dim mDFunction As Integer = &H970
        Dim mNBytes As Integer = 4
        Dim mResults As Integer
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    ' The raw value divided by 4, rounded halves-to-even by CType.
                    FSUIPC_Data.mStruct4.hydraulic2pressure = CType(mResults / 4, Integer)
                End If
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests hydraulic3Pressure and updates the global data when it reads the data.
    '
    Private Sub requestHydraulic3Pressure()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' Same four-byte read as the other hydraulic routines, stored into hydraulic3pressure.
        Dim mDFunction As Integer = &HA08
        Dim mNBytes As Integer = 4
        Dim mResults As Integer
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    FSUIPC_Data.mStruct4.hydraulic3pressure = CType(mResults / 4, Integer)
                End If
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests hydraulic4Pressure and updates the global data when it reads the data.
    '
    Private Sub requestHydraulic4Pressure()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' Last hydraulic read. Same pattern, stored into hydraulic4pressure.
        Dim mDFunction As Integer = &HAA0
        Dim mNBytes As Integer = 4
        Dim mResults As Integer
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    ' The raw value divided by 4 and rounded.
                    FSUIPC_Data.mStruct4.hydraulic4pressure = CType(mResults / 4, Integer)
                End If
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests throttle1Postion and updates the global data when it reads the data.
    '
    Private Sub requestThrottle1Postion()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        Dim mDFunction As Integer = &H88C
        ' Two-byte read into a Short, like the engine flags, but converted to a number rather than
        ' a Boolean.
        Dim mNBytes As Integer = 2
        Dim mResults As Short
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    ' Scales the raw value so that 16384 becomes 100. For example, 8192 gives 50
                    ' and -4096 gives -25. The Short is widened to Integer before multiplying, so
                    ' even 32767 * 100 does not overflow, and CType rounds the Double result
                    ' halves-to-even.
                    FSUIPC_Data.mStruct4.engineThrottleLeverPosn1 = CType(mResults * 100 / 16384, Integer)
                End If
                ' The status of this read decides whether requestData goes on to the second
                ' throttle.
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests throttle2Postion and updates the global data when it reads the data.
    '
    Private Sub requestThrottle2Postion()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' Same scaled throttle read as throttle 1, at another offset.
        Dim mDFunction As Integer = &H924
        Dim mNBytes As Integer = 2
        Dim mResults As Short
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    ' The same 16384-to-100 scaling, stored into engineThrottleLeverPosn2.
                    FSUIPC_Data.mStruct4.engineThrottleLeverPosn2 = CType(mResults * 100 / 16384, Integer)
                End If
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests throttle3Postion and updates the global data when it reads the data.
    '
    Private Sub requestThrottle3Postion()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' Same two-byte throttle read, stored into engineThrottleLeverPosn3.
        Dim mDFunction As Integer = &H9BC
        Dim mNBytes As Integer = 2
        Dim mResults As Short
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    ' The same scaling: the raw value times 100, divided by 16384, then rounded.
                    FSUIPC_Data.mStruct4.engineThrottleLeverPosn3 = CType(mResults * 100 / 16384, Integer)
                End If
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

    '
    '   This routine requests throttle4Postion and updates the global data when it reads the data.
    '
    Private Sub requestThrottle4Postion()
        Dim mDwResult As Integer
        Dim mDoRead As Boolean = False
        Dim mDwOffset As Integer = &H0
        ' Final read of the pass. requestData checks its status just before raising sendData.
        Dim mDFunction As Integer = &HA54
        Dim mNBytes As Integer = 2
        Dim mResults As Short
        Dim mDwNextOffset As Integer = &H0

        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read( _
                        (CType(mDFunction, Integer)), _
                        (CType(mNBytes, Integer)), _
                        mDwNextOffset, _
                        mDwResult _
                    )

                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mDwResult)
                End If
                If mDoRead Then
                    mDoRead = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get( _
                        mDwNextOffset, _
                        mResults _
                    )
                End If
                If mDoRead Then
                    ' The same 16384-to-100 scaling, stored into engineThrottleLeverPosn4.
                    FSUIPC_Data.mStruct4.engineThrottleLeverPosn4 = CType(mResults * 100 / 16384, Integer)
                End If
                ' A zero here is what finally lets requestData raise sendData.
                mResult = mDwResult
            End If
        Catch ex As Exception
            mResult = -1
        End Try

    End Sub

End Class

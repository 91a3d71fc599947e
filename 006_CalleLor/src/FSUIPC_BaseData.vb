''' <summary>
''' Polls a flight simulator through mFSUIPCFunctions and hands the decoded values to listeners.
''' requestData queues seventeen reads, each keeping its token in a fixed tokenArray slot, and sends
''' them with one FSUIPC_Process. It then runs the matching Get methods, which fill mStruct1 (and
''' latitude and longitude in mStruct5), before raising sendData. requestReadyToFly does its own
''' one-byte read, process and get to set bReadyFly, and it counts failures toward killingconnect.
''' WriteTime splits a seconds count into hour and minute writes and flushes them. Every step shares
''' mResult and reports a nonzero code to FSUIPC_Err_Handler, raising connectionClosed when that
''' returns False.
''' </summary>
Public Class FSUIPC_BaseData

    ''' <summary>
    ''' Raised with mStruct1 by each requestData call whose batch Process succeeds, even when other
    ''' steps failed.
    ''' </summary>
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct1)
    ''' <summary>
    ''' Raised by any step whose nonzero mResult makes FSUIPC_Err_Handler.HandleError return False.
    ''' Every Read and Get step checks on its own, so one poll can raise it more than once.
    ''' </summary>
    Public Event connectionClosed()
    ''' <summary>
    ''' Raised from requestGetCrashedStatus on every poll where the value read is above zero. It
    ''' repeats each poll while that value stays positive, and it fires before sendData.
    ''' </summary>
    Public Event crashed()

    ''' <summary>
    ''' Day of year set by RequestGetFSDay. ConvertDayOfYear turns it into month and day and maps 1
    ''' to month 1, day 1.
    ''' </summary>
    Dim aui_FSdayofyear As UInt16
    ''' <summary>
    ''' mFSHour and mFSMinute hold the sim clock bytes from the last successful Gets, and
    ''' PopulateTimes combines them into simdatetime_time.
    ''' </summary>
    Dim mHour, mMinute, mFSMinute, mFSHour As Byte
    ''' <summary>
    ''' Signed value stored by RequestGetZuluOffset; neither PopulateTimes nor ConvertDayOfYear uses
    ''' it.
    ''' </summary>
    Dim mZuluOffset As Int16
    ''' <summary>
    ''' Result code shared by all steps. Each Read copies the library's code in, each Get resets it,
    ''' and each Catch turns 0 into -1. The check after every step passes any nonzero value to
    ''' HandleError.
    ''' </summary>
    Dim mResult As Int32
    ''' <summary>
    ''' Seventeen slots, indices 0 to 16. Each RequestRead method stores the token for its queued
    ''' read at a fixed index, and the matching RequestGet method reads that same index. Adding a
    ''' value means adding a slot here and keeping both indices equal.
    ''' </summary>
    Dim tokenArray(16) As Int32
    ''' <summary>
    ''' Set True by requestReadyToFly after two ready-to-fly attempts in a row fail to read or
    ''' process; this class never sets it back to False.
    ''' </summary>
    Public killingconnect As Boolean = False
    ''' <summary>
    ''' Count of consecutive ready-to-fly failures. It goes back to 0 after a processed read, and
    ''' also when it reaches 2.
    ''' </summary>
    Dim rtfcounter As Integer = 0

    ''' <summary>
    ''' Writes a time of day given in seconds. The loops peel off whole minutes and then whole
    ''' hours; leftover seconds are dropped and hours aren't wrapped at 24. For 52245 the first loop
    ''' yields 870 minutes and 45 seconds, the second 14 hours and 30 minutes, so 14 and 30 are
    ''' written.
    ''' </summary>
    Friend Sub WriteTime(ByVal value As Int32)

        Dim bResult As Boolean = False
        Dim uiTimeSeconds As Int32 = value
        Dim uiHours As Int32 = 0
        Dim uiMinutes As Int32 = 0
        Dim uiSeconds As Int32 = 0

        ' Uses repeated subtraction rather than division. A zero or negative value skips both
        ' loops and writes hour 0, minute 0.
        Do While (uiTimeSeconds > 59)
            uiTimeSeconds -= 60
            uiMinutes += 1
        Loop

        uiSeconds = uiTimeSeconds

        Do While (uiMinutes > 59)
            uiMinutes -= 60
            uiHours += 1
        Loop

        ' uiHours and uiMinutes are Int32 values passed to Byte parameters, so the narrowing
        ' happens here, outside any Try. With VB's default overflow checking, 921600 seconds or
        ' more (256 hours) throws to the caller.
        WriteHour(uiHours)
        WriteMinute(uiMinutes)

        ' WriteHour and WriteMinute only queue their writes, and this Process sends them. Its
        ' outcome lands in bResult and mResult but is not passed to FSUIPC_Err_Handler here.
        bResult = mFSUIPCFunctions.FSUIPC_Process(mResult)

    End Sub

    ''' <summary>
    ''' Polls once: queue every read, send them in one Process, then decode each value. All Read
    ''' steps must come before Process and each Get after it, because a Get uses the token its Read
    ''' stored in tokenArray. Returns mResult: the Process code on early exit, otherwise the value
    ''' left by the last Get step.
    ''' </summary>
    Friend Function requestData() As Integer

        ' Each of these queues one read and copies that call's code into mResult. A failed read is
        ' therefore reported by its own step before Process runs, and the next step overwrites the
        ' code.
        RequestReadTitleData()
        RequestReadLatitude()
        RequestReadLongitude()
        RequestReadGForce()
        RequestReadMainExitOpen()
        RequestReadElectronics()
        RequestReadAvionics()
        RequestReadPaused()
        RequestReadNumStations()
        requestReadCrashedStatus()
        RequestReadFSYear()
        RequestReadFSDay()
        RequestReadFSMinute()
        RequestReadFSHour()
        RequestReadZuluOffset()
        RequestReadATCID()
        RequestReadWeight()

        ' Sends all seventeen queued reads in one exchange. Its code replaces whatever the read
        ' steps left in mResult.
        mFSUIPCFunctions.FSUIPC_Process(mResult)
        ' On a failed Process none of the Gets run, no field changes and sendData isn't raised.
        ' connectionClosed is raised only if HandleError returns False.
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  requestData Process") = False Then
                RaiseEvent connectionClosed()
            End If
            Return mResult
        End If

        ' Each Get decodes the bytes from its tokenArray slot into a field only when FSUIPC_Get
        ' returns True, so a failed Get keeps the previous poll's value.
        RequestGetTitleData()
        RequestGetLatitude()
        RequestGetLongitude()
        RequestGetGForce()
        RequestGetMainExitOpen()
        RequestGetElectronics()
        RequestGetAvionics()
        RequestGetPaused()
        RequestGetNumStations()
        requestGetCrashedStatus()
        RequestGetFSYear()
        RequestGetFSDay()
        RequestGetFSMinute()
        RequestGetFSHour()
        RequestGetZuluOffset()
        RequestGetATCID()
        RequestGetWeight()
        ' Must follow RequestGetFSYear and RequestGetFSDay, since it reads the simdatetime_year
        ' and aui_FSdayofyear they just set. PopulateTimes likewise needs the hour and minute Gets
        ' above it.
        ConvertDayOfYear()
        PopulateTimes()

        ' Raised on every poll whose Process succeeded, even after failed steps. A field whose Get
        ' failed keeps the value from an earlier poll.
        RaiseEvent sendData(mStruct1)

        ' On this path mResult is whatever RequestGetWeight left: 0 when its Get ran without
        ' throwing, otherwise a nonzero code.
        Return mResult

    End Function

    ''' <summary>
    ''' Checks one byte at offset 13156 with its own Read, Process and Get, separate from the
    ''' requestData batch. bReadyFly ends True when the byte is 0 and recvdlat is True, False when
    ''' the byte is nonzero, unchanged when it is 0 and recvdlat is False, and True after an
    ''' exception. Two failed attempts in a row set killingconnect.
    ''' </summary>
    Friend Function requestReadyToFly() As Integer

        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 13156
        Dim cmdNumberOfBytesToRead As Int32 = 1
        Dim tempToken As Int32
        ' Stays 0 when Read or Process fails, because Get is then skipped, so a failed attempt
        ' takes the "byte is 0" path below.
        Dim tempReadyFly As Byte



        Try

            If mFSUIPCFunctions IsNot Nothing Then

                ' Process runs only if the Read was queued, and Get only if Process succeeded;
                ' lpbOperationSucceeded carries the chain.
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                If lpbOperationSucceeded Then
                    lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Process(lpcResult)
                End If
                If lpbOperationSucceeded Then
                    lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tempToken, tempReadyFly)
                    ' A processed read clears the failure streak even when the Get itself returns
                    ' False.
                    rtfcounter = 0
                Else
                    rtfcounter += 1
                End If

                If lpbOperationSucceeded Then

                End If

                ' From here on the outcome of Read, Process and Get no longer steers bReadyFly.
                ' Failures show only through rtfcounter, and mResult is 0 for the check below.
                lpbOperationSucceeded = True
                mResult = 0

                If lpbOperationSucceeded Then
                    ' A byte of 0 sets bReadyFly only when recvdlat is True; otherwise bReadyFly
                    ' keeps its previous value.
                    If tempReadyFly = 0 Then
                        If recvdlat And recvdlat Then
                            bReadyFly = True
                        End If
                    Else
                        bReadyFly = False
                    End If
                Else
                    bReadyFly = True
                End If

                ' Example: Process fails on two calls in a row, so rtfcounter goes 1 then 2,
                ' killingconnect becomes True and the count restarts at 0. A success between two
                ' failures resets the count, so alternating failures never trip it.
                If rtfcounter >= 2 Then
                    rtfcounter = 0
                    killingconnect = True
                End If
            End If

        Catch ex As Exception
            ' Any exception in the chain is treated as ready to fly and clears mResult, so nothing
            ' is reported for it.
            bReadyFly = True
            mResult = 0

        End Try


        ' Both paths through the Try set mResult to 0. This check reports only when
        ' mFSUIPCFunctions is Nothing and mResult still holds a nonzero code from an earlier step.
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadyToFly " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return mResult

    End Function

    ''' <summary>
    ''' Queues a 256-byte read at offset 15616 into tokenArray slot 0 for RequestGetTitleData. The
    ''' Boolean from FSUIPC_Read isn't tested; only the code written to lpcResult, copied into
    ''' mResult, decides whether the error handler runs. requestData ignores the returned value.
    ''' </summary>
    Private Function RequestReadTitleData() As Integer

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 15616
        Dim cmdNumberOfBytesToRead As Int32 = 256
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(0) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            ' An exception keeps a nonzero code already in mResult and turns a 0 into -1, so the
            ' check below reports it either way. lpmMessage then adds the exception text to the
            ' handler's message.
            If mResult = 0 Then mResult = -1
        End Try


        ' When no exception occurred lpmMessage is Nothing, which VB's & joins as an empty string.
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadTitleData " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return cCount

    End Function

    ''' <summary>
    ''' Decodes the title read into slot 0 as a zero-terminated byte string and stores it in
    ''' mStruct1.title.
    ''' </summary>
    Private Function RequestGetTitleData() As Integer

        ' Declared with upper bound 256, so the array has 257 elements while 256 bytes are
        ' requested from FSUIPC_Get.
        Dim tempTitle(256) As Byte
        Dim i1 As Integer
        Dim i2 As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False

        Try
            If mFSUIPCFunctions IsNot Nothing Then

                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(0), 256, tempTitle)

                If lpbOperationSucceeded Then
                    Dim sztemp As String = Nothing
                    Dim chtemp As Char
                    ' Copies bytes until the first 0, so bytes 65, 66, 0 give "AB". Convert.ToChar
                    ' maps each byte to the Unicode character with the same number.
                    For i2 = 0 To tempTitle.Length - 1
                        If tempTitle(i2) > 0 Then
                            chtemp = Convert.ToChar(tempTitle(i2))
                            sztemp &= chtemp.ToString
                        Else
                            Exit For
                        End If
                    Next
                    ' If the first byte is 0 the loop adds nothing and sztemp stays Nothing, so an
                    ' empty title leaves the previous value in place.
                    If sztemp IsNot Nothing Then
                        mStruct1.title = sztemp
                    End If
                End If

                ' lpcResult is a local still at 0 here, so a title Get that doesn't throw resets
                ' mResult to 0.
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetTitleData " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return cResult

    End Function

    ''' <summary>
    ''' Queues an 8-byte read at offset 1376 into slot 1. Like every Read step, it copies the call's
    ''' result code into mResult and reports it through the same check.
    ''' </summary>
    Private Sub RequestReadLatitude()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 1376
        Dim cmdNumberOfBytesToRead As Int32 = 8
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(1) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadLatitude " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts the 64-bit value in slot 1 to degrees in mStruct5.latitude.
    ''' </summary>
    Private Sub RequestGetLatitude()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempd As Int64

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(1), tempd)
                If lpbOperationSucceeded Then
                    ' Scaled as value * 90 / (10001750 * 2^32), computed in Decimal so the Int64
                    ' product can't overflow. A value of 10001750 * 2^32 gives 90, half of it
                    ' gives 45, and a negative value gives a negative latitude.
                    mStruct5.latitude = CType((Convert.ToDecimal(tempd) * 90 / (10001750D * 65536D * 65536D)), Double)
                End If
                ' cResult is a local left at 0, so a Get step that doesn't throw sets mResult to 0
                ' and reports nothing. A Get that returns False is silent and leaves the old
                ' latitude.
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetLatitude " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Queues an 8-byte read at offset 1384 into slot 2 for RequestGetLongitude.
    ''' </summary>
    Private Sub RequestReadLongitude()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 1384
        Dim cmdNumberOfBytesToRead As Int32 = 8
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(2) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadLongitude " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts the 64-bit value in slot 2 to degrees in mStruct5.longitude.
    ''' </summary>
    Private Sub RequestGetLongitude()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempd As Int64

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(2), tempd)
                If lpbOperationSucceeded Then
                    ' Scaled as value * 360 / 2^64, again in Decimal. 2^62 gives 90, -2^62 gives
                    ' -90, and 2^63 - 1 gives just under 180.
                    mStruct5.longitude = CType((Convert.ToDecimal(tempd) * 360 / (65536D * 65536D * 65536D * 65536D)), Double)
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetLongitude " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at offset 4538 into slot 3.
    ''' </summary>
    Private Sub RequestReadGForce()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 4538
        Dim cmdNumberOfBytesToRead As Int32 = 2
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(3) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadGForce " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads slot 3 as a signed 16-bit value.
    ''' </summary>
    Private Sub RequestGetGForce()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempd As Short

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(3), tempd)
                If lpbOperationSucceeded Then
                    ' Divides by 625, so 625 gives 1.0, 1250 gives 2.0 and -625 gives -1.0. VB's /
                    ' yields a Double, which is then narrowed to Single.
                    mStruct1.gForce = CType((tempd / 625), Single)
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetGForce " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 1-byte read at offset 13159 into slot 4.
    ''' </summary>
    Private Sub RequestReadMainExitOpen()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 13159
        Dim cmdNumberOfBytesToRead As Int32 = 1
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(4) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadMainExitOpen " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turns the byte in slot 4 into exitPctOpen.
    ''' </summary>
    Private Sub RequestGetMainExitOpen()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempd As Byte

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(4), tempd)
                If lpbOperationSucceeded Then
                    ' Only two values come out: 0 for a zero byte and 100 for any other, so a byte
                    ' of 1 and a byte of 255 both give 100.
                    If tempd = 0 Then
                        mStruct1.exitPctOpen = 0
                    Else
                        mStruct1.exitPctOpen = 100
                    End If
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetMainExitOpen " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 4-byte read at offset 12546 into slot 5.
    ''' </summary>
    Private Sub RequestReadElectronics()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 12546
        Dim cmdNumberOfBytesToRead As Int32 = 4
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(5) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadElectronics " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads slot 5 into a Byte. Any nonzero value sets mStruct1.electronics True, and 0 sets it
    ''' False.
    ''' </summary>
    Private Sub RequestGetElectronics()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempd As Byte

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(5), tempd)
                If lpbOperationSucceeded Then
                    mStruct1.electronics = (tempd <> 0)
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetElectronics " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 4-byte read at offset 12547 into slot 6.
    ''' </summary>
    Private Sub RequestReadAvionics()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 12547
        Dim cmdNumberOfBytesToRead As Int32 = 4
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(6) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadAvionics " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same decoding as RequestGetElectronics, from slot 6 into mStruct1.avionics.
    ''' </summary>
    Private Sub RequestGetAvionics()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempd As Byte

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(6), tempd)
                If lpbOperationSucceeded Then
                    mStruct1.avionics = (tempd <> 0)
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetAvionics " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at offset 612 into slot 7.
    ''' </summary>
    Private Sub RequestReadPaused()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 612
        Dim cmdNumberOfBytesToRead As Int32 = 2
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(7) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadPaused " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads slot 7 as a 16-bit value; simPaused is True for any nonzero value.
    ''' </summary>
    Private Sub RequestGetPaused()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempd As Short

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(7), tempd)
                If lpbOperationSucceeded Then
                    mStruct1.simPaused = (tempd <> 0)
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetPaused " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 4-byte read at offset 5116 into slot 8.
    ''' </summary>
    Private Sub RequestReadNumStations()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 5116
        Dim cmdNumberOfBytesToRead As Int32 = 4
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(8) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadNumStations " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads slot 8 into an Int16 and copies it unchanged into mStruct1.numStations.
    ''' </summary>
    Private Sub RequestGetNumStations()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempd As Int16

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(8), tempd)
                If lpbOperationSucceeded Then
                    mStruct1.numStations = tempd
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetNumStations " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at offset 2112 into slot 9.
    ''' </summary>
    Private Sub requestReadCrashedStatus()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 2112
        Dim cmdNumberOfBytesToRead As Int32 = 2
        Dim tempToken As Int32


        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(9) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  requestReadCrashedStatus " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores nothing in mStruct1; its only effect on success is raising crashed.
    ''' </summary>
    Private Sub requestGetCrashedStatus()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempc As Int16

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(9), tempc)
                If lpbOperationSucceeded Then
                    ' Only values above 0 raise crashed. Zero and negative values do nothing, and
                    ' no event marks the value returning to 0.
                    If tempc > 0 Then
                        RaiseEvent crashed()
                    End If
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  requestGetCrashedStatus " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at offset 576 into slot 10; WriteYear targets the same offset.
    ''' </summary>
    Private Sub RequestReadFSYear()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 576
        Dim cmdNumberOfBytesToRead As Int32 = 2
        Dim tempToken As Int32


        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(10) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadFSYear " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the 16-bit value from slot 10 into simdatetime_year, which ConvertDayOfYear then uses
    ''' for its leap-year test.
    ''' </summary>
    Private Sub RequestGetFSYear()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempc As Int16

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(10), tempc)
                If lpbOperationSucceeded Then
                    mStruct1.simdatetime_year = tempc
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetFSYear " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at offset 574 into slot 11; WriteDay targets the same offset.
    ''' </summary>
    Private Sub RequestReadFSDay()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 574
        Dim cmdNumberOfBytesToRead As Int32 = 2
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(11) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadFSDay " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores the value from slot 11 in aui_FSdayofyear for ConvertDayOfYear.
    ''' </summary>
    Private Sub RequestGetFSDay()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempc As Int16

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(11), tempc)
                If lpbOperationSucceeded Then
                    ' Converts Int16 to UInt16. With VB's default overflow checking a negative
                    ' value throws, the Catch turns it into an error code, and aui_FSdayofyear
                    ' keeps its previous value.
                    aui_FSdayofyear = CType(tempc, UInt16)
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetFSDay " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 1-byte read at offset 569 into slot 12.
    ''' </summary>
    Private Sub RequestReadFSMinute()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 569
        Dim cmdNumberOfBytesToRead As Int32 = 1
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(12) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadFSMinute " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the byte from slot 12 into mFSMinute for PopulateTimes.
    ''' </summary>
    Private Sub RequestGetFSMinute()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempc As Byte

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(12), tempc)
                If lpbOperationSucceeded Then
                    mFSMinute = tempc
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetFSMinute " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 1-byte read at offset 571 into slot 13; WriteHour writes to this same offset.
    ''' </summary>
    Private Sub RequestReadFSHour()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 571
        Dim cmdNumberOfBytesToRead As Int32 = 1
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(13) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadFSHour " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the byte from slot 13 into mFSHour for PopulateTimes.
    ''' </summary>
    Private Sub RequestGetFSHour()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempc As Byte

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(13), tempc)
                If lpbOperationSucceeded Then
                    mFSHour = tempc
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetFSHour " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read at offset 568 into slot 14.
    ''' </summary>
    Private Sub RequestReadZuluOffset()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 568
        Dim cmdNumberOfBytesToRead As Int32 = 2
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(14) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadZuluOffset " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the signed 16-bit value from slot 14 into mZuluOffset.
    ''' </summary>
    Private Sub RequestGetZuluOffset()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempc As Int16

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(14), tempc)
                If lpbOperationSucceeded Then
                    mZuluOffset = tempc
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetZuluOffset " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 12-byte read at offset 12604 into slot 15.
    ''' </summary>
    Private Sub RequestReadATCID()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 12604
        Dim cmdNumberOfBytesToRead As Int32 = 12
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(15) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadATCID " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Decodes up to 12 bytes from slot 15 as a zero-terminated string into mStruct1.ATCID.
    ''' </summary>
    Private Sub RequestGetATCID()

        Dim cResult As Integer
        Dim tempb(11) As Byte
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(15), 12, tempb)
                If lpbOperationSucceeded Then
                    ' Cleared before decoding, so unlike the title, a leading 0 byte gives an
                    ' empty ATCID. A failed Get skips this and keeps the old value.
                    mStruct1.ATCID = ""
                    For count As Integer = 0 To 11
                        If tempb(count) = 0 Then
                            Exit For
                        End If
                        ' Chr maps each byte through the current ANSI code page. With no 0 among
                        ' the 12 bytes all 12 are used, while bytes 65, 66, 67, 0 give "ABC".
                        mStruct1.ATCID = mStruct1.ATCID & Chr(tempb(count))
                    Next
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetATCID " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 12-byte read at offset 12480 into slot 16.
    ''' </summary>
    Private Sub RequestReadWeight()

        Dim cCount As Integer
        Dim cResult As Integer
        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 12480
        Dim cmdNumberOfBytesToRead As Int32 = 12
        Dim tempToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Read(cmdAddresss, cmdNumberOfBytesToRead, tempToken, lpcResult)
                tokenArray(16) = tempToken
                mResult = lpcResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestReadWeight " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads slot 16 into a Double and copies it unchanged into mStruct1.weight.
    ''' </summary>
    Private Sub RequestGetWeight()

        Dim cResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim tempsinglePayload As Double

        Try
            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Get(tokenArray(16), tempsinglePayload)
                If lpbOperationSucceeded Then
                    mStruct1.weight = tempsinglePayload
                End If
                mResult = cResult
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  RequestGetWeight " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turns aui_FSdayofyear into simdatetime_month and simdatetime_day. It uses simdatetime_year
    ''' to pick the leap or non-leap table of month starts.
    ''' </summary>
    Private Sub ConvertDayOfYear()

        Dim DayNumber As Integer
        Dim month As Integer

        Dim bissext As Boolean

        ' bissext starts False, so a year not divisible by 4 goes straight to the non-leap table.
        If mStruct1.simdatetime_year Mod 4 = 0 Then
            ' And binds tighter than Or, giving the Gregorian rule: divisible by 4, and either not
            ' by 100 or also by 400. So 300 is not a leap year, while 8 and 400 are.
            If ((mStruct1.simdatetime_year Mod 100 <> 0) Or _
                (mStruct1.simdatetime_year Mod 100 = 0) And (mStruct1.simdatetime_year Mod 400 = 0)) Then
                bissext = True
            Else
                bissext = False
            End If
        End If

        ' Each If compares against the days before a month, and the tests rise, so the last one
        ' that matches wins. In this table day 59 gives month 2, day 28, and day 60 gives month 3,
        ' day 1.
        If bissext = False Then

            month = 1
            DayNumber = aui_FSdayofyear

            ' There is no bounds check: day 0 gives month 1, day 0, and day 366 gives month 12,
            ' day 32.
            If aui_FSdayofyear > 31 Then
                month = 2
                DayNumber = aui_FSdayofyear - 31
            End If
            If aui_FSdayofyear > 59 Then
                month = 3
                DayNumber = aui_FSdayofyear - 59
            End If
            If aui_FSdayofyear > 90 Then
                month = 4
                DayNumber = aui_FSdayofyear - 90
            End If
            If aui_FSdayofyear > 120 Then
                month = 5
                DayNumber = aui_FSdayofyear - 120
            End If
            If aui_FSdayofyear > 151 Then
                month = 6
                DayNumber = aui_FSdayofyear - 151
            End If
            If aui_FSdayofyear > 181 Then
                month = 7
                DayNumber = aui_FSdayofyear - 181
            End If
            If aui_FSdayofyear > 212 Then
                month = 8
                DayNumber = aui_FSdayofyear - 212
            End If
            If aui_FSdayofyear > 243 Then
                month = 9
                DayNumber = aui_FSdayofyear - 243
            End If
            If aui_FSdayofyear > 273 Then
                month = 10
                DayNumber = aui_FSdayofyear - 273
            End If
            If aui_FSdayofyear > 304 Then
                month = 11
                DayNumber = aui_FSdayofyear - 304
            End If
            If aui_FSdayofyear > 334 Then
                month = 12
                DayNumber = aui_FSdayofyear - 334
            End If


        Else

            ' The leap table moves every threshold from March on up by one: day 60 gives month 2,
            ' day 29, and day 61 gives month 3, day 1.
            month = 1
            DayNumber = aui_FSdayofyear

            If aui_FSdayofyear > 31 Then
                month = 2
                DayNumber = aui_FSdayofyear - 31
            End If
            If aui_FSdayofyear > 60 Then
                month = 3
                DayNumber = aui_FSdayofyear - 60
            End If
            If aui_FSdayofyear > 91 Then
                month = 4
                DayNumber = aui_FSdayofyear - 91
            End If
            If aui_FSdayofyear > 121 Then
                month = 5
                DayNumber = aui_FSdayofyear - 121
            End If
            If aui_FSdayofyear > 152 Then
                month = 6
                DayNumber = aui_FSdayofyear - 152
            End If
            If aui_FSdayofyear > 182 Then
                month = 7
                DayNumber = aui_FSdayofyear - 182
            End If
            If aui_FSdayofyear > 213 Then
                month = 8
                DayNumber = aui_FSdayofyear - 213
            End If
            If aui_FSdayofyear > 244 Then
                month = 9
                DayNumber = aui_FSdayofyear - 244
            End If
            If aui_FSdayofyear > 274 Then
                month = 10
                DayNumber = aui_FSdayofyear - 274
            End If
            If aui_FSdayofyear > 305 Then
                month = 11
                DayNumber = aui_FSdayofyear - 305
            End If
            If aui_FSdayofyear > 335 Then
                month = 12
                DayNumber = aui_FSdayofyear - 335
            End If
        End If

        ' Written on every successful poll, even when the Gets that feed it failed; the result
        ' then comes from values kept from earlier polls.
        mStruct1.simdatetime_day = DayNumber

        mStruct1.simdatetime_month = month

    End Sub


    ''' <summary>
    ''' Sets simdatetime_time to seconds since midnight from the sim hour and minute. Seconds are
    ''' not read, so the result is always a multiple of 60.
    ''' </summary>
    Private Sub PopulateTimes()
        ' The literal 60 is an Integer, so the Byte fields widen and the product can't overflow a
        ' Byte. Hour 14, minute 30 gives (840 + 30) * 60 = 52200.
        mStruct1.simdatetime_time = ((mFSHour * 60 + mFSMinute) * 60)
    End Sub

    ''' <summary>
    ''' Queues a 2-byte write of value to offset 574, the offset RequestReadFSDay reads. Nothing is
    ''' sent until a later FSUIPC_Process call.
    ''' </summary>
    Private Sub WriteDay(ByVal value As Int16)

        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 574
        Dim cmdNumberOfBytesToWrite As Int32 = 2
        Dim lpToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                ' mResult is passed as the result argument, so the write's code lands directly in
                ' the shared field and is checked below.
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Write(cmdAddresss, value, lpToken, mResult)
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  WriteDay " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte write of value to offset 576, the offset RequestReadFSYear reads. Like
    ''' WriteDay, it takes effect only after a Process call.
    ''' </summary>
    Private Sub WriteYear(ByVal value As Int16)

        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 576
        Dim cmdNumberOfBytesToWrite As Int32 = 2
        Dim lpToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Write(cmdAddresss, value, lpToken, mResult)
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  WriteYear " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 1-byte write of the hour to offset 571, the offset RequestReadFSHour reads.
    ''' WriteTime calls it and then runs Process.
    ''' </summary>
    Private Sub WriteHour(ByVal value As Byte)

        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 571
        Dim cmdNumberOfBytesToWrite As Int32 = 1
        Dim lpToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Write(cmdAddresss, value, lpToken, mResult)
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  WriteHour " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues a 1-byte write of the minute to offset 572. WriteTime calls it right after WriteHour,
    ''' and both go out with the same Process.
    ''' </summary>
    Private Sub WriteMinute(ByVal value As Byte)

        Dim lpcResult As Integer
        Dim lpmMessage As String = Nothing
        Dim lpbOperationSucceeded As Boolean = False
        Dim cmdOffset As Int32 = 0
        Dim cmdAddresss As Int32 = 572
        Dim cmdNumberOfBytesToWrite As Int32 = 1
        Dim lpToken As Int32

        Try

            If mFSUIPCFunctions IsNot Nothing Then
                lpbOperationSucceeded = mFSUIPCFunctions.FSUIPC_Write(cmdAddresss, value, lpToken, mResult)
            End If

        Catch ex As Exception
            lpmMessage = ex.Message
            If mResult = 0 Then mResult = -1
        End Try


        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_BaseData:  WriteMinute " & lpmMessage) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

End Class

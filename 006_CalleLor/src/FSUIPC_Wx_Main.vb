' Pushes a weather set into the simulator through FSUIPC by queuing typed writes at fixed offsets,
' then confirms it was taken by watching the 4-byte value at &HC024 (read as the time stamp)
' change. FSUIPC_new_weather_write queues the header fields, the three counters, the ICAO bytes,
' the cloud, wind and temperature tables, the signature and finally the command, and sends them
' with one Process call together with a read of &HC024. If that value has not moved after 200 ms,
' a 100 ms timer polls it through tstimer_Elapsed, which shares tsInitStamp and tsFinishedFlag
' with the writer. Each write helper passes a nonzero result code to
' FSUIPC_Err_Handler.HandleError and raises connectionClosed when that returns False. Further
' helpers write Doubles at &H2DD0 to &H2DF0 and &H30B0 and a UShort at &HC80C, outside the weather
' write path.
Option Strict Off
Option Explicit On

Public Class FSUIPC_Wx_Main
    Public Event FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String)
    Public Event connectionClosed()
    ''' <summary>
    ''' Declared WithEvents, so each New Timer assigned in FSUIPC_new_weather_write is wired to
    ''' tstimer_Elapsed through its Handles clause; a fresh instance is made for every wait and
    ''' disposed afterwards.
    ''' </summary>
    Private WithEvents tstimer As System.Timers.Timer
    ''' <summary>
    ''' The &amp;HC024 value fetched in the same Process batch as the weather writes;
    ''' tstimer_Elapsed compares its later reads against it.
    ''' </summary>
    Private tsInitStamp As UInteger
    ''' <summary>
    ''' Set True by tstimer_Elapsed, which runs on a thread pool thread because no
    ''' SynchronizingObject is set, and polled by the writing thread; it is reset to False before
    ''' each timer start.
    ''' </summary>
    Private tsFinishedFlag As Boolean = False

    ''' <summary>
    ''' Fires every 100 ms while a wait is active: queues a read of &amp;HC024, sends it with
    ''' Process, fetches the value by token, and on any difference from tsInitStamp stops the timer
    ''' and raises the flag. If the value never moves, the writer's two-second limit ends the wait
    ''' instead.
    ''' </summary>
    Private Sub tstimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tstimer.Elapsed

        Dim result As Integer
        Dim tsI As Integer = 0
        Dim tsUI As UInteger

        ' readTimeStamp only queues the read and hands back its token, so the Process and Get
        ' below are what actually obtain the value.
        tsI = readTimeStamp() 'Read the FSUIPC Time Stamp

        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(result)
        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tsI, tsUI)

        ' Any difference counts, not only an increase, so a wrap of the UInteger also ends the
        ' wait.
        If tsInitStamp <> tsUI Then
            tstimer.Stop()
            tsFinishedFlag = True
        End If

    End Sub

    ''' <summary>
    ''' Each pass of the While queues the whole set plus a pre-write &amp;HC024 read, sends them in
    ''' one batch, and then decides: if &amp;HC024 already differs 200 ms later the write is
    ''' accepted; otherwise the timer waits about two seconds, and on timeout the entire set is
    ''' written again.
    ''' </summary>
    Public Function FSUIPC_new_weather_write(ByVal wxtempstore As FSUIPC_Structs.Store_Type) As UInteger

        'NOTE: Assumes Buffered stored into FSUIPC_Structs.Store_Type wxtempstore
        ' and pflag buffer data

        Dim returnData As UInteger
        Dim i As Integer
        Dim result As Integer
        Dim writeWXFlag As Boolean = True
        Dim tsI As Integer = 0

        ' Counts timed-out attempts; it is tested before being incremented, so starting from 0 the
        ' abort branch is taken on the seventh timeout, when retries is 6.
        Dim retries As Integer = 0
        Try
            While writeWXFlag
                ' Queued ahead of the writes so its token belongs to the batch sent at the Process
                ' call below; its value ends up in tsInitStamp.
                tsI = readTimeStamp() 'Read the FSUIPC Time Stamp pre write
                System.Threading.Thread.Sleep(10)


                ' result is overwritten by every call, so it keeps only the last helper's code;
                ' the helpers report their own failures, and result is what the Catch block passes
                ' to HandleError.
                result = WritePressure(wxtempstore.Wx_Data.Press.Pressure)
                result = WriteVisUpperAlt(wxtempstore.Wx_Data.Vis.UpperAlt)
                result = WriteRange(wxtempstore.Wx_Data.Vis.Range)

                ' The counters go out before the tables, and the loops below use the same
                ' counters, so each count slot matches the number of records written.
                result = WriteCloudsCounter(wxtempstore.Wx_Data.nCloudsCtr)
                result = WriteTempCounter(wxtempstore.Wx_Data.nTempCtr)
                result = WriteWindsCounter(wxtempstore.Wx_Data.nWindsCtr)

                result = WriteICAO(wxtempstore.Wx_Data.chICAO)

                'Write the Clouds
                For i = 1 To wxtempstore.Wx_Data.nCloudsCtr
                    ' Records start at &HCA80 and are 16 bytes apart; i is 1-based while the array
                    ' is 0-based, e.g. i = 2 writes Cloud(1) at &HCA90. A counter of 0 skips the
                    ' loop.
                    WriteClouds(&HCA80 + (i * 16 - 16), wxtempstore.Wx_Data.Cloud(i - 1))
                Next
                'Write the winds
                For i = 1 To wxtempstore.Wx_Data.nWindsCtr
                    ' Same 16-byte stride from &HC8FC, e.g. i = 3 writes Wind(2) at &HC91C.
                    WriteWinds(&HC8FCL + (i * 16 - 16), wxtempstore.Wx_Data.Wind(i - 1))
                Next
                'Write the temps
                For i = 1 To wxtempstore.Wx_Data.nTempCtr
                    ' Temperature records are 8 bytes apart from &HC838, e.g. i = 2 writes temp(1)
                    ' at &HC840.
                    WriteTemp(&HC838L + (i * 8 - 8), wxtempstore.Wx_Data.temp(i - 1))
                Next

                'Write Remaining weather stuff
                WriteSignature(wxtempstore.Wx_Data.ulSignature)


                ' Queued last so it travels in the same batch, after every other weather field,
                ' when the single Process call below sends everything.
                WriteCommand(wxtempstore.Wx_Data.uCommand)
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(result)

                System.Threading.Thread.Sleep(10)

                'Get the TS from the buffer
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tsI, tsInitStamp)

                ' Gives the simulator time to act on the batch before the second read.
                System.Threading.Thread.Sleep(200)

                tsI = readTimeStamp() 'Read the FSUIPC Time Stamp post write
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(result)

                Dim ts As UInteger = 0
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tsI, ts)
                'Don't change time stamp before task is completed processing
                If ts = tsInitStamp Then
                    'Kick off NEW TIMER MODEL
                    tstimer = New System.Timers.Timer
                    ' With AutoReset the timer keeps firing every 100 ms until the handler or the
                    ' Stop after the wait halts it.
                    tstimer.Interval = 100
                    tstimer.AutoReset = True
                    ' Reset before Start so a True left from an earlier wait cannot end this one
                    ' at once.
                    tsFinishedFlag = False
                    tstimer.Start()

                    'HERE WE GO
                    Dim MarkTime As DateTime = Now
                    Dim SecsGone As Integer
                    ' During the wait this thread only sleeps in 50 ms steps, so FSUIPC is called
                    ' only from the handler; the wait ends when the flag is set or DateDiff
                    ' reaches 2 whole seconds.
                    Do While tsFinishedFlag = False And DateDiff(DateInterval.Second, MarkTime, Now) < 2

                        System.Threading.Thread.Sleep(50)
                        SecsGone = DateDiff(DateInterval.Second, MarkTime, Now)
                    Loop

                    ' Stopped and disposed whether or not the handler saw a change; a retry pass
                    ' builds a new timer.
                    tstimer.Stop()
                    tstimer.Dispose()

                    'IF NO GOOD
                    If tsFinishedFlag = False Then
                        ' Gives up: reports through FSUIPCErr and leaves the loop with no further
                        ' writes.
                        If retries > 5 Then
                            RaiseEvent FSUIPCErr("CALLELOR", "FSUIPC_Wx_Main", "Aborting weather write after 5 retries")
                            writeWXFlag = False
                            Exit While
                        Else

                            ' The While repeats the whole sequence, including a new pre-write read
                            ' and a new tsInitStamp.
                            writeWXFlag = True
                            retries += 1
                            RaiseEvent FSUIPCErr("CALLELOR", "FSUIPC_Wx_Main", "Normal Timeout on FSUIPC Timestamp, retrying write")
                        End If
                    Else

                        ' The handler saw &HC024 change, so the write is taken as done.
                        writeWXFlag = False
                    End If
                Else
                    ' Reached when &HC024 had already moved within the 200 ms pause: the write
                    ' counts as accepted and no timer is started.
                    Exit While
                End If

            End While

        Catch ex As System.Exception
            ' A False from HandleError means the link is treated as gone, so connectionClosed is
            ' raised; FSUIPCErr carries the exception message in every case.
            If Not FSUIPC_Err_Handler.HandleError(result, "FSUIP_new_weather_write: " & ex.Message) Then
                RaiseEvent connectionClosed()
            End If
            RaiseEvent FSUIPCErr("CALLELOR", "FSUIPC_Wx_Main", ex.Message)
        End Try

        Return returnData
    End Function

    ''' <summary>
    ''' Same writes with a different confirmation: the &amp;HC024 value is fetched by
    ''' requestTimeStamp before the command is queued, then polled until it changes. There is no
    ''' retry cap; the loop repeats until the value moves, backupConnectedFlag turns False or an
    ''' exception occurs.
    ''' </summary>
    Public Function FSUIPC_new_weather_write_OLD(ByVal wxtempstore As FSUIPC_Structs.Store_Type) As UInteger

        'NOTE: Assumes Buffered stored into FSUIPC_Structs.Store_Type wxtempstore
        ' and pflag buffer data

        Dim returnData As UInteger
        Dim j As Integer
        Dim i As Integer
        Dim result As Integer
        Dim writeWXFlag As Boolean

        Try
            writeWXFlag = True
            ' backupConnectedFlag is tested before each pass; when False the loop ends without
            ' writing.
            While writeWXFlag And backupConnectedFlag

                result = WritePressure(wxtempstore.Wx_Data.Press.Pressure)
                result = WriteVisUpperAlt(wxtempstore.Wx_Data.Vis.UpperAlt)
                result = WriteRange(wxtempstore.Wx_Data.Vis.Range)

                result = WriteCloudsCounter(wxtempstore.Wx_Data.nCloudsCtr)
                result = WriteTempCounter(wxtempstore.Wx_Data.nTempCtr)
                result = WriteWindsCounter(wxtempstore.Wx_Data.nWindsCtr)

                result = WriteICAO(wxtempstore.Wx_Data.chICAO)

                'Write the Clouds
                For i = 1 To wxtempstore.Wx_Data.nCloudsCtr
                    WriteClouds(&HCA80 + (i * 16 - 16), wxtempstore.Wx_Data.Cloud(i - 1))
                Next
                'Write the winds
                For i = 1 To wxtempstore.Wx_Data.nWindsCtr
                    WriteWinds(&HC8FCL + (i * 16 - 16), wxtempstore.Wx_Data.Wind(i - 1))
                Next
                'Write the temps
                For i = 1 To wxtempstore.Wx_Data.nTempCtr
                    WriteTemp(&HC838L + (i * 8 - 8), wxtempstore.Wx_Data.temp(i - 1))
                Next

                'Write Remaining weather stuff
                WriteSignature(wxtempstore.Wx_Data.ulSignature)

                ' requestTimeStamp calls Process, so this also sends every weather write queued so
                ' far; tsi is the value seen with that batch.
                Dim tsi As UInteger = requestTimeStamp()
                ' Only queued here; the first requestTimeStamp call in the poll loop sends it with
                ' its own Process.
                WriteCommand(wxtempstore.Wx_Data.uCommand)


                System.Threading.Thread.Sleep(100)

                'after SP2, queud writes can render control routines dream like and highly suspect, throw until asleep

                j = 0
                ' After the 100 ms sleep this polls up to 41 times at 50 ms; on a full timeout j
                ' ends at 41, roughly 2.15 s after the command was queued.
                Do While requestTimeStamp() = tsi And j <= 40
                    j += 1
                    System.Threading.Thread.Sleep(50)
                Loop
                ' j passes 40 only when the value never changed; the message is raised and the
                ' While writes the whole set again.
                If j > 40 Then
                    RaiseEvent FSUIPCErr("CALLELOR", "FSUIPC_Wx_Main", "Normal Timeout on FSUIPC Timestamp, retrying write")
                End If
                If j <= 40 Then
                    writeWXFlag = False

                End If


            End While

        Catch ex As System.Exception
            ' Same handling as the new write: HandleError decides whether connectionClosed is
            ' raised, and FSUIPCErr is always raised.
            If Not FSUIPC_Err_Handler.HandleError(result, "FSUIP_new_weather_write: " & ex.Message) Then
                RaiseEvent connectionClosed()
            End If
            RaiseEvent FSUIPCErr("CALLELOR", "FSUIPC_Wx_Main", ex.Message)
        End Try

        Return returnData
    End Function

    ''' <summary>
    ''' Copies at most four characters as single bytes into a 4-byte block at &amp;HC808; unused
    ''' bytes stay zero, e.g. "ABC" gives three character bytes and one zero. Returns numbytes, 0 on
    ''' success or the error code.
    ''' </summary>
    Function WriteICAO(ByVal ICAO As String) As Integer
        ' DATA_array(3) has four elements, 0 to 3, matching the 4-byte length in dwResult.
        Dim DATA_array(3) As Byte
        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim Err_str As String = Nothing
        Dim i As Integer
        Dim ICAO_length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HC808
        Dim Actual As Integer
        Dim dwResult As Integer

        dwResult = 4
        Actual = 0

        Try

            ' Longer strings are cut to their first four characters.
            If ICAO.Length > 4 Then
                ICAO_length = 4
            Else
                ICAO_length = ICAO.Length
            End If
            For i = 0 To ICAO_length - 1
                ' Convert.ToByte(Char) throws OverflowException for a character above 255, and a
                ' Nothing ICAO throws at .Length; both end in the Catch.
                DATA_array(i) = Convert.ToByte(Convert.ToChar(Mid(ICAO, i + 1, 1)))
            Next

            result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, dwResult, DATA_array, Actual, numbytes)
        Catch exc As System.Exception
            Err_str = exc.Message
            ' An exception before the write would leave numbytes at 0, so it is forced to -1 to
            ' make the check below report it.
            If numbytes = 0 Then numbytes = -1
        End Try


        ' With Option Strict Off a nonzero numbytes is taken as True, so any error code triggers
        ' HandleError.
        If numbytes Then

            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteICAO " & Err_str) Then
                RaiseEvent connectionClosed()
            End If

        End If

        Return numbytes


    End Function

    ''' <summary>
    ''' Queues each field of one 16-byte cloud record on its own; the width of each write follows
    ''' from the FSUIPC_Write overload chosen by the member's type. Four byte fields are clamped
    ''' first, and each write is checked separately, so a failure does not stop the remaining
    ''' fields.
    ''' </summary>
    Sub WriteClouds(ByVal offset As Integer, ByVal Clouds As FSUIPC_Structs.New_Cloud)

        Dim DATA_array(16) As Byte
        Dim numbytes, dwResult As Integer
        Dim sub_value As Byte
        Dim FSUIPC_Offset As Integer
        Dim result As Boolean = False

        FSUIPC_Offset = offset
        numbytes = 0
        dwResult = 16
        Dim Actual As Integer = 0

        ' Actual receives the write token and is not used afterwards.
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, Clouds.UpperAlt, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (upper alt)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H2S, Clouds.LowerAlt, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (lower alt)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H4S, Clouds.Deviation, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (deviation)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H6S, Clouds.Coverage, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (coverage)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H7S, Clouds.Type, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (type)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        sub_value = Clouds.Turbulence
        ' Values above 4 are capped, e.g. a Turbulence of 7 is written as 4; 0 to 4 pass
        ' unchanged.
        If sub_value > 4 Then sub_value = 4
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H8S, sub_value, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (turbulence)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        sub_value = Clouds.Icing
        If sub_value > 4 Then sub_value = 4
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H9S, sub_value, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (icing)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &HAS, Clouds.PrecipBase, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (precip base)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        sub_value = Clouds.PrecipType
        ' Precipitation type is capped at 2, unlike the other clamped fields, which stop at 4.
        If sub_value > 2 Then sub_value = 2
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &HCS, sub_value, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (precip type)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        sub_value = Clouds.PrecipRate
        If sub_value > 4 Then sub_value = 4
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &HDS, sub_value, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (precip rate)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &HES, Clouds.TopShape, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteClouds (top shape)") Then
                RaiseEvent connectionClosed()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Writes one 16-byte wind record field by field, with the same per-write error check as
    ''' WriteClouds; turbulence and shear are clamped to 4.
    ''' </summary>
    Sub WriteWinds(ByVal offset As Integer, ByVal Wind As FSUIPC_Structs.New_Wind)

        Dim DATA_array(16) As Byte
        Dim numbytes, dwResult As Integer
        Dim sub_value As Byte
        Dim FSUIPC_Offset As Integer
        Dim result As Boolean = False

        FSUIPC_Offset = offset
        numbytes = 0
        dwResult = 16
        Dim Actual As Integer = 0

        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, Wind.UpperAlt, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteWinds (upper alt)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H2S, Wind.Speed, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteWinds (speed)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H4S, Wind.Gust, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteWinds (gust diff)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H6S, Wind.Direction, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteWinds (direction)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        sub_value = Wind.Turbulence
        ' Capped at 4, e.g. 9 becomes 4.
        If sub_value > 4 Then sub_value = 4
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H8S, sub_value, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteWinds (turbulence)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        sub_value = Wind.Shear
        If sub_value > 4 Then sub_value = 4
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H9S, sub_value, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteWinds (shear)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &HAS, Wind.Variance, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteWinds (variance)") Then
                RaiseEvent connectionClosed()
            End If
        End If

        ' The fractional speed goes at +&HC, after the variance at +&HA.
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &HCS, Wind.SpeedFract, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteWinds (Fractional Speed)") Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Writes one 8-byte temperature record as four fields 2 bytes apart: altitude, day
    ''' temperature, day/night variation and dew point.
    ''' </summary>
    Sub WriteTemp(ByVal offset As Integer, ByVal Temp As FSUIPC_Structs.New_Temp)

        Dim DATA_array(8) As Byte
        Dim numbytes, dwResult As Integer
        Dim FSUIPC_Offset As Integer
        Dim result As Boolean = False

        FSUIPC_Offset = offset
        numbytes = 0
        dwResult = 8
        Dim Actual As Integer = 0

        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, Temp.Alt, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteTemp (altitude)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H2S, Temp.Day, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteTemp (temp daytime)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H4S, Temp.DayNightVar, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteTemp (day/night var)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset + &H6S, Temp.DewPoint, Actual, numbytes)
        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteTemp (dewpoint)") Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Queues a 2-byte write at &amp;HC828; the UShort parameter chooses the overload, and length
    ''' is not passed. Returns numbytes.
    ''' </summary>
    Private Function WritePressure(ByVal pressure As UShort) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HC828
        length = 2
        Dim Actual As Integer = 0

        ' If mFSUIPCFunctions is Nothing nothing is queued, numbytes stays 0, and the method
        ' returns 0 without reporting; the other helpers follow the same pattern.
        If (Not (mFSUIPCFunctions Is Nothing)) Then
            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, pressure, Actual, numbytes)
        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WritePressure)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return numbytes

    End Function

    ''' <summary>
    ''' Same pattern as WritePressure, a 2-byte UShort at &amp;HC82C.
    ''' </summary>
    Private Function WriteVisUpperAlt(ByVal Vis As UShort) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HC82C
        length = 2
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then
            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, Vis, Actual, numbytes)
        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteVisUpperAlt)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return numbytes


    End Function

    ''' <summary>
    ''' Same pattern, a 2-byte UShort at &amp;HC830.
    ''' </summary>
    Private Function WriteRange(ByVal Range As UShort) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HC830
        length = 2
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then

            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, Range, Actual, numbytes)
        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteRange)") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return numbytes


    End Function


    ''' <summary>
    ''' 4-byte Integer at &amp;HCA7C, directly before the cloud records at &amp;HCA80.
    ''' </summary>
    Private Function WriteCloudsCounter(ByVal value As Integer) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HCA7C
        length = 4
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then

            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)
        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteCloudsCounter") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return numbytes


    End Function

    ''' <summary>
    ''' 4-byte Integer at &amp;HC834, directly before the temperature records at &amp;HC838.
    ''' </summary>
    Private Function WriteTempCounter(ByVal value As Integer) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HC834
        length = 4
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then

            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)
        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteTempCounter)") Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return numbytes


    End Function

    ''' <summary>
    ''' 4-byte Integer at &amp;HC8F8, directly before the wind records at &amp;HC8FC.
    ''' </summary>
    Private Function WriteWindsCounter(ByVal value As Integer) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HC8F8
        length = 4
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then

            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)
        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteWindsCounter") Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return numbytes


    End Function

    ''' <summary>
    ''' 2-byte UShort at &amp;HC80C; not called by either weather write method.
    ''' </summary>
    Friend Function WriteDynamics(ByVal value As UShort) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HC80C
        length = 2
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then

            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)

        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteDynamics") Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return numbytes


    End Function

    ''' <summary>
    ''' Writes an 8-byte Double at &amp;H2DD0.
    ''' </summary>
    Friend Function WriteVAS(ByVal invalue As Integer) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        ' The multiplication by 60 happens in Integer before the widening to Double, e.g. 5
        ' becomes 300.0.
        Dim value As Double = invalue * 60
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &H2DD0S
        length = 8
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then
            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)
        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteVAS") Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return numbytes


    End Function

    ''' <summary>
    ''' Writes the value as an 8-byte Double at &amp;H2DE0.
    ''' </summary>
    Friend Function WriteDWC_Dir(ByVal invalue As Integer) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim value As Double = invalue
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &H2DE0S
        length = 8
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then
            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)
        End If

        If numbytes Then
            ' HandleError's result is discarded here, so unlike the other helpers a failure never
            ' raises connectionClosed.
            FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteDWC_Dir")
        End If

        Return numbytes


    End Function

    Friend Function WriteDWC_Speed(ByVal invalue As Integer) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim value As Double = invalue
        ' Adds 0.5 after widening, e.g. 12 is written as 12.5 at &H2DE8.
        value += 0.5
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &H2DE8S
        length = 8
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then
            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)
        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteDWC_Speed") Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return numbytes


    End Function

    ''' <summary>
    ''' Widens the Single to Double so the 8-byte overload is used at &amp;H2DF0.
    ''' </summary>
    Friend Function WriteDVC(ByVal invalue As Single) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim value As Double = invalue
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &H2DF0S
        length = 8
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then
            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)
        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteDVC") Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return numbytes


    End Function

    ''' <summary>
    ''' Writes the Double unchanged, 8 bytes at &amp;H30B0.
    ''' </summary>
    Friend Function WriteRotation(ByVal invalue As Double) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim value As Double = invalue
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &H30B0S
        length = 8
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then
            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)

        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteRotation") Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return numbytes


    End Function

    ''' <summary>
    ''' 4-byte UInteger at &amp;HC804; the weather write queues it just before the command.
    ''' </summary>
    Public Function WriteSignature(ByVal value As UInteger) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HC804
        length = 4
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then

            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)

        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteSignature") Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return numbytes


    End Function


    ''' <summary>
    ''' 2-byte UShort at &amp;HC800; the weather write queues it last so it follows every other
    ''' field in the batch.
    ''' </summary>
    Friend Function WriteCommand(ByVal value As UShort) As Integer

        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim result As Boolean = False

        numbytes = 0
        FSUIPC_Offset = &HC800
        length = 2
        Dim Actual As Integer = 0

        If (Not (mFSUIPCFunctions Is Nothing)) Then
            result = mFSUIPCFunctions.FSUIPC_Write(FSUIPC_Offset, value, Actual, numbytes)

        End If

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  WriteCommand") Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return numbytes


    End Function
    ''' <summary>
    ''' Queues a 4-byte read of &amp;HC024 and returns its token, not the value; the caller must run
    ''' Process and then Get with that token. Returns 0 when mFSUIPCFunctions is Nothing or an
    ''' exception occurs.
    ''' </summary>
    Private Function readTimeStamp() As Integer


        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim temp As Boolean
        Dim Actual As Integer
        Dim Err_str As String = Nothing

        numbytes = 0
        FSUIPC_Offset = &HC024
        length = 4
        Actual = 0

        Try
            If (Not (mFSUIPCFunctions Is Nothing)) Then
                temp = mFSUIPCFunctions.FSUIPC_Read(FSUIPC_Offset, length, Actual, numbytes)
                ' Actual holds the token filled in by FSUIPC_Read.
                Return Actual

            End If

        Catch exc As System.Exception
            Err_str = exc.Message
            If numbytes = 0 Then numbytes = -1
        End Try

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  readTimeStamp " & Err_str) Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return 0


    End Function


    ''' <summary>
    ''' Does the read, Process and Get in one call and returns the value itself. Because Process
    ''' sends every write queued so far, calling it also flushes pending writes. If a step returns
    ''' False or mFSUIPCFunctions is Nothing, no Return is reached and the result is 0.
    ''' </summary>
    Private Function requestTimeStamp() As UInteger


        Dim numbytes As Integer
        Dim FSUIPC_Offset As Integer
        Dim length As Integer
        Dim temp As Boolean
        Dim Actual As Integer
        Dim Err_str As String = Nothing
        Dim myData As UInteger
        numbytes = 0
        FSUIPC_Offset = &HC024
        length = 4
        Actual = 0

        Try
            If (Not (mFSUIPCFunctions Is Nothing)) Then
                temp = mFSUIPCFunctions.FSUIPC_Read(FSUIPC_Offset, length, Actual, numbytes)

                ' Process stores its error code in numbytes, which the check below reports if this
                ' path ends without returning a value.
                If temp Then temp = mFSUIPCFunctions.FSUIPC_Process(numbytes)
                If temp Then temp = mFSUIPCFunctions.FSUIPC_Get(Actual, myData)
                If temp Then
                    Return myData
                End If
            End If

        Catch exc As System.Exception
            Err_str = exc.Message
            If numbytes = 0 Then numbytes = -1
        End Try

        If numbytes Then
            If Not FSUIPC_Err_Handler.HandleError(numbytes, "FSUIPC_Wx_Main:  RequestTimeStamp " & Err_str) Then
                RaiseEvent connectionClosed()
            End If
        End If


    End Function

End Class

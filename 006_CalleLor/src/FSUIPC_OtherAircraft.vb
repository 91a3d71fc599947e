' Polls the simulator through FSUIPC for the aircraft records in its slot table, turns each one
' within 5 distance units of mStruct5's position into a Struct11 and raises sendData for it. It
' then raises one more Struct11 built from the position in mStruct5 and the ATCID and weight in
' mStruct1. requestData drives everything: each private RequestRead* call queues a read and parks
' the returned token in tokenArray, and its paired RequestGet* call fetches the value into a Work*
' field once FSUIPC_Process has run the queued batch. For close aircraft it also drives a
' write-then-poll exchange around &HD000 to fetch a 48-byte block, takes a type string from it and
' maps that to a weight. Whenever a helper ends with a nonzero mResult, the failure goes to
' FSUIPC_Err_Handler and may raise connectionClosed.
Imports System
Imports System.Threading
Imports System.Math
Imports AvMath

Public Class FSUIPC_OtherAircraft
    ''' <summary>
    ''' Raised once for each nearby record with a nonzero ID, then once more for the
    ''' mStruct5/mStruct1 entry, unless an exception ends the scan first.
    ''' </summary>
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct11)
    ''' <summary>
    ''' Status shared by every helper. Read helpers load it from FSUIPC_Read's result, Get helpers
    ''' clear it, and Catch blocks force it to -1 only when it is still 0, so a nonzero code left by
    ''' an earlier step survives into the error path.
    ''' </summary>
    Private mResult As Integer
    Public Event connectionClosed()

    ''' <summary>
    ''' Token slots filled by the RequestRead* helpers and consumed by the matching RequestGet*: 0
    ''' slot size, 1 slots used, 2 ID, 3 latitude, 4 longitude, 5 altitude, 6 ATC ID. Each Read
    ''' overwrites its slot, so its Get must run after the next FSUIPC_Process and before that Read
    ''' is called again.
    ''' </summary>
    Private tokenArray(6) As Integer
    ''' <summary>
    ''' Byte stride between consecutive records. It stays 0 until a Get succeeds, and while it is 0
    ''' every slot maps to the same base offset.
    ''' </summary>
    Private aiSlotSize As Integer = 0
    ''' <summary>
    ''' Number of records to scan. A value of zero or less sends requestData straight to the branch
    ''' that raises only the mStruct5/mStruct1 entry.
    ''' </summary>
    Private aiSlotsUsed As Integer = 0
    Private WorkStruct As New FSUIPC_Structs.Struct11
    ''' <summary>
    ''' The Work* fields hold the current record's values between a RequestGet* and their copy into
    ''' myStruct11. A failed Get leaves the previous record's value in place.
    ''' </summary>
    Private WorkLat As Single
    Private WorkLon As Single
    Private WorkAlt As Single
    Private WorkID As Integer
    ''' <summary>
    ''' Holds sixteen bytes, but only 15 are ever copied in, so index 15 keeps its initial zero and
    ''' always ends the callsign scan in requestData.
    ''' </summary>
    Private WorkATCID(15) As Byte
    Private WorkATCIDString As String
    Private WorkArray As New ArrayList

    ''' <summary>
    ''' Runs one full scan: read the table header, walk every used slot, filter by distance, look up
    ''' a type-based weight, and raise sendData. Any exception inside is caught and discarded, which
    ''' also skips the final mStruct5/mStruct1 event.
    ''' </summary>
    Friend Sub requestData()
        Try
            Dim myStruct11 As New FSUIPC_Structs.Struct11
            Dim i As Integer
            Dim j As Single
            Dim offset As Integer
            Dim paramRead As Integer

            ' Both header reads are queued before a single FSUIPC_Process so they go out in one
            ' exchange. The Gets come after it because the tokens only hold data once Process has
            ' run.
            RequestReadaiSlotSize()
            RequestReadaiSlotsUsed()
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mResult)
            RequestGetaiSlotSize()
            RequestGetaiSlotsUsed()

            WorkArray.Clear()

            If aiSlotsUsed > 0 Then
                ' Slots are visited in order from 0 to aiSlotsUsed - 1, so events come out in slot
                ' order.
                For i = 0 To aiSlotsUsed - 1
                    ' Records start at &HF080 and repeat every aiSlotSize bytes. For example, with
                    ' an aiSlotSize of 40, slot 2 starts at &HF080 + 80 = &HF0D0, and
                    ' RequestReadLat then reads &HF0D4.
                    offset = &HF080 + (i * aiSlotSize)
                    RequestReadLat(offset)
                    RequestReadLon(offset)
                    RequestReadAlt(offset)
                    RequestReadATCID(offset)
                    RequestReadID(offset)

                    ' One Process per slot executes that slot's five queued reads together.
                    FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mResult)

                    RequestGetLat()
                    RequestGetLon()
                    RequestGetAlt()
                    RequestGetATCID()
                    RequestGetID()

                    ' myStruct11 is reused for every slot, so each field assigned here overwrites
                    ' the value left by the previous slot.
                    myStruct11.LAC_altitude = WorkAlt

                    myStruct11.LAC_ATCID = ""
                    Dim j2 As Integer
                    ' Builds the callsign up to the first zero byte. Bytes 'A','B','1','2',0 give
                    ' "AB12", and a callsign filling all 15 copied bytes still stops at index 15.
                    For j2 = 0 To 15
                        If WorkATCID(j2) = 0 Then
                            Exit For
                        Else
                            myStruct11.LAC_ATCID = myStruct11.LAC_ATCID & Chr(WorkATCID(j2))
                        End If
                    Next
                    myStruct11.LAC_latitude = WorkLat
                    myStruct11.LAC_longitude = WorkLon
                    ' Distance from the position in mStruct5 to this record, in whatever unit
                    ' LLFuncs.Calculate_Distance returns. Only results of 5 or less get the type
                    ' lookup and an event.
                    j = LLFuncs.Calculate_Distance(mStruct5.latitude, mStruct5.longitude, _
                                           WorkLat, WorkLon)

                    If j <= 5 Then
                        'Try for flight plan

                        Dim MyParam As Integer = 3
                        paramRead = 0
                        Dim StationDelayBack As Integer = 0
                        Dim miscSent As Integer = 0

                        ' Writes 3 to &HD004 and processes it before reading &HD008. The value
                        ' captured there becomes the baseline the poll loop compares against.
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HD004, MyParam, paramRead, miscSent)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(miscSent)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(&HD008, 4, paramRead, miscSent)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(miscSent)
                        ' StationDelayBack now holds that baseline, and the loop below copies it
                        ' into m.
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(paramRead, StationDelayBack)

                        ' Puts this record's ID at &HD00C, then writes the fixed value &H623E to
                        ' &HD000. Each write is processed on its own, so the ID is already sent
                        ' before the second write goes out.
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HD00C, WorkID, paramRead, miscSent)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(miscSent)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HD000, &H623E, paramRead, miscSent)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(miscSent)
                        Dim k, m As Integer
                        k = 0
                        m = StationDelayBack
                        ' Polls &HD008 every 10 ms until it differs from the baseline, giving up
                        ' after 50 tries (about half a second plus processing time). The block at
                        ' &HD010 is read either way, so a timeout just yields whatever bytes are
                        ' there.
                        Do While (StationDelayBack = m) And k < 50
                            Thread.Sleep(10)
                            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(&HD008, 4, paramRead, miscSent)
                            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(miscSent)
                            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(paramRead, m)
                            k += 1
                        Loop

                        Dim myBytes(47) As Byte
                        ' Fetches 48 bytes from &HD010 in one read; the length form of FSUIPC_Get
                        ' then fills myBytes.
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(&HD010, 48, paramRead, miscSent)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(miscSent)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(paramRead, 48, myBytes)

                        Dim acVariable As String
                        Dim bReadData As Boolean
                        acVariable = ""
                        bReadData = False

                        Dim p As Integer
                        ' Skips everything up to the first zero byte, then collects characters
                        ' until the next zero. For bytes 'X',0,'B','7','3','8',0, at p = 1 the
                        ' zero sets bReadData and p steps to 2, so 'B' is appended. Then '7', '3'
                        ' and '8' follow, and the zero at p = 6 ends the loop with "B738". With no
                        ' zero byte at all, acVariable stays empty.
                        For p = 0 To 47
                            If bReadData And myBytes(p) = 0 Then
                                Exit For
                            End If
                            If myBytes(p) = 0 Then
                                bReadData = True
                                p += 1
                            End If
                            If bReadData Then
                                acVariable &= Chr(myBytes(p))
                            End If
                        Next

                        ' Pads short strings so Substring(0, 3) cannot throw. An empty result
                        ' becomes "0000", whose prefix "000" falls to Case Else.
                        If acVariable.Length < 4 Then
                            acVariable = acVariable & "0000"
                        End If

                        ' Only the first three characters, upper-cased, choose the weight, so
                        ' "b738" and "B73F" both land in the B73 case. Any unlisted prefix gets
                        ' 5000.
                        Select Case UCase(acVariable.Substring(0, 3))
                            Case "B74", "B76", "B77"
                                myStruct11.LAC_weight = 875000
                            Case "A33", "A34"
                                myStruct11.LAC_weight = 509046
                            Case "B75"
                                myStruct11.LAC_weight = 256000
                            Case "B73", "A32", "A31"
                                myStruct11.LAC_weight = 150000
                            Case "C18"
                                myStruct11.LAC_weight = 3100
                            Case "C17"
                                myStruct11.LAC_weight = 2550
                            Case "PA2"
                                myStruct11.LAC_weight = 2400
                            Case "C20"
                                myStruct11.LAC_weight = 8000
                            Case "JEN"
                                myStruct11.LAC_weight = 2000
                            Case "DH8"
                                myStruct11.LAC_weight = 17000
                            Case "MD8"
                                myStruct11.LAC_weight = 160000
                            Case "MD1"
                                myStruct11.LAC_weight = 690000
                            Case "J30"
                                myStruct11.LAC_weight = 1220
                            Case "2-3"
                                myStruct11.LAC_weight = 1430
                            Case "VIM"
                                myStruct11.LAC_weight = 13300
                            Case "DC3"
                                myStruct11.LAC_weight = 26200
                            Case "B19", "E12", "E14", "E11", "E13", "E31", "AT4", "AT7", _
                            "JS1", "JS3"
                                myStruct11.LAC_weight = 25000
                            Case Else
                                myStruct11.LAC_weight = 5000
                        End Select
                        ' A zero ID suppresses the event even for a nearby record, although the
                        ' flight-plan exchange and the weight lookup have already run.
                        If WorkID <> 0 Then
                            RaiseEvent sendData(myStruct11)
                        End If
                    End If
                Next

                ' After all slots, one more event goes out, built from mStruct5 (the same position
                ' used as the distance reference) and mStruct1's ATCID and weight.
                myStruct11.LAC_altitude = mStruct5.altitude
                myStruct11.LAC_ATCID = mStruct1.ATCID
                myStruct11.LAC_latitude = mStruct5.latitude
                myStruct11.LAC_longitude = mStruct5.longitude
                myStruct11.LAC_weight = mStruct1.weight

                RaiseEvent sendData(myStruct11)

            Else
                ' With no used slots, only this entry is sent; it is identical to the one raised
                ' after the loop.
                myStruct11.LAC_altitude = mStruct5.altitude
                myStruct11.LAC_ATCID = mStruct1.ATCID
                myStruct11.LAC_latitude = mStruct5.latitude
                myStruct11.LAC_longitude = mStruct5.longitude
                myStruct11.LAC_weight = mStruct1.weight

                RaiseEvent sendData(myStruct11)

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Queues a 2-byte read of &amp;HF000 and keeps the token in tokenArray(0);
    ''' RequestGetaiSlotSize redeems it after the next FSUIPC_Process. When mFSUIPCFunctions is
    ''' Nothing, nothing is queued and mResult keeps its earlier value.
    ''' </summary>
    Private Sub RequestReadaiSlotSize()
        Dim offset As Integer
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim paramRead As Integer
        Dim success As Boolean = False
        Dim numBytes As Integer
        offset = &HF000
        numBytes = 2

        'Make request and handle error
        '***************************************************************************
        paramRead = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Read( _
                            offset, _
                            numBytes, _
                            paramRead, _
                            dwResult)

                ' Stores the token and copies FSUIPC_Read's status into mResult for the check
                ' below.
                tokenArray(0) = paramRead
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            ' Setting -1 forces the error path when the exception left no status code; an existing
            ' nonzero code is kept.
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            ' connectionClosed is raised only when HandleError returns False. The message names
            ' this helper plus any exception text.
            If Not FSUIPC_Err_Handler.HandleError(mResult, _
              "FSUIPC_OtherAircraft:  RequestReadaiSlotSize " + msg) Then
                RaiseEvent connectionClosed()
            End If
            Exit Sub
        End If
        '***************************************************************************
    End Sub

    ''' <summary>
    ''' Reads the Int16 behind tokenArray(0) into aiSlotSize. On a failed Get, aiSlotSize keeps its
    ''' old value.
    ''' </summary>
    Private Sub RequestGetaiSlotSize()
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim success As Boolean = False
        Dim data As Int16
        ' We try to make our request
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Get(tokenArray(0), _
                  data)

                If success Then
                    aiSlotSize = data
                End If
                ' dwResult is never passed to FSUIPC_Get and stays 0, so this line clears mResult
                ' and the check below passes unless an exception was caught.
                mResult = dwResult
            End If

        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError( _
                  mResult, "FSUIPC_OtherAircraft:  RequestGetaiSlotSize " & msg) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as RequestReadaiSlotSize, for the 2-byte count at &amp;HF004 into token slot 1.
    ''' </summary>
    Private Sub RequestReadaiSlotsUsed()
        Dim offset As Integer
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim paramRead As Integer
        Dim success As Boolean = False
        Dim numBytes As Integer
        offset = &HF004
        numBytes = 2

        'Make request and handle error
        '***************************************************************************
        paramRead = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Read( _
                            offset, _
                            numBytes, _
                            paramRead, _
                            dwResult)

                tokenArray(1) = paramRead
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, _
              "FSUIPC_OtherAircraft:  RequestReadaiSlotsUsed " + msg) Then
                RaiseEvent connectionClosed()
            End If
            Exit Sub
        End If
        '***************************************************************************
    End Sub

    ''' <summary>
    ''' Widens the Int16 count into aiSlotsUsed. A negative count, like zero, makes requestData skip
    ''' the slot loop.
    ''' </summary>
    Private Sub RequestGetaiSlotsUsed()
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim success As Boolean = False
        Dim data As Int16

        ' We try to make our request
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Get(tokenArray(1), _
                  data)

                If success Then
                    aiSlotsUsed = data
                End If
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError( _
                  mResult, "FSUIPC_OtherAircraft:  RequestGetaiSlotsUsed " & msg) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues a 4-byte read at the record's base offset itself, with no added displacement, into
    ''' token slot 2. The other fields sit at +4, +8, +12 and +22.
    ''' </summary>
    Private Sub RequestReadID(ByVal index As Integer)
        Dim offset As Integer
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim paramRead As Integer
        Dim success As Boolean = False
        offset = index
        Dim numBytes As Integer = 4

        'Make request and handle error
        '***************************************************************************
        paramRead = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Read( _
                            offset, _
                            numBytes, _
                            paramRead, _
                            dwResult)

                tokenArray(2) = paramRead
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, _
              "FSUIPC_OtherAircraft:  RequestReadID " + msg) Then
                RaiseEvent connectionClosed()
            End If
            Exit Sub
        End If
        '***************************************************************************
    End Sub

    ''' <summary>
    ''' Stores the Int32 into WorkID, which requestData writes to &amp;HD00C and also tests to
    ''' decide whether to raise sendData.
    ''' </summary>
    Private Sub RequestGetID()
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim success As Boolean = False
        Dim data As Int32

        ' We try to make our request
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Get(tokenArray(2), _
                  data)

                If success Then
                    WorkID = data
                End If
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError( _
                  mResult, "FSUIPC_OtherAircraft:  RequestGetID " & msg) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Latitude: 4 bytes at base + 4, token slot 3.
    ''' </summary>
    Private Sub RequestReadLat(ByVal index As Integer)
        Dim offset As Integer
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim paramRead As Integer
        Dim success As Boolean = False
        offset = index + 4
        Dim numBytes As Integer = 4

        'Make request and handle error
        '***************************************************************************
        paramRead = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Read( _
                            offset, _
                            numBytes, _
                            paramRead, _
                            dwResult)

                tokenArray(3) = paramRead
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, _
              "FSUIPC_OtherAircraft:  RequestReadLat " + msg) Then
                RaiseEvent connectionClosed()
            End If
            Exit Sub
        End If
        '***************************************************************************
    End Sub

    ''' <summary>
    ''' FSUIPC_Get fills a Single here, so the 4 bytes come back as a floating-point value that
    ''' requestData passes to the distance calculation unchanged.
    ''' </summary>
    Private Sub RequestGetLat()
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim success As Boolean = False
        Dim data As Single

        ' We try to make our request
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Get(tokenArray(3), _
                  data)

                If success Then
                    WorkLat = data
                End If
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError( _
                  mResult, "FSUIPC_OtherAircraft:  RequestGetLat " & msg) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Longitude: 4 bytes at base + 8, token slot 4.
    ''' </summary>
    Private Sub RequestReadLon(ByVal index As Integer)
        Dim offset As Integer
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim paramRead As Integer
        Dim success As Boolean = False
        offset = index + 8
        Dim numBytes As Integer = 4

        'Make request and handle error
        '***************************************************************************
        paramRead = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Read( _
                            offset, _
                            numBytes, _
                            paramRead, _
                            dwResult)

                tokenArray(4) = paramRead
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, _
              "FSUIPC_OtherAircraft:  RequestReadLon " + msg) Then
                RaiseEvent connectionClosed()
            End If
            Exit Sub
        End If
        '***************************************************************************
    End Sub

    ''' <summary>
    ''' Same as RequestGetLat, filling WorkLon from token slot 4.
    ''' </summary>
    Private Sub RequestGetLon()
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim success As Boolean = False
        Dim data As Single

        ' We try to make our request
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Get(tokenArray(4), _
                  data)

                If success Then
                    WorkLon = data
                End If
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError( _
                  mResult, "FSUIPC_OtherAircraft:  RequestGetLon " & msg) Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Altitude: 4 bytes at base + 12, token slot 5. Bytes +16 to +21 of each record are not
    ''' requested.
    ''' </summary>
    Private Sub RequestReadAlt(ByVal index As Integer)
        Dim offset As Integer
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim paramRead As Integer
        Dim success As Boolean = False
        offset = index + 12
        Dim numBytes As Integer = 4

        'Make request and handle error
        '***************************************************************************
        paramRead = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Read( _
                            offset, _
                            numBytes, _
                            paramRead, _
                            dwResult)

                tokenArray(5) = paramRead
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, _
              "FSUIPC_OtherAircraft:  RequestReadAlt " + msg) Then
                RaiseEvent connectionClosed()
            End If
            Exit Sub
        End If
        '***************************************************************************
    End Sub

    ''' <summary>
    ''' Fills WorkAlt as a Single from token slot 5; requestData copies it unchanged into
    ''' LAC_altitude.
    ''' </summary>
    Private Sub RequestGetAlt()
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim success As Boolean = False
        Dim data As Single

        ' We try to make our request
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Get(tokenArray(5), _
                  data)

                If success Then
                    WorkAlt = data
                End If
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError( _
                  mResult, "FSUIPC_OtherAircraft:  RequestGetAlt " & msg) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues 15 bytes starting at base + 22 into token slot 6. Together with the 16-byte
    ''' WorkATCID, this leaves a zero at index 15.
    ''' </summary>
    Private Sub RequestReadATCID(ByVal index As Integer)
        Dim offset As Integer
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim paramRead As Integer
        Dim success As Boolean = False
        offset = index + 22
        Dim numBytes As Integer = 15

        'Make request and handle error
        '***************************************************************************
        paramRead = 0
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Read( _
                            offset, _
                            numBytes, _
                            paramRead, _
                            dwResult)

                tokenArray(6) = paramRead
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError(mResult, _
              "FSUIPC_OtherAircraft:  RequestReadATCID " + msg) Then
                RaiseEvent connectionClosed()
            End If
            Exit Sub
        End If
        '***************************************************************************
    End Sub

    ''' <summary>
    ''' Reads into a local 15-byte buffer first, so WorkATCID only changes when the Get succeeds.
    ''' </summary>
    Private Sub RequestGetATCID()
        Dim dwResult As Integer
        Dim msg As String = Nothing
        Dim bATCID(14) As Byte
        Dim success As Boolean = False

        ' We try to make our request
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                success = mFSUIPCFunctions.FSUIPC_Get(tokenArray(6), _
                  15, bATCID)

                If success Then
                    ' On success the 15 bytes are copied into WorkATCID.
                    Array.Copy(bATCID, WorkATCID, 15)
                End If
                mResult = dwResult
            End If
        Catch comEx As System.Runtime.InteropServices.COMException
            msg = comEx.Message
            If mResult = 0 Then
                mResult = -1
            End If
        Catch ex As Exception
            msg = ex.Message
            If mResult = 0 Then
                mResult = -1
            End If
        End Try

        If mResult <> 0 Then
            If Not FSUIPC_Err_Handler.HandleError( _
                  mResult, "FSUIPC_OtherAircraft:  RequestGetATCID " & msg) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub
End Class

''' <summary>
''' Declares a sendData event for Struct7 values, alongside FSUIPC_OtherAircraft's Struct11 event.
''' </summary>
Public Class FSUIPC_Read_Payload
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct7)

    ''' <summary>
    ''' Only a positive numStations enters the If block.
    ''' </summary>
    Friend Sub requestData(ByVal numStations As Integer)
        If numStations > 0 Then
        End If
    End Sub

End Class

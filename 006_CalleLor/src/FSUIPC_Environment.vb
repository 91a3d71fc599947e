' Polls the flight simulator through the FSUIPC wrapper held in FSUIPC_Data, converts the raw
' values into degrees and feet, and hands the result to listeners. requestData is the only
' non-private member: it queues twelve reads, each storing a token in its own tokenArray slot,
' sends them in one FSUIPC_Process call, then fetches each token back in a fixed order. The Get
' helpers write into the shared FSUIPC_Data.mStruct5, or into private fields that requestData then
' combines into magnetic heading, true heading and wind direction. Every helper reports failures
' through the shared mResult and FSUIPC_Err_Handler, and raises connectionClosed when the handler
' returns False. sendData is raised unless FSUIPC_Process leaves a nonzero code.
Option Strict On
Public Class FSUIPC_Environment

    ''' <summary>
    ''' Carries the filled mStruct5 to listeners at the end of each requestData that gets past
    ''' FSUIPC_Process.
    ''' </summary>
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct5)
    Public Event connectionClosed()

    ''' <summary>
    ''' Altitude in feet, copied from mStruct5 so it can be compared with SuWindCeiling, which is
    ''' also in feet.
    ''' </summary>
    Private mAlt As Double
    ''' <summary>
    ''' Surface wind ceiling in feet. It is a field, so if a Get returns False it keeps the value
    ''' from the previous poll.
    ''' </summary>
    Private SuWindCeiling As Single
    Private mWindSpd As Single, mWindDir As Single
    ''' <summary>
    ''' True heading in degrees from the latest successful fetch. Later in requestData it becomes
    ''' both the true and the magnetic heading.
    ''' </summary>
    Private mHeading As Single
    ''' <summary>
    ''' Shared status code that every helper overwrites. A nonzero value is treated as an error and
    ''' passed to HandleError, so it only ever reflects the most recent step.
    ''' </summary>
    Private mResult As Integer
    ''' <summary>
    ''' Twelve slots, 0 to 11, one per value. Each Read helper stores its token in its slot, and the
    ''' matching Get must use the same index. A new value needs a new slot and a larger array.
    ''' </summary>
    Private tokenArray(11) As Integer

    ''' <summary>
    ''' Returns the nonzero FSUIPC_Process code on the early exit. Otherwise it returns whatever the
    ''' last Get left in mResult, which is 0 unless that Get threw.
    ''' </summary>
    Friend Function requestData() As Integer

        ' The Read helpers only queue requests. No value arrives until FSUIPC_Process runs, so
        ' every Get must come after it.
        RequestReadLatitude()               'Request Offset values
        RequestReadLongitude()
        RequestReadAltitude()
        RequestReadAltitudeAboveGround()
        RequestReadHeading()
        RequestReadPitch()
        RequestReadBank()
        RequestReadSuWindCeiling()
        RequestReadWindSpeed()
        RequestReadWindDirection()
        RequestReadMagVar()
        RequestReadTimeOfDay()
        ' Clears any codes left by the Read helpers, so the early exit and the return value depend
        ' on FSUIPC_Process alone. Read errors have already gone through HandleError by this
        ' point.
        mResult = 0
        ' If the wrapper is Nothing, Process is skipped and mResult stays 0. The method then
        ' carries on to the Gets, which also skip, and sendData still fires with the old struct
        ' values.
        If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mResult)  'Send requested Offsets
        If mResult <> 0 Then
            ' On a Process failure no value is fetched and sendData is not raised. The caller gets
            ' the code.
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  requestData Process") = False Then RaiseEvent connectionClosed()
            Return (mResult)
        End If


        ' The Get order matters. RequestGetAltitudeAboveGround subtracts from the altitude set
        ' just before it, and the code below uses the ceiling, wind direction, magVar and heading
        ' fetched here.
        RequestGetLatitude()
        RequestGetLongitude()
        RequestGetAltitude()
        RequestGetAltitudeAboveGround()
        RequestGetHeading()
        RequestGetPitch()
        RequestGetBank()
        RequestGetSuWindCeiling()
        RequestGetWindSpeed()
        RequestGetWindDirection()
        RequestGetMagVar()
        RequestGetTimeOfDay()

        ' Feet, because RequestGetAltitude converts to feet. The ceiling is converted the same
        ' way, so the comparison below uses one unit.
        mAlt = FSUIPC_Data.mStruct5.altitude

        'Adjust wind direction for local magnetic variation
        If mAlt <= SuWindCeiling Then
            ' At or below the surface wind ceiling the raw direction is kept as it is; magVar is
            ' subtracted only above the ceiling.
            FSUIPC_Data.mStruct5.windDirection = mWindDir
        Else
            ' Example: wind 10° with magVar 15° gives -5, which the wrap below turns into 355.
            FSUIPC_Data.mStruct5.windDirection = mWindDir - FSUIPC_Data.mStruct5.magVar
        End If

        ' Raw wind direction lies in [0, 360) and magVar in [-180, 180). Their difference
        ' therefore stays within (-180, 540), and one add or subtract of 360 is enough.
        If FSUIPC_Data.mStruct5.windDirection >= 360 Then
            FSUIPC_Data.mStruct5.windDirection = FSUIPC_Data.mStruct5.windDirection - 360
        ElseIf FSUIPC_Data.mStruct5.windDirection < 0 Then
            FSUIPC_Data.mStruct5.windDirection = FSUIPC_Data.mStruct5.windDirection + 360
        End If

        'Adjust Heading for local magnetic variation
        FSUIPC_Data.mStruct5.heading = mHeading - FSUIPC_Data.mStruct5.magVar

        ' Example: mHeading 350 with magVar -20 gives 370, which becomes 10. The same range
        ' argument as for wind direction means one correction is enough.
        If FSUIPC_Data.mStruct5.heading >= 360 Then
            FSUIPC_Data.mStruct5.heading = FSUIPC_Data.mStruct5.heading - 360
        ElseIf FSUIPC_Data.mStruct5.heading < 0 Then
            FSUIPC_Data.mStruct5.heading = FSUIPC_Data.mStruct5.heading + 360
        End If

        ' True heading gets no variation. The check is still needed because the Single conversion
        ' of a raw value just under 2^32 can round up to exactly 360.
        FSUIPC_Data.mStruct5.trueheading = mHeading
        If FSUIPC_Data.mStruct5.trueheading >= 360 Then
            FSUIPC_Data.mStruct5.trueheading = FSUIPC_Data.mStruct5.trueheading - 360
        ElseIf FSUIPC_Data.mStruct5.trueheading < 0 Then
            FSUIPC_Data.mStruct5.trueheading = FSUIPC_Data.mStruct5.trueheading + 360
        End If

        ' Any field whose Get returned False keeps the value it had before, so listeners may see
        ' values from an earlier poll.
        RaiseEvent sendData(FSUIPC_Data.mStruct5)
        Return (mResult)

    End Function

    ''' <summary>
    ''' Queues an 8-byte read of offset &amp;H560 under token slot 0. The value left in lat after
    ''' the call becomes mResult, so a nonzero value is handed to HandleError, and processing
    ''' carries on either way.
    ''' </summary>
    Private Sub RequestReadLatitude()

        Dim offset As Integer = &H560
        Dim nbytes As Integer = 8
        Dim lat As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        lat = 0                 'Latitude
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                ' mBool is not checked. Only the value written back into lat decides whether an
                ' error is reported.
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(0), lat)
                mResult = lat
            End If
        Catch x As Exception
            mError = x.Message
            ' Keeps an existing nonzero code; otherwise it uses -1 so the failure still reaches
            ' HandleError, together with the exception message.
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadLatitude " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Fetches the value for token slot 0 after FSUIPC_Process has run and scales it into degrees
    ''' of latitude in mStruct5.
    ''' </summary>
    Private Sub RequestGetLatitude()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Long

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(0), mVal)
                ' The recvdlat flag is set whenever the fetched value is nonzero, whatever mBool
                ' says. Nothing here clears it again.
                If (mVal <> 0 And mVal <> 0.0F) Then FSUIPC_Data.recvdlat = True
                If mBool = True Then
                    ' Decimal arithmetic keeps the 64-bit value exact. Example: mVal =
                    ' 42957189152768000 gives 90, half of it gives 45, and negative values give
                    ' negative degrees.
                    FSUIPC_Data.mStruct5.latitude = mVal * 90D / 42957189152768000D
                End If
                ' dwResult is never assigned, so this resets mResult to 0 whenever the wrapper
                ' exists and nothing threw.
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetLatitude " & mError) = False Then RaiseEvent connectionClosed()
        End If
    End Sub

    ''' <summary>
    ''' Queues an 8-byte read of offset &amp;H568 under token slot 1, with the same error path as
    ''' the latitude read.
    ''' </summary>
    Private Sub RequestReadLongitude()

        Dim offset As Integer = &H568
        Dim nbytes As Integer = 8
        Dim lon As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        lon = 0                 'Longitude
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(1), lon)
                mResult = lon
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadLongitude " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetLongitude()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Long

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(1), mVal)
                ' Sets recvdlon whenever the fetched value is nonzero, independent of mBool, in
                ' the same way as the latitude flag.
                If (mVal <> 0 And mVal <> 0.0F) Then FSUIPC_Data.recvdlon = True
                If mBool = True Then
                    ' The divisor is 2^64, which Decimal holds exactly. Example: 2^62 gives 90 and
                    ' -2^62 gives -90.
                    FSUIPC_Data.mStruct5.longitude = mVal * 360D / 18446744073709551616D
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetLongitude " & mError) = False Then RaiseEvent connectionClosed()
        End If
    End Sub

    ''' <summary>
    ''' Queues an 8-byte read of offset &amp;H570 under token slot 2.
    ''' </summary>
    Private Sub RequestReadAltitude()

        Dim offset As Integer = &H570
        Dim nbytes As Integer = 8
        Dim alt As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        alt = 0                 'Altitude in metres
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(2), alt)
                mResult = alt
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadAltitude " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetAltitude()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Long

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(2), mVal)
                If mBool = True Then
                    ' Dividing by 2^32 removes the fixed-point scaling, and multiplying by 3.28084
                    ' turns metres into feet. Example: mVal = 1000 × 2^32 gives 3280.84.
                    FSUIPC_Data.mStruct5.altitude = mVal * 3.28084 / 4294967296.0
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetAltitude " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 4-byte read of offset &amp;H20 under token slot 3.
    ''' </summary>
    Private Sub RequestReadAltitudeAboveGround()

        Dim offset As Integer = &H20
        Dim nbytes As Integer = 4
        Dim alt As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        alt = 0                 'Ground altitude in metres times 256
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(3), alt)
                mResult = alt
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadAltitudeAboveGround " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetAltitudeAboveGround()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Integer

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                ' Example: with altitude at 3280.84 ft and a fetched value of 25600 (100 × 256),
                ' the result is 3280.84 − 328.084 = 2952.756 ft.
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(3), mVal)
                If mBool = True Then
                    ' The ground altitude is metres times 256. In feet it is taken off the altitude that
                    ' RequestGetAltitude has just set.
                    FSUIPC_Data.mStruct5.altitudeAboveGround = FSUIPC_Data.mStruct5.altitude - mVal * 3.28084 / 256.0
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetAltitudeAboveGround " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 4-byte read of offset &amp;H580 under token slot 4.
    ''' </summary>
    Private Sub RequestReadHeading()

        Dim offset As Integer = &H580
        Dim nbytes As Integer = 4
        Dim heading As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        heading = 0             'Heading
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(4), heading)
                mResult = heading
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadHeading " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetHeading()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Integer

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(4), mVal)
                If mBool = True Then
                    ' Masking with &HFFFFFFFF reads the Int32 as unsigned, so -1 becomes
                    ' 4294967295 and maps to just under 360 instead of a negative angle. Example:
                    ' 2^30 gives 90. The result goes to mHeading rather than the struct because
                    ' requestData derives two headings from it.
                    mHeading = (CLng(mVal) And &HFFFFFFFFL) * 360D / 4294967296D
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetHeading " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub


    ''' <summary>
    ''' Queues a 4-byte read of offset &amp;H578 under token slot 5.
    ''' </summary>
    Private Sub RequestReadPitch()

        Dim offset As Integer = &H578
        Dim nbytes As Integer = 4
        Dim pitch As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        pitch = 0               'Pitch (INT32)
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(5), pitch)
                mResult = pitch
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadPitch " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetPitch()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Integer

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(5), mVal)
                If mBool = True Then
                    ' The value is kept signed, so negative raw values give negative angles with
                    ' no wrap. Example: -2^30 gives -90 and 2^29 gives 45.
                    FSUIPC_Data.mStruct5.pitch = mVal * 360D / 4294967296D
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetPitch " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 4-byte read of offset &amp;H57C under token slot 6.
    ''' </summary>
    Private Sub RequestReadBank()

        Dim offset As Integer = &H57C
        Dim nbytes As Integer = 4
        Dim bank As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        bank = 0                ' Bank (INT32)
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(6), bank)
                mResult = bank
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadBank " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetBank()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Integer

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(6), mVal)
                If mBool = True Then
                    ' Uses the same signed scaling as pitch. Example: 2^28 gives 22.5 and -2^28
                    ' gives -22.5.
                    FSUIPC_Data.mStruct5.bank = mVal * 360D / 4294967296D
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetBank " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read of offset &amp;HE90 under token slot 7.
    ''' </summary>
    Private Sub RequestReadWindSpeed()

        Dim offset As Integer = &HE90
        Dim nbytes As Integer = 2
        Dim spd As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        spd = 0                           'Ambient wind speed in knots
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(7), spd)
                mResult = spd
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadWindSpeed " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetWindSpeed()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Short

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(7), mVal)
                If mBool = True Then
                    ' The Short is stored unchanged, with no scaling.
                    FSUIPC_Data.mStruct5.windSpeed = mVal
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetWindSpeed " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read of offset &amp;HE92 under token slot 8.
    ''' </summary>
    Private Sub RequestReadWindDirection()

        Dim offset As Integer = &HE92
        Dim nbytes As Integer = 2
        Dim dir As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        dir = 0               'Ambient wind direction
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(8), dir)
                mResult = dir
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadWindDirection " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetWindDirection()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Short

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(8), mVal)
                If mBool = True Then
                    ' Masking with &HFFFF reads the Short as unsigned. Example: -16384 becomes
                    ' 49152, which gives 270, and 16384 gives 90. The result goes to mWindDir
                    ' because requestData decides whether to subtract magVar.
                    mWindDir = (CInt(mVal) And &HFFFF) * 360D / 65536D
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetWindDirection " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read of offset &amp;HEEE under token slot 9.
    ''' </summary>
    Private Sub RequestReadSuWindCeiling()

        Dim offset As Integer = &HEEE
        Dim nbytes As Integer = 2
        Dim wc As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        wc = 0                'Surface wind ceiling
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(9), wc)
                mResult = wc
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadSuWindCeiling " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetSuWindCeiling()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Short

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(9), mVal)
                If mBool = True Then
                    ' The Short is treated as signed and converted from metres to feet. Example:
                    ' 1000 gives 3280.84.
                    SuWindCeiling = CSng(mVal * 3.28084)
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetSuWindCeiling " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 2-byte read of offset &amp;H2A0 under token slot 10.
    ''' </summary>
    Private Sub RequestReadMagVar()

        Dim offset As Integer = &H2A0
        Dim nbytes As Integer = 2
        Dim magV As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        magV = 0                  'Magnetic Variation (INT16)
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(10), magV)
                mResult = magV
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadMagVar " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetMagVar()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Short

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(10), mVal)
                If mBool = True Then
                    ' The value is signed, which keeps magVar in [-180, 180). The wrap logic in
                    ' requestData relies on that range. Example: 8192 gives 45 and -2048 gives
                    ' -11.25.
                    FSUIPC_Data.mStruct5.magVar = mVal * 360D / 65536D
                End If
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetMagVar " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    ''' <summary>
    ''' Queues a 1-byte read of offset &amp;H115E under token slot 11. The local is named magV here
    ''' but holds the time-of-day status.
    ''' </summary>
    Private Sub RequestReadTimeOfDay()

        Dim offset As Integer = &H115E
        Dim nbytes As Integer = 1
        Dim magV As Integer
        Dim mBool As Boolean = False
        Dim mError As String = Nothing

        magV = 0                  'Time of day
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, nbytes, tokenArray(11), magV)
                mResult = magV
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestReadTimeOfDay " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub RequestGetTimeOfDay()
        Dim dwResult As Integer
        Dim mError As String = Nothing
        Dim mBool As Boolean = False
        Dim mVal As Byte

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                mBool = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(tokenArray(11), mVal)
                If mBool = True Then
                    ' The byte is stored unchanged, so the value lies between 0 and 255.
                    FSUIPC_Data.mStruct5.timeOfDay = mVal
                End If
                ' This is the last Get that requestData calls, so this reset usually decides what
                ' requestData returns.
                mResult = dwResult
            End If
        Catch x As Exception
            mError = x.Message
            If mResult = 0 Then mResult = -1
        End Try
        If mResult <> 0 Then
            If FSUIPC_Err_Handler.HandleError(mResult, "FSUIPC_Environment:  RequestGetTimeOfDay " & mError) = False Then RaiseEvent connectionClosed()
        End If

    End Sub

End Class

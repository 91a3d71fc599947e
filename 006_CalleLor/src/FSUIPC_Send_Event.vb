' Turns a numeric event id, with an optional text value for the radio ids, into a call on the
' shared simulator link. SendEvent is the only public member. Its Select Case picks one private
' method. Each of those methods declares its own offset, token, result and value as locals, so
' nothing is kept between calls and calls may come in any order. A failure in either the write or
' the process step ends in FSUIPC_Err_Handler.HandleError, always tagged with the SendEvent label
' whichever method failed.
Imports CalleLor.FSUIPC_Structs
''' <summary>
''' Maps numeric event ids to simulator writes. Each action is one FSUIPC_Write followed, when the
''' write is accepted, by one FSUIPC_Process on the shared FSUIPC_Data.mFSUIPCFunctions connection.
''' </summary>
Public Class FSUIPC_Send_Event
    ''' <summary>
    ''' Only ids 16 to 19 read value, so callers may leave it out for the toggle ids. Ids 11 to 15,
    ''' and any id outside 0 to 19, send nothing and raise no error.
    ''' </summary>
    Public Sub SendEvent(ByVal eventid As Integer, Optional ByVal value As String = Nothing)

        ' Ids map as follows: 0 to 3 go to engines 1 to 4, 4 to the static port, 5 to the pitot, 6
        ' to electrical, 7 to vacuum, 8 to hydraulic, 9 to the brake and 10 to the main exit. Ids
        ' 16 to 19 go to COM1, COM2, NAV1 and NAV2.
        Select Case eventid
            Case 10
                Me.ToggleMainExit()
            Case 0
                Me.ToggleEngine1()
            Case 1
                Me.ToggleEngine2()
            Case 2
                Me.ToggleEngine3()
            Case 3
                Me.ToggleEngine4()
            Case 6
                Me.ToggleElectrical()
            Case 8
                Me.ToggleHydraulic()
            Case 9
                Me.ToggleBrake()
            Case 4
                Me.ToggleStaticPort()
            Case 5
                Me.TogglePitot()
            Case 7
                Me.ToggleVacuum()
            ' Case 11 has no statements, so id 11 matches here and then leaves the Select without
            ' a write. Visual Basic cases never fall through, so id 11 does not reach Case 16.
            Case 11
            Case 16
                Me.SetCom1Freq(value)
            Case 17
                Me.SetCom2Freq(value)
            Case 18
                Me.SetNav1Freq(value)
            Case 19
                Me.SetNav2Freq(value)
        End Select

    End Sub
    ''' <summary>
    ''' The four radio setters differ only in the offset held in dwOffset; the parsing and the write
    ''' are the same in each.
    ''' </summary>
    Private Sub SetCom1Freq(ByVal value As String)
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H34E
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        Dim param As Int16

        ' When value is Nothing, no parsing happens, param keeps its default of 0, and 0 is still
        ' written.
        If Not value Is Nothing Then
            ' This drops the first character whatever it is, so the caller must put one leading
            ' character before the digits. An empty string throws ArgumentOutOfRangeException
            ' here, before any write happens.
            value = value.Substring(1)
            ' Removing the dot joins the digit groups; for example, "118.50" becomes "18.50" after
            ' the Substring and "1850" here.
            value = Replace(value, ".", "")
            ' The remaining digits are read as hexadecimal, so each decimal digit lands in its own
            ' 4-bit nibble: "1850" gives &H1850, which is 6224. More than four hex digits throw
            ' OverflowException and a non-hex character throws FormatException. Neither is caught
            ' in this class.
            param = Convert.ToInt16(value, 16)
        End If

        ' token is passed in but not read after the call. dwResult is the variable later handed to
        ' HandleError.
        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        ' AndAlso skips FSUIPC_Process when the write returned False. On a rejected write,
        ' HandleError therefore sees dwResult as it stands after the write call.
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        ' SendEvent gets nothing back, so this HandleError call is the only trace of a failure.
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    ''' <summary>
    ''' Same steps as SetCom1Freq; only the offset in dwOffset differs.
    ''' </summary>
    Private Sub SetCom2Freq(ByVal value As String)
        Dim Result As Boolean = False
        ' Reached only by id 17.
        Dim dwOffset As Integer = &H3118
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        Dim param As Int16

        If Not value Is Nothing Then
            value = value.Substring(1)
            value = Replace(value, ".", "")
            ' A remainder of five digits, as "1118.25" leaves "11825", overflows Int16 and throws
            ' before the write.
            param = Convert.ToInt16(value, 16)
        End If

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    ''' <summary>
    ''' Same steps as SetCom1Freq; only the offset in dwOffset differs.
    ''' </summary>
    Private Sub SetNav1Freq(ByVal value As String)
        Dim Result As Boolean = False
        ' Reached only by id 18.
        Dim dwOffset As Integer = &H350
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        Dim param As Int16

        If Not value Is Nothing Then
            value = value.Substring(1)
            value = Replace(value, ".", "")
            param = Convert.ToInt16(value, 16)
        End If

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    ''' <summary>
    ''' Same steps as SetCom1Freq; only the offset in dwOffset differs.
    ''' </summary>
    Private Sub SetNav2Freq(ByVal value As String)
        Dim Result As Boolean = False
        ' Reached only by id 19.
        Dim dwOffset As Integer = &H352
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        Dim param As Int16

        If Not value Is Nothing Then
            value = value.Substring(1)
            value = Replace(value, ".", "")
            param = Convert.ToInt16(value, 16)
        End If

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub

    ''' <summary>
    ''' Every toggle passes &amp;H3110 as the offset and differs only in the value. param is a 32-bit
    ''' Integer here, unlike the Int16 in the radio setters.
    ''' </summary>
    Private Sub ToggleMainExit()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 10. This constant is the whole message, and no caller input reaches it.
        Dim param As Integer = &H10355

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        ' A failure is reported but not retried, so after a lost write or process step the toggle
        ' simply does not happen.
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub ToggleEngine1()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 0. The values for ids 0 to 3 run from &H10309 to &H1030C, rising by one in
        ' step with engines 1 to 4.
        Dim param As Integer = &H10309

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub ToggleEngine2()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 1; this value is &H10309 plus 1.
        Dim param As Integer = &H1030A

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub ToggleEngine3()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 2; this value is &H10309 plus 2.
        Dim param As Integer = &H1030B

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub ToggleEngine4()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 3; this value is &H10309 plus 3.
        Dim param As Integer = &H1030C

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub ToggleElectrical()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 6. Ids 4 to 9 use &H10301 to &H10306, one value each, and no two ids share
        ' a value.
        Dim param As Integer = &H10302

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub ToggleHydraulic()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 8.
        Dim param As Integer = &H10305

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub ToggleBrake()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 9.
        Dim param As Integer = &H10306

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub ToggleStaticPort()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 4.
        Dim param As Integer = &H10304

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub TogglePitot()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 5.
        Dim param As Integer = &H10303

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub
    Private Sub ToggleVacuum()
        Dim Result As Boolean = False
        Dim dwOffset As Integer = &H3110
        Dim token As Integer = &H0
        Dim dwResult As Integer = &H0
        ' Reached by id 7. It takes the lowest value of the six, &H10301.
        Dim param As Integer = &H10301

        Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwOffset, param, token, dwResult)
        Result = Result AndAlso FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
        If Not Result Then FSUIPC_Err_Handler.HandleError(dwResult, "FSUIPC_Send_Event:  SendEvent")

    End Sub

End Class

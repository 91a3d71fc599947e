''' <summary>
''' Logs a failed FSUIPC call to the part's log and tells the caller whether the link survives it.
''' </summary>
Friend Module FSUIPC_Err_Handler
    ''' <summary>
    ''' False when the code means the simulator can no longer be reached (link not open, simulator gone, message
    ''' not delivered); True for a failure of the one request.
    ''' </summary>
    Friend Function HandleError(ByVal code As Integer, ByVal message As String) As Boolean
        PeldaTo.DraroFen_Logging.LogMessage(FSUIPC_Data.mLoggingPath, "FSUIPC error " & code & ": " & message, _
                                            "ASAFSUIPC_Log.txt", False, True)
        Select Case code
            Case FSUIPC_Constants.FSUIPC_ERR_NOFS, FSUIPC_Constants.FSUIPC_ERR_NOTOPEN, FSUIPC_Constants.FSUIPC_ERR_SENDMSG
                Return False
        End Select
        Return True
    End Function
End Module

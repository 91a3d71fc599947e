Imports System.IO

Public Class DraroFen_Error_Logging
    Private Shared errMessage As String 'error message to be logged
    Private Shared errTitle As String   'Error Title


    'Subroutine for loggin errors
    'Params:
    ' path - Path to log directory
    ' message - ErrMessage
    ' title - ErrTitle 
    Public Shared Sub LogError(ByVal path As String, ByVal message As String, ByVal title As String)
        errTitle = title
        errMessage = message

        WriteToLog(path)
    End Sub

    'Writes error message to error_log.txt
    'Param:
    ' path - Path to log directory
    Private Shared Sub WriteToLog(ByVal path As Object)
        ' Written to error_log.txt in the path directory, to the file only and not to the display
        ' queue; the title is not part of the logged text.
        DraroFen_Logging.LogMessage(path, errMessage, "error_log.txt", False)
    End Sub

End Class

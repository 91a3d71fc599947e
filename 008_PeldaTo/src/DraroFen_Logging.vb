' Appends timestamped messages to a log file in a given directory and can also queue them in
' memory for display. LogMessage opens the file for appending and passes the writer to Log. Log
' writes the line and sets LastUpdateTime when logfiletoggle is set, and adds an entry to the
' shared MsgQueue when displaytoggle is set. MessageQueue joins the queued entries, and
' ClearMessageQueue empties them.
Imports System.IO

Public Class DraroFen_Logging
    Public Shared MsgQueue() As String
    Public Shared LastUpdateTime As DateTime = Nothing
    Public Shared Sub LogMessage(ByVal path As String, ByVal message As String, ByVal logname As String, Optional ByVal displaytoggle As Boolean = False, Optional ByVal logfiletoggle As Boolean = True)
        Dim Processed As Boolean = False
        ' Counts failed attempts. After 100 failures with 10 ms pauses between them, about one
        ' second in all, the message is dropped and no error reaches the caller.
        Dim Retry As Integer = 0

        'Retry times incase we can not write a file at the moment - needed for use with 3rd party COM function like Maps
        Do While Not Processed And Retry < 100
            Try
                Using w As StreamWriter = File.AppendText(path & "\" & logname)
                    Log(message, w, displaytoggle, logfiletoggle)

                    ' Close the stream:
                    w.Close()
                End Using
                Processed = True
            Catch ex As Exception
                Processed = False
                Retry += 1
                Threading.Thread.Sleep(10)
            End Try
        Loop
    End Sub
    Public Shared Sub Log(ByVal logMessage As String, ByVal w As TextWriter, ByVal displaytoggle As Boolean, ByVal logfiletoggle As Boolean)
        Dim msg As String
        'Zero fill milliseconds - flush after each move
        If (logfiletoggle = True) Then
            ' Milliseconds are padded to four digits, so 7 ms gives a suffix of ":0007".
            msg = System.DateTime.Now.ToLongTimeString() + ":" + Now.Millisecond.ToString("0000")

            w.WriteLine(msg + " - " + logMessage)

            w.Flush()

            LastUpdateTime = Now()
        End If

        If (displaytoggle = True) Then
            If MsgQueue Is Nothing Then
                ReDim MsgQueue(0)
            Else
                ' The queue grows by one entry per displayed message until ClearMessageQueue is
                ' called.
                ReDim Preserve MsgQueue(UBound(MsgQueue) + 1)
            End If

            msg = DateAndTime.Now.ToShortTimeString()

            MsgQueue(UBound(MsgQueue)) = msg + " - " + logMessage
        End If
    End Sub

    Public Shared Sub ClearMessageQueue()
        MsgQueue = Nothing
    End Sub

    Public Shared Property LastUpdate() As DateTime
        Get
            Return LastUpdateTime
        End Get
        Set(ByVal value As DateTime)
            LastUpdateTime = value
        End Set
    End Property

    Public Shared ReadOnly Property MessageQueue() As String
        Get
            Dim retval As String = Nothing
            Dim i As Integer

            ' With no queued entries the property returns Nothing, not an empty string.
            If MsgQueue IsNot Nothing Then
                For i = 0 To UBound(MsgQueue)
                    retval += MsgQueue(i)
                    retval += vbCrLf
                Next
            End If

            Return retval
        End Get
    End Property

End Class

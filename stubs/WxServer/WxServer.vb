' Stands in for the vendor's weather server and its pilot-report service, which are not to be had: an HTTP
' server on 127.0.0.1 that serves the global weather file (the current one, or the one for a past date and
' hour) gzip-compressed from the text files in its data folder, and takes pilot reports posted to
' .../post_pirep.php (or .../pirep), storing each so that it comes back in the next current download.
'   GET /global                               -> current.txt (+ the stored reports), gzip
'   GET /global?date=yyyy-MM-dd&hour=HH       -> yyyy-MM-dd_HHZ.txt, gzip; 404 when not held
'   GET .../post_pirep.php?latitude=..&longitude=..&locationtext=..&aircrafttype=..&pirepstring=..
'                                             -> "0 OK" when stored, "1 ..." when the report is empty
'   GET /<name>.dat, /<name>.bin              -> that station data file from the data folder (the options
'                                                screen's "update from server"); 404 when not held
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text

Public Class WxServer
    Private ReadOnly mListener As New HttpListener
    Private mThread As Threading.Thread
    Private ReadOnly mFolder As String

    Public ReadOnly Property Url As String

    Public Sub New(ByVal port As Integer, ByVal dataFolder As String)
        mFolder = dataFolder
        Url = "http://127.0.0.1:" & port & "/"
        mListener.Prefixes.Add(Url)
    End Sub

    Public Sub Start()
        mListener.Start()
        mThread = New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        mThread.Start()
    End Sub

    Public Sub [Stop]()
        mListener.Close()
    End Sub

    Private Sub Serve()
        Do While mListener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = mListener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Try
                Answer(ctx)
            Catch ex As Exception
                Console.WriteLine("Request failed: " & ex.Message)
            Finally
                ctx.Response.Close()
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim path As String = ctx.Request.Url.AbsolutePath.ToLowerInvariant()
        Dim q As Specialized.NameValueCollection = ctx.Request.QueryString
        Console.WriteLine(DateTime.UtcNow.ToString("HH:mm:ss") & " " & ctx.Request.HttpMethod & " " & ctx.Request.Url.PathAndQuery)
        If path.TrimEnd("/"c).EndsWith("/global") Then
            Dim file As String
            Dim withReports As Boolean = False
            If q("date") Is Nothing Then
                file = IO.Path.Combine(mFolder, "current.txt")
                withReports = True
            Else
                Dim d As DateTime
                Dim hour As Integer
                If Not DateTime.TryParseExact(q("date"), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse
                        Not Integer.TryParse(q("hour"), hour) OrElse hour < 0 OrElse hour > 23 Then
                    Reply(ctx, 400, Encoding.UTF8.GetBytes("bad date or hour"))
                    Return
                End If
                file = IO.Path.Combine(mFolder, d.ToString("yyyy-MM-dd") & "_" & hour.ToString("00") & "Z.txt")
            End If
            If Not IO.File.Exists(file) Then
                Reply(ctx, 404, Encoding.UTF8.GetBytes("not found"))
                Return
            End If
            Dim text As String = IO.File.ReadAllText(file)
            Dim reports As String = IO.Path.Combine(mFolder, "pireps.txt")
            If withReports AndAlso IO.File.Exists(reports) Then
                If Not text.EndsWith(vbLf) Then text &= vbLf
                SyncLock Me
                    text &= IO.File.ReadAllText(reports)
                End SyncLock
            End If
            Using ms As New MemoryStream
                Using gz As New Compression.GZipStream(ms, Compression.CompressionMode.Compress, True)
                    Dim b() As Byte = Encoding.UTF8.GetBytes(text)
                    gz.Write(b, 0, b.Length)
                End Using
                ctx.Response.ContentType = "application/octet-stream"
                Reply(ctx, 200, ms.ToArray())
            End Using
        ElseIf path.EndsWith("post_pirep.php") OrElse path.TrimEnd("/"c).EndsWith("/pirep") Then
            Dim report As String = Clean(q("pirepstring"))
            If report = "" Then
                Reply(ctx, 200, Encoding.UTF8.GetBytes("1 No report text"))
                Return
            End If
            Dim line As String = String.Join("|", {"PIREP",
                Val(Clean(q("latitude"))).ToString("0.000", CultureInfo.InvariantCulture),
                Val(Clean(q("longitude"))).ToString("0.000", CultureInfo.InvariantCulture),
                Clean(q("locationtext")), Clean(q("aircrafttype")),
                DateTime.UtcNow.ToString("yyyy-MM-dd\THH:mm\Z", CultureInfo.InvariantCulture), report})
            SyncLock Me
                IO.File.AppendAllText(IO.Path.Combine(mFolder, "pireps.txt"), line & vbLf)
            End SyncLock
            Reply(ctx, 200, Encoding.UTF8.GetBytes("0 OK"))
        ElseIf (path.EndsWith(".dat") OrElse path.EndsWith(".bin")) AndAlso IO.File.Exists(IO.Path.Combine(mFolder, IO.Path.GetFileName(ctx.Request.Url.AbsolutePath))) Then
            ctx.Response.ContentType = "application/octet-stream"
            Reply(ctx, 200, IO.File.ReadAllBytes(IO.Path.Combine(mFolder, IO.Path.GetFileName(ctx.Request.Url.AbsolutePath))))
        Else
            Reply(ctx, 404, Encoding.UTF8.GetBytes("not found"))
        End If
    End Sub

    ''' <summary>A query value without the characters that would break a record line.</summary>
    Private Shared Function Clean(ByVal s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace("|", " ").Replace(vbCr, " ").Replace(vbLf, " ").Trim()
    End Function

    Private Shared Sub Reply(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal body() As Byte)
        ctx.Response.StatusCode = status
        ctx.Response.ContentLength64 = body.Length
        ctx.Response.OutputStream.Write(body, 0, body.Length)
    End Sub
End Class

Public Module Program
    ''' <summary>Starts the server with the settings file beside the program (or the one given) and runs until killed.</summary>
    Public Sub Main(ByVal args() As String)
        Dim ini As String = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WxServer.ini"))
        Dim port As Integer = 8411
        Dim folder As String = "Data"
        For Each line As String In IO.File.ReadAllLines(ini)
            Dim eq As Integer = line.IndexOf("="c)
            If line.StartsWith("#") OrElse eq < 0 Then Continue For
            Dim key As String = line.Substring(0, eq).Trim()
            Dim value As String = line.Substring(eq + 1).Trim()
            If key = "Port" Then port = CInt(value)
            If key = "DataFolder" Then folder = value
        Next
        folder = IO.Path.Combine(IO.Path.GetDirectoryName(IO.Path.GetFullPath(ini)), folder)
        Dim server As New WxServer(port, folder)
        server.Start()
        Console.WriteLine("Weather server on " & server.Url & " serving " & folder)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

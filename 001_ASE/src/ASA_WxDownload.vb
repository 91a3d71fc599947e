Option Strict Off
Option Explicit On

''' <summary>
''' Fetches the global weather file from the weather server (the current one, or the one for a
''' past date and hour), stores its stations, SIGMETs/AIRMETs and pilot reports, and writes and
''' reads the .wx weather files. The server address is the option WeatherServerURL.
''' The global file is gzip-compressed text, one record a line, fields split by "|":
'''   STN|ICAO|METAR|TAF|winds aloft
'''   SIGMET|name|issued|valid until|boundary;boundary;...|text   (AIRMET the same)
'''   PIREP|latitude|longitude|location|aircraft type|time|report
''' Times are UTC, yyyy-MM-ddTHH:mmZ; numbers use "." as decimal point; lines starting "#" are notes.
''' </summary>
Public Class ASA_WxDownload

    ''' <summary>Set to stop a download (and the storing of its stations) that is under way.</summary>
    Public Shared CancelDownload As Boolean = False
    ''' <summary>When the last automatic download was tried; Nothing makes the next one due at once.</summary>
    Public Shared lastcomptime As Date = Nothing
    ''' <summary>The last global file stored (uncompressed); Save writes it to a .wx file.</summary>
    Public Shared CurrentWx() As Byte = Nothing

    Private Const TimeFormat As String = "yyyy-MM-dd\THH:mm\Z"
    Private Shared ReadOnly DownloadLock As New Object

    Public Shared Function ServerURL() As String
        Dim url As String = Nothing
        If ASA_Data.ASAOptions IsNot Nothing AndAlso ASA_Data.ASAOptions("WeatherServerURL") IsNot Nothing Then url = ASA_Data.ASAOptions("WeatherServerURL").ToString
        If url Is Nothing OrElse url = "" Then Return Nothing
        If Not url.EndsWith("/") Then url &= "/"
        Return url
    End Function

    ''' <summary>
    ''' Downloads the global file and stores it. With no date it fetches the current weather,
    ''' otherwise the weather of that date at theHour (UTC). Returns False, logging why, when the
    ''' server can't be reached, has no file for the date, or the download was cancelled. One
    ''' download runs at a time: a new one waits for the one under way (which CancelDownload ends)
    ''' and then clears CancelDownload for itself.
    ''' </summary>
    Public Shared Function Download_Global_Wx(Optional ByVal theDate As Date = Nothing, Optional ByVal theHour As String = Nothing) As Boolean
        SyncLock DownloadLock
            CancelDownload = False
            Return DownloadLocked(theDate, theHour)
        End SyncLock
    End Function

    Private Shared Function DownloadLocked(ByVal theDate As Date, ByVal theHour As String) As Boolean
        Dim url As String = ServerURL()
        If url Is Nothing Then
            LogMessage(ASA_Data.ASAAppData, "Weather download failed: no WeatherServerURL option set", "ASE_Log.txt", True, True)
            Return False
        End If
        url &= "global"
        If theDate <> Nothing Then url &= "?date=" & theDate.ToString("yyyy-MM-dd") & "&hour=" & CInt(Val(theHour)).ToString("00")

        SetProgress(10)
        LogMessage(ASA_Data.ASAAppData, "Downloading weather: " & url, "ASE_Log.txt", True, True)
        Try
            Dim data() As Byte = DLFileBytes(url)
            If data Is Nothing Then
                LogMessage(ASA_Data.ASAAppData, "Weather download cancelled", "ASE_Log.txt", True, True)
                Return False
            End If
            SetProgress(50)
            Dim text() As Byte = Decompress(data)
            Parse_and_Store_ByteArr(text)
            If CancelDownload Then
                LogMessage(ASA_Data.ASAAppData, "Weather download cancelled", "ASE_Log.txt", True, True)
                Return False
            End If
            LogMessage(ASA_Data.ASAAppData, "Weather download complete", "ASE_Log.txt", True, True)
            Return True
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "Weather download failed: " & ex.Message, "ASE_Log.txt", True, True)
            Return False
        Finally
            SetProgress(0)
        End Try
    End Function

    ''' <summary>The text a URL returns, or Nothing when the request fails.</summary>
    Public Shared Function DLFileText(ByVal url As String) As String
        Try
            Dim data() As Byte = DLFileBytes(url)
            If data Is Nothing Then Return Nothing
            Return System.Text.Encoding.UTF8.GetString(data)
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "Download of " & url & " failed: " & ex.Message, "ASE_Log.txt", False, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>The bytes a URL returns; Nothing when CancelDownload is set during the read.</summary>
    Private Shared Function DLFileBytes(ByVal url As String) As Byte()
        Dim req As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
        req.Timeout = 30000
        req.ReadWriteTimeout = 30000
        Using resp As System.Net.WebResponse = req.GetResponse()
            Using s As System.IO.Stream = resp.GetResponseStream(), ms As New System.IO.MemoryStream
                Dim buf(65535) As Byte
                Dim n As Integer = s.Read(buf, 0, buf.Length)
                Do While n > 0
                    If CancelDownload Then Return Nothing
                    ms.Write(buf, 0, n)
                    n = s.Read(buf, 0, buf.Length)
                Loop
                Return ms.ToArray()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Stores a global file (uncompressed text): each station through ASA_Synthesis.SynthPoint,
    ''' the SIGMETs/AIRMETs and pilot reports into ASA_Air_and_Sigmets, whose positions are then
    ''' decoded. Stops between stations when CancelDownload is set.
    ''' </summary>
    Public Shared Sub Parse_and_Store_ByteArr(ByVal wxArray() As Byte)
        If wxArray Is Nothing Then Exit Sub
        Dim mets As New List(Of ASA_Air_and_Sigmets.MetsStruct)
        Dim pireps As New List(Of ASA_Air_and_Sigmets.PirepStruct)
        Dim lines() As String = System.Text.Encoding.UTF8.GetString(wxArray).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim stations As Integer = 0
        For Each line As String In lines
            If CancelDownload Then Exit Sub
            If line.StartsWith("#") Then Continue For
            Dim f() As String = line.Split("|"c)
            Try
                Select Case f(0)
                    Case "STN"
                        Dim wx As New Weather.WeatherType
                        wx.ICAOID = f(1)
                        wx.SourceStrings.METAR = NullIfEmpty(f(2))
                        If f.Length > 3 Then wx.SourceStrings.TAF = NullIfEmpty(f(3))
                        If f.Length > 4 Then wx.SourceStrings.Aloft = NullIfEmpty(f(4))
                        wx.LastSourceUpdate = Now
                        ASA_Synthesis.SynthPoint(wx)
                        stations += 1
                    Case "SIGMET", "AIRMET"
                        Dim met As New ASA_Air_and_Sigmets.MetsStruct
                        met.IsAirmet = (f(0) = "AIRMET")
                        met.MetName = f(1)
                        met.IssuedTime = ParseTime(f(2))
                        met.ValidUntilTime = ParseTime(f(3))
                        Dim refs() As String = f(4).Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                        ReDim met.Boundaries(refs.Length - 1)
                        For b As Integer = 0 To refs.Length - 1
                            met.Boundaries(b).RefString = refs(b).Trim()
                        Next
                        If refs.Length = 0 Then met.Boundaries = Nothing
                        met.MetText = f(5)
                        mets.Add(met)
                    Case "PIREP"
                        Dim pr As New ASA_Air_and_Sigmets.PirepStruct
                        pr.Latitude = CSng(Val(f(1)))
                        pr.Longitude = CSng(Val(f(2)))
                        pr.LocationText = f(3)
                        pr.AicraftType = f(4)
                        pr.UpdateDate = ParseTime(f(5))
                        pr.PirepString = f(6)
                        pireps.Add(pr)
                End Select
            Catch ex As IndexOutOfRangeException
                LogMessage(ASA_Data.ASAAppData, "Weather file line skipped: " & line, "ASE_Log.txt", False, True)
            End Try
        Next
        CurrentWx = wxArray
        ASA_Air_and_Sigmets.MetsList = If(mets.Count > 0, mets.ToArray(), Nothing)
        ASA_Air_and_Sigmets.PirepsList = If(pireps.Count > 0, pireps.ToArray(), Nothing)
        ASA_Air_and_Sigmets.Decode_Positions()
        ASA_Air_and_Sigmets.sigmetLastupdatetime = Now
        LogMessage(ASA_Data.ASAAppData, "Weather stored: " & stations & " stations, " & mets.Count & " SIGMETs/AIRMETs, " & pireps.Count & " PIREPs", "ASE_Log.txt", True, True)
    End Sub

    ''' <summary>Writes the last stored global file, gzip-compressed, to wxfile.</summary>
    Public Shared Sub SaveFileBinaryCompressed_ByteArr_CurrentWx(ByVal wxfile As String)
        If CurrentWx Is Nothing Then Exit Sub
        Dim folder As String = System.IO.Path.GetDirectoryName(wxfile)
        If folder <> "" AndAlso Not System.IO.Directory.Exists(folder) Then System.IO.Directory.CreateDirectory(folder)
        Using fs As System.IO.FileStream = System.IO.File.Create(wxfile), gz As New System.IO.Compression.GZipStream(fs, System.IO.Compression.CompressionMode.Compress)
            gz.Write(CurrentWx, 0, CurrentWx.Length)
        End Using
    End Sub

    ''' <summary>The uncompressed contents of a .wx file, or Nothing when it can't be read.</summary>
    Public Shared Function LoadFileBinaryCompressed_Bytearr(ByVal wxfile As String) As Byte()
        Try
            Return Decompress(System.IO.File.ReadAllBytes(wxfile))
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "Weather file not read: " & wxfile & ": " & ex.Message, "ASE_Log.txt", False, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The automatic download thread (ASA_Engine.Start_DownloadThread): while AutomaticDownloads
    ''' is on, downloads every AutomaticDownloadInterval minutes, and at once on ForceDownload.
    ''' When the active time lies an hour or more back, the file for that date and hour is fetched.
    ''' </summary>
    Public Shared Sub DownloadThreadCode()
        Do Until ASA_Data.ASA_ShuttingDown
            Try
                If ASA_Data.ASAOptions IsNot Nothing AndAlso CBool(ASA_Data.ASAOptions("AutomaticDownloads")) Then
                    Dim interval As Integer = CInt(Val(ASA_Data.ASAOptions("AutomaticDownloadInterval")))
                    If ASA_Data.ForceDownload Or lastcomptime = Nothing OrElse DateDiff(DateInterval.Minute, lastcomptime, Now) >= interval Then
                        ASA_Data.ForceDownload = False
                        lastcomptime = Now
                        If ASA_Data.ActiveDateTime_Modifier <= -60 Then
                            Dim active As Date = DateAdd(DateInterval.Minute, ASA_Data.ActiveDateTime_Modifier, Now.ToUniversalTime)
                            Download_Global_Wx(active.Date, active.Hour.ToString("0"))
                        Else
                            Download_Global_Wx()
                        End If
                    End If
                End If
            Catch ex As Exception
                LogMessage(ASA_Data.ASAAppData, "Download thread: " & ex.Message, "ASE_Log.txt", False, True)
            End Try
            System.Threading.Thread.Sleep(1000)
        Loop
    End Sub

    Private Shared Sub SetProgress(ByVal value As Integer)
        If ASA_Data.mMainUI IsNot Nothing Then ASA_Data.mMainUI.progDownload = value
    End Sub

    Private Shared Function Decompress(ByVal data() As Byte) As Byte()
        Using gz As New System.IO.Compression.GZipStream(New System.IO.MemoryStream(data), System.IO.Compression.CompressionMode.Decompress), ms As New System.IO.MemoryStream
            gz.CopyTo(ms)
            Return ms.ToArray()
        End Using
    End Function

    Private Shared Function ParseTime(ByVal s As String) As Date
        Dim d As Date
        If Date.TryParseExact(s.Trim(), TimeFormat, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.AssumeUniversal Or System.Globalization.DateTimeStyles.AdjustToUniversal, d) Then Return d
        Return Nothing
    End Function

    Private Shared Function NullIfEmpty(ByVal s As String) As String
        If s Is Nothing OrElse s.Trim() = "" Then Return Nothing
        Return s.Trim()
    End Function
End Class

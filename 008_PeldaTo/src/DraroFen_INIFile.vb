Imports System.IO
Public Class DraroFen_INIFile

    ''' <summary>
    ''' Function for writing data to an INI/TXT style files
    ''' </summary>
    ''' <param name="filename">INI file path</param>
    ''' <param name="value">Array where each element is a new line.</param>
    ''' <remarks>See AppendINI - if the purpose of this method is to add something please consider calling "AppendINI"</remarks>
    Public Shared Sub WriteIni(ByVal filename As String, ByVal value() As String)
        ' The old file is deleted and fully replaced; Nothing for value leaves an empty file.
        ' Errors are not caught here.
        If File.Exists(filename) Then
            Kill(filename)
        End If

        Dim sw As New StreamWriter(filename)

        If value IsNot Nothing Then
            For i As Integer = 0 To value.Length - 1
                sw.WriteLine(value(i))
            Next
        End If

        sw.Flush()
        sw.Close()
    End Sub

    ''' <summary>
    ''' Function for writing data to an INI/TXT style file. Will append values to an existing file if value does not exist or "overwrite" to a new file.
    ''' </summary>
    ''' <param name="filename">INI file path</param>
    ''' <param name="value">Value that you are attempting to writ to the file</param>
    ''' <remarks></remarks>
    Public Shared Sub AppendIni(ByVal filename As String, ByVal value() As String)
        ' Existing lines are kept in order and the new lines written after them. No check is made
        ' for keys already present, so repeats are written twice. Any exception is passed on to
        ' the caller.
        Try
            If File.Exists(filename) Then
                'Move what is there to the array
                Dim sr As StreamReader = New StreamReader(filename)
                Dim j As Integer = 0
                Dim aValue() As String = Nothing

                While (sr.EndOfStream = False)
                    If j = 0 Then
                        ReDim aValue(j)
                    Else
                        ReDim Preserve aValue(j)
                    End If

                    aValue(j) = sr.ReadLine()

                    j = j + 1
                End While

                sr.Close()

                ' The file is deleted before it is rewritten, so an error after this point leaves
                ' it missing or partial.
                Kill(filename)

                Dim sw As StreamWriter = New StreamWriter(filename)

                If aValue IsNot Nothing Then
                    For j = 0 To aValue.Length - 1
                        sw.WriteLine(aValue(j))
                    Next
                End If

                If value IsNot Nothing Then
                    For j = 0 To value.Length - 1

                        sw.WriteLine(value(j))
                    Next
                End If

                sw.Flush()
                sw.Close()
            Else
                ' With no existing file this is the same as WriteIni.
                WriteIni(filename, value)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Function for reading data from an INI/TXT style file.
    ''' </summary>
    ''' <param name="filename">Filename will be a complete path</param>
    ''' <param name="section">Section will be in [] such as: [Config]</param>
    ''' <param name="key">Keys will be name=value pairs such as Name=value</param>
    ''' <param name="writeToLog">Should the call write a log to the log file?</param>
    ''' <param name="LogPath">Path to log directory</param>
    ''' <param name="logname">Log file name</param>
    ''' <returns>String value that is read or null if not found</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadIni(ByVal filename As String, ByVal section As String, ByVal key As String, Optional ByVal writeToLog As Boolean = False, Optional ByVal LogPath As String = Nothing, Optional ByVal logname As String = Nothing) As String
        Dim KeyVal As String = Nothing
        Dim keyName As String = Nothing
        Dim value As String = ""
        Dim iniReturnType As String = Nothing

        If File.Exists(filename) Then
            Dim str2 As StreamReader = New StreamReader(filename)
            Try
                ' At end of file ReadLine gives Nothing and value.Trim() throws. The Catch below
                ' closes the reader and the call returns Nothing, so a missing section or key ends
                ' this way.
                While value IsNot Nothing
                    value = str2.ReadLine()
                    iniReturnType = GetIniValueType(value.Trim())

                    ' With writeToLog set, each line read up to the match is logged.
                    If writeToLog = True AndAlso (LogPath IsNot Nothing And logname IsNot Nothing) Then
                        DraroFen_Logging.LogMessage(LogPath, "Ini value: " & value, logname)
                    End If

                    If iniReturnType = "section" Then
                        ' Section names are compared trimmed and case-insensitive.
                        If GetSectionName(value.Trim()).ToLower() = section.Trim.ToLower() Then
                            'Found our section
                            'Look for our key
                            While value IsNot Nothing
                                ' The search stops at the next section header.
                                value = str2.ReadLine()

                                If (value IsNot Nothing) Then
                                    iniReturnType = GetIniValueType(value.Trim())
                                    If iniReturnType = "section" Then
                                        Exit While
                                    End If
                                    If iniReturnType = "key" Then
                                        keyName = GetKeyName(value.Trim())
                                        ' Key names are compared trimmed and case-insensitive; the
                                        ' first match wins.
                                        If keyName.ToLower().Trim() = key.ToLower().Trim Then
                                            KeyVal = GetKeyValue(value.Trim())
                                            str2.Close()
                                            Return KeyVal
                                        End If
                                    End If
                                End If
                            End While

                        End If

                    End If

                End While

                If str2 IsNot Nothing Then
                    str2.Close()
                End If

            Catch ex As Exception
                'Read an unexpected value type, log and return nothing
                If str2 IsNot Nothing Then
                    str2.Close()
                End If

                KeyVal = Nothing
            End Try
        Else
            Return Nothing
        End If

        Return KeyVal
    End Function

    ''' <summary>
    ''' Reads an air file and returns if it is a split spar
    ''' </summary>
    ''' <param name="filename">Full path of the air file</param>
    ''' <returns>true if split spar, false if unified spar</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadAirFile(ByVal filename As String) As Boolean
        ' Opened outside the Try, so a missing or locked file throws to the caller.
        Dim Air As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read)
        Dim bt As Byte
        Dim bIsSplitSpar As Boolean = False
        Air.Seek(0, SeekOrigin.Begin)
        ' The encoding has no effect on ReadByte.
        Dim b As New BinaryReader(Air, System.Text.Encoding.UTF32)
        Try
            ' Looks for the bytes 5,1,0,0,4,0,0,0. The byte after them decides: 2 means split spar
            ' and any other value unified. Only the first full match counts, and no match gives
            ' False.
            While b.BaseStream.Position < (b.BaseStream.Length)
                Dim startPos As Long = b.BaseStream.Position
                bt = b.ReadByte()

                ' After a failed partial match the search resumes at the byte after its start.
                If bt = 5 Then  'Look for our array index
                    bt = b.ReadByte()
                    If bt = 1 Then 'Verify look for our array index
                        bt = b.ReadByte()
                        If bt = 0 Then
                            bt = b.ReadByte()
                            If bt = 0 Then
                                bt = b.ReadByte()
                                If bt = 4 Then
                                    bt = b.ReadByte()
                                    If bt = 0 Then
                                        bt = b.ReadByte()
                                        If bt = 0 Then
                                            bt = b.ReadByte()
                                            If bt = 0 Then
                                                bt = b.ReadByte()
                                                If bt = 2 Then
                                                    bIsSplitSpar = True
                                                    GoTo Done
                                                Else
                                                    bIsSplitSpar = False
                                                    GoTo Done
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If 'Version indicator
                b.BaseStream.Position = startPos + 1
            End While
        Catch ex As Exception
            ' Reaching end of file inside a partial match lands here and gives False.
            bIsSplitSpar = False
        End Try
Done:
        b.Close()
        Air.Close()
        Air.Dispose()

        Return bIsSplitSpar
    End Function

    ''' <summary>
    ''' Looks for a Key in the INI file and returns the section name
    ''' </summary>
    ''' <param name="filename">filename will be a complete path</param>
    ''' <param name="key">Section will be in [] such as: [Config]</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SearchIniForSectionName(ByVal filename As String, ByVal key As String) As String

        Dim sectionName As String

        Dim str2 As StreamReader = Nothing
        Dim value As String = ""
        Dim iniReturnType As String

        If File.Exists(filename) Then
            str2 = New StreamReader(filename)

            While value IsNot Nothing
                value = str2.ReadLine()
                ' Lines are not trimmed here, unlike ReadIni, so an indented header is not seen as
                ' a section. At end of file, Left and Right of Nothing give "", so the loop ends
                ' normally.
                iniReturnType = GetIniValueType(value)

                If iniReturnType = "section" Then
                    sectionName = GetSectionName(value)

                    ' Case-sensitive exact match; the result is just the name passed in.
                    If sectionName = key Then
                        str2.Close()
                        Return sectionName
                    End If
                End If
            End While

        End If
        If str2 IsNot Nothing Then
            str2.Close()
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Determins the type of line when reading an ini file
    ''' </summary>
    ''' <param name="value">Line currently being read</param>
    ''' <returns>Data type:  Section, Comment, Key</returns>
    ''' <remarks></remarks>
    Private Shared Function GetIniValueType(ByVal value As String) As String
        Dim retVal As String = Nothing

        Try
            ' Both brackets are required for a section; blank lines and all other lines count as
            ' "key".
            If Left(value, 1) = "[" And Right(value, 1) = "]" Then
                retVal = "section"
            ElseIf Left(value, 1) = ";" Or Left(value, 1) = "#" Or Left(value, 2) = "//" Then
                retVal = "comment"
            Else
                retVal = "key"
            End If
        Catch ex As Exception

        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Reads the key name from an ini file.
    ''' </summary>
    ''' <param name="value">Line currently being read in the INI file.</param>
    ''' <returns>KEY name or "Not Key"</returns>
    ''' <remarks></remarks>
    Private Shared Function GetKeyName(ByVal value As String) As String
        Dim equalPos, x As Integer
        x = InStr(value, "=", CompareMethod.Text)
        If x > 0 Then
            equalPos = x
            ' Text before the first "=", untrimmed, e.g. "Path =x" gives "Path ".
            Return Mid(value, 1, equalPos - 1)
        End If

        Return "Not Key"
    End Function

    ''' <summary>
    ''' Reads the key value from an ini file.
    ''' </summary>
    ''' <param name="value">Line currently being read in the INI file.</param>
    ''' <returns></returns>
    ''' <remarks>WIll trim out comments if present.  Will also trim // & ; from value</remarks>
    Private Shared Function GetKeyValue(ByVal value As String) As String
        Dim equalPos, x As Integer
        x = InStr(value, "=", CompareMethod.Text)
        If x > 0 Then
            equalPos = x
            ' Example: "Path= C:\FS ;note" gives "C:\FS". The value is trimmed again after
            ' comments are cut.
            Dim val As String = Mid$(value, equalPos + 1).Trim()
            Return TrimComments(val).Trim()
        End If
        Return "Not Key"
    End Function


    ''' <summary>
    ''' Reads the section name from an ini file.
    ''' </summary>
    ''' <param name="value">Line currently being read in the INI file.</param>
    ''' <returns>Section Name - strip out [ ]</returns>
    ''' <remarks></remarks>
    Private Shared Function GetSectionName(ByVal value As String) As String
        Dim charsToTrim() As Char = {"["c, "]"c, " "c}
        ' Any run of brackets and spaces is stripped from both ends, e.g. "[ Config ]" gives
        ' "Config".
        Dim trimmedVal As String = value.TrimStart(charsToTrim)

        trimmedVal = trimmedVal.TrimEnd(charsToTrim)

        Return trimmedVal
    End Function

    ''' <summary>
    ''' Strips out comments from config values.
    ''' </summary>
    ''' <param name="keyVal">Key value</param>
    ''' <returns>Formatted Key value</returns>
    ''' <remarks></remarks>
    Private Shared Function TrimComments(ByVal keyVal As String) As String
        Dim rVal As String
        Dim pos As Integer
        pos = InStr(keyVal, "//", CompareMethod.Text)
        If pos > 0 Then
            rVal = Mid$(keyVal, 1, pos - 1)
        Else
            rVal = keyVal
        End If

        pos = InStr(rVal, ";", CompareMethod.Text)
        If pos > 0 Then
            rVal = Mid$(rVal, 1, pos - 1)
        End If

        Return rVal

    End Function

End Class

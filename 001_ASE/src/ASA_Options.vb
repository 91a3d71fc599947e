Option Explicit On
Option Strict Off
Imports PeldaTo
Public Class ASA_Options
    ''' <summary>
    ''' One option entry; Value holds a Boolean for "True"/"False" text read from file, otherwise
    ''' whatever object was passed to SetOption.
    ''' </summary>
    Public Structure OptionItemsStruct
        Dim Name As String
        Dim Value As Object
    End Structure
    ''' <summary>
    ''' Folder only; the options file name is added at load and save time.
    ''' </summary>
    Private pOptionsFilePath As String = Nothing
    ''' <summary>
    ''' Full file path, opened directly by SaveConfigFile.
    ''' </summary>
    Private pConfigFilePath As String = Nothing
    ''' <summary>
    ''' Stays Nothing until the first option is added; names are unique ignoring case.
    ''' </summary>
    Private pOptions() As OptionItemsStruct = Nothing
    ''' <summary>
    ''' Loading happens here, so a missing path or file just leaves the option list empty.
    ''' </summary>
    Sub New(ByVal inpath As String, ByVal cfgPath As String)
        pOptionsFilePath = inpath
        pConfigFilePath = cfgPath
        LoadOptions()
    End Sub
    Public Sub LoadOptions()

        ' The Dir test below checks pOptionsFilePath itself and leaves silently when Dir finds
        ' nothing.
        If Not pOptionsFilePath Is Nothing And currOptionsFile IsNot Nothing Then
            If Dir(pOptionsFilePath, FileAttribute.Normal) = "" Then
                Exit Sub
            End If
            Try
                Dim i As Integer = FreeFile()
                FileOpen(i, pOptionsFilePath & "\" & currOptionsFile & ".cfg", OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                Dim testLine As String = Nothing
                While EOF(i) = False
                    testLine = LineInput(i)
                    ' Skips blank or one-character lines, "//" comment lines and "[section]"
                    ' headers such as the one SaveOptions writes.
                    If testLine.Length > 1 And Not testLine.StartsWith("//") And Not testLine.StartsWith("[") Then
                        If InStr(testLine, "=") Then
                            Dim ln() As String = Nothing
                            Dim optName As String
                            Dim optVal As String
                            ln = Split(testLine, "=")
                            If Not ln Is Nothing Then
                                ' Only lines with exactly one "=" are kept: "Zoom = 5" gives name
                                ' "Zoom" and text "5", while "a=b=c" splits into three parts and
                                ' is ignored.
                                If UBound(ln) = 1 Then
                                    optName = Trim(ln(0))
                                    optVal = Trim(ln(1))
                                    If Not optName Is Nothing And Not optVal Is Nothing Then
                                        ' The match is exact and case-sensitive, so "True" becomes
                                        ' a Boolean but "true" stays the string "true".
                                        If optVal = "True" Then
                                            SetOption(optName, True)
                                        ElseIf optVal = "False" Then
                                            SetOption(optName, False)
                                        Else
                                            SetOption(optName, optVal) 'may need to parse if numeric, BUT should handle that in calling function
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End While
                FileClose(i)
            Catch ex As Exception
                LogMessage(ASAAppData, "Error loading options: " & ex.Message, "ASE_Log.txt", False, True)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the whole file with a header comment, an "[ASE Settings]" section and three
    ''' key=value lines taken from the surrounding program's values.
    ''' </summary>
    Public Sub SaveConfigFile()
        If Not pConfigFilePath Is Nothing Then
            Dim i As Integer = FreeFile()
            Try
                ' Output mode truncates any existing file; the Finally closes the handle even when
                ' a write fails.
                FileOpen(i, pConfigFilePath, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
                PrintLine(i, "//ASE Configuration File")
                PrintLine(i, "[ASE Settings]")
                PrintLine(i, "fsVersion=" & fsVersion)
                PrintLine(i, "ChooseFSVersionatStartup=" & chooseFSVersionatStartup.ToString)
                PrintLine(i, "CurrOptionsFile=" & currOptionsFile)
            Catch ex As Exception
                LogMessage(ASAAppData, "Error saving configuration: " & ex.Message, "ASE_Log.txt", False, True)
            Finally
                FileClose(i)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Writes nothing when the option list is empty, so an existing file is left as it was in that
    ''' case.
    ''' </summary>
    Public Sub SaveOptions()
        If Not pOptionsFilePath Is Nothing And currOptionsFile IsNot Nothing Then
            If Not pOptions Is Nothing Then
                Dim i As Integer = FreeFile()
                Try
                    FileOpen(i, pOptionsFilePath & "\" & currOptionsFile & ".cfg", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
                    ' LoadOptions skips this header line and trims the spaces around " = ", so a
                    ' saved file reads back under the same names.
                    PrintLine(i, "[Options]")
                    For j As Integer = 0 To UBound(pOptions)
                        ' Boolean values print as "True" or "False", the exact text LoadOptions
                        ' turns back into Booleans; every other value comes back as a string.
                        PrintLine(i, pOptions(j).Name & " = " & pOptions(j).Value.ToString)
                    Next
                Catch ex As Exception
                    LogMessage(ASAAppData, "Error saving options: " & ex.Message, "ASE_Log.txt", False, True)
                Finally
                    FileClose(i)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a name with a Nothing value unless it is already present; a name differing only in case
    ''' counts as present, so the first spelling is kept.
    ''' </summary>
    Private Sub AddOption(ByVal inname As String)
        If Not inname Is Nothing Then
            If pOptions Is Nothing Then
                ReDim pOptions(0)
                pOptions(0).Name = inname
                pOptions(0).Value = Nothing
            Else
                Dim bFind As Boolean = False
                For i As Integer = 0 To UBound(pOptions)
                    If UCase(pOptions(i).Name) = UCase(inname) Then
                        bFind = True
                        Exit For
                    End If
                Next
                If bFind = True Then
                    Exit Sub
                End If
                ' Grows the array by one, copying the existing entries into the new array on each
                ' add.
                ReDim Preserve pOptions(UBound(pOptions) + 1)
                pOptions(UBound(pOptions)).Name = inname
                pOptions(UBound(pOptions)).Value = Nothing

            End If
        End If
    End Sub

    ''' <summary>
    ''' A Nothing value is ignored entirely, so it neither creates the option nor clears an existing
    ''' one.
    ''' </summary>
    Public Sub SetOption(ByVal optname As String, ByVal optval As Object)

        If Not optval Is Nothing Then
            AddOption(optname)
            If Not pOptions Is Nothing Then
                For i As Integer = 0 To UBound(pOptions)
                    ' Because AddOption keeps names unique ignoring case, this loop updates
                    ' exactly one entry.
                    If UCase(pOptions(i).Name) = UCase(optname) Then
                        pOptions(i).Value = optval
                    End If
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Default property, so callers can write options("Name"); returns Nothing for a Nothing name
    ''' or an unknown option.
    ''' </summary>
    Default Public ReadOnly Property GetOption(ByVal optname As String) As Object
        Get
            If Not optname Is Nothing Then
                If Not pOptions Is Nothing Then
                    For i As Integer = 0 To UBound(pOptions)
                        If UCase(pOptions(i).Name) = UCase(optname) Then
                            Return pOptions(i).Value
                        End If
                    Next
                End If
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Stores each toggle as a DWord 1 or 0 and the window position, falling back to 100,100 when
    ''' Out_Of_Screen_Bounds rejects it.
    ''' </summary>
    Sub SaveActiveItems()
        Dim alreadyDefined As Boolean = False
        'we have a registry key under HKEY_CURRENT_USER
        'save window position, station name, and station toggles
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim xval As Int32 = ASA_Data.mMainUI.Location.X
        Dim yval As Int32 = ASA_Data.mMainUI.Location.Y
        Dim n As Integer
        Dim o As Integer
        Dim aStation As String = ASA_Data.SeekStation
        If aStation Is Nothing Then
            aStation = "KSEA"
        End If
        ' CInt(True) is -1 in Visual Basic, so negating it stores 1 for on and 0 for off, matching
        ' the defaults LoadActiveItems uses.
        j = -1 * CInt(ASA_Data.ASAMapImage.Toggle_Stations)
        k = -1 * CInt(ASA_Data.ASAMapImage.Toggle_VORNDBs)
        m = -1 * CInt(ASA_Data.ASAMapImage.Toggle_METREPs)
        i = -1 * CInt(ASA_Data.ASAMapImage.Toggle_Airports)
        o = -1 * CInt(ASA_Data.ASAMapImage.Toggle_Route)
        l = -1 * CInt(ASA_Data.ASAMapImage.Toggle_Clouds)
        n = -1 * CInt(ASA_Data.ASAMapImage.Toggle_Precip)
        Dim visTog As Integer = -1 * CInt(ASA_Data.ASAMapImage.Toggle_Vis)
        Dim p As Integer = -1 * CInt(ASA_Data.ASAMapImage.Toggle_Winds)
        Dim gmtTog As Integer = -1 * CInt(ASA_Data.mMainUI.RadioButton1.Checked)
        Dim syncSimTog As Integer = -1 * CInt(ASA_Data.mMainUI.opt_SyncSimTime.Checked)
        Dim syncRealTog As Integer = -1 * CInt(ASA_Data.mMainUI.opt_SyncReal.Checked)
        Try
            Dim aTestKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\HiFi\ASE\ActiveSettings", True) 'has to be true to getValue on reg key
            ' With Option Strict Off these are late-bound; a missing key or missing SeekStation
            ' value throws, and the Catch then treats the key as not yet defined.
            If aTestKey.GetValue("WindowPosX") > 0 Or aTestKey.GetValue("SeekStation").Length > 0 Then
                alreadyDefined = True
            End If
            aTestKey.Close()
        Catch ex As Exception
            alreadyDefined = False
        End Try
        Dim aKey As Microsoft.Win32.RegistryKey = Nothing
        If alreadyDefined = True Then
            aKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\HiFi\ASE\ActiveSettings", True)
        Else
            ' CreateSubKey also opens the key if it does exist, so a wrong probe result still ends
            ' in a writable key.
            aKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\HiFi\ASE\ActiveSettings")
        End If
        ' A position such as 5000,5000 on a single 1920x1080 screen is replaced by 100,100 before
        ' it is saved.
        If Out_Of_Screen_Bounds(xval, yval) Then
            xval = 100
            yval = 100
        End If
        aKey.SetValue("WindowPosX", xval, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("WindowPosY", yval, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("SeekStation", aStation, Microsoft.Win32.RegistryValueKind.String)
        aKey.SetValue("StationToggle", j, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("VORNDBsToggle", k, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("METREPsToggle", m, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("AirportToggle", i, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("RouteToggle", o, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("CloudsToggle", l, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("PrecipToggle", n, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("VisToggle", visTog, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("WindsToggle", p, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("GMTOverLocal", gmtTog, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("SyncSimTime", syncSimTog, Microsoft.Win32.RegistryValueKind.DWord)
        aKey.SetValue("SyncRealTime", syncRealTog, Microsoft.Win32.RegistryValueKind.DWord)
        ' MapGamma is saved only when mMap exists, so an earlier saved value stays in the key
        ' otherwise.
        If Not mMap Is Nothing Then
            Dim MapGamma As Integer = mMap.slide_gamma.Value
            aKey.SetValue("MapGamma", MapGamma, Microsoft.Win32.RegistryValueKind.DWord)
        End If
        aKey.Close()
    End Sub
    ''' <summary>
    ''' Builds the screen area as all screen widths summed, laid side by side, with the primary
    ''' screen's height, then rejects points too close to its right or bottom edge or beyond 10000
    ''' either way.
    ''' </summary>
    Function Out_Of_Screen_Bounds(ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim allScrs() As System.Windows.Forms.Screen = Nothing
        allScrs = System.Windows.Forms.Screen.AllScreens
        Dim maxwid As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Dim maxhite As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        If Not allScrs Is Nothing Then
            maxwid = 0
            maxhite = 0
            For i As Integer = 0 To UBound(allScrs)
                maxwid += allScrs(i).Bounds.Width
                ' The height is reset to the primary screen's height on every pass, so taller
                ' secondary screens are not counted.
                maxhite = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            Next
        End If
        ' With two 1920x1080 screens, maxwid is 3840 and maxhite is 1080, so x=3600 fails (over
        ' 3540) and y=800 fails (over 780).
        If x > maxwid - 300 Then
            Return True
        End If
        If y > maxhite - 300 Then
            Return True
        End If
        ' Negative positions, as on a screen left of the primary one, pass the edge tests and are
        ' rejected only below -10000.
        If x < -10000 Or x > 10000 Then
            Return True
        End If
        If y < -10000 Or y > 10000 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Applies the values written by SaveActiveItems to the main form and map toggles; the defaults
    ''' passed to GetValue cover values that were never saved.
    ''' </summary>
    Sub LoadActiveItems()
        Dim aKey As Microsoft.Win32.RegistryKey = Nothing
        ' Any exception, including a missing key leaving aKey Nothing, ends the Try silently, so
        ' values applied before the failure stay set and the rest keep their current state.
        Try
            'open the HKEY_CURRENT_USER and see if the registry key for settings exists. If so, 
            'stuff in the last values used saved previously, otherwise leave them as is.
            aKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\HiFi\ASE\ActiveSettings", False) 'false so readonly
            Dim xval As Int32 = aKey.GetValue("WindowPosX", 0)
            Dim yval As Int32 = aKey.GetValue("WindowPosY", 0)
            ' A saved position of exactly 0,0 counts as unset, so such a window is centred rather
            ' than placed at the corner.
            If Not (xval = 0 And yval = 0) And Not Out_Of_Screen_Bounds(xval, yval) Then
                ASA_Data.mMainUI.StartPosition = Windows.Forms.FormStartPosition.Manual
                ASA_Data.mMainUI.Location = New System.Drawing.Point(xval, yval)
            Else
                ASA_Data.mMainUI.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                ASA_Data.mMainUI.Location = New System.Drawing.Point(100, 100)
                ASA_Data.mMainUI.Show()
                ASA_Data.mMainUI.WindowState = Windows.Forms.FormWindowState.Normal
            End If
            Dim SeekStation As String = aKey.GetValue("SeekStation", "KSEA")
            If Not SeekStation Is Nothing Then
                ASA_Data.SeekStation = SeekStation
            End If
            'toggles for the buttons (dim map buttons)
            Dim tog As Integer = 0
            ' With Option Strict Off, False converts to 0 here, so only a stored 0 turns a toggle
            ' off and any non-zero value turns it on.
            tog = CInt(aKey.GetValue("StationToggle", 1))
            If tog = False Then
                ASA_Data.ASAMapImage.Toggle_Stations = False
            Else
                ASA_Data.ASAMapImage.Toggle_Stations = True
            End If
            tog = CInt(aKey.GetValue("VORNDBsToggle", 1))
            If tog = False Then
                ASA_Data.ASAMapImage.Toggle_VORNDBs = False
            Else
                ASA_Data.ASAMapImage.Toggle_VORNDBs = True
            End If
            tog = CInt(aKey.GetValue("METREPsToggle", 1))
            If tog = False Then
                ASA_Data.ASAMapImage.Toggle_METREPs = False
            Else
                ASA_Data.ASAMapImage.Toggle_METREPs = True
            End If
            tog = CInt(aKey.GetValue("AirportToggle", 1))
            If tog = False Then
                ASA_Data.ASAMapImage.Toggle_Airports = False
            Else
                ASA_Data.ASAMapImage.Toggle_Airports = True
            End If
            ' Route, Vis and Winds default to off when never saved; stations, VORs/NDBs, METREPs,
            ' airports, clouds and precipitation default to on.
            tog = CInt(aKey.GetValue("RouteToggle", 0))
            If tog = False Then
                ASA_Data.ASAMapImage.Toggle_Route = False
            Else
                ASA_Data.ASAMapImage.Toggle_Route = True
            End If
            tog = CInt(aKey.GetValue("CloudsToggle", 1))
            If tog = False Then
                ASA_Data.ASAMapImage.Toggle_Clouds = False
            Else
                ASA_Data.ASAMapImage.Toggle_Clouds = True
            End If
            tog = CInt(aKey.GetValue("PrecipToggle", 1))
            If tog = False Then
                ASA_Data.ASAMapImage.Toggle_Precip = False
            Else
                ASA_Data.ASAMapImage.Toggle_Precip = True
            End If
            tog = CInt(aKey.GetValue("VisToggle", 0))
            If tog = False Then
                ASA_Data.ASAMapImage.Toggle_Vis = False
            Else
                ASA_Data.ASAMapImage.Toggle_Vis = True
            End If
            tog = CInt(aKey.GetValue("WindsToggle", 0))
            If tog = False Then
                ASA_Data.ASAMapImage.Toggle_Winds = False
            Else
                ASA_Data.ASAMapImage.Toggle_Winds = True
            End If


            ' A stored 1 selects RadioButton1 (GMT), anything that converts to 0 selects
            ' RadioButton2 (local), following SaveActiveItems' encoding of RadioButton1.Checked.
            tog = CInt(aKey.GetValue("GMTOverLocal", 0))

            If tog = False Then
                ASA_Data.mMainUI.RadioButton2.Checked = True 'local
            Else
                ASA_Data.mMainUI.RadioButton1.Checked = True 'gmt

            End If
            tog = CInt(aKey.GetValue("SyncSimTime", 0))
            If tog = False Then
                ASA_Data.mMainUI.opt_SyncSimTime.Checked = False
            Else
                ASA_Data.mMainUI.opt_SyncSimTime.Checked = True
            End If
            tog = CInt(aKey.GetValue("SyncRealTime", 0))
            If tog = False Then
                ASA_Data.mMainUI.opt_SyncReal.Checked = False
            Else
                ASA_Data.mMainUI.opt_SyncReal.Checked = True
            End If
            tog = CInt(aKey.GetValue("MapGamma", 0))
        Catch ex As Exception

        Finally
            ' aKey is still Nothing if OpenSubKey found no key, so it is closed only when it was
            ' opened.
            If aKey IsNot Nothing Then
                aKey.Close()
            End If
        End Try
    End Sub
End Class

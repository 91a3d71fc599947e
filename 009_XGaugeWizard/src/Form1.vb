''' <summary>
''' A multi-step setup wizard that finds the FSX or FS9 install and checks write access by
''' round-tripping a default panel file. It copies the gauge and map images into place, collects
''' every aircraft panel.cfg, and then adds, inserts or removes a XGauge window entry and section in
''' each panel file. The Next and Back buttons move FormActionCounter, and Loadit runs the matching
''' Form_N_Action step. The steps share state through the form's fields: the constructor sets the
''' version and paths, step 4 fills AircraftPath, and step 6 reads the mode controls and rewrites
''' each file. Any step that hits an error changes Button1's text to "Finish", so the next click
''' closes the form instead of advancing.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Holds the negated client position of the last mouse press, used to drag the form. MouseUp
    ''' sets its Y to -100, which fails the drag test in MouseMove until the next press.
    ''' </summary>
    Dim mouse_offset As Point

    ''' <summary>
    ''' Append adds the gauge after the last window, Insert places it at a chosen number and shifts
    ''' later windows, and Delete restores each panel's backup file.
    ''' </summary>
    Public Enum InstModes
        Append
        Insert
        Delete
    End Enum

    ''' <summary>
    ''' Changed only in step 6, and only when a radio button is checked, so with none checked the
    ''' previous value (initially Append) stays.
    ''' </summary>
    Dim InstallMode As InstModes = InstModes.Append
    ''' <summary>
    ''' Holds the selected combo item's numeric value minus one, so an item reading 5 gives 4. It is
    ''' used both as a window number and as an index into the entry list.
    ''' </summary>
    Dim InsertNumber As Integer = 5
    ''' <summary>
    ''' Holds the current wizard step, which starts at 0 for the welcome page. Next raises it to at
    ''' most 10, Back lowers it but never below 2, and Loadit acts only on 1 to 6.
    ''' </summary>
    Dim FormActionCounter As Integer = 0
    ''' <summary>
    ''' Full paths of every panel.cfg found by the scan. It stays Nothing until the first match and
    ''' then grows one slot per match.
    ''' </summary>
    Dim AircraftPath As String() = Nothing
    ''' <summary>
    ''' Holds "FSX", "FS9" or whatever the version picker returns; any other value makes every
    ''' version Select Case fall through.
    ''' </summary>
    Dim fsVersion As String = Nothing
    ''' <summary>
    ''' The two paths are joined directly to subfolder and file names with no separator, so they
    ''' only form valid paths when they end with a backslash.
    ''' </summary>
    Dim fsPath As String = Nothing
    Dim fsAppDataPath As String = Nothing
    ''' <summary>
    ''' Horizontal DPI read once in the constructor; 96 is the baseline that GetScaleValue divides
    ''' by.
    ''' </summary>
    Dim currDPIValue As Single
    ''' <summary>
    ''' Starts at 96, but the constructor replaces it with the DPI ratio before it is passed to the
    ''' picker dialog and the path lookups.
    ''' </summary>
    Dim AutoScaleSize As Single = 96

    ''' <summary>
    ''' Runs after the constructor, so fsVersion is already chosen when it is built into the welcome
    ''' text. Back and the mode controls are hidden until later steps show them.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button2.Enabled = False
        Button2.Visible = False
        RadioButton1.Visible = False
        RadioButton2.Visible = False
        RadioButton3.Visible = False
        ComboBox1.Visible = False
        Label1.Visible = False
        ' Preselects the fourth insert-position item so Insert mode has a value even if the user
        ' never touches the combo box.
        ComboBox1.SelectedIndex = 3
        txt_Title.Text = "Welcome..." & vbNewLine & vbNewLine
        txt_detail.Text = "This installation wizard utility will install, update or uninstall the Active Sky Advanced XGauge for all your currently-"
        txt_detail.Text += "installed " & fsVersion & " Aircraft.  The gauge will be available by using the View, Instruments menu item from "
        txt_detail.Text += "within " & fsVersion & " and/or by the Shift-N panel shortcut key (where N is the desired shortcut key of your choice)."
        txt_detail.Text += vbNewLine
        txt_detail.Text += vbNewLine
        txt_detail.Text += "To use this wizard, you must be logged on to your computer with administrator rights, and if using vista, "
        txt_detail.Text += "you must run this program as adminstrator (right click the XGauge Install Wizard icon)."
        txt_detail.Text += ""
    End Sub

    ''' <summary>
    ''' Step 1 only updates text. Back stays hidden because Back never lowers the counter below 2,
    ''' so step 1 cannot be returned to.
    ''' </summary>
    Private Sub Form_1_Action()
        Button2.Enabled = False
        Button2.Visible = False
        txt_Title.Text = "Access Verification"
        txt_detail.Text = "We are now ready to copy the gauge files and verify that you have proper configuration and rights to your " & fsVersion & " aircraft folders.  "
        txt_detail.Text += vbNewLine
        txt_detail.Text += vbNewLine
        txt_detail.Text += "Press NEXT when you are ready to continue..."
    End Sub

    ''' <summary>
    ''' Step 2 proves the aircraft folders are writable, then copies the version-specific gauge
    ''' binary and the two map images into the simulator folders.
    ''' </summary>
    Private Sub Form_2_Action()
        Button2.Enabled = False
        Button2.Visible = False
        Dim AircraftFolder As String = Nothing
        ' Any version other than FSX or FS9 leaves AircraftFolder as Nothing, which reaches the
        ' not-found error below.
        Select Case fsVersion
            Case "FSX"
                AircraftFolder = fsPath & "SimObjects\Airplanes"
            Case "FS9"
                AircraftFolder = fsPath & "Aircraft"
        End Select

        ' Continues only when a folder was mapped and Dir finds it as a directory; otherwise the
        ' wizard ends with the folder-not-found message.
        If Not (AircraftFolder Is Nothing) And Dir(AircraftFolder, FileAttribute.Directory) <> "" Then
            Try
                'Copy the panel file aside and append to it to check write access
                Dim TempFile As String = Nothing
                ' The probe saves the default C172 panel.cfg to panel.ttt, appends a line to the
                ' original, copies the saved copy back and deletes it. If every step succeeds, the
                ' file ends exactly as it started. Any leftover panel.ttt from an earlier run is
                ' deleted first.
                TempFile = AircraftFolder & "\C172\panel\panel.cfg"
                Dim TempSourceFile As String = Nothing
                TempSourceFile = AircraftFolder & "\C172\panel\panel.ttt"
                If (Dir(TempSourceFile, FileAttribute.Normal) <> "") Then Kill(TempSourceFile)
                FileCopy(TempFile, TempSourceFile)
                Dim fnum As Integer = FreeFile()
                ' Opening for Append with write access is the actual permission test; the appended
                ' "//" line is discarded when the saved copy is copied back.
                FileOpen(fnum, TempFile, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)
                PrintLine(fnum, "//")
                FileClose(fnum)
                ' Restores the untouched original over the appended one, so the probe leaves no
                ' trace in the user's panel.
                FileCopy(TempSourceFile, TempFile)
                Kill(TempSourceFile)

                'the gauge file depends on the FS version
                Dim GaugeFile As String = Nothing
                Dim AppDataFolder As String = Nothing
                ' FSX takes the DLL build and FS9 the .gau build. Each comes from its own
                ' subfolder beside the executable and goes into the simulator's Gauges folder.
                Select Case fsVersion
                    Case "FSX"
                        AppDataFolder = fsPath & "Gauges\xgauge.DLL"
                        GaugeFile = Application.StartupPath & "\XGauge-FSX\xgauge.DLL"
                    Case "FS9"
                        AppDataFolder = fsPath & "Gauges\xgauge.gau"
                        GaugeFile = Application.StartupPath & "\XGauge-FS9\xgauge.gau"
                End Select
                FileCopy(GaugeFile, AppDataFolder)

                Dim ImageFile As String = Application.StartupPath & "\ASAMapBlank.jpg"
                ' The map images need the private data folder. Without it the gauge binary is
                ' already copied but the wizard stops with an error and a Finish button.
                If Not (fsAppDataPath Is Nothing) Then
                    AppDataFolder = fsAppDataPath & "ASAMapBlank.jpg"
                    FileCopy(ImageFile, AppDataFolder)
                    ImageFile = Application.StartupPath & "\ASAMapReqInProg.jpg"
                    AppDataFolder = fsAppDataPath & "ASAMapReqInProg.jpg"
                    FileCopy(ImageFile, AppDataFolder)

                    txt_Title.Text = "Gauge files copied and access check completed successfully.  You appear to have proper configuration and rights."
                    txt_detail.Text = vbNewLine
                    txt_detail.Text += vbNewLine
                    txt_detail.Text += "Press NEXT when you are ready to continue..."
                Else
                    txt_Title.Text = "Error"
                    txt_detail.Text = "We were unable to locate your " & fsVersion & " Application Data folder.  Please try again and/or read the documentation regarding manual X Gauge installation."
                    Button1.Text = "Finish"
                End If

            Catch ex As Exception
                'try to recover
                Try
                    ' Recovery copies panel.ttt back over panel.cfg. If the failure happened
                    ' before panel.ttt existed, this copy throws too, and that error is swallowed
                    ' so the user only sees the message below.
                    Dim TempFile As String = Nothing
                    TempFile = AircraftFolder & "\C172\panel\panel.cfg"
                    Dim TempSourceFile As String = Nothing
                    TempSourceFile = AircraftFolder & "\C172\panel\panel.ttt"
                    FileCopy(TempSourceFile, TempFile)
                    Kill(TempSourceFile)
                Catch recoveryEx As Exception
                End Try
                ' The same message covers every failure inside the probe and copy block, including
                ' a missing gauge or image file beside the executable.
                txt_Title.Text = "Error"
                txt_detail.Text = "Problem checking for access rights to " & fsVersion & " aircraft folders.  You may need to adjust your windows security rights and if running vista, make sure you run this program as administrator (right click the X Gauge Wizard icon).  This can also occur when " & fsVersion & " is open.  Make sure it is CLOSED before trying again."
                Button1.Text = "Finish"
            End Try
        Else
            txt_Title.Text = "Error"
            txt_detail.Text = "We were unable to locate your " & fsVersion & " folder.  Please try again and/or read the documentation regarding manual X Gauge installation."
            Button1.Text = "Finish"
        End If
    End Sub

    ''' <summary>
    ''' Clearing AircraftPath here means that returning to this step with Back and going forward
    ''' again rescans from an empty list instead of adding duplicates.
    ''' </summary>
    Private Sub Form_3_Action()
        Button2.Enabled = True
        Button2.Visible = True
        txt_Title.Text = "Aircraft Scan"
        txt_detail.Text = "We are now ready to scan for your existing " & fsVersion & " installed aircraft panels."
        txt_detail.Text += vbNewLine
        txt_detail.Text += vbNewLine
        txt_detail.Text += "Press NEXT when you are ready to continue..."
        AircraftPath = Nothing
    End Sub


    ''' <summary>
    ''' Looks exactly two levels below foldername: each aircraft folder, then each of its subfolders
    ''' whose name starts with "panel" in any case, such as "Panel" or "panel.2". Each panel.cfg
    ''' found there is appended to AircraftPath. A missing root is skipped silently, and repeated
    ''' calls add to the same list.
    ''' </summary>
    Private Sub scanfolder(ByVal foldername As String)
        Try
            Dim AircraftFolder As String = foldername
            If Not (Dir(AircraftFolder, FileAttribute.Directory) = "") Then
                ' Errors reading a single panel subfolder are swallowed by the inner Try. Errors
                ' listing the folders themselves reach the outer Catch, which shows an error and
                ' switches Button1 to Finish.
                Dim di As New IO.DirectoryInfo(AircraftFolder)
                Dim diar1 As IO.DirectoryInfo = Nothing
                For Each diar1 In di.GetDirectories()
                    Dim dtwo As New IO.DirectoryInfo(diar1.FullName)
                    Dim dt As IO.DirectoryInfo = Nothing
                    For Each dt In dtwo.GetDirectories()
                        Try
                            If UCase(dt.Name.ToString).StartsWith("PANEL") Then
                                If Not (Dir(dt.FullName & "\panel.cfg", FileAttribute.Normal) = "") Then
                                    ' The first match creates a one-element array, and every later
                                    ' match grows it by one while keeping earlier entries.
                                    If AircraftPath Is Nothing Then
                                        ReDim AircraftPath(0)
                                    Else
                                        ReDim Preserve AircraftPath(UBound(AircraftPath) + 1)
                                    End If
                                    AircraftPath(UBound(AircraftPath)) = dt.FullName & "\panel.cfg"
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next dt
                    dtwo = Nothing
                Next diar1
                di = Nothing
            End If

        Catch ex As Exception
            txt_Title.Text = "Error"
            txt_detail.Text = "Problem scanning for aircraft.  You may need to adjust your windows security rights and if running vista, make sure you run this program as administrator (right click the X Gauge Wizard icon)."
            Button1.Text = "Finish"
        End Try
    End Sub

    ''' <summary>
    ''' Step 4 empties the list and scans every aircraft root for the chosen version: three
    ''' SimObjects folders for FSX and one Aircraft folder for FS9.
    ''' </summary>
    Private Sub Form_4_Action()
        Button2.Enabled = True
        Button2.Visible = True
        Try
            AircraftPath = Nothing
            Select Case fsVersion
                Case "FSX"
                    ' Calls run in order and accumulate, so panels appear in the list grouped by
                    ' root folder.
                    scanfolder(fsPath & "SimObjects\Airplanes")
                    scanfolder(fsPath & "SimObjects\Rotorcraft")
                    scanfolder(fsPath & "SimObjects\Aircraft")

                Case "FS9"
                    scanfolder(fsPath & "Aircraft")
            End Select

            txt_Title.Text = "Aircraft Scan Complete"
            ' When nothing was found AircraftPath is still Nothing, so UBound throws and the Catch
            ' below shows the scan error instead of a count.
            txt_detail.Text = "We are now ready to continue adjusting " & UBound(AircraftPath) + 1 & " aircraft panels."
            txt_detail.Text += vbNewLine
            txt_detail.Text += vbNewLine
            txt_detail.Text += "Press NEXT when you are ready to continue..."

        Catch ex As Exception
            txt_Title.Text = "Error"
            txt_detail.Text = "Problem scanning for aircraft.  You may need to adjust your windows security rights and if running vista, make sure you run this program as administrator (right click the X Gauge Wizard icon)."
            Button1.Text = "Finish"
        End Try


    End Sub

    ''' <summary>
    ''' Step 5 explains the three modes and reveals the radio buttons and position combo. Back and
    ''' step 6 hide them again.
    ''' </summary>
    Private Sub Form_5_Action()
        Button2.Enabled = True
        Button2.Visible = True
        txt_Title.Text = "Choose Installation Mode"
        txt_detail.Text = "If you choose APPEND mode, X Gauge will be installed into each aircraft as the last window panel.  If more than 9 "
        txt_detail.Text += "window panels exist the only way to bring up X Gauge will be via the View, Instruments menu option.  "
        txt_detail.Text += "If you choose INSERT mode, you can specify which panel number you would like X Gauge to populate, and any gauges already "
        txt_detail.Text += "at that position will be shifted to the next position.  INSERT is recommended for consistent shift-N panel popup shortcuts.  "
        txt_detail.Text += "Choose UNINSTALL mode to uninstall X Gauge from all aircraft."
        txt_detail.Text += vbNewLine
        txt_detail.Text += vbNewLine
        txt_detail.Text += "Select your options and press NEXT when you are ready to continue..."
        RadioButton1.Visible = True
        RadioButton2.Visible = True
        RadioButton3.Visible = True
        ComboBox1.Visible = True
        Label1.Visible = True
    End Sub

    ''' <summary>
    ''' Step 6 loops over the panels in AircraftPath, processing each panel in its own Try. Each
    ''' panel is either restored from backup in Delete mode or parsed into line lists. When an
    ''' anchor line is found, its window entry and section are renumbered and added, and it is
    ''' written back through a temporary file with a backup of the previous file.
    ''' </summary>
    Private Sub Form_6_Action()
        Button2.Enabled = True
        Button2.Visible = True
        ' Checked in order, so if more than one were somehow checked the last true test wins. If
        ' none is checked the earlier mode stays.
        If RadioButton1.Checked Then InstallMode = InstModes.Append
        If RadioButton2.Checked Then InstallMode = InstModes.Insert
        If RadioButton3.Checked Then InstallMode = InstModes.Delete
        If InstallMode = InstModes.Insert Then
            ' Val reads the leading number of the selected item. For example, "5" gives 4, and
            ' that value is then compared against window numbers and also used as a list index.
            InsertNumber = Val(ComboBox1.Items(ComboBox1.SelectedIndex)) - 1
        End If
        RadioButton1.Visible = False
        RadioButton2.Visible = False
        RadioButton3.Visible = False
        ComboBox1.Visible = False
        Label1.Visible = False

        Try
            Dim i As Integer
            Dim AircraftsModified As Integer = 0
            ' With no scanned panels nothing runs and the step 5 text stays on screen.
            If Not (AircraftPath Is Nothing) Then
                For i = 0 To UBound(AircraftPath)
                    Try
                        Dim fnum1 As Integer = FreeFile()
                        Dim AircraftData As New ArrayList
                        ' The whole file is read into AircraftData first, so the rewrite below
                        ' works on an in-memory copy and the original stays intact until the final
                        ' copies.
                        FileOpen(fnum1, AircraftPath(i), OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

                        ' Installed is set by any line containing "XGauge", and those lines are
                        ' left out of AircraftData, so the in-memory copy already has any old
                        ' gauge stripped. HasX marks the older 277 by 221 gauge line outside
                        ' Delete mode.
                        Dim Installed As Boolean = False
                        Dim CommentStarted As Boolean = False
                        Dim InBlock As Boolean = False
                        Dim HasX As Boolean = False
                        Do Until EOF(fnum1)
                            Dim line As String = LineInput(fnum1)
                            If Not line Is Nothing Then
                                If InStr(line, "XGauge!WeatherMap,0,0,277,221") > 0 And InstallMode <> InstModes.Delete Then
                                    HasX = True
                                End If
                                If InStr(line, "XGauge") > 0 Then
                                    Installed = True
                                Else
                                    If line.StartsWith("//") And Not CommentStarted Then
                                        'Do not record commented lines before the second section
                                    Else
                                        AircraftData.Add(line)
                                    End If
                                    ' The first "[" header sets InBlock and the second sets
                                    ' CommentStarted. As a result, "//" lines are dropped only
                                    ' from the part of the file above the second section.
                                    If line.StartsWith("[") And Not InBlock Then
                                        InBlock = True
                                    ElseIf line.StartsWith("[") And InBlock Then
                                        CommentStarted = True
                                    End If
                                End If
                            End If
                        Loop
                        FileClose(fnum1)

                        ' A panel carrying the older gauge size is restored from its backup when
                        ' one exists, then treated as not installed so the current 240 by 193
                        ' gauge gets added.
                        If HasX Then
                            ' Cutting the last three characters keeps the trailing dot, so
                            ' "...\panel\panel.cfg" becomes
                            ' "...\panel\panel.BackupXGaugeWizard.cfg".
                            Dim BackupFilename As String = AircraftPath(i).Substring(0, AircraftPath(i).Length - 3) & "BackupXGaugeWizard.cfg"
                            If Not (Dir(BackupFilename, FileAttribute.Normal) = "") Then
                                FileCopy(BackupFilename, AircraftPath(i))
                            End If
                            Installed = False
                        End If

                        ' Uninstall only copies the backup back; a panel without a backup file is
                        ' left as it is.
                        If InstallMode = InstModes.Delete Then
                            Dim BackupFilename As String = AircraftPath(i).Substring(0, AircraftPath(i).Length - 3) & "BackupXGaugeWizard.cfg"
                            If Not (Dir(BackupFilename, FileAttribute.Normal) = "") Then
                                FileCopy(BackupFilename, AircraftPath(i))
                            End If
                        End If
                        ' Marking these as installed also keeps them out of AircraftsModified, so
                        ' they are counted among the panels reported as not updated.
                        If AircraftData.Count < 10 Then Installed = True 'don't mess with panels that don't really have a default window already
                        ' Everything below works with 1-based line numbers taken from
                        ' AircraftData: readline counts the retained lines, and cockpit is the
                        ' line before which the new section goes.
                        If Not (Installed) And Not (InstallMode = InstModes.Delete) Then
                            'Find last panel number (NOTE: This assumes a reasonably formatted panel file with items appearing in proper order
                            AircraftsModified += 1
                            Dim line As String = Nothing
                            ' Here insert counts the WindowNN= and Fixed WindowNN= entries seen so
                            ' far, and windowset keeps the number of the last such entry.
                            ' Append_windowset records the ordinal of the first entry numbered 30
                            ' or more, and fixed_window_t keeps the number of the last section
                            ' header.
                            Dim insert As Integer = 0
                            Dim cockpit As Integer = 0
                            Dim readline As Integer = 0
                            Dim fixed_window_t As Integer = 0
                            Dim window_t As Integer = 0
                            ' headerlines and windowlines store the 1-based line numbers of
                            ' section headers and of window entries. windowfixedtype and
                            ' windowscrollable store, at the same index, whether each one is the
                            ' Fixed kind.
                            Dim headerlines As New ArrayList
                            Dim windowlines As New ArrayList
                            Dim windowscrollable As New ArrayList
                            Dim windowfixedtype As New ArrayList
                            Dim windowset As Integer = 0
                            Dim Append_windowset As Integer = 0
                            'try to find WHERE these panels are located first, first loop tries to find the most logical line in the file to put our data
                            Dim fixedsearchval As Integer
                            Dim windowsearchval As Integer
                            Dim rn As Integer
                            Dim wn As Integer
                            ' Assumes entries and headers appear in file order, since every
                            ' positional list is indexed by the order in which lines are met.
                            For Each line In AircraftData
                                If Not (line Is Nothing) Then
                                    readline += 1
                                    If line.Length > 5 Then
                                        If line.Length > 14 Then
                                            ' Matches "Fixed WindowNN=" by layout: "FIXED " at
                                            ' columns 0 to 5, the number at columns 12 and 13, and
                                            ' "=" at 14. For "Fixed Window03=...", windowset
                                            ' becomes 3.
                                            If UCase(line.Substring(0, 6)) = "FIXED " And line.Substring(14, 1) = "=" Then
                                                'the first one SHOULD be the most logically placeable area, keeps it similar to other panels
                                                windowlines.Add(readline)
                                                windowscrollable.Add(True)
                                                windowset = Val(line.Substring(12, 2))
                                                insert += 1
                                                ' With entries Window00, Window01 and Window30, the
                                                ' third entry has insert 3 and windowset 30, so
                                                ' Append_windowset becomes 3.
                                                If windowset >= insert Then
                                                    'Looks like we are using a scrolling panel
                                                    If windowset >= 30 AndAlso Append_windowset = 0 Then Append_windowset = insert
                                                End If
                                            End If
                                        End If
                                        If line.Length > 9 Then
                                            ' Matches "WindowNN=" with the number at columns 6 and
                                            ' 7 and "=" at 8. Section headers start with "[" and
                                            ' so never match here.
                                            If UCase(line.Substring(0, 6)) = "WINDOW" And line.Substring(8, 1) = "=" Then
                                                'the first one SHOULD be the most logically placeable area, keeps it similar to other panels
                                                windowlines.Add(readline)
                                                windowscrollable.Add(False)
                                                windowset = Val(line.Substring(6, 2))
                                                insert += 1
                                                If windowset >= insert Then
                                                    'Looks like we are using a scrolling panel
                                                    If windowset >= 30 AndAlso Append_windowset = 0 Then Append_windowset = insert
                                                End If
                                            End If
                                            ' The line starting "[WINDOW T" is remembered as the
                                            ' fallback position for the entry when the file has no
                                            ' window entries at all.
                                            If UCase(line.Substring(0, 9)) = "[WINDOW T" Then window_t = readline
                                            ' Append keeps moving the anchor to the last [VCOCKPIT
                                            ' header, while Insert keeps the first one it meets.
                                            If UCase(line.Substring(0, 9)) = "[VCOCKPIT" Then
                                                If InstallMode = InstModes.Append Then cockpit = readline
                                                If InstallMode = InstModes.Insert Then
                                                    If cockpit < 1 Then cockpit = readline
                                                End If
                                            End If
                                        End If
                                        If line.Length > 6 Then
                                            ' [COLOR] and [DEFAULT headers are used as anchors
                                            ' only when no anchor has been chosen before them.
                                            If UCase(line.Substring(0, 7)) = "[COLOR]" Then
                                                If cockpit = 0 Then
                                                    If InstallMode = InstModes.Append Then cockpit = readline
                                                    If InstallMode = InstModes.Insert Then
                                                        If cockpit < 1 Then cockpit = readline
                                                    End If
                                                End If
                                            End If
                                        End If
                                        If line.Length > 7 Then
                                            If UCase(line.Substring(0, 8)) = "[DEFAULT" Then
                                                If cockpit = 0 Then
                                                    If InstallMode = InstModes.Append Then cockpit = readline
                                                    If InstallMode = InstModes.Insert Then
                                                        If cockpit < 1 Then cockpit = readline
                                                    End If
                                                End If
                                            End If
                                        End If
                                        If line.Length > 15 Then
                                            ' Matches "[Fixed WindowNN]" with the number at
                                            ' columns 13 and 14 and "]" at 15. In Insert mode, a
                                            ' header whose number equals InsertNumber becomes the
                                            ' anchor, replacing any earlier one.
                                            If (UCase(line.Substring(0, 7)) = "[FIXED ") And line.Substring(15, 1) = "]" Then
                                                'the first one SHOULD be the most logically placeable area, keeps it similar to other panels
                                                headerlines.Add(readline)
                                                windowfixedtype.Add(True)
                                                fixed_window_t = Val(line.Substring(13, 2))
                                                If InstallMode = InstModes.Insert Then
                                                    fixedsearchval = InsertNumber
                                                    If Val(line.Substring(13, 2)) = fixedsearchval Then cockpit = readline
                                                End If
                                            End If
                                        End If
                                        If line.Length > 9 Then
                                            ' Matches "[WindowNN]" with the number at columns 7
                                            ' and 8. As with the Fixed form, the header numbered
                                            ' InsertNumber takes over the anchor in Insert mode.
                                            If (UCase(line.Substring(0, 7)) = "[WINDOW") And line.Substring(9, 1) = "]" Then
                                                'the first one SHOULD be the most logically placeable area, keeps it similar to other panels
                                                headerlines.Add(readline)
                                                windowfixedtype.Add(False)
                                                fixed_window_t = Val(line.Substring(7, 2))
                                                If InstallMode = InstModes.Insert Then
                                                    windowsearchval = InsertNumber
                                                    If Val(line.Substring(7, 2)) = windowsearchval Then cockpit = readline
                                                End If
                                            End If
                                        End If
                                    End If

                                End If
                            Next line

                            'Correct the highest set number ONLY
                            Dim FillWindows As Boolean = False
                            ' Example: entries numbered 00, 01, 02, 30 and 31 give
                            ' Append_windowset 4 and windowset 31. With InsertNumber below 4,
                            ' FillWindows is true and the numbering continues from 30 instead of
                            ' simply shifting up.
                            If windowset > 30 And Append_windowset < 30 And Append_windowset > 0 And InsertNumber < Append_windowset Then FillWindows = True

                            ' Without an anchor line, no blank, entry or section is added and the
                            ' file is not rewritten.
                            If cockpit > 0 Then
                                ' The blank goes at the anchor's index, pushing the anchor and
                                ' everything after it down by one. Headers below the anchor
                                ' therefore now sit at the index equal to their old 1-based
                                ' number.
                                AircraftData.Insert(cockpit - 1, "")
                                'correct the highest set number ONLY
                                Dim Corrector As Integer = 0
                                Dim setreplace As Integer = 0
                                ' The Insert lines run second, so they win whenever the last
                                ' header number equals InsertNumber. Example: Insert with
                                ' InsertNumber 4 and the last header [Window07] gives Corrector 4,
                                ' so headers 4 to 7 are shifted up by one.
                                If InstallMode = InstModes.Append Or fixed_window_t <= InsertNumber Then setreplace = windowset + 1
                                If InstallMode = InstModes.Insert And fixed_window_t >= InsertNumber Then setreplace = InsertNumber
                                If InstallMode = InstModes.Append Or fixed_window_t <= InsertNumber Then Corrector = fixed_window_t + 1
                                If InstallMode = InstModes.Insert And fixed_window_t >= InsertNumber Then Corrector = InsertNumber
                                If headerlines.Count > 0 And InstallMode = InstModes.Insert Then
                                    If fixed_window_t >= InsertNumber Then
                                        ' Only headers from the second one onward are checked,
                                        ' because rn starts at 1 and must stay below
                                        ' headerlines.Count. The first header is never renumbered.
                                        For rn = 1 To fixed_window_t 'check all down to current value to decide if a shift needs to happen
                                            If rn <= headerlines.Count - 1 Then
                                                Dim pnumber As Integer = rn + 1
                                                Dim offset As Integer = 0
                                                ' A header above the anchor did not move, so it sits
                                                ' one index before its 1-based number, while one
                                                ' below the anchor now sits at that number. The
                                                ' probe picks offset 0 or 1 by looking for "Window"
                                                ' or "Fixed " at each position.
                                                If AircraftData(headerlines(rn) - 1) IsNot Nothing Then
                                                    If (InStr(AircraftData(headerlines(rn)), "Window") Or InStr(AircraftData(headerlines(rn)), "Fixed ") > 0) Then
                                                        offset = 0
                                                    Else
                                                        If InStr(AircraftData(headerlines(rn) - 1), "Window") > 0 Or InStr(AircraftData(headerlines(rn) - 1), "Fixed ") > 0 Then
                                                            offset = 1
                                                        End If
                                                    End If
                                                End If
                                                ' The number is reread from the header itself at the
                                                ' same columns the parser used, then rewritten with
                                                ' two digits, so [Window07] becomes [Window08].
                                                If AircraftData(headerlines(rn) - offset).length >= 9 Then
                                                    If windowfixedtype(rn) Then
                                                        pnumber = Val(AircraftData(headerlines(rn) - offset).Substring(13, 2))
                                                    Else
                                                        pnumber = Val(AircraftData(headerlines(rn) - offset).Substring(7, 2))
                                                    End If
                                                    If pnumber >= Corrector Then
                                                        ' With FillWindows, headers at or past the ordinal
                                                        ' just before the first 30-range entry keep their
                                                        ' number, so only the lower block shifts.
                                                        If Not FillWindows Or rn < Append_windowset - 1 Then pnumber += 1 'this is the actual renumber
                                                        If windowfixedtype(rn) Then
                                                            AircraftData(headerlines(rn) - offset) = "[Fixed Window" & pnumber.ToString("00") & "]"
                                                        Else
                                                            AircraftData(headerlines(rn) - offset) = "[Window" & pnumber.ToString("00") & "]"
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next rn
                                    End If

                                End If
                                ' oloffset corrects for entry numbers that do not start at 0. For
                                ' example, entries Window01, Window02 and Window03 give insert 3
                                ' and windowset 3, so oloffset is 1. Entries starting at Window00
                                ' leave the condition false and oloffset at 0.
                                Dim oloffset As Integer = 0
                                If windowset >= insert And Not FillWindows Then oloffset = insert + 1 - windowset
                                ' Entries only need shifting in Insert mode and only when the last
                                ' entry number reaches InsertNumber; Append simply adds after the
                                ' last one.
                                If windowlines.Count > 0 And InstallMode = InstModes.Insert Then
                                    If windowset >= InsertNumber Then
                                        'This is just to correct "setting" values, the ones infront of the windows for the "SCROLLED ITEMS ONLY"
                                        Dim startvalue As Integer = (setreplace - 1) - oloffset
                                        Dim endvalue As Integer = (windowset - 1) - oloffset
                                        If FillWindows Then endvalue = insert - 2
                                        ' Trace with entries Window00 to Window03 and InsertNumber
                                        ' 1: the range runs from 0 to 2, and each pass rewrites
                                        ' the next entry one higher. Window01 becomes 02, 02
                                        ' becomes 03 and 03 becomes 04, which leaves number 01
                                        ' free for the gauge.
                                        For wn = startvalue To endvalue
                                            Dim tempstring As String = AircraftData(windowlines(wn))
                                            Dim written_out As Boolean = False
                                            ' An empty following line means the block ended. In
                                            ' that case the text is read from entry wn + 1
                                            ' directly, via its 1-based line number minus one.
                                            If tempstring.Length < 1 Then
                                                written_out = True
                                                tempstring = AircraftData(windowlines(wn + 1) - 1)
                                            End If
                                            ' Keeps everything after the old "Fixed WindowNN" (14
                                            ' characters) or "WindowNN" (8 characters), so the "="
                                            ' and the panel data survive the renumbering.
                                            If wn + 1 < windowscrollable.Count Then
                                                If windowscrollable(wn + 1) Then
                                                    tempstring = tempstring.Substring(14)
                                                Else
                                                    tempstring = tempstring.Substring(8)
                                                End If
                                            Else
                                                tempstring = tempstring.Substring(8)
                                            End If
                                            Dim windowsetreplace As Integer = wn + 2
                                            If oloffset > 0 Then windowsetreplace += oloffset
                                            If FillWindows Then
                                                ' Past the lower block, numbers continue from 30.
                                                ' For example, with Append_windowset 4 and wn 2, the
                                                ' new number is 30 + 2 - 4 + 2 = 30.
                                                If (wn > Append_windowset - 3) Then

                                                    windowsetreplace = 30 + ((wn) - Append_windowset) + 2

                                                End If
                                            End If
                                            ' The rewritten line goes back where the text was read
                                            ' from: entry wn + 1's own line when the block ended,
                                            ' otherwise the line after entry wn.
                                            If written_out Then
                                                If wn + 1 < windowscrollable.Count Then
                                                    If windowscrollable(wn + 1) Then
                                                        AircraftData(windowlines(wn + 1) - 1) = "Fixed Window" & windowsetreplace.ToString("00") & tempstring
                                                    Else
                                                        AircraftData(windowlines(wn + 1) - 1) = "Window" & windowsetreplace.ToString("00") & tempstring
                                                    End If
                                                Else
                                                    AircraftData(windowlines(wn + 1) - 1) = "Window" & windowsetreplace.ToString("00") & tempstring
                                                End If
                                            Else
                                                If wn + 1 < windowscrollable.Count Then
                                                    If windowscrollable(wn + 1) Then
                                                        AircraftData(windowlines(wn)) = "Fixed Window" & windowsetreplace.ToString("00") & tempstring
                                                    Else
                                                        AircraftData(windowlines(wn)) = "Window" & windowsetreplace.ToString("00") & tempstring
                                                    End If
                                                Else
                                                    AircraftData(windowlines(wn)) = "Window" & windowsetreplace.ToString("00") & tempstring
                                                End If
                                            End If
                                        Next wn
                                    End If
                                End If




                                ' This block chooses where the "WindowNN=XGauge" entry goes and
                                ' which number it gets. The section header written later reuses
                                ' that number.
                                Dim finalsetreplace As Integer = 0
                                Dim finalpanel As Integer = InsertNumber
                                ' With no entries, the entry goes right after the "[WINDOW T"
                                ' line, because its 1-based number is used as a 0-based index.
                                ' Insert uses InsertNumber and Append uses 1.
                                If windowlines Is Nothing Or windowlines.Count < 1 Then
                                    finalsetreplace = window_t
                                    If InstallMode = InstModes.Insert Then finalpanel = InsertNumber
                                    If InstallMode = InstModes.Append Then finalpanel = 1
                                Else
                                    ' Append, or Insert past the last entry, places the entry
                                    ' right after the last one. In Append, Window00 to Window03
                                    ' produce "Window04=XGauge".
                                    If InstallMode = InstModes.Append Or windowset <= InsertNumber Then finalsetreplace = windowlines(windowlines.Count - 1)
                                    ' Insert inside the range places the entry just before entry
                                    ' ordinal InsertNumber, which is the slot the renumbering
                                    ' above emptied.
                                    If InstallMode = InstModes.Insert And windowset > InsertNumber Then finalsetreplace = windowlines(InsertNumber) - 1
                                    If InstallMode = InstModes.Append Or windowset <= InsertNumber Then finalpanel = setreplace
                                    ' When the last entry number equals InsertNumber, the position
                                    ' moves one line up so the new entry lands before that last
                                    ' entry.
                                    If InstallMode = InstModes.Insert And windowset = InsertNumber Then finalsetreplace -= 1
                                    If InstallMode = InstModes.Insert Then finalpanel = InsertNumber
                                End If
                                ' Subtracting oloffset lines the position up with files whose
                                ' numbering starts at 1.
                                AircraftData.Insert(finalsetreplace - oloffset, "Window" & finalpanel.ToString("00") & "=XGauge")

                                'Write our window

                                AircraftData.Insert(cockpit + 0, "")
                                ' Reusing finalpanel keeps the [WindowNN] header in step with the
                                ' WindowNN= entry just added. With the entry inserted above the
                                ' anchor, index cockpit is the blank added earlier, so this
                                ' section lands right before the anchor section.
                                Corrector = finalpanel
                                AircraftData.Insert(cockpit + 1, "[Window" & Corrector.ToString("00") & "]")
                                AircraftData.Insert(cockpit + 2, "size_mm=240,193")
                                AircraftData.Insert(cockpit + 3, "position = 5")
                                AircraftData.Insert(cockpit + 4, "Visible = 0")
                                AircraftData.Insert(cockpit + 5, "ident = 14991")
                                AircraftData.Insert(cockpit + 6, "")
                                ' The gauge line uses the 240 by 193 size that matches size_mm.
                                ' The older 277 by 221 line is what HasX detects for replacement.
                                AircraftData.Insert(cockpit + 7, "gauge00=XGauge!WeatherMap,0,0,240,193")
                                AircraftData.Insert(cockpit + 8, "")
                                ' The temporary file is "panel.XGaugeWizard.cfg" beside the
                                ' original, and the backup name matches the one uninstall restores
                                ' from.
                                Dim ModifiedPanelFilename As String = AircraftPath(i).Substring(0, AircraftPath(i).Length - 3) & "BackupXGaugeWizard.cfg"
                                Dim TempPanelFilename As String = AircraftPath(i).Substring(0, AircraftPath(i).Length - 3) & "XGaugeWizard.cfg"
                                Dim fnum As Integer = FreeFile()
                                'save results to the temporary panel file
                                FileOpen(fnum, TempPanelFilename, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
                                Dim BufferString As String = Nothing
                                For Each BufferString In AircraftData
                                    PrintLine(fnum1, BufferString)
                                Next
                                FileClose(fnum1)

                                ' The current file is saved as the backup before the temporary
                                ' file replaces it. Every install run therefore overwrites the
                                ' backup with whatever the panel held just before.
                                FileCopy(AircraftPath(i), ModifiedPanelFilename)
                                FileCopy(TempPanelFilename, AircraftPath(i))

                            End If
                            ' The status text is rewritten after each modified panel, so the final
                            ' text reflects the totals at the last one. Panels skipped as too
                            ' short or already installed make up the "not updated" count.
                            Cursor.Current = Cursors.Default
                            txt_Title.Text = "Finished!"
                            txt_detail.Text = "X Gauge has been installed into " & AircraftsModified & " aicraft panels!"
                            ' Example: with 12 scanned panels and 9 modified, the text adds that 3
                            ' panels were not updated.
                            If AircraftPath IsNot Nothing AndAlso AircraftsModified < AircraftPath.Length Then
                                txt_detail.Text += " " & (AircraftPath.Length - AircraftsModified).ToString("0") & " aircraft panels were not updated (these are for non-flyable aircraft such as AI)."
                            End If
                            txt_detail.Text += vbNewLine
                            txt_detail.Text += vbNewLine
                            txt_detail.Text += "Press Finish to quit this program.  You can now access X Gauge within your aircraft!"
                            Button1.Text = "Finish"
                        End If
                        ' Uninstall sets the same finished text after every panel, whether or not
                        ' a backup existed for it.
                        If InstallMode = InstModes.Delete Then
                            Cursor.Current = Cursors.Default
                            txt_Title.Text = "Finished!"
                            txt_detail.Text = "X Gauge has been uninstalled from all aircraft panels!"
                            txt_detail.Text += vbNewLine
                            txt_detail.Text += vbNewLine
                            txt_detail.Text += "Press Finish to quit this program."
                            Button1.Text = "Finish"
                        End If
                    Catch ex As Exception
                        ' A failure on one panel only shows this box; the loop moves on to the
                        ' next path and the counters keep their values.
                        MsgBox("Error modifying panel: " & AircraftPath(i) & ": " & ex.Message & vbNewLine & "This panel could not be modified.  Normal operation will continue for other panels...", MsgBoxStyle.Exclamation)
                    End Try
                Next i
                ' Runs once after the loop. It replaces the status when no panel was modified in
                ' an install mode, including when every panel failed.
                If AircraftsModified = 0 And Not (InstallMode = InstModes.Delete) Then
                    Cursor.Current = Cursors.Default
                    txt_Title.Text = "Finished!"
                    txt_detail.Text = "There were no aircraft panels modified as X Gauge has already been installed to them all!  To reinstall the gauge, use the UNINSTALL mode first."
                    txt_detail.Text += vbNewLine
                    txt_detail.Text += vbNewLine
                    txt_detail.Text += "Press Finish to quit this program."
                    Button1.Text = "Finish"
                End If
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            txt_Title.Text = "ERROR!"
            txt_detail.Text = "Problem with installation X Gauge: " & ex.Message
            txt_detail.Text += vbNewLine
            txt_detail.Text += vbNewLine
            txt_detail.Text += "Press Finish to quit this program."
            Button1.Text = "Finish"
        End Try

    End Sub

    ''' <summary>
    ''' A Finish caption means either the last step completed or an error occurred, so the click
    ''' closes the form instead of advancing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Button1.Text = "Finish" Then
            Me.Close()
        Else
            ' From the welcome page the counter goes from 0 to 1. Values past 6 match no step, so
            ' extra clicks change nothing on screen.
            If FormActionCounter < 10 Then FormActionCounter += 1
            Loadit()

        End If
    End Sub

    ''' <summary>
    ''' Back is shown only from step 3 onward, and it never goes below step 2. Stepping back to 2
    ''' reruns the access check and file copies.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Resetting the caption to "Next >" lets the user continue after an error had switched it
        ' to Finish.
        If FormActionCounter > 2 Then FormActionCounter -= 1
        Button1.Text = "Next >"
        RadioButton1.Visible = False
        RadioButton2.Visible = False
        RadioButton3.Visible = False
        ComboBox1.Visible = False
        Label1.Visible = False
        Loadit()
    End Sub

    ''' <summary>
    ''' Each step method fully rewrites the page text, so moving forward or back simply reruns that
    ''' step.
    ''' </summary>
    Private Sub Loadit()
        Select Case FormActionCounter
            Case 1
                Form_1_Action()
            Case 2
                Form_2_Action()
            Case 3
                Form_3_Action()
            Case 4
                Form_4_Action()
            Case 5
                Form_5_Action()
            Case 6
                ' The wait cursor is reset to the default by step 6's status and error branches.
                Cursor.Current = Cursors.WaitCursor
                Form_6_Action()
        End Select
    End Sub

    ''' <summary>
    ''' Looks for fsx.exe and fs9.exe under each reported path. With exactly one found its name is
    ''' used; with none or both, DraroFen_Util_FSVersion is shown with the found names (Nothing when
    ''' none) and its FsVersion is taken.
    ''' </summary>
    Private Sub GetFSVersions()
        ' FSModes collects the names of the versions whose executable was found, in the order FSX
        ' then FS9.
        Dim TestFS9 As Boolean = False
        Dim TestFSX As Boolean = False
        Dim Install_Path As String = Nothing
        Dim FSCount As Integer = 0
        Dim FSModes() As String = Nothing

        ' These first lookups are only probes. The paths used for installation are fetched again
        ' in PopulateFSPaths once the version is known.
        Install_Path = GetFSXPath(0, False)
        If Not (Install_Path Is Nothing) Then
            ' A trailing backslash is added so the executable name can be joined directly.
            If Not (Install_Path.EndsWith("\")) Then Install_Path = Install_Path & "\"
            If System.IO.File.Exists(Install_Path & "fsx.exe") Then TestFSX = True
        End If

        Install_Path = GetFS9Path(0, False)
        If Not (Install_Path Is Nothing) Then
            If Not (Install_Path.EndsWith("\")) Then Install_Path = Install_Path & "\"
            If System.IO.File.Exists(Install_Path & "fs9.exe") Then TestFS9 = True
        End If

        ' ReDim Preserve grows the array by one per version found, so with both present it holds
        ' "FSX" then "FS9".
        If TestFSX Then
            ReDim Preserve FSModes(FSCount)
            FSModes(FSCount) = "FSX" : FSCount += 1
        End If

        If TestFS9 Then
            ReDim Preserve FSModes(FSCount)
            FSModes(FSCount) = "FS9" : FSCount += 1
        End If

        ' With zero or two versions found, the user picks in the dialog; with exactly one, it is
        ' used without asking.
        If FSCount > 1 Or FSCount = 0 Then
            Dim FSPick As New DraroFen_Util_FSVersion(AutoScaleSize)
            FSPick.PopFSVersionCombo(FSModes)
            FSPick.ShowDialog()
            fsVersion = FSPick.FsVersion
            If FSPick IsNot Nothing Then
                FSPick = Nothing
            End If
        Else
            ' On a single-line If, both statements after the colon belong to the condition, so
            ' Exit Sub runs only when that version was found.
            If TestFSX Then fsVersion = "FSX" : Exit Sub
            If TestFS9 Then fsVersion = "FS9" : Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Must run after GetFSVersions. For a version other than FSX or FS9, both paths stay Nothing
    ''' and step 2 reports the folder as not found.
    ''' </summary>
    Private Sub PopulateFSPaths()
        Select Case fsVersion
            Case "FSX"
                fsPath = GetFSXPath(AutoScaleSize, True)
                fsAppDataPath = GetFSXPrivateDataPath(AutoScaleSize, True)
            Case "FS9"
                fsPath = GetFS9Path(AutoScaleSize, True)
                fsAppDataPath = GetFS9PrivateDataPath(AutoScaleSize, True)
        End Select
    End Sub

    ''' <summary>
    ''' Converts DPI to a scale factor; for example, 120 DPI gives 1.25 and 96 gives 1.
    ''' </summary>
    Private Sub GetScaleValue()
        AutoScaleSize = currDPIValue / 96
    End Sub

    ''' <summary>
    ''' The order matters here: the DPI has to be read before GetScaleValue, the scale before the
    ''' picker dialog, and the version before PopulateFSPaths. Form1_Load runs later and relies on
    ''' fsVersion already being set.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Together these styles make the form paint itself into a back buffer during WM_PAINT.
        ' UpdateStyles applies them to the existing window.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        ' CreateGraphics is used only to read DpiX, and the Graphics object is disposed straight
        ' away.
        Dim g As Graphics = Me.CreateGraphics
        currDPIValue = g.DpiX
        g.Dispose()
        GetScaleValue()
        GetFSVersions()
        PopulateFSPaths()
        ' MouseDown is attached here by hand, while MouseUp and MouseMove are wired with Handles
        ' clauses.
        AddHandler Me.MouseDown, AddressOf Form1_MouseDown
    End Sub

    ''' <summary>
    ''' Example: a press at client point (40, 20) stores (-40, -20). A press 75 or more pixels down
    ''' stores a Y that disables dragging.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mouse_offset = New Point(-e.X, -e.Y)
    End Sub

    ''' <summary>
    ''' Setting Y to -100 makes 0 - Y equal 100, which fails the under-75 test, so moving without a
    ''' fresh press does not drag.
    ''' </summary>
    Private Sub Form1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        mouse_offset.Y = -100
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' While the left button is held after a press near the top edge, the form follows the
        ' cursor so the grabbed point stays under it. For example, the cursor at screen (500, 300)
        ' with offset (-40, -20) puts the form at (460, 280).
        If e.Button = Windows.Forms.MouseButtons.Left And 0 - mouse_offset.Y < 75 Then
            Dim mouse As Point = MousePosition
            mouse.Offset(mouse_offset.X, mouse_offset.Y)
            Me.Location = mouse
        End If
    End Sub

    Private Sub btn_minimise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_minimise.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub

End Class

' Drives a batch of automated weather-graphics snapshots by feeding weather settings to an
' external graphics program. btn_Ok_Click checks that the program for the active fsVersion is
' installed and set up, and records its executable and weather-file paths in fields. It then
' starts Timer1, and Timer1_Tick calls GO_Process_Code once per set. Each call picks a weather
' category, writes that category's values to the weather file, and runs the program elevated,
' waiting for it to exit. It then names the capture from a persistent counter and hands off to the
' capture routines.
Imports PeldaTo
Imports System.IO

Public Class ExtendedIntegration

    ''' <summary>
    ''' Executable started by GO_Process_Code. Set by Is_XG_Installed or Is_ASG_Installed, and
    ''' Nothing when the executable file is absent.
    ''' </summary>
    Private mLaunchPath As String = Nothing
    ''' <summary>
    ''' Weather file that GO_Process_Code overwrites on each set. It is filled only when detection
    ''' succeeds, so detection must run before the first tick.
    ''' </summary>
    Private mWxInfoPath As String = Nothing
    Private mASGIniPath As String = Nothing
    ''' <summary>
    ''' Combo box index copied in btn_Ok_Click: 0 means cycle through all categories, and 1 to 7
    ''' pick one category.
    ''' </summary>
    Private mSelCat As Integer = 0
    ''' <summary>
    ''' Number of the set being worked on. Timer1_Tick compares it with the requested count to
    ''' detect completion.
    ''' </summary>
    Private mThisSet As Integer = 0
    ''' <summary>
    ''' Two-phase toggle for Timer1_Tick: False means the next tick processes mThisSet, and True
    ''' means the next tick only announces the following set.
    ''' </summary>
    Private Alternateflag As Boolean = False
    Private tooflag As Boolean = False
    ''' <summary>
    ''' Last category used, kept between calls so that cycle mode advances one step per set.
    ''' </summary>
    Private currtype As Integer = 0

    ''' <summary>
    ''' Status dialog shown while sets run. btn_Ok_Click disposes and replaces it, and Timer1_Tick
    ''' replaces it with the result dialog.
    ''' </summary>
    Dim StatMessage As New PeldaTo.HiFi_Util_Msg(autoScaleSize)


    ''' <summary>
    ''' Runs one set: category choice, weather file, external program, counter-based name, then
    ''' capture. Timer1_Tick stops the timer before calling this, because the WaitForExit call below
    ''' blocks until the program exits.
    ''' </summary>
    Private Sub GO_Process_Code()
        'Prepare wx-category/settings
        Dim alstring As String = Nothing
        Dim astring As String = Nothing
        Dim vstring As String = Nothing
        Dim silentstring As String = Nothing
        Dim fldwnd As String = Nothing
        Dim sldist As String = Nothing
        Dim btstring As String = Nothing
        ' Written only in the "FSX" branch, together with skyscapeoption.
        Dim autoinstalloption As String = "True"
        Dim skyscapeoption As String = "False"
        Dim cstring As String = Nothing
        Dim wnsstring As String = Nothing
        Dim wxrstring As String = Nothing
        Dim rstring As String = Nothing
        Dim sstring As String = Nothing
        Dim wdfstring As String = Nothing
        Dim wdastring As String = Nothing
        Dim category As String = Nothing


        ' In cycle mode currtype steps through 1 to 7 and wraps. It starts at 0, so with 7 sets
        ' the first call gives 1 (Universal), the seventh gives 7 (Overcast), and an eighth would
        ' give 1 again.
        If mSelCat = 0 Then
            'All categories are selected, so iterate to the next
            If currtype < 7 Then
                currtype = currtype + 1
            Else
                currtype = 1
            End If
        Else
            ' Outside cycle mode the index is used directly. An index above 7, or -1 with no
            ' selection, falls to Case Else.
            currtype = mSelCat
        End If

        Select Case currtype
            Case 1 'Universal
                category = "Universal"
                silentstring = "NORMAL"
                alstring = "15"
                astring = "70"
                vstring = "10"

                wxrstring = "5"
                cstring = "5"
                rstring = "0"
                sstring = "0"
                wdfstring = "5"
                wdastring = "5"

            Case 2 'Clear
                category = "Clear"
                silentstring = "NORMAL"
                alstring = "5"
                astring = "50"
                vstring = "15"

                wxrstring = "9"
                cstring = "0"
                rstring = "0"
                sstring = "0"
                wdfstring = "3"
                wdastring = "7"
            Case 3 'Stormy
                category = "Stormy"
                silentstring = "LOW"
                alstring = "30"
                astring = "90"
                vstring = "3"

                wxrstring = "2"
                cstring = "9"
                rstring = "8"
                sstring = "5"
                wdfstring = "8"
                wdastring = "7"

            Case 4 'IMC
                category = "IMC"
                silentstring = "HIGH"
                alstring = "10"
                astring = "50"
                vstring = "1"

                wxrstring = "1"
                cstring = "10"
                rstring = "0"
                sstring = "0"
                wdfstring = "5"
                wdastring = "5"

            Case 5 'Snow
                category = "Snow"
                silentstring = "NORMAL"
                alstring = "10"
                astring = "50"
                vstring = "3"

                wxrstring = "2"
                cstring = "8"
                rstring = "0"
                sstring = "9"
                wdfstring = "5"
                wdastring = "5"


            Case 6 'Rain
                category = "Rain"
                silentstring = "NORMAL"
                alstring = "10"
                astring = "50"
                vstring = "3"

                wxrstring = "2"
                cstring = "8"
                rstring = "9"
                sstring = "0"
                wdfstring = "5"
                wdastring = "5"

            Case 7 'Overcast
                category = "Overcast"
                silentstring = "NORMAL"
                alstring = "10"
                astring = "50"
                vstring = "3"

                wxrstring = "1"
                cstring = "10"
                rstring = "0"
                sstring = "0"
                wdfstring = "5"
                wdastring = "5"

            ' Fallback category values. Its al and a strings differ from Case 1 (10 and 50 against
            ' 15 and 70).
            Case Else 'Universal
                category = "Universal"
                silentstring = "NORMAL"
                alstring = "10"
                astring = "50"
                vstring = "10"

                wxrstring = "5"
                cstring = "5"
                rstring = "0"
                sstring = "0"
                wdfstring = "5"
                wdastring = "5"

        End Select

        ' Each branch writes a different key set. The "FSX" branch uses the cloud, wind, rain,
        ' snow and visibility strings, and the other branch uses silentstring, alstring, astring
        ' and vstring.
        Dim fstr As New ArrayList
        If fsVersion = "FSX" Then
            fstr.Add("[WxConditions]")
            fstr.Add("AutoInstall = " & autoinstalloption)
            fstr.Add("SkyScapeMode = " & skyscapeoption)
            fstr.Add("AvgCloudCover = " & cstring)
            fstr.Add("AvgSurfaceWindSpeed = " & wdfstring)
            fstr.Add("AvgAloftWindSpeed = " & wdastring)
            fstr.Add("AvgRainIntensity = " & rstring)
            fstr.Add("AvgSnowIntensity = " & sstring)
            fstr.Add("AvgSurfaceVis = " & wxrstring)
        Else  'fsversion is fs9
            fstr.Add("[CurrentWx]")
            fstr.Add("Airstability = " & silentstring)
            fstr.Add("Windspeed = " & alstring)
            fstr.Add("Aloftspeed = " & astring)
            fstr.Add("Visibility = " & vstring)
        End If

        ' Output mode replaces the whole weather file each set, so no values carry over from the
        ' previous category.
        Dim mFileNum As Integer = FreeFile()
        FileOpen(mFileNum, mWxInfoPath, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
        For Each s As String In fstr
            PrintLine(mFileNum, s)
        Next s
        FileClose(mFileNum)

        Dim proc As Process
        Dim startinfo As String = ""
        ' The argument string depends on fsVersion, and the other branch passes a quoted name.
        If fsVersion = "FSX" Then
            startinfo = "/asaautoinstall"
        Else
            startinfo = "-AUTO ""Wx-Influenced"""
        End If
        proc = New System.Diagnostics.Process
        ' Verb "runas" needs shell execution and asks Windows to start the program with elevated
        ' rights.
        proc.StartInfo.UseShellExecute = True
        proc.StartInfo.Verb = "runas"
        proc.StartInfo.FileName = mLaunchPath
        proc.StartInfo.Arguments = startinfo
        proc.Start()

        ' Blocks until the program exits, so the weather file has been used before capture starts.
        proc.WaitForExit()

        'Prepare set capture
        ASA_Graphics_Capture.mSilentCategory = category

        'Prepare the set name for silent capture
        Dim mCtr2Path As String = ASAAppData & "\ei_ctr2.dat"
        ' Counter for snapshot names, kept in a file so numbering continues across runs. A missing
        ' file, unreadable text or a read error leaves it at 0, so the first name is
        ' "AutoSnapshot1". Val turns non-numeric text into 0.
        Dim mCurrCtr As Integer = 0
        'Try to read the counter file
        If File.Exists(mCtr2Path) Then
            Dim mFileNumber As Integer = FreeFile()
            Try
                FileOpen(mFileNumber, mCtr2Path, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                Dim mLineinread As String = Nothing
                mLineinread = LineInput(mFileNumber)
                If mLineinread IsNot Nothing Then
                    mCurrCtr = CInt(Val(mLineinread))
                End If
            Catch ex As Exception
                'just ignore
            End Try
            FileClose(mFileNumber)
        End If

        ' Example: a file holding "4" gives 5, saves "5", and names the capture "AutoSnapshot5".
        mCurrCtr += 1

        'Save counter file
        Try
            mFileNum = FreeFile()
            FileOpen(mFileNum, mCtr2Path, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            PrintLine(mFileNum, mCurrCtr.ToString)
        Catch ex As Exception

        End Try
        FileClose(mFileNum)

        ' mSilentName and mSilentCategory are set before the two capture calls, and
        ' mSilentCategory is reset afterwards.
        mSilentName = "AutoSnapshot" & mCurrCtr.ToString

        CaptureCurrentFSFiles()

        CaptureTimerCode()

        'Clear vars
        ASA_Graphics_Capture.mSilentCategory = Nothing


    End Sub

    ''' <summary>
    ''' Returns True only when the first registry value names a folder that contains ASG.exe and the
    ''' second key also gives a folder. If a key is missing, OpenSubKey returns Nothing, GetValue
    ''' then throws, and the Catch turns that into Nothing. Besides the result, it fills
    ''' mASGIniPath, mLaunchPath and mWxInfoPath.
    ''' </summary>
    Private Function Is_ASG_Installed() As Boolean
        'Check Registry
        'hkey_local_machine\software\hifi\asgraphics\install_path
        '\asg.exe is appended
        Dim mAGImageSubKey As String = "Software\HiFi\ASGraphics"
        Dim mASGInstallPathKey As String = "Install_Path"

        'Get the registry base value for process elements
        Dim mASGInstallPath As String = Nothing

        Dim skv As Microsoft.Win32.RegistryKey
        Try
            skv = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(mAGImageSubKey)
            mASGInstallPath = skv.GetValue(mASGInstallPathKey)
            skv.Close()
        Catch ex As Exception
            mASGInstallPath = Nothing
        End Try

        If mASGInstallPath IsNot Nothing Then
            If Not mASGInstallPath.EndsWith("\") Then
                mASGInstallPath = mASGInstallPath & "\"
            End If
            ' The ini path is set before the executable check, so it stays filled even when the
            ' executable is missing.
            mASGIniPath = mASGInstallPath & "ASG.ini"
            mASGInstallPath = mASGInstallPath & "ASG.exe"
            If Not File.Exists(mASGInstallPath) Then
                mASGInstallPath = Nothing
            End If

            ' Assigned even when Nothing, so a failed check also clears mLaunchPath.
            mLaunchPath = mASGInstallPath
        End If

        ' The weather file is placed in the folder from a second key, not the executable's folder.
        If mASGInstallPath IsNot Nothing Then
            'hkey_local_machine\software\hifi\asv6\install_path
            mASGInstallPath = Nothing
            mAGImageSubKey = "Software\HiFi\ASv6"
            mASGInstallPathKey = "Install_Path"
            Dim skvnew As Microsoft.Win32.RegistryKey
            Try
                skvnew = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(mAGImageSubKey)
                mASGInstallPath = skvnew.GetValue(mASGInstallPathKey)
                skvnew.Close()
            Catch ex As Exception
                mASGInstallPath = Nothing
            End Try

            If mASGInstallPath IsNot Nothing Then
                If Not mASGInstallPath.EndsWith("\") Then
                    mASGInstallPath = mASGInstallPath & "\"
                End If
                ' A trailing backslash was ensured first. For example, a registry folder of C:\X
                ' gives C:\X\igs_wx.dat.
                mWxInfoPath = mASGInstallPath & "igs_wx.dat"
                Return True
            Else
                Return False
            End If

        End If

        Return False
    End Function

    ''' <summary>
    ''' Same pattern as Is_ASG_Installed, but it reads the current-user hive and takes the
    ''' weather-file folder from ASA_Data.FSXAppDataPath rather than a second registry key. It
    ''' returns True only when the executable exists and that folder is not Nothing.
    ''' </summary>
    Private Function Is_XG_Installed() As Boolean
        'Check Registry
        Dim mAGImageSubKey As String = "Software\HiFi\XGraphics"
        Dim mASGInstallPathKey As String = "Install_Path"

        'Get the registry base value for process elements
        Dim mASGInstallPath As String = Nothing

        Dim skv As Microsoft.Win32.RegistryKey
        Try
            skv = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(mAGImageSubKey)
            mASGInstallPath = skv.GetValue(mASGInstallPathKey)
            skv.Close()
        Catch ex As Exception
            mASGInstallPath = Nothing
        End Try

        If mASGInstallPath IsNot Nothing Then
            If Not mASGInstallPath.EndsWith("\") Then
                mASGInstallPath = mASGInstallPath & "\"
            End If

            mASGInstallPath = mASGInstallPath & "XGraphicsEngine.exe"
            If Not File.Exists(mASGInstallPath) Then
                mASGInstallPath = Nothing
            End If


            mLaunchPath = mASGInstallPath
        End If


        If mASGInstallPath IsNot Nothing Then
            mASGInstallPath = ASA_Data.FSXAppDataPath
            If mASGInstallPath IsNot Nothing Then
                If Not mASGInstallPath.EndsWith("\") Then
                    mASGInstallPath = mASGInstallPath & "\"
                End If
                mWxInfoPath = mASGInstallPath & "asx-wx-info.dat"
                Return True
            Else
                Return False
            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Shows a modal error only for "XG" or "ASG"; any other name shows nothing. Each dialog is
    ''' closed once the user dismisses it.
    ''' </summary>
    Private Sub AddonNotFoundMsg(ByVal addonname As String)
        If addonname = "XG" Then
            Dim mNot_Installed_Msg As PeldaTo.HiFi_Util_Msg = Nothing
            mNot_Installed_Msg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            mNot_Installed_Msg.StartPosition = FormStartPosition.CenterScreen
            mNot_Installed_Msg.Message = "XG was not located on this system, which is required for this feature.  For more information about XG please see http://www.wxaddons.example."
            mNot_Installed_Msg.Title = "XGraphics was not found"
            mNot_Installed_Msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
            mNot_Installed_Msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgError
            mNot_Installed_Msg.ShowDialog()
            mNot_Installed_Msg.Close()
        End If
        If addonname = "ASG" Then
            Dim mNot_Installed_Msg As PeldaTo.HiFi_Util_Msg = Nothing
            mNot_Installed_Msg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            mNot_Installed_Msg.StartPosition = FormStartPosition.CenterScreen
            mNot_Installed_Msg.Message = "ASG was not located on this system, which is required for this feature.  For more information about ASG (Part of ASv6.5), please see http://www.wxaddons.example."
            mNot_Installed_Msg.Title = "ActiveSky Graphics was not found"
            mNot_Installed_Msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
            mNot_Installed_Msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgError
            mNot_Installed_Msg.ShowDialog()
            mNot_Installed_Msg.Close()
        End If
    End Sub


    ''' <summary>
    ''' Order matters here: clamp the set count, detect and check the program for the current
    ''' fsVersion, record the category, then start the timer loop. Any failed check returns before
    ''' the timer starts, so nothing is processed.
    ''' </summary>
    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
        'Prepare the number of counts
        mThisSet = 0
        Alternateflag = False
        ' Clamps the count to 1 to 500. Non-numeric text becomes "20". Decimals are rounded by
        ' CInt, so "3.7" becomes "4". "0" or "-5" becomes "1".
        If txt_NumberofSets.Text IsNot Nothing Then
            If Not IsNumeric(txt_NumberofSets.Text) Then
                txt_NumberofSets.Text = "20"
            End If
            If Val(txt_NumberofSets.Text) < 1 Then
                txt_NumberofSets.Text = "1"
            End If
            If Val(txt_NumberofSets.Text) > 500 Then
                txt_NumberofSets.Text = "500"
            End If
            txt_NumberofSets.Text = CInt(Val(txt_NumberofSets.Text)).ToString
        End If

        'Check for the add-on presence in either FSX or FS9
        If fsVersion = "FSX" Then
            'Is XG installed?
            If Not Is_XG_Installed() Then
                AddonNotFoundMsg("XG")
                Return
            Else
                Try
                    Dim fversion As System.Diagnostics.FileVersionInfo
                    ' Needs mLaunchPath from Is_XG_Installed, which is non-Nothing when it returns
                    ' True. The version check is a substring test: any FileVersion containing
                    ' "301" passes.
                    fversion = FileVersionInfo.GetVersionInfo(mLaunchPath)
                    If fversion IsNot Nothing Then
                        If Not fversion.FileVersion.Contains("301") Then
                            Dim mWrongver_msg As PeldaTo.HiFi_Util_Msg = Nothing
                            mWrongver_msg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                            mWrongver_msg.StartPosition = FormStartPosition.CenterScreen
                            mWrongver_msg.Message = "You must upgrade your XG version to SP4 (B301) before this feature will operate.  Please visit http://www.wxaddons.example/support.php for the free upgrade download to XG SP4."
                            mWrongver_msg.Title = "Wrong XG Version"
                            mWrongver_msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                            mWrongver_msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgError
                            mWrongver_msg.ShowDialog()
                            mWrongver_msg.Close()
                            Return
                        End If
                    End If
                    fversion = Nothing

                Catch ex As Exception
                    Dim mXGCheckerr_msg As PeldaTo.HiFi_Util_Msg = Nothing
                    mXGCheckerr_msg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    mXGCheckerr_msg.StartPosition = FormStartPosition.CenterScreen
                    mXGCheckerr_msg.Message = "Please make sure XG is installed and working properly."
                    mXGCheckerr_msg.Title = "Problem accessing XG."
                    mXGCheckerr_msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                    mXGCheckerr_msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgError
                    mXGCheckerr_msg.ShowDialog()
                    mXGCheckerr_msg.Close()
                    Return
                End Try
            End If

        Else
            If Not Is_ASG_Installed() Then
                AddonNotFoundMsg("ASG")
                Return
            Else


                'Check ASG.ini to be sure that KeepASGRunning is disabled
                Dim mFileN As Integer = FreeFile()
                Dim mLineins As String
                ' Scans the ini line by line. The first line with the "False" setting ends the
                ' scan, and a line with the "True" setting aborts with a message. A missing ini
                ' file, or neither line present, lets processing continue.
                If File.Exists(mASGIniPath) Then
                    FileOpen(mFileN, mASGIniPath, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                    Do Until EOF(mFileN)
                        mLineins = LineInput(mFileN)
                        If mLineins IsNot Nothing Then
                            If mLineins.Contains("KeepASGRunning = ""False""") Then
                                Exit Do
                            End If
                            If mLineins.Contains("KeepASGRunning = ""True""") Then
                                Dim nf_Msg As PeldaTo.HiFi_Util_Msg = Nothing
                                nf_Msg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                nf_Msg.StartPosition = FormStartPosition.CenterScreen
                                nf_Msg.Message = "Your ""Keep ASG Running on Auto Submit"" option in ASG needs to be turned OFF in order for this feature to work.  Please change the ASG option and try again."
                                nf_Msg.Title = "ASG Option Incorrect"
                                nf_Msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                                nf_Msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgError
                                nf_Msg.ShowDialog()
                                nf_Msg.Close()
                                ' The file is closed here too, because Return skips the FileClose
                                ' after the loop.
                                FileClose(mFileN)
                                Return
                            End If
                        End If
                    Loop
                    FileClose(mFileN)
                End If
            End If
        End If

        ' Read only after all checks pass, so a failed attempt leaves the previous category in
        ' place.
        mSelCat = cb_wxcat.SelectedIndex

        'Start the process which initiates the loop 
        StatMessage.Dispose()
        StatMessage = New HiFi_Util_Msg(autoScaleSize)
        StatMessage.TopMost = False
        StatMessage.StartPosition = FormStartPosition.CenterScreen
        ' The estimate in minutes is the set count itself.
        StatMessage.Message = "Processing your sets.. please wait, this will take approximately " & txt_NumberofSets.Text & " minutes..."
        StatMessage.Title = "Processing..."
        StatMessage.ButtonStyle = HiFi_Util_Msg.eButtonStyle.None
        StatMessage.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgInformation
        StatMessage.Show()
        StatMessage.Refresh()

        ' The first tick after 5000 ms only refreshes the dialog and moves mThisSet from 0 to 1.
        ' See Timer1_Tick for the two-tick cycle per set.
        Timer1.Interval = 5000
        Timer1.Enabled = True

    End Sub

    Private Sub DatePause()
        Dim wstcnt As Integer = 0
        Do Until 1 = 0
            Dim waschange As Long = DateDiff(DateInterval.Second, Now(), DateAdd(DateInterval.Month, 3, Now()))
            If waschange > 0 Then
                Dim newcnt As Integer = 0
            End If
            wstcnt = wstcnt + 1
            If wstcnt > 1000 Then
                Exit Do
            End If
        Loop
    End Sub




    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Index 0 selects cycle mode, and a default of 7 sets visits each of the seven categories
    ''' once.
    ''' </summary>
    Private Sub ExtendedIntegration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cb_wxcat.SelectedIndex = 0
        txt_NumberofSets.Text = "7"

        If fsVersion = "FSX" Then
            lbl_fsmodeinfo.Text = "FSX Mode is Active.  XG will be used for graphics generation.  Note that XG must be updated to SP4 (B301) for compatibility.  Please make sure XG and FSX are closed before continuing."
        Else
            lbl_fsmodeinfo.Text = "FS9 Mode is Active.  ASG will be used for graphics generation.  Please prepare ASG by starting it, ensuring that Keep ASG Running on Auto Submit is UNCHECKED, saving options and then CLOSING ASG.  FS9 must also be closed."
        End If

    End Sub



    ''' <summary>
    ''' Each set takes two ticks. A processing tick runs GO_Process_Code for mThisSet. A status tick
    ''' announces the next set and then increments mThisSet. For 2 sets: tick 1 moves 0 to 1, tick 2
    ''' processes set 1, tick 3 shows "set 2" and moves to 2, and tick 4 processes set 2 and
    ''' finishes.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try


            If mThisSet = 0 Then
                'Show Pre-Status box with no percentage
                StatMessage.Update()
            Else
                'Show the percentage bar
                'and set count
                If Alternateflag = True Then
                    Alternateflag = False
                    StatMessage.Message = "Processing set " & CStr(mThisSet + 1) & " of " & txt_NumberofSets.Text & "..."
                    StatMessage.Update()
                Else
                    Alternateflag = True
                    StatMessage.Message = "Processing set " & CStr(mThisSet) & " of " & txt_NumberofSets.Text & "..."
                    StatMessage.Update()

                    ' Stopped before the blocking call so that no further tick can arrive while
                    ' the external program runs. The timer is restarted below.
                    Timer1.Stop()
                    GO_Process_Code()

                    StatMessage.Refresh()

                End If
            End If


            ' Val returns a Double, but the comparison with the Integer counter still works for
            ' the whole numbers left by btn_Ok_Click. A match is only possible right after a
            ' processing tick, because a status tick moves mThisSet past a value that has already
            ' been checked.
            If mThisSet = Val(txt_NumberofSets.Text) Then
                'Done processing, unload timer and close AutoSave dialog, show success
                mThisSet = 1
                Timer1.Stop()
                StatMessage.Close()

                StatMessage = New HiFi_Util_Msg(autoScaleSize)
                StatMessage.StartPosition = FormStartPosition.CenterScreen
                StatMessage.Message = "Your set(s) were successfully created!"
                StatMessage.Title = "Processing Complete!"
                StatMessage.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKOnly
                StatMessage.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgInformation
                StatMessage.ShowDialog()
                StatMessage.Close()
                Me.Close()


            Else
                ' Counts up only after a status tick, because the Alternateflag toggle above has
                ' just set it to False.
                If Not Alternateflag Then mThisSet = mThisSet + 1
                Timer1.Interval = 5000
                ' Stop and Start together restart the full 5000 ms wait after processing.
                Timer1.Stop()
                Timer1.Start()
            End If

        Catch ex As Exception
            StatMessage.Close()

            StatMessage = New HiFi_Util_Msg(autoScaleSize)
            StatMessage.StartPosition = FormStartPosition.CenterScreen
            StatMessage.Message = "There was a problem during processing.  Please make sure your graphics add-on is installed and configured properly, with any 'close after auto-submit' options DISABLED, then try again."
            StatMessage.Title = "Error"
            StatMessage.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKOnly
            StatMessage.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgError
            StatMessage.ShowDialog()
            StatMessage.Close()
            Timer1.Enabled = False
        End Try
    End Sub
End Class

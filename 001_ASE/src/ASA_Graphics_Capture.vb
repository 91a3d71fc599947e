''' <summary>
''' Snapshots of the simulator's weather graphics files (captures) and their weather influence.
''' </summary>
Public Class ASA_Graphics_Capture
    ''' <summary>
    ''' Category and name given to the next capture taken without asking (extended integration).
    ''' </summary>
    Public Shared mSilentCategory As String = Nothing
    Public Shared mSilentName As String = Nothing

    ''' <summary>
    ''' The capture being taken: named and filed by CaptureCurrentFSFiles, finished by CaptureTimerCode.
    ''' </summary>
    Private Shared mPendingName As String = Nothing
    Private Shared mPendingCategory As String = Nothing
    Private Shared mPendingAutoSelect As Boolean = False
    Private Shared WithEvents mCaptureTimer As Timer

    Private Shared Function SnapshotFolder() As String
        Return ASAAppData & "\Snapshot"
    End Function

    Private Shared Function SimFolder() As String
        Return IIf(fsVersion = "FSX", FSXPath, FS9Path)
    End Function

    ''' <summary>
    ''' The simulator's weather graphics files, one folder\pattern a line, relative to its folder.
    ''' </summary>
    Public Shared Sub CreateNewFileList()
        IO.Directory.CreateDirectory(SnapshotFolder())
        PeldaTo.DraroFen_INIFile.WriteIni(SnapshotFolder() & "\Capture" & fsVersion & "FileList.dat", {"Texture\cloud*.bmp", "Texture\sky*.bmp"})
    End Sub

    ''' <summary>
    ''' The weather influence categories, one a line, as the tree shows them.
    ''' </summary>
    Public Shared Sub CreateNewWxInfList()
        IO.Directory.CreateDirectory(SnapshotFolder())
        PeldaTo.DraroFen_INIFile.WriteIni(SnapshotFolder() & "\WxInfList.dat", {"Universal", "Clear", "Stormy", "IMC", "Rain", "Snow", "Overcast"})
    End Sub

    ''' <summary>
    ''' The installed capture of each version; "None" until one is installed.
    ''' </summary>
    Public Shared Sub CreateCaptureConfig()
        WriteInstalled("None", "None")
    End Sub

    Private Shared Sub WriteInstalled(ByVal fsx As String, ByVal fs9 As String)
        IO.Directory.CreateDirectory(SnapshotFolder())
        PeldaTo.DraroFen_INIFile.WriteIni(SnapshotFolder() & "\snapshots.cfg", {"[Snapshot Config]", "InstalledSnapshotFSX=" & fsx, "InstalledSnapshotFS9=" & fs9})
    End Sub

    Private Shared Function ReadInstalled(ByVal version As String) As String
        Dim v As String = PeldaTo.DraroFen_INIFile.ReadIni(SnapshotFolder() & "\snapshots.cfg", "Snapshot Config", "InstalledSnapshot" & version)
        Return IIf(v Is Nothing, "None", v)
    End Function

    Public Shared Function GetWxInfList() As String()
        Dim f As String = SnapshotFolder() & "\WxInfList.dat"
        If Not IO.File.Exists(f) Then Return Nothing
        Return IO.File.ReadAllLines(f).Select(Function(l) l.Trim()).Where(Function(l) l <> "").ToArray()
    End Function

    ''' <summary>
    ''' Copies the listed graphics files found under fromRoot to the same places under toRoot.
    ''' </summary>
    Private Shared Function CopyListedFiles(ByVal fromRoot As String, ByVal toRoot As String) As Integer
        Dim n As Integer = 0
        For Each line As String In IO.File.ReadAllLines(SnapshotFolder() & "\Capture" & fsVersion & "FileList.dat")
            line = line.Trim()
            If line = "" Then Continue For
            Dim folder As String = "", pattern As String = line
            If line.Contains("\") Then
                folder = line.Substring(0, line.LastIndexOf("\"))
                pattern = line.Substring(line.LastIndexOf("\") + 1)
            End If
            If Not IO.Directory.Exists(fromRoot & "\" & folder) Then Continue For
            IO.Directory.CreateDirectory(toRoot & "\" & folder)
            For Each f As String In IO.Directory.GetFiles(fromRoot & "\" & folder, pattern)
                IO.File.Copy(f, toRoot & "\" & folder & "\" & IO.Path.GetFileName(f), True)
                LogMessage(ASAAppData, "Copied " & folder & "\" & IO.Path.GetFileName(f), "SnapshotInstall_Log.txt", False, True)
                n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>
    ''' Takes a snapshot of the simulator's graphics files: named and filed by the user, or silently
    ''' under mSilentName and mSilentCategory (then the caller finishes it with CaptureTimerCode).
    ''' </summary>
    Public Shared Sub CaptureCurrentFSFiles()
        If mSilentCategory IsNot Nothing Then
            mPendingName = mSilentName
            mPendingCategory = mSilentCategory
            mPendingAutoSelect = True
            Return
        End If

        Dim m As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
        m.StartPosition = FormStartPosition.CenterScreen
        m.Message = "Please enter a name for this snapshot."
        m.Title = "Take Snapshot"
        m.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkCancel
        m.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgQuestion
        m.TextboxRequired = True
        m.ShowDialog()
        ' The selection list lies over the name box, so the weather influence is asked next.
        If m.ButtonDialogResult = PeldaTo.HiFi_Util_Msg.eResult.OK And m.NewName <> Nothing Then
            m.Message = "Please choose the weather influence for snapshot " & m.NewName & "."
            m.ComboRequired = True
            m.PopulateCombo(GetWxInfList())
            m.ShowDialog()
        End If
        Dim ok As Boolean = m.ButtonDialogResult = PeldaTo.HiFi_Util_Msg.eResult.OK
        Dim name As String = m.NewName, category As String = m.SelectedItem
        m.Dispose()
        If Not ok Or name = Nothing Or category = Nothing Then Return
        If IO.Path.GetInvalidFileNameChars().Any(Function(c) name.Contains(c)) Or IO.Directory.Exists(ASASnapshotPath & "\" & name) Then
            Dim w As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
            w.StartPosition = FormStartPosition.CenterScreen
            w.Message = "A snapshot named """ & name & """ cannot be made.  Please choose another name."
            w.Title = "Snapshot Name"
            w.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkOnly
            w.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgExclamation
            w.ShowDialog()
            w.Dispose()
            Return
        End If
        mPendingName = name
        mPendingCategory = category
        mPendingAutoSelect = False
        ' The copy runs once the dialog has gone from the screen.
        mCaptureTimer = New Timer With {.Interval = 100}
        mCaptureTimer.Start()
    End Sub

    Private Shared Sub mCaptureTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mCaptureTimer.Tick
        CaptureTimerCode()
    End Sub

    ''' <summary>
    ''' Finishes the capture CaptureCurrentFSFiles named: copies the files, writes its snapshot.cfg
    ''' and lists it on the graphics screen.
    ''' </summary>
    Public Shared Sub CaptureTimerCode()
        If mCaptureTimer IsNot Nothing Then mCaptureTimer.Stop() : mCaptureTimer.Dispose() : mCaptureTimer = Nothing
        If mPendingName Is Nothing Then Return
        Dim folder As String = ASASnapshotPath & "\" & mPendingName
        IO.Directory.CreateDirectory(folder)
        Dim n As Integer = CopyListedFiles(SimFolder(), folder)
        PeldaTo.DraroFen_INIFile.WriteIni(folder & "\snapshot.cfg", {"[Snapshot Config]", "WxInf=" & mPendingCategory, "WxInfAutoSelect=" & mPendingAutoSelect.ToString})
        LogMessage(ASAAppData, "Snapshot " & mPendingName & " taken (" & n & " files, " & mPendingCategory & ")", "ASE_Log.txt", False, True)
        Dim name As String = mPendingName
        mPendingName = Nothing
        If mGraphics IsNot Nothing Then
            mGraphics.LoadGraphicsControl()
            mGraphics.SelectNodeByCaptureName(name)
        End If
    End Sub

    ''' <summary>
    ''' Copies a capture's files over the simulator's and records it as installed. Without a name,
    ''' auto-select: an auto-select capture whose weather influence fits the weather at the aircraft
    ''' (else a Universal one) is installed, unless the installed one already fits.
    ''' </summary>
    Public Shared Sub InstallCapture(ByVal CaptureName As String)
        If CaptureName Is Nothing Then
            ' The auto-select captures by weather influence; the weather is looked at only when there are some.
            Dim auto As New Dictionary(Of String, List(Of String))
            If IO.Directory.Exists(ASASnapshotPath) Then
                For Each d As String In IO.Directory.GetDirectories(ASASnapshotPath)
                    Dim cfg As String = d & "\snapshot.cfg"
                    If PeldaTo.DraroFen_INIFile.ReadIni(cfg, "Snapshot Config", "WxInfAutoSelect") <> "True" Then Continue For
                    Dim c As String = PeldaTo.DraroFen_INIFile.ReadIni(cfg, "Snapshot Config", "WxInf")
                    If Not auto.ContainsKey(c) Then auto(c) = New List(Of String)
                    auto(c).Add(IO.Path.GetFileName(d))
                Next
            End If
            If auto.Count = 0 Then Return
            Dim category As String = CurrentWxInf()
            Dim fits As List(Of String) = Nothing
            If Not auto.TryGetValue(category, fits) AndAlso Not auto.TryGetValue("Universal", fits) Then Return
            If fits.Contains(ReadInstalled(fsVersion)) Then Return
            CaptureName = fits(New Random().Next(fits.Count))
        End If
        Dim folder As String = ASASnapshotPath & "\" & CaptureName
        If Not IO.Directory.Exists(folder) Then Throw New IO.DirectoryNotFoundException("No snapshot " & CaptureName)
        LogMessage(ASAAppData, "Installing snapshot " & CaptureName & " to " & SimFolder(), "SnapshotInstall_Log.txt", False, True)
        CopyListedFiles(folder, SimFolder())
        If fsVersion = "FSX" Then WriteInstalled(CaptureName, ReadInstalled("FS9")) Else WriteInstalled(ReadInstalled("FSX"), CaptureName)
        LogMessage(ASAAppData, "Snapshot " & CaptureName & " installed", "ASE_Log.txt", False, True)
    End Sub

    ''' <summary>
    ''' The weather influence category of the weather at the aircraft.
    ''' </summary>
    Private Shared Function CurrentWxInf() As String
        Dim wx As WorldData.Weather.WeatherType = ASA_Interpolation.NewGetInterpolatedWx(CSng(FS_Latitude), CSng(FS_Longitude), "GLOB", False, True)
        Dim cover As Integer = 0, ceiling As Integer = Integer.MaxValue
        If wx.Clouds IsNot Nothing Then
            For Each c As WorldData.Weather.CloudType In wx.Clouds
                cover = Math.Max(cover, c.Coverage)
                If c.Coverage >= 6 Then ceiling = Math.Min(ceiling, c.BaseAltitudeFT)
            Next
        End If
        If wx.ThunderStorms Then Return "Stormy"
        If wx.PrecipRate > 0 And wx.PrecipType = 2 Then Return "Snow"
        If wx.PrecipRate > 0 Then Return "Rain"
        If wx.VisibilitySM < 3 Or ceiling < 1000 Then Return "IMC"
        If cover >= 8 Then Return "Overcast"
        If cover <= 2 Then Return "Clear"
        Return "Universal"
    End Function

    ''' <summary>
    ''' Saves the screen as the capture's screenshot.
    ''' </summary>
    Public Shared Sub GetScreenshot(ByVal CaptureName As String)
        Dim r As Rectangle = Screen.PrimaryScreen.Bounds
        Using b As New Bitmap(r.Width, r.Height)
            Using g As Graphics = Graphics.FromImage(b)
                g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            End Using
            Using fs As New IO.FileStream(ASASnapshotPath & "\" & CaptureName & "\Screenshot.bmp", IO.FileMode.Create)
                b.Save(fs, Imaging.ImageFormat.Bmp)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Asks for the capture's new weather influence; Nothing when cancelled.
    ''' </summary>
    Public Shared Function SetWeatherInfluence(ByVal CaptureName As String) As String
        Dim m As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
        m.StartPosition = FormStartPosition.CenterScreen
        m.Message = "Choose the weather influence for snapshot " & CaptureName & "."
        m.Title = "Reassign Weather Influence"
        m.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OkCancel
        m.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgQuestion
        m.ComboRequired = True
        m.PopulateCombo(GetWxInfList())
        m.ShowDialog()
        Dim result As String = IIf(m.ButtonDialogResult = PeldaTo.HiFi_Util_Msg.eResult.OK, m.SelectedItem, Nothing)
        m.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Deletes the capture's folder once the user confirms; True when it is gone.
    ''' </summary>
    Public Shared Function DeleteCapture(ByVal CaptureName As String, ByVal CapturePath As String) As Boolean
        Dim m As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
        m.StartPosition = FormStartPosition.CenterScreen
        m.Message = "Delete snapshot " & CaptureName & " and its files?"
        m.Title = "Delete Snapshot"
        m.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.YesNo
        m.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgQuestion
        m.ShowDialog()
        Dim yes As Boolean = m.ButtonDialogResult = PeldaTo.HiFi_Util_Msg.eResult.OK
        m.Dispose()
        If Not yes Then Return False
        Try
            IO.Directory.Delete(CapturePath, True)
            LogMessage(ASAAppData, "Snapshot " & CaptureName & " deleted", "ASE_Log.txt", False, True)
            Return True
        Catch ex As Exception
            LogMessage(ASAAppData, "Snapshot " & CaptureName & " not deleted: " & ex.Message, "ASE_Log.txt", False, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The simulator's haze layer texture, in its Texture folder. While the disable-haze texture (a
    ''' fully transparent one) is installed, the user's own is kept in the Snapshot folder.
    ''' </summary>
    Public Shared HazeTexture As String = "haze.bmp"

    Public Shared Sub InstallFSXDisableHazeLayerTexture()
        Dim tex As String = FSXPath & "Texture\" & HazeTexture
        Dim kept As String = ASAAppData & "\Snapshot\" & HazeTexture
        IO.Directory.CreateDirectory(ASAAppData & "\Snapshot")
        IO.Directory.CreateDirectory(FSXPath & "Texture")
        If IO.File.Exists(tex) And Not IO.File.Exists(kept) Then IO.File.Copy(tex, kept)
        Using b As New Bitmap(64, 64), ms As New IO.MemoryStream
            b.Save(ms, Imaging.ImageFormat.Bmp)
            IO.File.WriteAllBytes(tex, ms.ToArray())
        End Using
        LogMessage(ASAAppData, "Disable-haze texture installed: " & tex, "ASE_Log.txt", True, True)
    End Sub

    Public Shared Sub RestoreFSXDisableHazeLayerTexture()
        Dim kept As String = ASAAppData & "\Snapshot\" & HazeTexture
        If IO.File.Exists(kept) Then
            IO.File.Copy(kept, FSXPath & "Texture\" & HazeTexture, True)
            IO.File.Delete(kept)
            LogMessage(ASAAppData, "Original haze texture restored", "ASE_Log.txt", True, True)
        End If
    End Sub
End Class

''' <summary>
''' Lists the graphics snapshots stored as subfolders of the snapshot path in a tree grouped by
''' weather-influence category, shows each one's screenshot, and lets the user install, delete,
''' screenshot or reassign the chosen snapshot. LoadGraphicsControl is the entry point: it rebuilds
''' the tree, reads which snapshot the app config records as installed for the current FS version,
''' preselects that name and then selects its node, which raises AfterSelect. AfterSelect sets the
''' selection fields and reads the snapshot's own snapshot.cfg, and the button handlers act on those
''' fields. bLoading is raised whenever code rather than the user sets the check box, so its handler
''' writes nothing then. Reassign and delete end by calling LoadGraphicsControl again to rebuild the
''' whole view.
''' </summary>
Public Class Graphics_Control

    Private img As Image
    ''' <summary>
    ''' Name of the snapshot the buttons act on: set from the tree by AfterSelect, or from the
    ''' installed name by LoadGraphicsControl; Nothing until either happens.
    ''' </summary>
    Private selectedCapture As String = Nothing
    Private selectedCapturePath As String = Nothing
    ''' <summary>
    ''' True while code changes the form, so chk_autoselect_CheckedChanged skips writing
    ''' snapshot.cfg.
    ''' </summary>
    Private bLoading As Boolean = False
    ''' <summary>
    ''' WxInfAutoSelect flag of the selected snapshot; both the reassign and check box handlers
    ''' write it back as "True" or "False".
    ''' </summary>
    Private currAutoSelect As Boolean
    Private currWxInf As String
    ''' <summary>
    ''' Installed snapshot name as read from snapshots.cfg; may hold "None", and AfterSelect
    ''' compares it case-insensitively to keep Delete disabled for it.
    ''' </summary>
    Private curInstalledCapture As String

    ' Graphics Extended GUI declaration
    Dim eform As ExtendedIntegration


    Public Sub LoadGraphicsControl()
        Dim currInstalledCaptureName As String = Nothing
        Dim configFile As String
        Dim currInstalledCapturePath As String = Nothing
        Dim installedCaptureLabel As String = Nothing

        bLoading = True

        ' Config file is in the app data directory
        configFile = ASA_Data.ASAAppData & "\Snapshot\snapshots.cfg"
        Dim strSection As String = "Snapshot Config" ' section title for the config file

        ' For any fsVersion other than FSX or FS9 the key name stays Nothing.
        Select Case ASA_Data.fsVersion
            Case "FSX"
                installedCaptureLabel = "InstalledSnapshotFSX"
            Case "FS9"
                installedCaptureLabel = "InstalledSnapshotFS9"
        End Select

        ' The tree must exist before SelectNodeByCaptureName at the end, which searches its nodes.
        LoadTreeview()

        ' Read the installed snapshot label for this version from the config file
        curInstalledCapture = PeldaTo.DraroFen_INIFile.ReadIni(configFile, strSection, installedCaptureLabel, False, Nothing, Nothing)
        If (curInstalledCapture Is Nothing) Then
            ' Empty item, do nothing
        Else
            ' With "None" the folder path stays Nothing, so the screenshot path below reduces to
            ' just "\Screenshot.bmp".
            If curInstalledCapture <> "None" Then
                currInstalledCapturePath = ASA_Data.ASASnapshotPath & "\" & curInstalledCapture
            End If

            ' Preselects the installed snapshot and its folder so the action buttons start enabled for it.
            selectedCapture = curInstalledCapture
            selectedCapturePath = currInstalledCapturePath
            lbl_installed_capture.Text = curInstalledCapture

        End If


        ' Get the screenshot for the installed capture if available
        ' If no screenshot present for the selected capture, load the FS screenshot
        LoadScreenshot(currInstalledCapturePath & "\Screenshot.bmp")


        PopDescriptionLabel()


        ' VB string "=" treats Nothing as "", so this test fails for Nothing, "" and "None" alike.
        If (Not (selectedCapture = "None") And Not (selectedCapture = Nothing)) Then
            btn_install_capture.Enabled = True
            btn_reassign_wxinf.Enabled = True
            btn_delete_capture.Enabled = True
        Else
            ' In the other branch the box stays as it is; AfterSelect shows it once the
            ' preselected node is selected.
            chk_autoselect.Visible = False  ' hide the autoselect button until item selected
            btn_install_capture.Enabled = False
            btn_reassign_wxinf.Enabled = False
            btn_delete_capture.Enabled = False
        End If

        ' Taking a screenshot is only offered when bFSNonLocal is False.
        btn_screenshot.Enabled = Not ASA_Data.bFSNonLocal

        ' Selecting its node reads the preselected snapshot's flags and disables Delete for the
        ' installed one, as a click on it does.
        SelectNodeByCaptureName()


        bLoading = False

    End Sub

    ''' <summary>
    ''' The text begins with a line break and names the current version, e.g. "(currently FSX)".
    ''' </summary>
    Private Sub PopDescriptionLabel()

        Dim lblDesc As String = vbCrLf
        lblDesc = lblDesc & "This screen is used to manage your environment graphics for FS.  Your graphics are "
        lblDesc = lblDesc & "managed separately for each version (currently " & ASA_Data.fsVersion & "). "
        lblDesc = lblDesc & "To add a new Snapshot, first configure your graphics add-on(s) as desired and install "
        lblDesc = lblDesc & "the textures to FS.  When your graphics are in the state you want, click the Take Snapshot button."

        lbl_Description.Text = lblDesc
        lbl_Description.Refresh()
    End Sub

    ''' <summary>
    ''' Builds three levels: a root named for fsVersion, one category per name from GetWxInfList,
    ''' and under each the snapshot folders whose WxInf matches it; AfterSelect relies on snapshots
    ''' being level 2. The whole snapshot folder is rescanned for every category, so each
    ''' snapshot.cfg is read once per category.
    ''' </summary>
    Public Sub LoadTreeview()
        Dim diDirectory As System.IO.DirectoryInfo
        Dim diCapture As System.IO.DirectoryInfo

        Dim trInstalled As TreeNode
        Dim trCategory As TreeNode
        Dim trNode As TreeNode

        Dim cntIndex As Integer
        Dim index As Integer

        Dim strText As String

        Dim directoryList() As String = Nothing      ' Temp array to store directories
        directoryList = ASA_Graphics_Capture.GetWxInfList

        Dim r As Integer

        ' Load categories
        tv_capture.Nodes.Clear()
        trInstalled = tv_capture.Nodes.Add(ASA_Data.fsVersion, ASA_Data.fsVersion, 8, 8)

        ' Load directories
        If (Not (directoryList Is Nothing)) Then
            For cntIndex = 0 To directoryList.Length - 1
                ' Adjust image index base on directory node
                Select Case directoryList(cntIndex)
                    Case "Universal"
                        index = 1
                    Case "Clear"
                        index = 2
                    Case "Stormy"
                        index = 3
                    Case "IMC"
                        index = 4
                    Case "Rain"
                        index = 5
                    Case "Snow"
                        index = 6
                    Case "Overcast"
                        index = 7
                    Case Else 'Must be Universal then
                        index = 1
                End Select

                ' The count starts at zero, so a category with no snapshots still reads "Name (0
                ' Snapshots)".
                r = 0
                trCategory = trInstalled.Nodes.Add(directoryList(cntIndex), directoryList(cntIndex) & " (" & r & " Snapshots)", index, index)
                ' Tag combines version and category, e.g. "FSX:Clear".
                trCategory.Tag = ASA_Data.fsVersion & ":" & directoryList(cntIndex)

                If (System.IO.Directory.Exists(ASA_Data.ASASnapshotPath) = True) Then

                    ' Create the DirectoryInfo object for the capture directory
                    ' Initialize the directory object with the current directory
                    diDirectory = New System.IO.DirectoryInfo(ASA_Data.ASASnapshotPath)


                    ' Load all standard directories
                    For Each diCapture In diDirectory.GetDirectories()
                        ' Subfolders without a snapshot.cfg are not snapshots and are skipped.
                        If (System.IO.File.Exists(diCapture.FullName & "\snapshot.cfg")) Then


                            ' A snapshot goes under a category only when its WxInf equals the
                            ' category name exactly, so one whose WxInf matches no listed category
                            ' appears nowhere in the tree.
                            If ((PeldaTo.DraroFen_INIFile.ReadIni(diCapture.FullName & "\snapshot.cfg", "Snapshot Config", "WxInf", False, Nothing, Nothing) = directoryList(cntIndex))) Then
                                r = r + 1

                                ' Now add the snapshot to the correct category
                                trNode = trCategory.Nodes.Add(diCapture.Name, diCapture.Name, 0, 0)
                                ' The full folder path is kept in Tag; AfterSelect reads it back
                                ' as selectedCapturePath.
                                trNode.Tag = diCapture.FullName

                                ' Add the snapshot count into the category node
                                If r < 2 Then
                                    strText = directoryList(cntIndex) & " (" & r & " Snapshot)"
                                Else
                                    strText = directoryList(cntIndex) & " (" & r & " Snapshots)"
                                End If

                                trCategory.Text = strText
                            End If


                        End If
                    Next
                End If

            Next

        End If

        tv_capture.ExpandAll()

    End Sub

    ''' <summary>
    ''' Without an argument it looks for selectedCapture; it checks only level-2 (snapshot) nodes
    ''' and selects the first whose text equals the name, and setting SelectedNode raises
    ''' AfterSelect, which loads that snapshot's state.
    ''' </summary>
    Public Sub SelectNodeByCaptureName(Optional ByVal name As String = Nothing)
        Dim cntWxInf As Integer
        Dim cntCapture As Integer
        Dim cntNode As Integer
        Dim trWxInf As TreeNode
        Dim trCapture As TreeNode
        Dim trNode As TreeNode

        Dim blnFound As Boolean

        If name = Nothing Then
            name = selectedCapture
        End If


        If (Not (name = "None") And Not (name = Nothing)) Then

            ' loop through all the nodes to find the matching name
            For cntWxInf = 0 To tv_capture.Nodes.Count - 1
                trWxInf = tv_capture.Nodes(cntWxInf)

                For cntCapture = 0 To trWxInf.Nodes.Count - 1
                    trCapture = trWxInf.Nodes(cntCapture)
                    For cntNode = 0 To trCapture.Nodes.Count - 1
                        trNode = trCapture.Nodes(cntNode)
                        If (trNode.Text = name) Then
                            tv_capture.SelectedNode = trCapture.Nodes(cntNode)
                            tv_capture.Focus()
                            blnFound = True
                        End If
                        If (blnFound) Then
                            ' Stops at the first match, so a name found under two categories
                            ' selects the one earlier in tree order.
                            Return
                        End If
                    Next
                Next

            Next

        End If

    End Sub

    ''' <summary>
    ''' Shows the screenshot at filePath scaled into the picture box, or, when that file is absent,
    ''' the FS screenshot kept in the app data Snapshot folder.
    ''' </summary>
    Private Sub LoadScreenshot(ByVal filePath As String)
        Try
            If (System.IO.File.Exists(filePath)) Then
                Dim rawBmp As Bitmap
                Dim img As System.Drawing.Image
                Dim g As Graphics

                ' A Bitmap made from a file keeps that file open until disposed, so it is copied
                ' and released to let the screenshot be overwritten later. Read through a
                ' FileStream: GDI+ opens no backslash paths outside Windows.
                Using fs As New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read), fileBmp As New Bitmap(fs)
                    rawBmp = New Bitmap(fileBmp)
                End Using

                ' Resize the screenshot image
                img = New System.Drawing.Bitmap(600, 400)
                g = Graphics.FromImage(img)
                g.DrawImage(rawBmp, 0, 0, img.Width + 1, img.Height + 1)

                rawBmp.Dispose()   ' Close the capture object
                rawBmp = Nothing
                g.Dispose()
                g = Nothing

                pic_screenshot.Image = img

            Else
                If (System.IO.File.Exists(ASA_Data.ASAAppData & "\Snapshot\Screenshot.bmp")) Then
                    Using fs As New System.IO.FileStream(ASA_Data.ASAAppData & "\Snapshot\Screenshot.bmp", System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        ' Copied into a new Bitmap so the image stays usable after the Using block
                        ' closes the stream.
                        pic_screenshot.Image = New Bitmap(System.Drawing.Image.FromStream(fs))
                    End Using
                End If
            End If

            pic_screenshot.Refresh()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btn_install_capture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_install_capture.Click
        If (selectedCapture = Nothing) Then Return
        Try
            If (System.IO.File.Exists(ASA_Data.ASAAppData & "\SnapshotInstall_Log.txt")) Then Kill(ASA_Data.ASAAppData & "\SnapshotInstall_Log.txt")

            ASA_Graphics_Capture.InstallCapture(selectedCapture)

            ' Reached only when InstallCapture returns without throwing; the new name then also
            ' keeps Delete disabled for it on later selections.
            curInstalledCapture = selectedCapture
            lbl_installed_capture.Text = curInstalledCapture


        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_capture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_capture.Click
        ASA_Graphics_Capture.CaptureCurrentFSFiles()


    End Sub

    Private Sub btn_screenshot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_screenshot.Click
        ' Both the screenshot call and the reload need a selected snapshot.
        If (selectedCapture = Nothing) Then Return

        Try
            ASA_Graphics_Capture.GetScreenshot(selectedCapture)
            ' Reloads from the selected snapshot's folder so the new capture is shown.
            LoadScreenshot(selectedCapturePath & "\Screenshot.bmp")
            pic_screenshot.Refresh()


        Catch ex As Exception

        End Try

    End Sub

    Private Sub tv_capture_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tv_capture.AfterSelect

        ' Root and category nodes fall to the Else branch, which disables every snapshot action.
        If (tv_capture.SelectedNode.Level = 2) Then ' Snapshot nodes are 3rd level 
            selectedCapture = tv_capture.SelectedNode.Text
            selectedCapturePath = tv_capture.SelectedNode.Tag

            ' Load the screenshot if available
            LoadScreenshot(selectedCapturePath & "\Screenshot.bmp")
            ' The cfg values are "True"/"False" strings as written by this control, converted
            ' implicitly to Boolean here.
            currAutoSelect = PeldaTo.DraroFen_INIFile.ReadIni(selectedCapturePath & "\snapshot.cfg", "Snapshot Config", "WxInfAutoSelect", False, Nothing, Nothing)
            currWxInf = PeldaTo.DraroFen_INIFile.ReadIni(selectedCapturePath & "\snapshot.cfg", "Snapshot Config", "WxInf", False, Nothing, Nothing)

            btn_install_capture.Enabled = True
            ' With no installed name recorded, any snapshot may be deleted.
            If ((Not curInstalledCapture Is Nothing)) Then
                If (selectedCapture.ToUpper = curInstalledCapture.ToUpper) Then
                    btn_delete_capture.Enabled = False	 'You cannot delete the currently installed capture
                Else
                    btn_delete_capture.Enabled = True
                End If
            Else
                btn_delete_capture.Enabled = True
            End If

            btn_reassign_wxinf.Enabled = True

            ' Handle the check box based upon the stored flag value
            bLoading = True
            chk_autoselect.Checked = currAutoSelect

            chk_autoselect.Visible = True

            bLoading = False

        Else
            chk_autoselect.Visible = False
            btn_install_capture.Enabled = False
            btn_delete_capture.Enabled = False
            btn_reassign_wxinf.Enabled = False
        End If


    End Sub

    Private Sub btn_reassign_wxinf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_reassign_wxinf.Click
        ' A Nothing or empty result leaves the snapshot unchanged.
        Dim currWxInfHeader As String = ASA_Graphics_Capture.SetWeatherInfluence(selectedCapture)
        If (Not (currWxInfHeader = Nothing)) Then

            ' Update the weather influence in the capture cfg file
            Dim captureParms(2) As String
            Dim captureCfg As String = selectedCapturePath & "\snapshot.cfg"

            ' Writes the section header and both keys, carrying the current auto-select flag over
            ' with the new WxInf.
            captureParms(0) = "[Snapshot Config]"
            captureParms(1) = "WxInf=" & currWxInfHeader
            captureParms(2) = "WxInfAutoSelect=" & currAutoSelect.ToString
            ' The reload that follows moves the snapshot to its new category; when an installed
            ' name is recorded, the selection returns to that one instead.
            PeldaTo.DraroFen_INIFile.WriteIni(captureCfg, captureParms)

            ' Load the screen
            LoadGraphicsControl()


        End If

    End Sub


    Private Sub chk_autoselect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_autoselect.CheckedChanged
        If Not (bLoading) Then
            currAutoSelect = chk_autoselect.Checked
            ' Update the capture cfg file
            Dim captureParms(2) As String
            Dim captureCfg As String = selectedCapturePath & "\snapshot.cfg"

            captureParms(0) = "[Snapshot Config]"
            ' Uses the WxInf read at selection so rewriting the flag keeps the category.
            captureParms(1) = "WxInf=" & currWxInf
            captureParms(2) = "WxInfAutoSelect=" & currAutoSelect.ToString
            PeldaTo.DraroFen_INIFile.WriteIni(captureCfg, captureParms)

        End If

    End Sub

    Private Sub btn_delete_capture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete_capture.Click
        Dim blnSuccess As Boolean

        ' Guards the "None" entry; a Nothing selection still reaches DeleteCapture.
        If Not (selectedCapture = "None") Then
            blnSuccess = ASA_Graphics_Capture.DeleteCapture(selectedCapture, selectedCapturePath)
            ' The tree is rebuilt only after a successful delete, so a failed one leaves the view
            ' unchanged.
            If (blnSuccess) Then
                LoadGraphicsControl()
            End If

        End If
    End Sub


    ' Graphics Extended Integration GUI
    Private Sub btn_Extended_Click(sender As System.Object, e As System.EventArgs) Handles btn_Extended.Click
        ' A new dialog each click; ShowDialog blocks until the user closes it.
        eform = New ExtendedIntegration()
        eform.ShowDialog()
        eform.Close()
    End Sub

End Class

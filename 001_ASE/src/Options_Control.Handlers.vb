' Event handlers for the options user control. They cover switching the simulator version, moving
' between option tabs, and loading, saving, cancelling, creating and deleting named options files.
' They also flag option edits as unsaved and drive the station data and thermal editing grids.
' Options files are .cfg files in an Options folder under the application data path. The chosen
' name passes from the file combo into selectedFile and from there into currOptionsFile, which the
' parameterless ASAOptions load and save calls depend on. The bLoading flag keeps values set by
' code from being handled as user choices, and station editing keys every handler on the file name
' held in selectedEditFile.
#Region "Imports"
Imports System.IO
Imports System.IO.Directory
Imports System.IO.MemoryStream
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic

Imports PeldaTo
#End Region

Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

#Region "FS Change - Version Change"
    ''' <summary>
    ''' Acts only on user changes, while bLoading is False. It records the previous version and
    ''' options file, sets fsVersion to the chosen entry, repopulates the paths and checks for the
    ''' version's executable. On success it points currOptionsFile at that version's options file,
    ''' saves the config and raises the restart flags. Otherwise it restores the old version, file
    ''' and paths, then logs a message.
    ''' </summary>
    Private Sub cbo_FSVersion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_FSVersion.SelectedIndexChanged
        If bLoading = False Then
            Dim Msg As New HiFi_Util_Msg(autoScaleSize)
            Dim bPopSuccess As Boolean = False
            Dim strOldFSVersion, strConfig As String

            ' The old version and options file are kept so the revert branch can restore both.
            ' Reading the options combo needs an entry selected there, since Items with index -1
            ' throws.
            strOldFSVersion = fsVersion
            strConfig = cbo_options_files.Items(cbo_options_files.SelectedIndex)
            fsVersion = cbo_FSVersion.Items(cbo_FSVersion.SelectedIndex)

            ' The wait cursor is set back to Default only in the revert branch below.
            Cursor = Cursors.WaitCursor
            'Populate the paths for FSX
            Try
                ' If path population throws, the selection flips between the first two entries.
                ' Because bLoading is still False, setting SelectedIndex raises this handler again
                ' for that entry before this call returns.
                PopFSPaths()
            Catch ex As Exception
                'Screwed up
                If cbo_FSVersion.SelectedIndex = 0 Then
                    cbo_FSVersion.SelectedIndex = 1
                Else
                    cbo_FSVersion.SelectedIndex = 0
                End If
                Return
            End Try

            ' Each path is joined directly to the executable name, so the path variables must end
            ' in a backslash. A version string matching neither of the two cases leaves
            ' bPopSuccess False and takes the revert branch.
            Select Case fsVersion
                Case "FSX"
                    If File.Exists(FSXPath + "fsx.exe") Then
                        ' True when the path starts with two backslashes, as a network share path
                        ' does: "\\host\sim\" gives True, while "C:\sim\" gives False.
                        bFSNonLocal = IIf(Mid(FSXPath, 1, 2) = "\\", True, False)
                        bPopSuccess = True
                    End If

                Case "FS9"
                    If File.Exists(FS9Path + "fs9.exe") Then
                        bFSNonLocal = IIf(Mid(FS9Path, 1, 2) = "\\", True, False)
                        bPopSuccess = True
                    End If
            End Select

            ' The progress labels are hidden and a green wait message is shown before the config
            ' is saved.
            If bPopSuccess = True Then
                mMainUI.lbl_synth_prog.Visible = False
                mMainUI.lbl_depict_prog.Visible = False
                mMainUI.lbl_download_prog.Visible = False
                mMainUI.lbl_debug.Text = "Loading " + fsVersion + " settings and restarting ASE.  Please wait......"
                mMainUI.lbl_debug.ForeColor = Color.LawnGreen
                mMainUI.lbl_debug.Visible = True

                ' currOptionsFile is set before SaveConfigFile, which takes no arguments, so the
                ' new file name can only reach it through this shared field.
                Select Case fsVersion
                    Case "FSX"
                        currOptionsFile = "FSXOptions"
                    Case "FS9"
                        currOptionsFile = "FS9Options"
                End Select
                ASAOptions.SaveConfigFile()

                ' Nothing is stopped or relaunched in this handler; the switch only takes effect
                ' where these three flags are read.
                ASARestart = True
                ForceShutDown = True
                ASA_ShuttingDown = True
            Else
                ' Revert path: fsVersion and currOptionsFile go back to their saved values, and
                ' the paths are repopulated for the old version.
                fsVersion = strOldFSVersion
                currOptionsFile = strConfig
                PopFSPaths()
                ' bLoading is raised around the reset so that changing SelectedItem does not run
                ' the switch logic again.
                bLoading = True
                cbo_FSVersion.SelectedItem = strOldFSVersion
                bLoading = False

                Cursor = Cursors.Default
                mMainUI.lbl_debug.Text = ""
                mMainUI.lbl_debug.Refresh()
                Call DraroFen_Logging.LogMessage(ASAAppData, "We cannot locate the version of Flight Simulator you are trying to select.  ASE will continue to use the currently selected version.", "ASE_Log.txt", True, True)
            End If
        End If

    End Sub
#End Region

#Region "Automatic FS Start"
    Private Sub chk_AutoFS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region "Tab Button Clicks"
    ''' <summary>
    ''' Each tab button stores its index in tabCurrIndex before calling ShowPanels. ShowPanels takes
    ''' no arguments, so the panel choice reaches it only through that field. No button here uses
    ''' index 4.
    ''' </summary>
    Private Sub btn_general_options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_general_options.Click
        tabCurrIndex = 0
        ShowPanels()
        EnableButtons(True)
    End Sub

    Private Sub btn_cloud_options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cloud_options.Click
        tabCurrIndex = 1
        ShowPanels()
        EnableButtons(True)
    End Sub

    Private Sub btn_wind_options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_wind_options.Click
        tabCurrIndex = 2
        ShowPanels()
        EnableButtons(True)
    End Sub

    Private Sub btn_visibility_options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_visibility_options.Click
        tabCurrIndex = 3
        ShowPanels()
        EnableButtons(True)
    End Sub

    ''' <summary>
    ''' Tabs 5 and 6 pass False to EnableButtons. Their edits are saved and cancelled through their
    ''' own buttons, handled further down.
    ''' </summary>
    Private Sub btn_station_edits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_station_edits.Click
        tabCurrIndex = 5
        ShowPanels()
        EnableButtons(False)
        ' In VB, a String compared with = to Nothing is also True for "". So the station combo is
        ' filled while no edit file has been chosen yet, and is left alone afterwards so the
        ' current choice is kept.
        If selectedEditFile = Nothing Then
            PopStationCombo()
        End If
    End Sub

    Private Sub btn_thermals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_thermals.Click
        tabCurrIndex = 6
        ShowPanels()
        EnableButtons(False)
    End Sub

#End Region

#Region "Load Options File"
    ''' <summary>
    ''' Loads the .cfg named in selectedFile from the Options folder and refreshes the controls. It
    ''' then logs, saves, confirms with a dialog and finally updates the delete button.
    ''' </summary>
    Private Sub btn_load_options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_load_options.Click
        Dim strFilename, strAppPath As String
        'Get the ASA AppData folder
        strAppPath = ASA_FilesDB.Get_ASA_AppData_Folder()
        strFilename = strAppPath + "\Options\"

        ' Dir returns an empty string when nothing matches. A missing file therefore ends the
        ' handler silently, with currOptionsFile unchanged.
        If Dir(strFilename + selectedFile + ".cfg") = "" Then
            Exit Sub
        End If

        ' LoadOptions takes no arguments, so the file choice reaches it through currOptionsFile,
        ' which must be set first. Update_Form then copies the loaded values into the controls.
        currOptionsFile = selectedFile
        ASAOptions.LoadOptions()
        Update_Form()

        Call DraroFen_Logging.LogMessage(ASAAppData, currOptionsFile + " Options Loaded!", "ASE_Log.txt", True, True)
        ' The control's own SaveOptions runs here, not ASAOptions.SaveOptions.
        SaveOptions()

        Dim message As New HiFi_Util_Msg(autoScaleSize)
        message.StartPosition = FormStartPosition.CenterScreen
        message.Message = currOptionsFile + " file has been loaded into Active Sky Evolution"
        message.Title = "Options Loaded"
        message.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
        message.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgInformation
        message.TextboxRequired = False
        ' ShowDialog blocks until the box is closed; Close and Dispose then release it.
        message.ShowDialog()
        message.Close()
        message.Dispose()

        DisableDelete()
    End Sub
#End Region

#Region "Save Options"
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        SaveOptions()
    End Sub
#End Region

#Region "Cancel Changes"
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' Re-reads the current options file and pushes its values back into the controls,
        ' discarding unsaved edits. Both buttons are then disabled.
        ASAOptions.LoadOptions()
        Update_Form()

        btn_save.Enabled = False
        btn_cancel.Enabled = False
    End Sub
#End Region

#Region "Create New Options File"
    ''' <summary>
    ''' Asks for a name and checks the Options folder for a .cfg of that name, asking before
    ''' overwriting one. It then saves the current options under the new name and refreshes the file
    ''' list.
    ''' </summary>
    Private Sub btn_create_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_create_new.Click
        Dim message As New HiFi_Util_Msg(autoScaleSize)
        Dim newConfig As String = Nothing
        Dim bFileexists As Boolean = False
        Dim CfgDir As DirectoryInfo
        Dim strFile As String
        Dim f As FileInfo

        message.StartPosition = FormStartPosition.CenterScreen
        message.Message = "Please enter a name for this options file"
        message.Title = "Options Filename"
        message.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkCancel
        message.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgInformation
        message.TextboxRequired = True
        message.ShowDialog()

        ' The dialog is closed and disposed on both branches; on Cancel nothing else changes.
        If message.ButtonDialogResult = HiFi_Util_Msg.eResult.OK Then
            newConfig = message.NewName
            message.Close()
            message.Dispose()
        Else
            message.Close()
            message.Dispose()
            Exit Sub
        End If

        'Check to see if the file exists...
        If Directory.Exists(ASAAppData + "\Options") = True Then
            'Need to see if the file exists...
            CfgDir = New DirectoryInfo(ASAAppData + "\Options")

            ' For each file ending in "cfg", the last four characters are cut off to get its name.
            ' For example, "Heavy.cfg" has length 9, so Mid gives "Heavy", which is compared with
            ' the entered name. If the Options folder does not exist, no check runs and the save
            ' goes ahead.
            For Each f In CfgDir.GetFiles()
                If f.Name.EndsWith("cfg") = True Then
                    strFile = Mid(f.Name, 1, f.Name.Length - 4)
                    If strFile = newConfig Then
                        bFileexists = True
                        Exit For
                    End If
                End If
            Next

            If bFileexists = True Then
                Dim ExistsMsg As New HiFi_Util_Msg(autoScaleSize)
                ExistsMsg.StartPosition = FormStartPosition.CenterScreen
                ExistsMsg.Message = "The entered filename is in use!  Do you wish to overwrite the current file"
                ExistsMsg.Title = "Filename In Use!"
                ExistsMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.YesNo
                ExistsMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgExclamation
                ExistsMsg.TextboxRequired = False
                ExistsMsg.ShowDialog()

                ' On this Yes/No box a Yes answer is reported as eResult.OK; any other result
                ' abandons the creation.
                If ExistsMsg.ButtonDialogResult = HiFi_Util_Msg.eResult.OK Then
                    ExistsMsg.Close()
                    ExistsMsg.Dispose()
                Else
                    ExistsMsg.Close()
                    ExistsMsg.Dispose()
                    Exit Sub
                End If
            End If
        End If

        'Proceed to save a new config file
        currOptionsFile = newConfig
        ' currOptionsFile is pointed at the new name before the parameterless
        ' ASAOptions.SaveOptions, so the current settings are written under that name and it
        ' becomes the active file. PopOptionsFiles then reloads the combo so the new name appears.
        ASAOptions.SaveOptions()

        Apply_Action()
        PopOptionsFiles()
    End Sub
#End Region

#Region "General Settings"
    ''' <summary>
    ''' From here on, every option change handler calls Reset_Save; a new option control needs the
    ''' same call to behave like the others.
    ''' </summary>
    Private Sub chk_play_startup_sound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_play_startup_sound.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_automatic_downloads_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_automatic_downloads.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_disable_ground_updates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_disable_ground_updates.CheckedChanged
        Reset_Save()
    End Sub

    ''' <summary>
    ''' This handler is wired to Click, not CheckedChanged. The range control is enabled only while
    ''' the box is checked.
    ''' </summary>
    Private Sub chk_local_Range_Suppression_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_local_Range_Suppression.Click
        os_suppressionRange.Enabled = chk_local_Range_Suppression.Checked
        Reset_Save()
    End Sub


    ''' <summary>
    ''' Each value handler writes the control's current value plus a unit into its paired label,
    ''' then calls Reset_Save. For example, a value of 25 shows "25 miles".
    ''' </summary>
    Private Sub os_suppressionRange_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_suppressionRange.ValueChanged
        ol_suppressionRange.Text = os_suppressionRange.Value.ToString + " miles"
        Reset_Save()
    End Sub

    ''' <summary>
    ''' A value of 30 shows "30 minutes".
    ''' </summary>
    Private Sub os_AutomaticDownloadInterval_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_AutomaticDownloadInterval.ValueChanged
        ol_AutomaticDownloadInterval.Text = os_AutomaticDownloadInterval.Value.ToString + " minutes"
        Reset_Save()
    End Sub

    Private Sub os_DynamicRateofChange_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_DynamicRateofChange.ValueChanged
        ol_DynamicRateofChange.Text = os_DynamicRateofChange.Value.ToString + " %"
        Reset_Save()
    End Sub
    ''' <summary>
    ''' chooseFSVersionatStartup simply mirrors the checkbox state.
    ''' </summary>
    Private Sub chk_chooseFS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_chooseFS.CheckedChanged
        If chk_chooseFS.Checked = True Then
            chooseFSVersionatStartup = True
        Else
            chooseFSVersionatStartup = False
        End If
        Reset_Save()
    End Sub

#End Region

#Region "Cloud Options"
    'Vatsim Weather
    Private Sub chk_Vatsim_Weather_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Vatsim_Weather.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_Msgs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Reset_Save()
    End Sub
    ''' <summary>
    ''' The layer count label has no unit; the other labels in this region append " %".
    ''' </summary>
    Private Sub os_MaximumCloudLayers_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MaximumCloudLayers.ValueChanged
        ol_MaximumCloudLayers.Text = os_MaximumCloudLayers.Value.ToString
        Reset_Save()
    End Sub

    ''' <summary>
    ''' Turbulence and icing each have separate minimum and maximum controls, and each handler
    ''' updates only its own label.
    ''' </summary>
    Private Sub os_MinimumCloudTurbulence_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MinimumCloudTurbulence.ValueChanged
        ol_MinimumCloudTurbulence.Text = os_MinimumCloudTurbulence.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_MaximumCloudTurbulence_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MaximumCloudTurbulence.ValueChanged
        ol_MaximumCloudTurbulence.Text = os_MaximumCloudTurbulence.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_MinimumCloudIcing_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MinimumCloudIcing.ValueChanged
        ol_MinimumCloudIcing.Text = os_MinimumCloudIcing.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_MaximumCloudIcing_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MaximumCloudIcing.ValueChanged
        ol_MaximumCloudIcing.Text = os_MaximumCloudIcing.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_CAVOKCloudGeneration_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_CAVOKCloudGeneration.ValueChanged
        ol_CAVOKCloudGeneration.Text = os_CAVOKCloudGeneration.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_NoDataCloudGeneration_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_NoDataCloudGeneration.ValueChanged
        ol_NoDataCloudGeneration.Text = os_NoDataCloudGeneration.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_CirrusCloudGeneration_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_CirrusCloudGeneration.ValueChanged
        ol_CirrusCloudGeneration.Text = os_CirrusCloudGeneration.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_stratuscloudoccurrence_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_stratuscloudoccurrence.ValueChanged
        ol_stratuscloudoccurrence.Text = os_stratuscloudoccurrence.Value.ToString + " %"
        Reset_Save()
    End Sub
#End Region

#Region "Wind Options"
    ''' <summary>
    ''' Units vary by control: " KT" here, " fpm" for the draft rates and " SM" for visibility.
    ''' </summary>
    Private Sub os_MaximumSurfaceWind_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MaximumSurfaceWind.ValueChanged
        ol_MaximumSurfaceWind.Text = os_MaximumSurfaceWind.Value.ToString + " KT"
        Reset_Save()
    End Sub

    Private Sub os_MinimumWindTurbulence_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MinimumWindTurbulence.ValueChanged
        ol_MinimumWindTurbulence.Text = os_MinimumWindTurbulence.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_MaximumWindTurbulence_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MaximumWindTurbulence.ValueChanged
        ol_MaximumWindTurbulence.Text = os_MaximumWindTurbulence.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub chk_disable_winds_aloft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_disable_winds_aloft.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub os_MinimumWindShear_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MinimumWindShear.ValueChanged
        ol_MinimumWindShear.Text = os_MinimumWindShear.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_MaximumWindShear_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MaximumWindShear.ValueChanged
        ol_MaximumWindShear.Text = os_MaximumWindShear.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_Thermal_Generation_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_Thermal_Generation.ValueChanged
        ol_thermal_generation.Text = os_Thermal_Generation.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub os_Draft_Generation_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_Draft_Generation.ValueChanged
        ol_draft_generation.Text = os_Draft_Generation.Value.ToString + " %"
        Reset_Save()
    End Sub

    ''' <summary>
    ''' A value of 500 shows "500 fpm".
    ''' </summary>
    Private Sub os_Maximum_Downdraft_Rate_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_Maximum_Downdraft_Rate.ValueChanged
        ol_Maximum_Downdraft_Rate.Text = os_Maximum_Downdraft_Rate.Value.ToString + " fpm"
        Reset_Save()
    End Sub

    Private Sub os_Maximum_Updraft_Thermal_Rate_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_Maximum_Updraft_Thermal_Rate.ValueChanged
        ol_Maximum_Updraft_Thermal_Rate.Text = os_Maximum_Updraft_Thermal_Rate.Value.ToString + " fpm"
        Reset_Save()
    End Sub

#End Region

#Region "Visibility"
    ''' <summary>
    ''' Minimum and maximum visibility are independent controls, and each handler only refreshes its
    ''' own label.
    ''' </summary>
    Private Sub os_MinimumVisibility_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MinimumVisibility.ValueChanged
        ol_MinimumVisibility.Text = os_MinimumVisibility.Value.ToString + " SM"
        Reset_Save()
    End Sub

    Private Sub os_MaximumVisibility_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MaximumVisibility.ValueChanged
        ol_MaximumVisibility.Text = os_MaximumVisibility.Value.ToString + " SM"
        Reset_Save()
    End Sub

    Private Sub os_MaximumUpperVisibility_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_MaximumUpperVisibility.ValueChanged
        ol_MaximumUpperVisibility.Text = os_MaximumUpperVisibility.Value.ToString + " SM"
        Reset_Save()
    End Sub


#End Region

    ''' <summary>
    ''' Wake strength is shown as a percentage.
    ''' </summary>
    Private Sub os_WakeStrength_ValueChanged(ByVal sender As System.Object, ByVal value As Decimal) Handles os_WakeStrength.ValueChanged
        ol_WakeStrength.Text = os_WakeStrength.Value.ToString + " %"
        Reset_Save()
    End Sub

    Private Sub oc_DepictHurricanes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_DepictHurricanes.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub oc_CreateVirtualStations_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_CreateVirtualStations.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub oc_EnhanceRouteCoverage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_EnhanceRouteCoverage.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub oc_EnableSkyScapeMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Reset_Save()
    End Sub

    Private Sub oc_SkyScapeStratus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Reset_Save()
    End Sub

    '1.4.f
    Private Sub oc_ForceHighPriority_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_ForceHighPriority.CheckedChanged
        Reset_Save()
    End Sub

    ''' <summary>
    ''' selectedFile follows the combo without loading anything; the load and delete buttons act on
    ''' it later. DisableDelete runs on every selection change.
    ''' </summary>
    Private Sub cbo_options_files_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_options_files.SelectedIndexChanged
        selectedFile = cbo_options_files.Items(cbo_options_files.SelectedIndex)
        DisableDelete()
    End Sub

    ''' <summary>
    ''' The selected .cfg is deleted only after a Yes, and the file list is repopulated before the
    ''' dialog closes. If the file does not exist, nothing happens.
    ''' </summary>
    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If File.Exists(ASAAppData + "\Options\" + selectedFile + ".cfg") = True Then
            Dim Msg As New HiFi_Util_Msg(autoScaleSize)
            Msg.StartPosition = FormStartPosition.CenterScreen
            Msg.Message = "Are you sure that you wish to delete the options file '" + selectedFile + "'?  This action cannot be undone!"
            Msg.Title = "Confirm Delete!"
            Msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.YesNo
            Msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgQuestion
            Msg.TextboxRequired = False
            Msg.ShowDialog()

            If Msg.ButtonDialogResult = HiFi_Util_Msg.eResult.OK Then
                Kill(ASAAppData + "\Options\" + selectedFile + ".cfg")
                PopOptionsFiles()
                Msg.Close()
                Msg.Dispose()
            Else
                Msg.Close()
                Msg.Dispose()
            End If
        End If
    End Sub

#Region "Edit Station Files"
    ''' <summary>
    ''' Maps the display name to the data file used by the editor; LoadEditFile then fills the grid
    ''' for that file.
    ''' </summary>
    Private Sub cbo_station_edits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_station_edits.SelectedIndexChanged
        ' An item not listed here leaves selectedEditFile unchanged, and LoadEditFile still runs.
        ' Any exception, such as reading Items with index -1, ends the handler quietly.
        Try
            Select Case cbo_station_edits.Items(cbo_station_edits.SelectedIndex)
                Case "Airports"
                    selectedEditFile = "airports.dat"
                Case "Data Stations"
                    selectedEditFile = "DownloadStations.dat"
                Case "VOR"
                    selectedEditFile = "vorstations.dat"
                Case "NDB"
                    selectedEditFile = "ndbstations.dat"
                Case "Physical Stations"
                    selectedEditFile = "wxmapping.bin"
            End Select

            LoadEditFile()
        Catch ex As Exception
            'Invalid item, quit
            Exit Sub
        End Try
    End Sub

    '@@@@@@@@@@@@@@@@@@@@@
    '@@@ EDIT STATIONS @@@
    '@@@@@@@@@@@@@@@@@@@@@
    Private Sub dg_station_edit_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dg_station_edit.CellValidating
        ' The placeholder new row is skipped, so leaving it empty never blocks navigation.
        If dg_station_edit.Rows(e.RowIndex).IsNewRow Then Return
        Dim floatTemp As Single

        ' Columns 1 to 3 must parse as Single for three of the files, and columns 1 to 4 for the
        ' vor and ndb files; other columns are not checked. For example, "51.47" passes and clears
        ' the row error. "N51" fails and sets e.Cancel, so focus stays in the cell and the row
        ' error is shown. TryParse uses the current culture.
        Select Case selectedEditFile
            Case "airports.dat", "DownloadStations.dat", "wxmapping.bin"
                Select Case e.ColumnIndex
                    Case 1, 2, 3
                        If Not Single.TryParse(e.FormattedValue.ToString(), floatTemp) Then
                            e.Cancel = True
                            dg_station_edit.Rows(e.RowIndex).ErrorText = "Columns 'Latiutude', 'Longitude' and 'Elevation' must be decimal numbers"
                        Else
                            dg_station_edit.Rows(e.RowIndex).ErrorText = ""
                        End If
                End Select
            Case "vorstations.dat", "ndbstations.dat"
                Select Case e.ColumnIndex
                    Case 1, 2, 3, 4
                        If Not Single.TryParse(e.FormattedValue.ToString(), floatTemp) Then
                            e.Cancel = True
                            dg_station_edit.Rows(e.RowIndex).ErrorText = "Columns 'Latiutude', 'Longitude', 'Elevation' and 'Frequency' must be decimal numbers"
                        Else
                            dg_station_edit.Rows(e.RowIndex).ErrorText = ""
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Any change in the Disabled column repaints the whole grid.
    ''' </summary>
    Private Sub dg_station_edit_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg_station_edit.CellValueChanged

        If (dg_station_edit.Columns(e.ColumnIndex).Name = "Disabled") Then
            Dim cell As DataGridViewCheckBoxCell = dg_station_edit.Rows(e.RowIndex).Cells("Disabled")
            dg_station_edit.Invalidate()
        End If

        ' MergingData is raised while data is merged in by code, so those changes are not flagged
        ' as user edits; raising the flag itself is no edit (it would raise this event again).
        If MergingData = False And dg_station_edit.Columns(e.ColumnIndex).Name <> "Edited" Then
            'Raise the 'Edited' flag
            dg_station_edit.Rows(e.RowIndex).Cells("Edited").Value = True
            enableStationEditButtons(True)
        End If
    End Sub

    ''' <summary>
    ''' Check box cells otherwise raise CellValueChanged only after losing focus. Committing on the
    ''' dirty event lets the Edited flag and the buttons react to each click. Nothing is committed
    ''' while MergingData is True.
    ''' </summary>
    Private Sub dg_station_edit_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_station_edit.CurrentCellDirtyStateChanged
        'This event gets fired whenever a datagridview cell is changed.  
        'It does not wait for the focus to be lost and allows us to commit right away
        If MergingData = False Then
            If dg_station_edit.IsCurrentCellDirty Then
                dg_station_edit.CommitEdit(Windows.Forms.DataGridViewDataErrorContexts.Commit)
                'Enable the save and cancel buttons
                enableStationEditButtons(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloading the selected file drops every unsaved grid edit.
    ''' </summary>
    Private Sub btn_cancel_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel_edit.Click
        'Reload the file
        LoadEditFile()
        enableStationEditButtons(False)
    End Sub

    ''' <summary>
    ''' Writes the grid changes, then disables the station save and cancel buttons.
    ''' </summary>
    Private Sub btn_save_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save_edit.Click
        saveStationEditChanges()
        enableStationEditButtons(False)
    End Sub

    Private Sub btn_create_dat_file_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_create_dat_file.Click
        WriteNewDatFile()
    End Sub

    ''' <summary>
    ''' Only the array for the currently selected file is dropped before LoadEditFile runs. If no
    ''' case matches the selection, nothing happens.
    ''' </summary>
    Private Sub btn_refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_refresh.Click
        Select Case selectedEditFile
            Case "airports.dat"
                ReDim airportsStructArray(0)
                airportsStructArray = Nothing
                LoadEditFile()
            Case "DownloadStations.dat"
                ReDim downloadedStationsStructArray(0)
                downloadedStationsStructArray = Nothing
                LoadEditFile()
            Case "vorstations.dat"
                ReDim vorStationsStructArray(0)
                vorStationsStructArray = Nothing
                LoadEditFile()
            Case "ndbstations.dat"
                ReDim ndbStationsStructArray(0)
                ndbStationsStructArray = Nothing
                LoadEditFile()
            Case "wxmapping.bin"
                ReDim wxMappingStructArray(0)
                wxMappingStructArray = Nothing
                LoadEditFile()
        End Select
    End Sub

    ''' <summary>
    ''' The third argument is True here; the delete handler below passes False to the same call.
    ''' </summary>
    Private Sub btn_updatefile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_updatefile.Click
        DownloadDataFileFromServer(True, selectedEditFile, True)
    End Sub

    ''' <summary>
    ''' Removes the user's edited copy from StationsEdits, if present, then rebuilds it.
    ''' </summary>
    Private Sub btn_deleteEditFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_deleteEditFile.Click
        Dim FileToDelete As String = ASAAppData + "\StationsEdits\" + selectedEditFile

        If File.Exists(FileToDelete) = True Then
            Kill(FileToDelete)
        End If

        ' For the four .dat files, the user chooses between a fresh download (Yes, reported as
        ' eResult.OK) and CreateEditFile from the current data. wxmapping.bin is always rebuilt by
        ' CreateEditFile without asking.
        If selectedEditFile <> "wxmapping.bin" Then
            'Do we wish to download a new file from the server or read in the original?
            Dim Msg As New HiFi_Util_Msg(autoScaleSize)
            Msg.StartPosition = FormStartPosition.CenterScreen
            Msg.Message = "Do you wish to download a fresh " + selectedEditFile + " from the server?  If you select no then we will reload data from the current data file."
            Msg.Title = "Download fresh " + selectedEditFile + "?"
            Msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.YesNo
            Msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgQuestion
            Msg.ShowDialog()

            If Msg.ButtonDialogResult = HiFi_Util_Msg.eResult.OK Then
                'Yes
                DownloadDataFileFromServer(True, selectedEditFile, False)
            Else
                'No
                CreateEditFile()
            End If
            Msg.Close()
            Msg.Dispose()
        Else
            'Create file from the programme
            CreateEditFile()
        End If
    End Sub

#End Region

#Region "Refresh Overwrite mode"
    ''' <summary>
    ''' bLoading stops radio buttons set by code during loading from changing MergeData. Each user
    ''' choice stores one of the three UpdateMergeAction values.
    ''' </summary>
    Private Sub opt_ask_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_ask.CheckedChanged
        If Not bLoading Then MergeData = UpdateMergeAction.OVERWRITE_ASK
    End Sub

    Private Sub opt_all_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_all.CheckedChanged
        If Not bLoading Then MergeData = UpdateMergeAction.OVERWRITE_ALL
    End Sub

    Private Sub opt_none_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_none.CheckedChanged
        If Not bLoading Then MergeData = UpdateMergeAction.OVERWRITE_NONE
    End Sub
#End Region

    ''' <summary>
    ''' Reloads the thermal file, discarding unsaved changes, and disables the thermal save and
    ''' cancel buttons.
    ''' </summary>
    Private Sub but_Cancel_Thermal_Edits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_Cancel_Thermal_Edits.Click
        Load_Thermal_File()
        but_Cancel_Thermal_Edits.Enabled = False
        btn_Save_Thermal_Edits.Enabled = False
    End Sub

    ''' <summary>
    ''' Create, delete and clear change the thermal grid but not the file. They enable save and
    ''' cancel so the change can be written or undone.
    ''' </summary>
    Private Sub btn_Create_New_Thermal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Create_New_Thermal.Click
        Create_Thermal()
        but_Cancel_Thermal_Edits.Enabled = True
        btn_Save_Thermal_Edits.Enabled = True
    End Sub

    Private Sub btn_Delete_Selected_Thermals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete_Selected_Thermals.Click
        Delete_Thermals()
        but_Cancel_Thermal_Edits.Enabled = True
        btn_Save_Thermal_Edits.Enabled = True

    End Sub

    Private Sub btn_Clear_All_Thermals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear_All_Thermals.Click
        Clear_Thermals()
        but_Cancel_Thermal_Edits.Enabled = True
        btn_Save_Thermal_Edits.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the thermal file, after which both thermal buttons return to disabled.
    ''' </summary>
    Private Sub btn_Save_Thermal_Edits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save_Thermal_Edits.Click
        Save_Thermal_File()
        but_Cancel_Thermal_Edits.Enabled = False
        btn_Save_Thermal_Edits.Enabled = False
    End Sub


    ''' <summary>
    ''' The buttons are enabled as soon as a cell edit starts, before any value has actually
    ''' changed.
    ''' </summary>
    Private Sub DataGridViewThermals_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridViewThermals.CellBeginEdit
        but_Cancel_Thermal_Edits.Enabled = True
        btn_Save_Thermal_Edits.Enabled = True
    End Sub

End Class

' Reacts to checkbox changes on the options control. Every handler here calls Reset_Save before
' anything else, and most do nothing more. Three handlers add side effects: the haze-layer box
' installs or restores an FSX texture, the direct wind control box sets the global-mode flag and
' the stored option, and the visibility graduation box can tick direct wind control, which then
' runs that box's handler through its CheckedChanged event. Message dialogs appear only once
' ASA_Data.StartedInject is true.
Imports System
Imports System.Windows.Forms
Imports PeldaTo
Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

#Region "Control Select area"

    ''' <summary>
    ''' The texture is swapped only after injection has started; before that, a change here just
    ''' runs Reset_Save. When fsVersion is neither "FSX" nor "FS9", no branch runs.
    ''' </summary>
    Private Sub chk_disable_haze_layer_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_disable_haze_layer.CheckedChanged
        Reset_Save()
        If ASA_Data.StartedInject Then
            ' Checked under FSX installs the disable-haze texture. The ElseIf below runs for an
            ' unchecked box or a non-FSX version, and its own FSX test keeps FS9 from restoring a
            ' texture.
            If chk_disable_haze_layer.Checked = True And ASA_Data.fsVersion = "FSX" Then
                ASA_Graphics_Capture.InstallFSXDisableHazeLayerTexture()
                Dim msg_box As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                msg_box.StartPosition = FormStartPosition.CenterScreen
                msg_box.Message = "ASE has installed a special texture that will disable haze layer effects, and will alter wx synthesis to support this. " & _
                                    " To revert to your previous texture, uncheck this option.  To re-install the disable-haze texture, you can uncheck and check this option again.  " & _
                                    "You may need to restart FSX to have this new texture depicted.  " & _
                                    "The use of Fog Layer Generation is highly recommended in order to depict a realistic surface-limited visibility when viewed from above."
                msg_box.Title = "FSX Haze Layer Disabled"
                msg_box.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                msg_box.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgNone
                ' ShowDialog blocks until the user presses OK, so the Close that follows runs only
                ' after the dialog has been dismissed.
                msg_box.ShowDialog()
                msg_box.Close()
            ElseIf ASA_Data.fsVersion = "FSX" Then
                ASA_Graphics_Capture.RestoreFSXDisableHazeLayerTexture()
                Dim msg_box As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                msg_box.StartPosition = FormStartPosition.CenterScreen
                msg_box.Message = "ASE has restored your original pre-disable Haze texture.  To reinstall this texture again later, " & _
                                    "check this option again.  You may need to restart FSX to have " & _
                                    "this new texture depicted."
                msg_box.Title = "FSX Haze Layer Enabled"
                msg_box.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                msg_box.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgNone
                msg_box.ShowDialog()
                msg_box.Close()
            End If
            ' This test is separate from the FSX branch above, so under FS9 this warning is the
            ' only visible effect. For example, with FS9, haze disabled and graduation off, the
            ' user gets this dialog and no texture change.
            If ASA_Data.fsVersion = "FS9" And chk_disable_haze_layer.Checked = True And chk_enable_visibility_graduation.Checked = False Then
                Dim msg_box As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                msg_box.StartPosition = FormStartPosition.CenterScreen
                msg_box.Message = "You have disabled the haze layer, but have visibility graduation and smoothing disabled.  This will result in quickly-changing visibility " & _
                    "from clear to foggy conditions.  We recommend using Visibility Graudation and Smoothing when the Haze Layer is Disabled."
                msg_box.Title = "Visibility Graduation is Disabled"
                msg_box.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                msg_box.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgNone
                msg_box.ShowDialog()
                msg_box.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Under FSX, the global-mode flag and the stored "EnableDirectWindControl" option follow the
    ''' box whether or not injection has started; only the dialog waits for StartedInject. Under FS9
    ''' neither value is touched.
    ''' </summary>
    Private Sub chk_enable_direct_wind_control_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_enable_direct_wind_control.CheckedChanged
        Reset_Save()
        If chk_enable_direct_wind_control.Checked = True And ASA_Data.fsVersion = "FSX" Then
            ' The flag and the stored option are always set together, so both agree with the box.
            ASA_Data.bASASwitchtoGlobal = True
            ASA_Data.ASAOptions.SetOption("EnableDirectWindControl", True)
            If ASA_Data.StartedInject Then
                Dim msg_box As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                msg_box.StartPosition = FormStartPosition.CenterScreen
                msg_box.Message = "To enable direct wind control and smoothing, Global Weather Mode has been enabled.  To disable " & _
                    "these modes, uncheck the Direct Wind Control option."
                msg_box.Title = "FSX Global Weather Mode Enabled"
                msg_box.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                msg_box.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgNone
                msg_box.ShowDialog()
                msg_box.Close()
            End If
        ElseIf ASA_Data.fsVersion = "FSX" Then
            ASA_Data.bASASwitchtoGlobal = False
            ASA_Data.ASAOptions.SetOption("EnableDirectWindControl", False)
        End If
        ' This repeats the FS9 check from the haze handler, so toggling direct wind control under
        ' FS9 can also raise the graduation warning. That happens while the haze box is checked
        ' and graduation is off.
        If ASA_Data.StartedInject = True And ASA_Data.fsVersion = "FS9" And chk_disable_haze_layer.Checked = True And chk_enable_visibility_graduation.Checked = False Then
            Dim msg_box As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
            msg_box.StartPosition = FormStartPosition.CenterScreen
            msg_box.Message = "You have disabled the haze layer, but have visibility graduation and smoothing disabled.  This will result in quickly-changing visibility " & _
                "from clear to foggy conditions.  We recommend using Visibility Graudation and Smoothing when the Haze Layer is Disabled."
            msg_box.Title = "Visibility Graduation is Disabled"
            msg_box.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
            msg_box.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgNone
            msg_box.ShowDialog()
            msg_box.Close()
        End If
    End Sub

    ''' <summary>
    ''' Like the handlers that follow, it only calls Reset_Save; the box's value has no other effect
    ''' in this file.
    ''' </summary>
    Private Sub chk_Msgs_CheckedChanged_1(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Msgs.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_voice_atis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_voice_atis.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_force_destination_wx_zone_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_force_destination_wx_zone.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub oc_DepictHurricanes_CheckedChanged_1(ByVal sender As Object, ByVal e As EventArgs) Handles oc_DepictHurricanes.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub oc_CreateVirtualStations_CheckedChanged_1(ByVal sender As Object, ByVal e As EventArgs) Handles oc_CreateVirtualStations.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub oc_EnhanceRouteCoverage_CheckedChanged_1(ByVal sender As Object, ByVal e As EventArgs) Handles oc_EnhanceRouteCoverage.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Reset_Save()
    End Sub

    Private Sub chk_local_Range_Suppression_CheckedChanged_1(ByVal sender As Object, ByVal e As EventArgs) Handles chk_local_Range_Suppression.CheckedChanged
        Reset_Save()
    End Sub
    Private Sub chk_fog_layer_generation_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_fog_layer_generation.CheckedChanged
        Reset_Save()
    End Sub
    ''' <summary>
    ''' Only the checking direction under FSX does anything beyond Reset_Save. Unchecking graduation
    ''' leaves direct wind control and global mode as they are.
    ''' </summary>
    Private Sub chk_enable_visibility_graduation_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_enable_visibility_graduation.CheckedChanged
        Reset_Save()
        If chk_enable_visibility_graduation.Checked = True And ASA_Data.fsVersion = "FSX" Then
            ' If direct wind control is already on, or injection has not started, no dialog
            ' appears and nothing else changes.
            If ASA_Data.StartedInject = True And chk_enable_direct_wind_control.Checked = False Then
                Dim msg_box As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                msg_box.StartPosition = FormStartPosition.CenterScreen
                msg_box.Message = "To enable Visibility Graduation and Smoothing, Direct Wind Control and Global Mode will also be enabled."
                msg_box.Title = "Direct Wind Control and Global Mode Needed"
                msg_box.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                msg_box.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgNone
                msg_box.ShowDialog()
                msg_box.Close()
                ' Setting Checked raises chk_enable_direct_wind_control_CheckedChanged. That
                ' handler calls Reset_Save again, turns on bASASwitchtoGlobal and the stored
                ' option, and, since StartedInject is true here, shows its own Global Mode dialog,
                ' so the user sees two dialogs in a row.
                chk_enable_direct_wind_control.Checked = True
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The explicit values 0, 1 and 2 pin each member's number, so reordering the members would not
    ''' change what a stored or compared number means.
    ''' </summary>
    Public Enum UpdateMergeAction As Integer
        OVERWRITE_ALL = 0
        OVERWRITE_NONE = 1
        OVERWRITE_ASK = 2
    End Enum
End Class

Imports HiFiSimControls

Partial Class Options_Control
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents btn_Delete As HiFiSimControls.HiFiButton
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents btn_create_new As HiFiSimControls.HiFiButton
    Friend WithEvents btn_station_edits As HiFiSimControls.HiFiButton
    Friend WithEvents pnl_station_edits As System.Windows.Forms.Panel
    Friend WithEvents dg_station_edit As System.Windows.Forms.DataGridView
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents cbo_station_edits As System.Windows.Forms.ComboBox
    Friend WithEvents btn_save_edit As HiFiSimControls.HiFiButton
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents btn_cancel_edit As HiFiSimControls.HiFiButton
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents btn_create_dat_file As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_wait_msg As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents btn_refresh As HiFiSimControls.HiFiButton
    Friend WithEvents ol_suppressionRange As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents os_suppressionRange As HiFiSimControls.HiFiTrackBar
    Friend WithEvents chk_local_Range_Suppression As System.Windows.Forms.CheckBox
    Friend WithEvents Label70 As Label
    Friend WithEvents btn_updatefile As HiFiSimControls.HiFiButton
    Friend WithEvents Label71 As Label
    Friend WithEvents opt_ask As RadioButton
    Friend WithEvents opt_none As RadioButton
    Friend WithEvents opt_all As RadioButton
    Friend WithEvents btn_deleteEditFile As HiFiSimControls.HiFiButton
    Friend WithEvents Label72 As Label
    Friend WithEvents btn_thermals As HiFiSimControls.HiFiButton
    Friend WithEvents pnl_thermals As System.Windows.Forms.Panel
    Friend WithEvents DataGridViewThermals As System.Windows.Forms.DataGridView
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents btn_Clear_All_Thermals As HiFiSimControls.HiFiButton
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents btn_Create_New_Thermal As HiFiSimControls.HiFiButton
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents btn_Save_Thermal_Edits As HiFiSimControls.HiFiButton
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents but_Cancel_Thermal_Edits As HiFiSimControls.HiFiButton
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents btn_Delete_Selected_Thermals As HiFiSimControls.HiFiButton
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents gb_Thermals_VertAir As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ol_draft_generation As System.Windows.Forms.Label
    Friend WithEvents os_Draft_Generation As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
End Class

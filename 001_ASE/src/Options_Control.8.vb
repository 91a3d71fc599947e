Partial Public Class Options_Control

    ' The station data editor's copies of each data file; Nothing until the file is loaded.
    Dim airportsStructArray() As Station.StationStruct
    Dim downloadedStationsStructArray() As Station.StationStruct
    Dim vorStationsStructArray() As Station.VORNDBStruct
    Dim ndbStationsStructArray() As Station.VORNDBStruct
    Dim wxMappingStructArray() As Station.StationStruct

    ''' <summary>
    ''' A setting changed: save and cancel become available until it is saved or cancelled.
    ''' </summary>
    Private Sub Reset_Save()
        If bLoading Then Exit Sub
        isDirty = True
        btn_save.Enabled = True
        btn_cancel.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the panel of the selected tab (tabCurrIndex) and hides the others.
    ''' </summary>
    Private Sub ShowPanels()
        pnl_general.Visible = (tabCurrIndex = 0)
        pnl_clouds.Visible = (tabCurrIndex = 1)
        pnl_wind.Visible = (tabCurrIndex = 2)
        pnl_visibility.Visible = (tabCurrIndex = 3)
        pnl_station_edits.Visible = (tabCurrIndex = 5)
        pnl_thermals.Visible = (tabCurrIndex = 6)
    End Sub

    ''' <summary>
    ''' The shared options-file buttons serve the option tabs only; station edits and thermals have
    ''' their own.
    ''' </summary>
    Private Sub EnableButtons(ByVal enable As Boolean)
        btn_load_options.Enabled = enable
        btn_create_new.Enabled = enable
        btn_Delete.Enabled = enable
        cbo_options_files.Enabled = enable
        btn_save.Enabled = enable And isDirty
        btn_cancel.Enabled = enable And isDirty
    End Sub

    ''' <summary>
    ''' The options file in use can't be deleted.
    ''' </summary>
    Private Sub DisableDelete()
        btn_Delete.Enabled = (selectedFile <> currOptionsFile)
    End Sub

    ''' <summary>
    ''' Save and cancel of the station data editor follow its unsaved edits.
    ''' </summary>
    Private Sub enableStationEditButtons(ByVal enable As Boolean)
        btn_save_edit.Enabled = enable
        btn_cancel_edit.Enabled = enable
    End Sub

    ' Least form below: the members its callers use, still to be written.
    Public Sub Update_Form()
    End Sub

    Public Sub PopOptionsFiles()
    End Sub

    Public Sub GetFSVersion()
    End Sub

    Private Sub SaveOptions()
    End Sub

    Private Sub Apply_Action()
    End Sub

    Public Sub Load_Thermal_File()
    End Sub

    Private Sub Save_Thermal_File()
    End Sub

    Private Sub Create_Thermal()
    End Sub

    Private Sub Delete_Thermals()
    End Sub

    Private Sub Clear_Thermals()
    End Sub

    Private Sub PopStationCombo()
    End Sub

    Private Sub LoadEditFile()
    End Sub

    Private Sub CreateEditFile()
    End Sub

    Private Sub WriteNewDatFile()
    End Sub

    Private Sub saveStationEditChanges()
    End Sub

    Private Sub DownloadDataFileFromServer(ByVal showMessages As Boolean, ByVal fileName As String, ByVal merge As Boolean)
    End Sub

End Class

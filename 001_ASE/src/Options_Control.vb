' Declares the designer-generated half of a Windows Forms user control: labels paired with
' HiFiTrackBar sliders, checkboxes and group boxes, plus private fields for loading, tab,
' file-selection, dirty and merge state, and two station arrays. Dispose releases the designer's
' component container and then the base control.
Imports System.Windows.Forms
Imports System.Management
Imports PeldaTo
Imports WorldData
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports HiFiSimControls
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True) and only
            ' if it was ever created; finalizer calls skip it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls with Handles clauses; ol_ labels are named
    ''' to match the os_ sliders beside them.
    ''' </summary>
    Friend WithEvents ol_thermal_generation As System.Windows.Forms.Label
    Friend WithEvents os_Thermal_Generation As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents ol_Maximum_Updraft_Thermal_Rate As System.Windows.Forms.Label
    Friend WithEvents os_Maximum_Updraft_Thermal_Rate As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents ol_Maximum_Downdraft_Rate As System.Windows.Forms.Label
    Friend WithEvents os_Maximum_Downdraft_Rate As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents os_WakeStrength As HiFiSimControls.HiFiTrackBar
    Friend WithEvents oc_CreateVirtualStations As System.Windows.Forms.CheckBox
    Friend WithEvents oc_EnhanceRouteCoverage As System.Windows.Forms.CheckBox
    Friend WithEvents oc_DepictHurricanes As System.Windows.Forms.CheckBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents ol_WakeStrength As System.Windows.Forms.Label
    Friend WithEvents chk_chooseFS As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cb_PreventCloudRedraws As System.Windows.Forms.CheckBox
    Friend WithEvents cb_Depict_Tstorms_with_CB As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dim at class level is Private like bLoading, and none of these fields has an initializer:
    ''' Booleans start False, the Integer 0, Strings and MergeData Nothing.
    ''' </summary>
    Private bLoading As Boolean
    Dim tabCurrIndex As Integer
    Dim selectedFile As String
    Dim selectedEditFile As String
    Dim isDirty As Boolean

    Dim MergeData As UpdateMergeAction
    Dim MergingData As Boolean


    ''' <summary>
    ''' Both arrays are declared without bounds, so they are Nothing until assigned and must be
    ''' checked before reading Length or indexing.
    ''' </summary>
    Dim stationArray() As Station.StationStruct
    Dim vorndbArray() As Station.VORNDBStruct


End Class

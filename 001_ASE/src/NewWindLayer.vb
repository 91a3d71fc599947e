' A dialog that edits one wind layer held as a seven-slot string array owned by the caller. The
' slots are altitude, direction, speed, temperature, dewpoint, turbulence and shear, in that
' order. The caller hands the array over through initializeArray before the form is shown; Load
' then fills the controls from it. Each control's change handler mirrors its value into a matching
' field, and popArray copies those fields back into the shared array. OK accepts the layer only
' when checkArray finds every slot filled, while Cancel closes the form without writing anything
' further.
Imports System.Windows.Forms
Imports System.Drawing
Imports WorldData.World_Objects
Imports HiFiSimControls.HiFiButton
Imports PeldaTo
Imports System.Delegate
Imports ASE.ASA_Data

Public Class NewWindLayer

#Region "Properties"

    Dim layerAlt As String
    Dim layerDirection As String
    Dim layerSpeed As String
    Dim layerTemp As String
    Dim layerDewpoint As String
    Dim layerTurbulence As String
    Dim layerShear As String
    ''' <summary>
    ''' Holds the caller's array reference, not a copy, so every write in popArray is seen by the
    ''' caller even if the dialog is then cancelled or rejected.
    ''' </summary>
    Dim layerArray() As String
    ''' <summary>
    ''' Set only by checkArray and read straight after it in btn_Ok_Click.
    ''' </summary>
    Dim isPopulated As Boolean
    Dim blnLoading As Boolean
    Dim selectedAltitude As String
    ''' <summary>
    ''' Passed on to the message dialog built when OK is pressed with missing values.
    ''' </summary>
    Dim mAutoScaleSize As Single

#End Region

#Region "Set up"

    ''' <summary>
    ''' Must run before the form loads, because Load reads layerArray(0) and would fail on an unset
    ''' array.
    ''' </summary>
    Public Sub initializeArray(ByRef WindLayerArray() As String, ByVal altitude As String, ByVal autoScaleSize As Single)
        selectedAltitude = altitude
        layerArray = WindLayerArray
        mAutoScaleSize = autoScaleSize
    End Sub

#End Region

#Region "Form load"

    ''' <summary>
    ''' Setting the text boxes and combo indexes here raises their TextChanged and
    ''' SelectedIndexChanged handlers, so the layer fields are filled as a side effect of loading.
    ''' </summary>
    Private Sub NewWindLayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        blnLoading = True

        txt_WindAlt.Text = ""
        txt_WindDir.Text = ""
        txt_WindSpd.Text = ""
        txt_WindTemp.Text = ""
        txt_WindDew.Text = ""
        cbo_WindTurb.Items.Clear()
        cbo_WindShear.Items.Clear()

        ' The combo lists must be filled before selectWindData or selectInitialData, since both
        ' pick items by index or by matching text.
        displayWindData()

        ' Only slot 0 decides whether this is an existing layer; a null altitude makes the form
        ' start blank with the first turbulence and shear entries chosen.
        If Not layerArray(0) Is Nothing Then
            selectWindData()
        Else
            selectInitialData()
        End If

        blnLoading = False

    End Sub
#End Region

#Region "Display Wind Data"

    ''' <summary>
    ''' The loop bounds match the cases in TurbulenceValue and ShearRate, so item index i shows the
    ''' text for value i.
    ''' </summary>
    Private Sub displayWindData()

        For i As Integer = 0 To 4
            cbo_WindTurb.Items.Add(TurbulenceValue(i))
        Next

        For i As Integer = 0 To 3
            cbo_WindShear.Items.Add(ShearRate(i))
        Next

    End Sub

    'Convert values to text
    Private Function TurbulenceValue(ByVal val As Integer) As String
        Select Case val
            Case 0
                Return "None"
            Case 1
                Return "Occasional"
            Case 2
                Return "Light"
            Case 3
                Return "Moderate"
            Case 4
                Return "Severe"
            Case Else
                Return "None"
        End Select
    End Function

    ''' <summary>
    ''' Any value outside 0 to 3 falls back to "Gradual", the same text as 0.
    ''' </summary>
    Private Function ShearRate(ByVal val As Integer) As String
        Select Case val
            Case 0
                Return "Gradual"
            Case 1
                Return "Moderate"
            Case 2
                Return "Severe"
            Case 3
                Return "Instantaneous"
            Case Else
                Return "Gradual"
        End Select
    End Function
#End Region

#Region "Initial Data"
    ''' <summary>
    ''' Choosing index 0 fires the change handlers, so a new layer starts with turbulence "None" and
    ''' shear "Gradual" rather than null.
    ''' </summary>
    Private Sub selectInitialData()
        cbo_WindTurb.SelectedIndex = 0
        cbo_WindShear.SelectedIndex = 0
    End Sub
#End Region

#Region "Selected Data"
    Private Sub selectWindData()
        selectWindAlt()
        selectWindDir()
        selectWindSpd()
        selectTemp()
        selectDewpoint()
        selectWindTurb()
        selectWindShear()
    End Sub

    ''' <summary>
    ''' Each slot setter leaves its box empty when the stored value is null or empty. A non-empty
    ''' value raises TextChanged, which copies the text into the matching field.
    ''' </summary>
    Private Sub selectWindAlt()
        If Not layerArray(0) Is Nothing And layerArray(0) <> "" Then
            txt_WindAlt.Text = layerArray(0)
        End If
    End Sub

    Private Sub selectWindDir()
        If Not layerArray(1) Is Nothing And layerArray(1) <> "" Then
            txt_WindDir.Text = layerArray(1)
        End If
    End Sub

    Private Sub selectWindSpd()
        If Not layerArray(2) Is Nothing And layerArray(2) <> "" Then
            txt_WindSpd.Text = layerArray(2)
        End If
    End Sub

    Private Sub selectTemp()
        If Not layerArray(3) Is Nothing And layerArray(3) <> "" Then
            txt_WindTemp.Text = layerArray(3)
        End If
    End Sub

    Private Sub selectDewpoint()
        If Not layerArray(4) Is Nothing And layerArray(4) <> "" Then
            txt_WindDew.Text = layerArray(4)
        End If
    End Sub

    ''' <summary>
    ''' The stored text is compared with each item's text. If nothing matches, no item is selected
    ''' and layerTurbulence keeps its previous value.
    ''' </summary>
    Private Sub selectWindTurb()
        If Not layerArray(5) Is Nothing And layerArray(5) <> "" Then
            For i As Integer = 0 To cbo_WindTurb.Items.Count - 1
                If cbo_WindTurb.Items(i) = layerArray(5) Then
                    cbo_WindTurb.SelectedIndex = i
                    layerTurbulence = layerArray(5)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as selectWindTurb for slot 6. A value such as "Strong" matches no item
    ''' and leaves the shear unselected.
    ''' </summary>
    Private Sub selectWindShear()
        If Not layerArray(6) Is Nothing And layerArray(6) <> "" Then
            For i As Integer = 0 To cbo_WindShear.Items.Count - 1
                If cbo_WindShear.Items(i) = layerArray(6) Then
                    cbo_WindShear.SelectedIndex = i
                    layerShear = layerArray(6)
                    Exit For
                End If
            Next
        End If
    End Sub

#End Region

#Region "WindTurbulence and WindSheer selected index change"

    Private Sub cbo_WindTurb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_WindTurb.SelectedIndexChanged
        layerTurbulence = cbo_WindTurb.Items(cbo_WindTurb.SelectedIndex)
    End Sub

    Private Sub cbo_WindShear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_WindShear.SelectedIndexChanged
        layerShear = cbo_WindShear.Items(cbo_WindShear.SelectedIndex)
    End Sub
#End Region

#Region "Array Check"
    ''' <summary>
    ''' A slot fails if it is null, empty or "-". The scan stops at the first failure, so one empty
    ''' field is enough to reject the layer.
    ''' </summary>
    Private Sub checkArray()
        isPopulated = True

        For i As Integer = 0 To 6
            If layerArray(i) Is Nothing Or layerArray(i) = "" Or layerArray(i) = "-" Then
                isPopulated = False
                Exit For
            End If
        Next

    End Sub

#End Region

#Region "Array update"

    ''' <summary>
    ''' Writes the current values into the shared array without validating them and leaves the
    ''' dialog open.
    ''' </summary>
    Private Sub btn_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Apply.Click
        popArray()
    End Sub

    ''' <summary>
    ''' Copies all seven fields at once. A field whose control never raised a change event stays
    ''' null, so its slot becomes null.
    ''' </summary>
    Private Sub popArray()

        layerArray(0) = layerAlt
        layerArray(1) = layerDirection
        layerArray(2) = layerSpeed
        layerArray(3) = layerTemp
        layerArray(4) = layerDewpoint
        layerArray(5) = layerTurbulence
        layerArray(6) = layerShear

    End Sub
#End Region

#Region "Button OK directions"

    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
        Using msg As New HiFi_Util_Msg(mAutoScaleSize)
            ' popArray runs before the check, so the caller's array already holds the edited
            ' values even when the layer is rejected and the form stays open.
            popArray()
            checkArray()
            If isPopulated = True Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                msg.Message = "All items must contain valid data!Please ensure that " & _
                            "all fields are populated and the values are correct " & _
                            "or select cancel to continue without saving this layer"
                msg.Title = "Missing Values"
                msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
                msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgInformation
                msg.ShowDialog()

                ' Whatever the message returns, the handler ends here without closing, so the user
                ' stays on the form to correct the fields or cancel.
                If msg.DialogResult = vbOK Then
                    Exit Sub
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Earlier Apply or failed OK clicks have already written into the shared array; Cancel does
    ''' not undo them.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "Text box validation"

#Region "txt_WindTemp"
    ''' <summary>
    ''' A minus sign is accepted only while the box is empty, so "-5" can be typed but "5-" cannot.
    ''' Any other non-digit key except backspace is swallowed by replacing it with Chr(0).
    ''' </summary>
    Private Sub txt_WindTemp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindTemp.KeyPress
        Dim intLength As Integer = txt_WindTemp.Text.Length

        If intLength = 0 Then
            If Not IsNumeric(e.KeyChar) And e.KeyChar <> vbBack _
            And e.KeyChar <> "-" Then
                e.KeyChar = Chr(0)
                Beep()
            End If
        Else

            If Not IsNumeric(e.KeyChar) And e.KeyChar <> vbBack Then
                e.KeyChar = Chr(0)
                Beep()
            End If
        End If

    End Sub

    Private Sub txt_WindTemp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_WindTemp.TextChanged
        layerTemp = txt_WindTemp.Text.Trim
    End Sub
#End Region

#Region "txt_WindAlt"
    ''' <summary>
    ''' Only digits and backspace get through, so the altitude cannot be negative or fractional when
    ''' typed.
    ''' </summary>
    Private Sub txt_WindAlt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindAlt.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> vbBack Then
            e.KeyChar = Chr(0)
            Beep()
        End If

    End Sub

    Private Sub txt_WindAlt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_WindAlt.TextChanged
        layerAlt = txt_WindAlt.Text.Trim
    End Sub
#End Region

#Region "txt_WindDir"
    Private Sub txt_WindDir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindDir.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> vbBack Then
            e.KeyChar = Chr(0)
            Beep()
        End If

    End Sub

    Private Sub txt_WindDir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_WindDir.TextChanged
        layerDirection = txt_WindDir.Text.Trim
    End Sub
#End Region

#Region "txt_WindSpd"
    Private Sub txt_WindSpd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindSpd.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> vbBack Then
            e.KeyChar = Chr(0)
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' Values above 200 are clamped. Typing "250" parses to 250, so the text is reset to "200";
    ''' that reset raises this handler again, where 200 is not above 200, so the loop ends and
    ''' layerSpeed becomes "200".
    ''' </summary>
    Private Sub txt_WindSpd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_WindSpd.TextChanged
        'Match sim ff
        If txt_WindSpd.Text <> "" And txt_WindSpd.Text IsNot Nothing Then
            Dim spd As Double
            If Double.TryParse(txt_WindSpd.Text.Trim, spd) AndAlso spd > 200 Then
                txt_WindSpd.Text = "200"
            End If
        End If
        layerSpeed = txt_WindSpd.Text.Trim
    End Sub
#End Region

#Region "txt_WindDew"
    ''' <summary>
    ''' Uses the same rule as the temperature box: a minus sign is allowed only as the first
    ''' character.
    ''' </summary>
    Private Sub txt_WindDew_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindDew.KeyPress
        Dim intLength As Integer = txt_WindDew.Text.Length

        If intLength = 0 Then
            If Not IsNumeric(e.KeyChar) And e.KeyChar <> vbBack _
            And e.KeyChar <> "-" Then
                e.KeyChar = Chr(0)
                Beep()
            End If
        Else

            If Not IsNumeric(e.KeyChar) And e.KeyChar <> vbBack Then
                e.KeyChar = Chr(0)
                Beep()
            End If
        End If

    End Sub

    Private Sub txt_WindDew_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_WindDew.TextChanged
        layerDewpoint = txt_WindDew.Text.Trim
    End Sub
#End Region

#End Region

End Class

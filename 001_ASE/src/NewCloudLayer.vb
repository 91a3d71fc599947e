' Edits one cloud layer stored in a seven-slot string array that the caller passes in. The slots
' hold altitude, thickness, turbulence, cover, cloud type, shear and icing, in that order.
' initializeArray must run before the form loads, because Load reads slot 0 to choose between
' preloading the controls and selecting defaults. Text and combo change handlers copy each
' control's value into a layer field, and popArray writes those fields into the array on Apply or
' OK. OK closes with DialogResult.OK only when checkArray finds no slot that is Nothing, empty or
' "-"; otherwise it shows an error and the form stays open.
Imports PeldaTo

Public Class NewCloudLayer

    ''' <summary>
    ''' Working copies of each control's value, set by the change handlers and copied into
    ''' layerArray by popArray. layerAlt and layerThickness are only set from the TextChanged
    ''' handlers.
    ''' </summary>
    Dim layerAlt As String
    Dim layerThickness As String
    Dim layerIcing As String
    Dim layerShear As String
    Dim layerTurbulence As String
    Dim layerCover As String
    Dim layerCloudType As String

    ''' <summary>
    ''' The same array object the caller passed, so writes through popArray are visible to the
    ''' caller without returning anything. It needs at least seven elements, because slots 0 to 6
    ''' are read and written.
    ''' </summary>
    Dim layerArray() As String
    Dim blnLoading As Boolean

    ''' <summary>
    ''' Result of the last checkArray run, read by btn_Ok_Click.
    ''' </summary>
    Private isPopulated As Boolean
    Private selectedAltitude As String
    ''' <summary>
    ''' Scaling value handed to the message form built in btn_Ok_Click.
    ''' </summary>
    Private mAutoscaleSize As Single
    ''' <summary>
    ''' Must be called before the form is shown, since Load indexes layerArray and would fail on a
    ''' Nothing array.
    ''' </summary>
    Public Sub initializeArray(ByRef cldLayerArray() As String, ByVal altitide As String, ByVal autoscalesize As Single)

        Me.selectedAltitude = altitide
        Me.layerArray = cldLayerArray
        Me.mAutoscaleSize = autoscalesize

    End Sub
    ''' <summary>
    ''' The combo lists are cleared before being refilled, so each list holds exactly the entries
    ''' from displayCloudData.
    ''' </summary>
    Private Sub NewCloudLayer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        blnLoading = True

        txt_CloudAlt.Text = ""
        txt_CloudThickness.Text = ""

        cbo_CloudTurb.Items.Clear()
        cbo_CloudCover.Items.Clear()
        cbo_CloudType.Items.Clear()
        cbo_CloudShear.Items.Clear()
        cbo_CloudIcing.Items.Clear()

        'populate the combo boxes  
        displayCloudData()

        ' Only the altitude slot decides the mode. If it is Nothing, every combo goes to its first
        ' entry; otherwise each slot is matched on its own.
        If Me.layerArray(0) IsNot Nothing Then

            selectCloudData()

        Else

            selectInitialData()

        End If

        blnLoading = False

    End Sub
    ''' <summary>
    ''' Each loop bound must match the last Case of its helper. For example, 0 To 5 for cover would
    ''' reach Case Else and list "Clear" a second time.
    ''' </summary>
    Private Sub displayCloudData()

        'populate the combo boxes  

        For Val As Integer = 0 To 4

            cbo_CloudTurb.Items.Add(TurbulenceValue(CInt(Val)))

        Next

        For Val As Integer = 0 To 4

            cbo_CloudCover.Items.Add(CloudCoverage(CInt(Val)))

        Next

        For Val As Integer = 0 To 3

            cbo_CloudType.Items.Add(CloudType(CInt(Val)))

        Next

        For Val As Integer = 0 To 3

            cbo_CloudShear.Items.Add(ShearRate(CInt(Val)))

        Next

        For Val As Integer = 0 To 4

            cbo_CloudIcing.Items.Add(IcingRate(CInt(Val)))

        Next

    End Sub
    ''' <summary>
    ''' Unknown values fall back to "Clear", the first entry.
    ''' </summary>
    Private Function CloudCoverage(ByVal Val As Integer) As String

        Select Case Val
            Case 0
                CloudCoverage = "Clear"
            Case 1
                CloudCoverage = "Few"
            Case 2
                CloudCoverage = "Sct"
            Case 3
                CloudCoverage = "Bkn"
            Case 4
                CloudCoverage = "Ovc"
            Case Else
                CloudCoverage = "Clear"
        End Select

    End Function
    ''' <summary>
    ''' Unlike the other helpers, Case Else here returns "Cumulus", the third entry, not the first.
    ''' </summary>
    Private Function CloudType(ByVal val As Integer) As String

        Select Case val
            Case 0
                CloudType = "Cirrus"
            Case 1
                CloudType = "Stratus"
            Case 2
                CloudType = "Cumulus"
            Case 3
                CloudType = "Cumulonimbus"
            Case Else
                CloudType = "Cumulus"
        End Select


    End Function

    Private Function TurbulenceValue(ByVal val As Integer) As String

        Select Case val
            Case 0
                TurbulenceValue = "None"
            Case 1
                TurbulenceValue = "Occasional"
            Case 2
                TurbulenceValue = "Light"
            Case 3
                TurbulenceValue = "Moderate"
            Case 4
                TurbulenceValue = "Severe"
            Case Else
                TurbulenceValue = "None"
        End Select

    End Function
    Private Function IcingRate(ByVal val As Integer) As String

        Select Case val
            Case 0
                IcingRate = "None"
            Case 1
                IcingRate = "Trace"
            Case 2
                IcingRate = "Light"
            Case 3
                IcingRate = "Medium"
            Case 4
                IcingRate = "Severe"
            Case Else
                IcingRate = "None"
        End Select


    End Function
    Private Function ShearRate(ByVal val As Integer) As String

        Select Case val
            Case 0
                ShearRate = "Gradual"
            Case 1
                ShearRate = "Moderate"
            Case 2
                ShearRate = "Severe"
            Case 3
                ShearRate = "Instantaneous"
            Case Else
                ShearRate = "Gradual"
        End Select

    End Function

    ''' <summary>
    ''' Setting SelectedIndex raises each combo's SelectedIndexChanged handler, which stores the
    ''' first entry's text, such as "None" or "Clear", in the matching field. The text boxes stay
    ''' empty, so OK fails checkArray until altitude and thickness are typed.
    ''' </summary>
    Private Sub selectInitialData()


        txt_CloudAlt.Text = ""
        txt_CloudThickness.Text = ""

        cbo_CloudTurb.SelectedIndex = 0
        cbo_CloudCover.SelectedIndex = 0
        cbo_CloudType.SelectedIndex = 0
        cbo_CloudShear.SelectedIndex = 0
        cbo_CloudIcing.SelectedIndex = 0


    End Sub
    Private Sub selectCloudData()

        selectCloudAlt()
        selectCloudThickness()
        selectCloudTurb()
        selectCloudCover()
        selectCloudType()
        selectCloudShear()
        selectCloudIcing()

    End Sub
    ''' <summary>
    ''' And does not short-circuit, but VB string comparison treats Nothing as equal to "", so
    ''' evaluating both sides does not throw.
    ''' </summary>
    Private Sub selectCloudAlt()

        If Not Me.layerArray(0) Is Nothing And Not Me.layerArray(0) = "" Then

            txt_CloudAlt.Text = Me.layerArray(0)

        End If

    End Sub
    Private Sub selectCloudThickness()

        If Not Me.layerArray(1) Is Nothing And Not Me.layerArray(1) = "" Then

            txt_CloudThickness.Text = Me.layerArray(1)

        End If

    End Sub
    ''' <summary>
    ''' Matches by exact item text. A stored value that is not in the list selects nothing, so the
    ''' combo stays unselected and the field stays unset until the user picks an entry.
    ''' </summary>
    Private Sub selectCloudTurb()

        If Not Me.layerArray(2) Is Nothing And Not Me.layerArray(2) = "" Then

            For index As Integer = 0 To cbo_CloudTurb.Items.Count - 1

                If cbo_CloudTurb.Items(index) = Me.layerArray(2) Then

                    cbo_CloudTurb.SelectedIndex = index
                    Me.layerTurbulence = Me.layerArray(2)
                    Exit For

                End If

            Next

        End If

    End Sub
    Private Sub selectCloudCover()

        If Not Me.layerArray(3) Is Nothing And Not Me.layerArray(3) = "" Then

            For index As Integer = 0 To cbo_CloudCover.Items.Count - 1

                If cbo_CloudCover.Items(index) = Me.layerArray(3) Then

                    cbo_CloudCover.SelectedIndex = index
                    Me.layerCover = Me.layerArray(3)
                    Exit For

                End If

            Next

        End If

    End Sub
    Private Sub selectCloudType()

        If Not Me.layerArray(4) Is Nothing And Not Me.layerArray(4) = "" Then

            For index As Integer = 0 To cbo_CloudType.Items.Count - 1

                If cbo_CloudType.Items(index) = Me.layerArray(4) Then

                    cbo_CloudType.SelectedIndex = index
                    Me.layerCloudType = Me.layerArray(4)
                    Exit For

                End If

            Next

        End If

    End Sub
    Private Sub selectCloudShear()

        If Not Me.layerArray(5) Is Nothing And Not Me.layerArray(5) = "" Then

            For index As Integer = 0 To cbo_CloudShear.Items.Count - 1

                If cbo_CloudShear.Items(index) = Me.layerArray(5) Then

                    cbo_CloudShear.SelectedIndex = index
                    Me.layerShear = Me.layerArray(5)
                    Exit For

                End If

            Next

        End If

    End Sub
    Private Sub selectCloudIcing()

        If Not Me.layerArray(6) Is Nothing And Not Me.layerArray(6) = "" Then

            For index As Integer = 0 To cbo_CloudIcing.Items.Count - 1

                If cbo_CloudIcing.Items(index) = Me.layerArray(6) Then

                    cbo_CloudIcing.SelectedIndex = index
                    Me.layerIcing = Me.layerArray(6)
                    Exit For

                End If

            Next

        End If

    End Sub
    ''' <summary>
    ''' Stores the selected item's text, not its index, so layerArray holds display strings such as
    ''' "Moderate" that the select methods later match by text.
    ''' </summary>
    Private Sub cbo_CloudTurb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudTurb.SelectedIndexChanged

        layerTurbulence = cbo_CloudTurb.Items.Item(cbo_CloudTurb.SelectedIndex)

    End Sub
    Private Sub cbo_CloudCover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudCover.SelectedIndexChanged

        layerCover = cbo_CloudCover.Items.Item(cbo_CloudCover.SelectedIndex)

    End Sub
    Private Sub cbo_CloudType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudType.SelectedIndexChanged

        layerCloudType = cbo_CloudType.Items.Item(cbo_CloudType.SelectedIndex)

    End Sub
    Private Sub cbo_CloudShear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudShear.SelectedIndexChanged

        layerShear = cbo_CloudShear.Items.Item(cbo_CloudShear.SelectedIndex)

    End Sub
    Private Sub cbo_CloudIcing_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudIcing.SelectedIndexChanged

        layerIcing = cbo_CloudIcing.Items.Item(cbo_CloudIcing.SelectedIndex)

    End Sub
    ''' <summary>
    ''' Writes the current fields into the shared array without validating or closing, so the caller
    ''' sees partial values at once.
    ''' </summary>
    Private Sub btn_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Apply.Click

        popArray()

    End Sub
    ''' <summary>
    ''' "-" is treated as missing in the same way as Nothing or empty. For example, {"5000", "",
    ''' "None", ...} stops at slot 1 with isPopulated False.
    ''' </summary>
    Private Sub checkArray()

        isPopulated = True

        For index As Integer = 0 To 6

            If layerArray(index) Is Nothing Or layerArray(index) = "" Or layerArray(index) = "-" Then
                isPopulated = False
                Exit For
            End If

        Next

    End Sub
    Private Sub popArray()

        layerArray(0) = layerAlt
        layerArray(1) = layerThickness
        layerArray(2) = layerTurbulence
        layerArray(3) = layerCover
        layerArray(4) = layerCloudType
        layerArray(5) = layerShear
        layerArray(6) = layerIcing

    End Sub
    ''' <summary>
    ''' popArray must run before checkArray, because checkArray inspects the array, not the fields.
    ''' </summary>
    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click

        Dim frmMsg As New PeldaTo.HiFi_Util_Msg(mAutoscaleSize)

        popArray()        'populate the array with the selected data

        checkArray()     'verify the array has been fully populated

        If isPopulated Then    'no information is missing

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Else 'throw up an error 

            frmMsg.Message = "All items must contain valid data!" & _
                             "Please ensure that all fields are populated " & _
                             "and the values are correct or select cancel to continue " & _
                             "without saving this layer"

            frmMsg.Title = "Missing Values"
            frmMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OkOnly
            frmMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.msgError
            frmMsg.ShowDialog()

            If frmMsg.DialogResult = Windows.Forms.DialogResult.OK Then

            End If

        End If

        ' Reached on both the success and error paths, so the message form is disposed either way.
        frmMsg.Dispose()

    End Sub
    ''' <summary>
    ''' Leaves the array as it is, which is unchanged unless Apply or a failed OK already wrote to
    ''' it.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    ''' <summary>
    ''' Accepts digits and backspace and swallows any other key by replacing it with Chr(0). Pasted
    ''' text bypasses this check, so TextChanged parses the text again.
    ''' </summary>
    Private Sub txt_CloudAlt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CloudAlt.KeyPress

        If (Not (IsNumeric(e.KeyChar) Or e.KeyChar = ControlChars.Back)) Then

            e.KeyChar = Chr(0)
            Beep()

        End If

    End Sub
    ''' <summary>
    ''' Setting Text inside this handler raises TextChanged again. For example, "123456" parses
    ''' above 99999, so the text becomes "99999", the nested call stores "99999", and the outer call
    ''' then stores the same value. Unparsable text is cleared, leaving layerAlt as "".
    ''' </summary>
    Private Sub txt_CloudAlt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CloudAlt.TextChanged

        ' An empty box clears layerAlt.
        If txt_CloudAlt.Text.Trim.Length > 0 Then

            Dim altValue As Double
            If Not Double.TryParse(txt_CloudAlt.Text.Trim, altValue) Then

                txt_CloudAlt.Text = ""

            ElseIf altValue > 99999 Then

                txt_CloudAlt.Text = "99999"

            End If

            layerAlt = txt_CloudAlt.Text.Trim

        Else

            layerAlt = ""

        End If

    End Sub
    Private Sub txt_CloudThickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CloudThickness.KeyPress

        If (Not (IsNumeric(e.KeyChar) Or e.KeyChar = ControlChars.Back)) Then

            e.KeyChar = Chr(0)
            Beep()

        End If

    End Sub
    ''' <summary>
    ''' Same pattern as altitude with a 90000 cap. For example, "95000" is rewritten to "90000"
    ''' before being stored in layerThickness.
    ''' </summary>
    Private Sub txt_CloudThickness_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CloudThickness.TextChanged

        If txt_CloudThickness.Text.Trim.Length > 0 Then

            Dim thickValue As Double
            If Not Double.TryParse(txt_CloudThickness.Text.Trim, thickValue) Then

                txt_CloudThickness.Text = ""

            ElseIf thickValue > 90000 Then

                txt_CloudThickness.Text = "90000"

            End If

            layerThickness = txt_CloudThickness.Text.Trim

        Else

            layerThickness = ""

        End If

    End Sub
End Class

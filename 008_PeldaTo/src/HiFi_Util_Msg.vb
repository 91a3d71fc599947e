''' <summary>
''' A message dialog form that builds its layout when it loads. It shows the title, the message and
''' an icon, then sets out its buttons, an optional text box or combo box, or a progress bar. The
''' caller must set Title, Message, MessageIcon, ButtonStyle and the mode flags before the form
''' loads, because Msg_Load and setUpButtons read them only once. Clicking OK or Cancel records
''' ButtonDialogResult and copies any text box or combo value into NewName or SelectedItem. In
''' progress mode the caller moves the bar through updateProgress, which closes the form at 100, and
''' can poll Canceled while Delayed_Cancel keeps the form open.
''' </summary>
Public Class HiFi_Util_Msg

#Region "Enums"

    ''' <summary>
    ''' Of the 4, OkOnly, OkCancel, YesNo, None
    ''' </summary>
    Public Enum eButtonStyle
        OkOnly = 0
        OkCancel = 1
        YesNo = 2
        None = 3
    End Enum
    ''' <summary>
    ''' Of the 6, Information, Exclamation, Question, Error, Progress, None (no icon)
    ''' </summary>
    Public Enum eMessageIcon
        msgInformation = 0
        msgExclamation = 1
        msgQuestion = 2
        msgError = 3
        msgProgress = 4
        msgNone = 5
    End Enum

    ''' <summary>
    ''' Yes in the YesNo style reports OK and No reports Cancel, because both styles share the same
    ''' two buttons. sResult starts at OK (value 0), so a form closed any other way also reports OK,
    ''' for example when updateProgress reaches 100.
    ''' </summary>
    Public Enum eResult
        OK
        Cancel
    End Enum

    ''' <summary>
    ''' This is filled from the trimmed text box, and only when OK is clicked while TextboxRequired
    ''' is set.
    ''' </summary>
    Private sNewName As String
    Public Property NewName() As String
        Get
            Return sNewName
        End Get
        Set(value As String)
            sNewName = value
        End Set
    End Property

    ''' <summary>
    ''' This is set whenever the combo selection changes and set again on OK, so it holds the shown
    ''' item even after Cancel.
    ''' </summary>
    Private sSelectedItem As String
    Public Property SelectedItem() As String
        Get
            Return sSelectedItem
        End Get
        Set(value As String)
            sSelectedItem = value
        End Set
    End Property
#End Region

#Region "Variables"
    Private appPath As String
    Private sMessage As String
    Public Property Message() As String
        Get
            Dim return_value As String
            return_value = sMessage
            Return return_value
        End Get
        Set(value As String)
            sMessage = value
        End Set
    End Property

    Private sTitle As String
    Public Property Title() As String
        Get
            Dim return_value As String
            return_value = sTitle
            Return return_value
        End Get
        Set(value As String)
            sTitle = value
        End Set
    End Property

    Private sDelayedCancel As Boolean = False
    Private sCancel As Boolean = False

    ''' <summary>
    ''' This defaults to OkCancel, and setUpButtons ignores it when ProgressStyle is set.
    ''' </summary>
    Private buttons As eButtonStyle = eButtonStyle.OkCancel
    Public Property ButtonStyle() As eButtonStyle
        Get
            Dim return_value As eButtonStyle
            return_value = buttons
            Return return_value
        End Get
        Set(value As eButtonStyle)
            buttons = value
        End Set
    End Property
    Private sResult As eResult
    Private IconImage As eMessageIcon
    Private bIsProgress As Boolean = False
    Private bIsTextbox As Boolean = False
    Private bIsCombo As Boolean = False
    Private bCancelRequired As Boolean = False
    ''' <summary>
    ''' This is the scale passed to the constructor; Load replaces a zero value with 1.
    ''' </summary>
    Private mAutoScaleSize As Single = 1

#End Region

    Public Property ProgressStyle() As Boolean
        Get
            Dim return_value As Boolean
            return_value = bIsProgress
            Return return_value
        End Get
        Set(value As Boolean)
            bIsProgress = value
        End Set
    End Property

    Public Property TextboxRequired() As Boolean
        Get
            Dim return_value As Boolean
            return_value = bIsTextbox
            Return return_value
        End Get
        Set(value As Boolean)
            bIsTextbox = value
        End Set
    End Property

    Public Property ComboRequired() As Boolean
        Get
            Dim return_value As Boolean
            return_value = bIsCombo
            Return return_value
        End Get
        Set(value As Boolean)
            bIsCombo = value
        End Set
    End Property
    ReadOnly Property ButtonDialogResult() As eResult
        Get
            Dim return_value As eResult
            return_value = sResult
            Return return_value
        End Get
    End Property

    Public Property MessageIcon() As eMessageIcon
        Get
            Dim return_value As eMessageIcon
            return_value = IconImage
            Return return_value
        End Get
        Set(value As eMessageIcon)
            IconImage = value
        End Set
    End Property

    ''' <summary>
    ''' This is read only in progress mode, where it decides whether the Cancel button stays
    ''' visible.
    ''' </summary>
    Public Property CancelRequired() As Boolean
        Get
            Dim return_value As Boolean
            return_value = bCancelRequired
            Return return_value
        End Get
        Set(value As Boolean)
            bCancelRequired = value
        End Set
    End Property

    ''' <summary>
    ''' The Cancel button sets this to True; with Delayed_Cancel, a running process can poll it and
    ''' stop itself.
    ''' </summary>
    Public Property Canceled() As Boolean
        Get
            Return sCancel
        End Get
        Set(value As Boolean)
            sCancel = value
        End Set
    End Property

    Public Property Delayed_Cancel() As Boolean
        Get
            Return sDelayedCancel
        End Get
        Set(value As Boolean)
            sDelayedCancel = value
        End Set
    End Property

    Public Sub New(autoScaleSize As Single)
        ' This call is required by the designer.
        InitializeComponent()
        mAutoScaleSize = autoScaleSize
    End Sub

    Public Sub PopulateCombo(values() As String)
        If values Is Nothing Then
            Exit Sub
        End If

        ' A Nothing array returns before this point and leaves the existing items alone; otherwise
        ' the items are replaced, not added to.
        cbo_selection.Items.Clear()
        For i = 0 To values.Length - 1
            cbo_selection.Items.Add(values(i))
        Next

        ' At least one value is needed, because index 0 must exist. Setting the index raises
        ' SelectedIndexChanged, so SelectedItem holds the first value before any click.
        cbo_selection.SelectedIndex = 0
    End Sub

    Private Sub setUpButtons()
        ' Progress mode takes priority over ButtonStyle: the OK button is hidden, and Cancel moves
        ' into OK's place when CancelRequired is set.
        If bIsProgress = False Then
            Select Case buttons
                Case eButtonStyle.OkOnly
                    lbl_OK.Text = "OK"
                    pg_bar.Visible = False
                    btn_Cancel.Enabled = False
                    btn_Cancel.Visible = False
                    lbl_Cancel.Visible = False

                    ' The text box and combo show only when their flags are set; progress mode
                    ' leaves them at their designer visibility.
                    txt_NewName.Visible = IIf(bIsTextbox, True, False)
                    cbo_selection.Visible = IIf(bIsCombo, True, False)
                ' OkCancel and YesNo only change the labels, so the Cancel button keeps its
                ' designer visibility.
                Case eButtonStyle.OkCancel
                    lbl_OK.Text = "Ok"
                    lbl_Cancel.Text = "Cancel"
                    pg_bar.Visible = False
                    txt_NewName.Visible = IIf(bIsTextbox, True, False)
                    cbo_selection.Visible = IIf(bIsCombo, True, False)
                Case eButtonStyle.YesNo
                    lbl_OK.Text = "Yes"
                    lbl_Cancel.Text = "No"
                    pg_bar.Visible = False
                    txt_NewName.Visible = IIf(bIsTextbox, True, False)
                    cbo_selection.Visible = IIf(bIsCombo, True, False)
                ' None hides both buttons, so the form closes only from code, such as Close or
                ' updateProgress.
                Case eButtonStyle.None
                    btn_OK.Visible = False
                    lbl_OK.Visible = False
                    btn_Cancel.Visible = False
                    lbl_Cancel.Visible = False
                    pg_bar.Visible = False
                    txt_NewName.Visible = IIf(bIsTextbox, True, False)
                    cbo_selection.Visible = IIf(bIsCombo, True, False)
            End Select
        Else
            btn_OK.Visible = False
            lbl_OK.Visible = False
            If bCancelRequired = True Then
                btn_Cancel.Enabled = True
                btn_Cancel.Left = btn_OK.Left
                lbl_Cancel.Left = btn_Cancel.Left
                pg_bar.Width = 305
            Else
                btn_Cancel.Visible = False
                lbl_Cancel.Visible = False
            End If

            pg_bar.Visible = True
            ' The bar starts empty each time the form loads.
            pg_bar.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' The value must lie within the bar's Minimum and Maximum, or ProgressBar throws. For example,
    ''' updateProgress(40, "Copying") shows "Copying", then a new line, then "40% complete".
    ''' </summary>
    Public Sub updateProgress(ByVal value As Integer, ByVal msg As String)
        pg_bar.Value = value
        lbl_Message.Text = msg & vbNewLine & value & "% complete"
        ' Refresh repaints at once, so each update shows even while the calling code keeps the UI
        ' thread busy.
        lbl_Message.Refresh()
        pg_bar.Refresh()
        ' The form closes only when the value equals exactly 100. No result is set here, so
        ' ButtonDialogResult keeps its earlier value.
        If pg_bar.Value = 100 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Title, Message and MessageIcon are read only here, so changing them after the form has
    ''' loaded does not update the display.
    ''' </summary>
    Private Sub Msg_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        appPath = Application.StartupPath
        lbl_Header.Text = sTitle
        lbl_Message.Text = sMessage

        Select Case IconImage
            Case eMessageIcon.msgInformation
                ' Icons are read from the Media folder beside the executable, and a missing file
                ' makes New Bitmap throw during Load. Path.Combine: GDI+ opens the file itself and
                ' takes no backslashes outside Windows.
                pic_Icon.Image = New Bitmap(IO.Path.Combine(appPath, "Media", "Information.png"))
            Case eMessageIcon.msgExclamation
                pic_Icon.Image = New Bitmap(IO.Path.Combine(appPath, "Media", "Exclamation.png"))
            Case eMessageIcon.msgError
                pic_Icon.Image = New Bitmap(IO.Path.Combine(appPath, "Media", "Error.png"))
            Case eMessageIcon.msgProgress
                pic_Icon.Image = New Bitmap(IO.Path.Combine(appPath, "Media", "Progress.png"))
            Case eMessageIcon.msgQuestion
                pic_Icon.Image = New Bitmap(IO.Path.Combine(appPath, "Media", "Question.png"))
            Case eMessageIcon.msgNone
                pic_Icon.Image = Nothing
            ' This branch catches an integer outside the enum that was cast into MessageIcon.
            Case Else
                pic_Icon.Image = New Bitmap(IO.Path.Combine(appPath, "Media", "Information.png"))
        End Select

        If mAutoScaleSize = 0 Then
            mAutoScaleSize = 1.0
        End If

        setUpButtons()
    End Sub

    Private Sub Msg_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
        ' The bitmap made in Load belongs to the form. The picture box is cleared before the
        ' bitmap is disposed, so it never holds a disposed image.
        Dim oldImage As Image = pic_Icon.Image
        pic_Icon.Image = Nothing
        If oldImage IsNot Nothing Then
            oldImage.Dispose()
        End If
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As System.EventArgs) Handles btn_OK.Click
        sResult = eResult.OK
        If bIsTextbox = True Then
            Me.NewName = txt_NewName.Text.Trim
            ' The flags are cleared after the value is captured. If this instance is shown again,
            ' the text box and combo stay hidden unless the caller sets the flags again.
            bIsTextbox = False
        End If

        If bIsCombo Then
            ' The combo returns an Object, and here it is converted to String.
            Me.SelectedItem = cbo_selection.SelectedItem
            bIsCombo = False
        End If

        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As System.EventArgs) Handles btn_Cancel.Click
        sResult = eResult.Cancel
        sCancel = True

        ' With Delayed_Cancel the form stays open and only shows a wait message. The caller sees
        ' Canceled and must close the form itself, for example with updateProgress at 100.
        If sDelayedCancel Then
            'normally no button used for cancel hence the delay close
            lbl_Message.Text = "Canceling process... Please wait..."
            lbl_Message.Update()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub cbo_selection_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_selection.SelectedIndexChanged
        Me.SelectedItem = cbo_selection.SelectedItem
    End Sub

    Private Sub btn_OK_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn_OK.KeyUp
        ' Enter on the OK button runs the OK click in every style except None, and None hides that
        ' button anyway.
        If Me.buttons = eButtonStyle.OkCancel Or Me.buttons = eButtonStyle.OkOnly Or Me.buttons = eButtonStyle.YesNo Then
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                Me.btn_OK_Click(sender, e)
            End If
        End If
    End Sub

End Class

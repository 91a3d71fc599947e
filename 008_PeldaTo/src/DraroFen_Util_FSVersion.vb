Imports System.Windows.Forms


Public Class DraroFen_Util_FSVersion

    Dim mFsVersion As String
    Dim mAutoScaleSize As Single = 1


    Public Sub New(ByVal autoScaleSize As Single)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mAutoScaleSize = autoScaleSize

    End Sub


    Public Enum eResult
        OK = 0
        Cancel = 1
    End Enum

    Public ReadOnly Property FsVersion() As String
        Get
            ' Stays Nothing until PopFSVersionCombo has run.
            Return mFsVersion
        End Get
    End Property

    ''' <summary>
    ''' Items are appended, so a second call adds to the list already there. Nothing falls back to
    ''' the two built-in entries, as does an empty array.
    ''' </summary>
    Public Sub PopFSVersionCombo(ByVal fsVersionArray() As String)

        Dim Ndx As Integer

        If Not fsVersionArray Is Nothing AndAlso fsVersionArray.Length > 0 Then

            For Ndx = 0 To fsVersionArray.Length - 1
                cboFSVersion.Items.Add(fsVersionArray(Ndx))
            Next

            ' Setting the index raises SelectedIndexChanged, the only place mFsVersion is set.
            cboFSVersion.SelectedIndex = 0
        Else
            cboFSVersion.Items.Add("FSX")
            cboFSVersion.Items.Add("FS9")
            cboFSVersion.SelectedIndex = 0
        End If
    End Sub


    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.Close()
    End Sub


    Private Sub cboFSVersion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFSVersion.SelectedIndexChanged
        mFsVersion = CStr(cboFSVersion.Items(cboFSVersion.SelectedIndex))
    End Sub

    Private Sub btn_OK_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn_OK.KeyUp
        If (e.KeyCode = Keys.Enter) Then
            Me.btn_OK_Click(sender, e)
        End If
    End Sub

    Private Sub cboFSVersion_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboFSVersion.KeyUp
        If (e.KeyCode = Keys.Enter) Then
            Me.btn_OK_Click(sender, e)
        End If
    End Sub

End Class

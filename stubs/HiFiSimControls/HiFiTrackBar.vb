' Stand-in for the maker's control library HiFiSimControls (not in the repo, served by no
' registry): a painted track bar with the look properties the program's designers set, raising
' ValueChanged(sender, value) when its value changes.

Public Enum HiFiBorderStyle
    None
    Dashed
    Dotted
    Inset
    Outset
    Solid
End Enum

Public Class HiFiTrackBar
    Inherits Control

    Public Event ValueChanged(ByVal sender As Object, ByVal value As Decimal)

    Private mMinimum As Integer = 0
    Private mMaximum As Integer = 10
    Private mValue As Integer = 0
    Private mDragging As Boolean

    Public Property BorderColor As Color = SystemColors.ActiveBorder
    Public Property BorderStyle As HiFiBorderStyle = HiFiBorderStyle.None
    Public Property IndentHeight As Integer = 6
    Public Property IndentWidth As Integer = 6
    Public Property TextTickStyle As TickStyle = TickStyle.None
    Public Property TickStyle As TickStyle = TickStyle.BottomRight
    Public Property TickColor As Color = Color.Black
    Public Property TickHeight As Integer = 4
    Public Property TickFrequency As Integer = 1
    Public Property TrackerColor As Color = Color.Gold
    Public Property TrackerSize As Size = New Size(10, 10)
    Public Property TrackLineColor As Color = Color.Gray
    Public Property TrackLineHeight As Integer = 3
    Public Property SmallChange As Integer = 1
    Public Property LargeChange As Integer = 5
    Public Property Orientation As Orientation = Orientation.Horizontal

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.Selectable, True)
    End Sub

    Public Property Minimum As Integer
        Get
            Return mMinimum
        End Get
        Set(ByVal v As Integer)
            mMinimum = v
            If mMaximum < v Then mMaximum = v
            Value = mValue
        End Set
    End Property

    Public Property Maximum As Integer
        Get
            Return mMaximum
        End Get
        Set(ByVal v As Integer)
            mMaximum = v
            If mMinimum > v Then mMinimum = v
            Value = mValue
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return mValue
        End Get
        Set(ByVal v As Integer)
            v = Math.Max(mMinimum, Math.Min(mMaximum, v))
            If v <> mValue Then
                mValue = v
                Invalidate()
                RaiseEvent ValueChanged(Me, CDec(v))
            End If
        End Set
    End Property

    Private Function TrackRect() As Rectangle
        Dim half As Integer = TrackerSize.Width \ 2 + IndentWidth
        If Orientation = Orientation.Horizontal Then
            Return New Rectangle(half, IndentHeight + TrackerSize.Height \ 2, Math.Max(1, Width - 2 * half), TrackLineHeight)
        End If
        Return New Rectangle(IndentWidth + TrackerSize.Width \ 2, half, TrackLineHeight, Math.Max(1, Height - 2 * half))
    End Function

    Private Function PositionOf(ByVal v As Integer) As Integer
        Dim r As Rectangle = TrackRect()
        Dim span As Integer = Math.Max(1, mMaximum - mMinimum)
        If Orientation = Orientation.Horizontal Then Return r.Left + CInt((v - mMinimum) * r.Width / span)
        Return r.Bottom - CInt((v - mMinimum) * r.Height / span)
    End Function

    Private Function ValueAt(ByVal p As Point) As Integer
        Dim r As Rectangle = TrackRect()
        Dim f As Double
        If Orientation = Orientation.Horizontal Then f = (p.X - r.Left) / r.Width Else f = (r.Bottom - p.Y) / r.Height
        Return mMinimum + CInt(Math.Round(Math.Max(0, Math.Min(1, f)) * (mMaximum - mMinimum)))
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left Then
            Focus()
            mDragging = True
            Value = ValueAt(e.Location)
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If mDragging Then Value = ValueAt(e.Location)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        mDragging = False
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        Value += Math.Sign(e.Delta) * SmallChange
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down : Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Select Case e.KeyCode
            Case Keys.Left, Keys.Down : Value -= SmallChange
            Case Keys.Right, Keys.Up : Value += SmallChange
            Case Keys.PageDown : Value -= LargeChange
            Case Keys.PageUp : Value += LargeChange
            Case Keys.Home : Value = mMinimum
            Case Keys.End : Value = mMaximum
        End Select
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.Clear(If(BackColor = Color.Transparent AndAlso Parent IsNot Nothing, Parent.BackColor, BackColor))
        Dim r As Rectangle = TrackRect()
        Using b As New SolidBrush(TrackLineColor)
            g.FillRectangle(b, r)
        End Using
        If TickStyle <> TickStyle.None AndAlso TickFrequency > 0 Then
            Using p As New Pen(TickColor)
                For v As Integer = mMinimum To mMaximum Step TickFrequency
                    Dim pos As Integer = PositionOf(v)
                    If Orientation = Orientation.Horizontal Then
                        Dim y As Integer = r.Bottom + TrackerSize.Height \ 2 + 2
                        g.DrawLine(p, pos, y, pos, y + TickHeight)
                    Else
                        Dim x As Integer = r.Right + TrackerSize.Width \ 2 + 2
                        g.DrawLine(p, x, pos, x + TickHeight, pos)
                    End If
                Next
            End Using
        End If
        Dim c As Integer = PositionOf(mValue)
        Dim tr As Rectangle
        If Orientation = Orientation.Horizontal Then
            tr = New Rectangle(c - TrackerSize.Width \ 2, r.Top + r.Height \ 2 - TrackerSize.Height \ 2, TrackerSize.Width, TrackerSize.Height)
        Else
            tr = New Rectangle(r.Left + r.Width \ 2 - TrackerSize.Width \ 2, c - TrackerSize.Height \ 2, TrackerSize.Width, TrackerSize.Height)
        End If
        Using b As New SolidBrush(TrackerColor)
            g.FillRectangle(b, tr)
        End Using
        If BorderStyle <> HiFiBorderStyle.None Then
            Using p As New Pen(BorderColor)
                g.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
        End If
    End Sub
End Class

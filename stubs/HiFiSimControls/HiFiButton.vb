' Stand-in for the maker's control library HiFiSimControls (not in the repo, served by no
' registry): a Button that paints its state images or state colours, with the look
' properties the program's designers set.
Imports System.ComponentModel

Public Class HiFiButton
    Inherits Button

    Public Enum IconSizes
        DefaultSize
        isSmall
        Size_Small
        Medium
        Medium32x32
        Medium48
        Large32
        Large48
        IconLarge
        Size32x32
        Size48x48
        Size_48x48
        Size_48px
        isFortyEight
    End Enum

    Public Enum EmbeddedStruct
        None
    End Enum

    Private mOver As Boolean
    Private mDown As Boolean

    Public Property ButtonStyleIsImage As Boolean
    Public Property ButtonImageNormal As Bitmap
    Public Property ButtonImageOver As Bitmap
    Public Property ButtonImageDown As Bitmap
    Public Property ButtonImageDisabled As Bitmap
    Public Property ButtonColorNormal As Color = Color.SteelBlue
    Public Property ButtonColorHover As Color = Color.SeaGreen
    Public Property ButtonColorDisabled As Color = Color.Gray
    Public Property ButtonColorDefault As Color = Color.SteelBlue
    Public Property TextColorNormal As Color = Color.Black
    Public Property TextColorHover As Color = Color.White
    Public Property TextColorDisabled As Color = Color.DimGray
    Public Property TextColorDefault As Color = Color.Black
    Public Property ButtonDefaultImage As EmbeddedStruct
    Public Property IconAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Public Property IconImage As Image
    Public Property IconPaddingX As Integer
    Public Property IconPaddingY As Integer
    Public Property IconSize As IconSizes
    Public Property ImagePaddingX As Integer
    Public Property ImagePaddingY As Integer
    Public Property SizeToLabel As Boolean
    Public Property TextPaddingX As Integer
    Public Property TextPaddingY As Integer
    Public Property TextShadowOffset As Integer
    Public Property ButtonShadowOffset As Integer

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        mOver = True : Invalidate() : MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        mOver = False : mDown = False : Invalidate() : MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        mDown = True : Invalidate() : MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        mDown = False : Invalidate() : MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        If SizeToLabel AndAlso IsHandleCreated Then
            Dim sz As Size = TextRenderer.MeasureText(Text, Font)
            Size = New Size(sz.Width + 2 * TextPaddingX + 8, Math.Max(Height, sz.Height + 2 * TextPaddingY))
        End If
    End Sub

    ''' <summary>The image for the current state, or Nothing where the button paints colours.</summary>
    Public Function StateImage() As Bitmap
        If Not ButtonStyleIsImage Then Return Nothing
        If Not Enabled Then Return If(ButtonImageDisabled, ButtonImageNormal)
        If mDown Then Return If(ButtonImageDown, ButtonImageNormal)
        If mOver Then Return If(ButtonImageOver, ButtonImageNormal)
        Return ButtonImageNormal
    End Function

    Public Function StateColor() As Color
        If Not Enabled Then Return ButtonColorDisabled
        If mOver OrElse mDown Then Return ButtonColorHover
        If IsDefault Then Return ButtonColorDefault
        Return ButtonColorNormal
    End Function

    Public Function StateTextColor() As Color
        If Not Enabled Then Return TextColorDisabled
        If mOver OrElse mDown Then Return TextColorHover
        If IsDefault Then Return TextColorDefault
        Return TextColorNormal
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim r As Rectangle = ClientRectangle
        If Parent IsNot Nothing AndAlso BackColor = Color.Transparent Then
            g.Clear(Parent.BackColor)
        Else
            g.Clear(BackColor)
        End If
        Dim img As Bitmap = StateImage()
        If img IsNot Nothing Then
            g.DrawImage(img, New Rectangle(ImagePaddingX, ImagePaddingY, r.Width - 2 * ImagePaddingX, r.Height - 2 * ImagePaddingY))
        Else
            Dim body As New Rectangle(0, 0, r.Width - 1 - ButtonShadowOffset, r.Height - 1 - ButtonShadowOffset)
            If ButtonShadowOffset > 0 Then
                Using sb As New SolidBrush(Color.FromArgb(90, Color.Black))
                    g.FillRectangle(sb, New Rectangle(ButtonShadowOffset, ButtonShadowOffset, body.Width, body.Height))
                End Using
            End If
            Using b As New SolidBrush(StateColor())
                g.FillRectangle(b, body)
            End Using
            g.DrawRectangle(Pens.DimGray, body)
        End If
        If IconImage IsNot Nothing Then
            Dim side As Integer = IconSide()
            Dim ix As Integer = IconPaddingX, iy As Integer = (r.Height - side) \ 2 + IconPaddingY
            If IconAlign = ContentAlignment.MiddleRight OrElse IconAlign = ContentAlignment.TopRight OrElse IconAlign = ContentAlignment.BottomRight Then ix = r.Width - side - IconPaddingX
            If IconAlign = ContentAlignment.MiddleCenter OrElse IconAlign = ContentAlignment.TopCenter OrElse IconAlign = ContentAlignment.BottomCenter Then ix = (r.Width - side) \ 2 + IconPaddingX
            g.DrawImage(IconImage, New Rectangle(ix, iy, side, side))
        End If
        If Text <> "" Then
            Dim tr As New Rectangle(TextPaddingX, TextPaddingY, r.Width - 2 * TextPaddingX, r.Height - 2 * TextPaddingY)
            Dim flags As TextFormatFlags = TextFormatFlags.WordBreak Or AlignFlags(TextAlign)
            If TextShadowOffset > 0 Then
                tr.Offset(TextShadowOffset, TextShadowOffset)
                TextRenderer.DrawText(g, Text, Font, tr, Color.Black, flags)
                tr.Offset(-TextShadowOffset, -TextShadowOffset)
            End If
            TextRenderer.DrawText(g, Text, Font, tr, StateTextColor(), flags)
        End If
        If Focused AndAlso ShowFocusCues Then ControlPaint.DrawFocusRectangle(g, New Rectangle(2, 2, r.Width - 4, r.Height - 4))
    End Sub

    Private Function IconSide() As Integer
        Select Case IconSize
            Case IconSizes.isSmall, IconSizes.Size_Small : Return 16
            Case IconSizes.Medium, IconSizes.Medium32x32, IconSizes.Large32, IconSizes.Size32x32 : Return 32
            Case IconSizes.DefaultSize : Return Math.Min(Height, 24)
            Case Else : Return 48
        End Select
    End Function

    Private Shared Function AlignFlags(ByVal a As ContentAlignment) As TextFormatFlags
        Dim f As TextFormatFlags
        Select Case a
            Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft : f = TextFormatFlags.Left
            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight : f = TextFormatFlags.Right
            Case Else : f = TextFormatFlags.HorizontalCenter
        End Select
        Select Case a
            Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight : f = f Or TextFormatFlags.Top
            Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight : f = f Or TextFormatFlags.Bottom
            Case Else : f = f Or TextFormatFlags.VerticalCenter
        End Select
        Return f
    End Function
End Class

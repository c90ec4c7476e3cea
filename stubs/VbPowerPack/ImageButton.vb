' Stand-in for the third-party VbPowerPack ImageButton (not served by any registry here):
' a button that paints its image and text over a highlight of TransparentColor.
Public Enum ImageButtonSizeMode
    AutoSize
End Enum

Public Class ImageButton
    Inherits Control

    Private img As Image
    Private align As ContentAlignment = ContentAlignment.MiddleCenter
    Private highlight As Color = Color.Transparent

    Public Property SizeMode As ImageButtonSizeMode
    Public Property DialogResult As DialogResult

    ''' <summary>Raised with the button as sender when it is clicked or pressed with Space or Enter.</summary>
    Public Shadows Event Click(ByVal sender As Object)

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
    End Sub

    Public Property NormalImage() As Image
        Get
            Return img
        End Get
        Set(ByVal value As Image)
            img = value
            Invalidate()
        End Set
    End Property

    Public Property TextAlign() As ContentAlignment
        Get
            Return align
        End Get
        Set(ByVal value As ContentAlignment)
            align = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The colour the button is filled with behind its image and text.</summary>
    Public Property TransparentColor() As Color
        Get
            Return highlight
        End Get
        Set(ByVal value As Color)
            highlight = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        RaiseEvent Click(Me)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        If e.KeyCode = Keys.Space OrElse e.KeyCode = Keys.Enter Then OnClick(EventArgs.Empty)
    End Sub

    Private collapsed As Boolean

    ''' <summary>
    ''' A button that its owner sizes to no width is taken off the screen (Mono would keep it one
    ''' pixel wide) and comes back when its owner gives it a width again. Only the owner's own width
    ''' changes count: Mono may later report the control's old width back to it.
    ''' </summary>
    Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
        MyBase.SetBoundsCore(x, y, width, height, specified)
        If (specified And BoundsSpecified.Width) = 0 OrElse (width = 0) = collapsed Then Return
        collapsed = (width = 0)
        SetVisibleCore(Not collapsed)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Using b As New SolidBrush(highlight)
            g.FillRectangle(b, ClientRectangle)
        End Using
        Dim textArea As Rectangle = ClientRectangle
        If img IsNot Nothing Then
            ' AutoSize: the image keeps its own size, shrunk only to fit the button's height.
            Dim h As Integer = Math.Min(img.Height, ClientSize.Height)
            Dim w As Integer = CInt(img.Width * h / Math.Max(img.Height, 1))
            Dim r As New Rectangle(2, (ClientSize.Height - h) \ 2, w, h)
            If Enabled Then g.DrawImage(img, r) Else ControlPaint.DrawImageDisabled(g, img, r.X, r.Y, Color.Transparent)
            textArea = Rectangle.FromLTRB(r.Right + 2, 0, ClientSize.Width, ClientSize.Height)
        End If
        Dim flags As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
        Select Case align
            Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                flags = flags Or TextFormatFlags.Top
            Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                flags = flags Or TextFormatFlags.Bottom
            Case Else
                flags = flags Or TextFormatFlags.VerticalCenter
        End Select
        Select Case align
            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                flags = flags Or TextFormatFlags.Right
            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                flags = flags Or TextFormatFlags.HorizontalCenter
        End Select
        TextRenderer.DrawText(g, Text, Font, textArea, If(Enabled, ForeColor, SystemColors.GrayText), flags)
    End Sub
End Class

' Stand-in for the third-party VbPowerPack BlendPanel (not served by any registry here):
' a Panel that paints a two-colour blend behind its children.
Imports System.Drawing.Drawing2D

Public Enum BlendStyle
    Horizontal = LinearGradientMode.Horizontal
    Vertical = LinearGradientMode.Vertical
End Enum

''' <summary>The blend a BlendPanel paints: its direction and its two colours.</summary>
Public Class BlendFill
    Public ReadOnly Style As BlendStyle
    Public ReadOnly StartColor As Color
    Public ReadOnly FinishColor As Color

    Public Sub New(ByVal style As BlendStyle, ByVal startColor As Color, ByVal finishColor As Color)
        Me.Style = style
        Me.StartColor = startColor
        Me.FinishColor = finishColor
    End Sub
End Class

Public Class BlendPanel
    Inherits Panel

    Private fill As New BlendFill(BlendStyle.Vertical, SystemColors.InactiveCaption, SystemColors.Window)

    Public Sub New()
        DoubleBuffered = True
        ResizeRedraw = True
    End Sub

    Public Property Blend() As BlendFill
        Get
            Return fill
        End Get
        Set(ByVal value As BlendFill)
            fill = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        If ClientRectangle.Width = 0 OrElse ClientRectangle.Height = 0 Then Return
        Using b As New LinearGradientBrush(ClientRectangle, fill.StartColor, fill.FinishColor, CType(fill.Style, LinearGradientMode))
            e.Graphics.FillRectangle(b, ClientRectangle)
        End Using
    End Sub
End Class

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Panel under every Thm and Ext control: fills from BackColor to BackColor2 by GradientMode (None
''' paints plain BackColor), rounds the corners named by CornerCurveMode by Curvature, and draws a
''' BorderColor border when BorderStyle is FixedSingle.
''' </summary>
Public Class DralaNor_Panel
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Second gradient colour; it is read only when GradientMode is not None.
    ''' </summary>
    Private mBackColor2 As Color
    Private mGradientMode As LinearGradientMode = LinearGradientMode.None
    Private mCurvature As Integer
    ''' <summary>
    ''' A flag set: GetOutline tests each corner bit on its own with And, so any combination of
    ''' corners can be rounded.
    ''' </summary>
    Private mCornerCurveMode As CornerCurveMode = CornerCurveMode.All
    Private mBorderColor As Color = Color.Black
    Private mBorderStyle As BorderStyle = BorderStyle.None

    Public Sub New()
        MyBase.New()
        ' UserPaint with AllPaintingInWmPaint sends all drawing through the paint message, so
        ' OnPaintBackground below draws the whole panel. ResizeRedraw repaints on every resize so
        ' the arcs follow the new size, and double buffering keeps that repaint from flickering.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    <Category("DralaNor_Custom"), Description("The secondary background color used to paint the control.")> _
    Public Property BackColor2() As Color
        Get
            Return mBackColor2
        End Get
        Set(ByVal Value As Color)
            mBackColor2 = Value
            ' Every setter here calls Invalidate, so a change shows at the next paint without the
            ' caller having to refresh.
            Invalidate()
        End Set
    End Property

    <Category("DralaNor_Custom"), Description("The gradient direction used to paint the control."), DefaultValue(GetType(LinearGradientMode), "None")> _
    Public Property GradientMode() As LinearGradientMode
        Get
            Return mGradientMode
        End Get
        Set(ByVal Value As LinearGradientMode)
            mGradientMode = Value
            Invalidate()
        End Set
    End Property

    <Category("DralaNor_Custom"), Description("The diameter of the rounded corners."), DefaultValue(0)> _
    Public Property Curvature() As Integer
        Get
            Return mCurvature
        End Get
        Set(ByVal Value As Integer)
            mCurvature = Value
            Invalidate()
        End Set
    End Property

    <Category("DralaNor_Custom"), Description("The corners that are rounded."), DefaultValue(GetType(CornerCurveMode), "All")> _
    Public Property CornerCurveMode() As CornerCurveMode
        Get
            Return mCornerCurveMode
        End Get
        Set(ByVal Value As CornerCurveMode)
            mCornerCurveMode = Value
            Invalidate()
        End Set
    End Property

    <Category("DralaNor_Custom"), Description("The border colour used when BorderStyle is FixedSingle.")> _
    Public Property BorderColor() As Color
        Get
            Return mBorderColor
        End Get
        Set(ByVal Value As Color)
            mBorderColor = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Drawn by this panel along the rounded outline, not by the window.
    ''' </summary>
    <Category("DralaNor_Custom"), Description("The border style."), DefaultValue(GetType(BorderStyle), "None")> _
    Public Shadows Property BorderStyle() As BorderStyle
        Get
            ' Shadows hides Panel.BorderStyle instead of overriding it. The window's own border
            ' stays at the base value, and code that holds this control as a plain Panel sets that
            ' base border instead of this one.
            Return mBorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            mBorderStyle = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The outline of the panel, with an arc of diameter Curvature (at most the panel's shorter
    ''' side) at each corner that CornerCurveMode names.
    ''' </summary>
    Private Function GetOutline() As GraphicsPath
        ' One pixel is taken off each size so the right and bottom edges of a 1 px border fall
        ' inside the client area: a 100 x 30 panel gives a rectangle from 0,0 to 99,29.
        Dim r As New Rectangle(0, 0, Width - 1, Height - 1)
        ' The diameter is capped by the shorter side: Curvature 40 on that 100 x 30 panel gives
        ' 29, while Curvature 10 stays 10.
        Dim d As Integer = Math.Min(mCurvature, Math.Min(r.Width, r.Height))
        Dim path As New GraphicsPath
        If d <= 0 Then
            path.AddRectangle(r)
            Return path
        End If
        ' Corners go clockwise from the top left. Each is either a 90 degree arc starting at 180,
        ' 270, 0 and 90 degrees in turn, or a zero-length line that leaves a square corner point;
        ' the path joins each piece to the next with a straight side.
        If (mCornerCurveMode And CornerCurveMode.TopLeft) <> 0 Then path.AddArc(r.X, r.Y, d, d, 180, 90) Else path.AddLine(r.X, r.Y, r.X, r.Y)
        If (mCornerCurveMode And CornerCurveMode.TopRight) <> 0 Then path.AddArc(r.Right - d, r.Y, d, d, 270, 90) Else path.AddLine(r.Right, r.Y, r.Right, r.Y)
        If (mCornerCurveMode And CornerCurveMode.BottomRight) <> 0 Then path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90) Else path.AddLine(r.Right, r.Bottom, r.Right, r.Bottom)
        If (mCornerCurveMode And CornerCurveMode.BottomLeft) <> 0 Then path.AddArc(r.X, r.Bottom - d, d, d, 90, 90) Else path.AddLine(r.X, r.Bottom, r.X, r.Bottom)
        ' Closing the figure adds the left side, from the bottom-left corner back to the start.
        path.CloseFigure()
        Return path
    End Function

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        ' The corners outside the outline show the parent's background.
        If Parent IsNot Nothing Then
            ' The graphics state is saved and the origin moved back by the panel's position, so
            ' the parent paints its Bounds region in its own coordinates. Restoring the state puts
            ' the panel's own fill back in panel coordinates.
            Dim state As GraphicsState = g.Save()
            g.TranslateTransform(-Left, -Top)
            InvokePaintBackground(Parent, New PaintEventArgs(g, Bounds))
            g.Restore(state)
        End If
        ' A zero-sized panel stops here, after the parent's background, because a
        ' LinearGradientBrush cannot be built on an empty ClientRectangle.
        If Width <= 0 OrElse Height <= 0 Then Exit Sub
        g.SmoothingMode = SmoothingMode.AntiAlias
        Using path As GraphicsPath = GetOutline()
            Dim fill As Brush
            If mGradientMode = LinearGradientMode.None Then
                fill = New SolidBrush(BackColor)
            Else
                ' The cast converts by underlying number into the Drawing2D enum, so each
                ' GradientMode value other than None has to share its number with the Drawing2D
                ' direction it stands for.
                fill = New LinearGradientBrush(ClientRectangle, BackColor, mBackColor2, CType(mGradientMode, Drawing2D.LinearGradientMode))
            End If
            g.FillPath(fill, path)
            fill.Dispose()
            ' Only FixedSingle strokes the outline; Fixed3D and None leave it without a border.
            If mBorderStyle = BorderStyle.FixedSingle Then
                Using pen As New Pen(mBorderColor)
                    g.DrawPath(pen, path)
                End Using
            End If
        End Using
    End Sub
End Class

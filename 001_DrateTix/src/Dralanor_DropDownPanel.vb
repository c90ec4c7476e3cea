Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D

''' <summary>
''' Collapsible panel: a 21 px header strip holding the text, an optional graphic, the push pin and
''' the drop-down button. The button opens the panel of PanelSize below the header and folds it
''' back. DDPActionList sets these properties by name.
''' </summary>
<Designer(GetType(DDPDesigner))> _
Public Class Dralanor_DropDownPanel
    Inherits System.Windows.Forms.Panel

    ' Values match LinearGradientMode.
    Public Enum eGradientType
        ''' <summary>
        ''' FillArea casts these numbers straight to LinearGradientMode, so Vertical (1) draws a
        ''' top-to-bottom gradient; renumbering them changes every gradient.
        ''' </summary>
        Horizontal = 0
        Vertical = 1
        ForwardDiagonal = 2
        BackwardDiagonal = 3
    End Enum

    ''' <summary>
    ''' Paint draws the drop-down button as an ellipse for Circle and as a rectangle for Square;
    ''' either way the clickable area is the same 16 x 16 ButtonRect.
    ''' </summary>
    Public Enum eButtonShape
        Circle = 0
        Square = 1
    End Enum

    ''' <summary>
    ''' The header keeps this height whether the panel is open or closed; the open panel is painted
    ''' from y = 21 downward, and the 16 px button at y = 2 fits inside it.
    ''' </summary>
    Private Const HeaderHeight As Integer = 21

    Private _PanelGradientType As eGradientType = eGradientType.Vertical
    Private _PanelBackColorA As Color = Color.White
    Private _PanelBackColorB As Color = Color.LightSteelBlue
    Private _PanelBorderColor As Color = Color.SteelBlue
    Private _PanelCornerRadius As Integer = 5
    Private _TextBoxGradientType As eGradientType = eGradientType.Vertical
    Private _TextBoxBackColorA As Color = Color.White
    Private _TextBoxBackColorB As Color = Color.LightSteelBlue
    Private _TextBoxBorderColor As Color = Color.SteelBlue
    Private _TextBoxCornerRadius As Integer = 3
    ''' <summary>
    ''' The closed control is exactly this wide, and ButtonRect is placed from its right edge; when
    ''' open the control is as wide as the larger of this and PanelSize.Width.
    ''' </summary>
    Private _HeaderWidth As Integer = 150
    Private _AutoControlMargin As Integer = 5
    Private _ShowPushPin As Boolean = False
    Private _ButtonShape As eButtonShape = eButtonShape.Circle
    Private _Graphic As Image
    Private _GraphicBorderColor As Color = Color.SteelBlue
    ''' <summary>
    ''' Paint uses this only while GraphicAutoWidth is False.
    ''' </summary>
    Private _GraphicWidth As Integer = 17
    Private _GraphicAutoWidth As Boolean = True
    Private _IsOpen As Boolean = False
    ''' <summary>
    ''' With the defaults, opening makes the control 150 x 121: the 21 px header plus this 100 px
    ''' height.
    ''' </summary>
    Private _PanelSize As Size = New Size(150, 100)

    Public Sub New()
        ' ResizeRedraw repaints the whole control on each open or close, and double buffering
        ' keeps the gradients from flickering while they are redrawn.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        Me.BackColor = Color.Transparent
        ' This is the closed size that SizeToState would give, 150 x 21 with the defaults, since
        ' _IsOpen starts False.
        Me.Size = New Size(_HeaderWidth, HeaderHeight)
    End Sub

#Region " Properties "

    ''' <summary>
    ''' The appearance setters below store the value and call Invalidate so the next Paint uses it;
    ''' only PanelSize, IsOpen and HeaderWidth go through SizeToState, because they change the
    ''' control's size.
    ''' </summary>
    <Category("Drop Down Panel")> _
    Public Property PanelGradientType() As eGradientType
        Get
            Return _PanelGradientType
        End Get
        Set(ByVal value As eGradientType)
            _PanelGradientType = value
            Invalidate()
        End Set
    End Property

    <Category("Drop Down Panel")> _
    Public Property PanelBackColorA() As Color
        Get
            Return _PanelBackColorA
        End Get
        Set(ByVal value As Color)
            _PanelBackColorA = value
            Invalidate()
        End Set
    End Property

    <Category("Drop Down Panel")> _
    Public Property PanelBackColorB() As Color
        Get
            Return _PanelBackColorB
        End Get
        Set(ByVal value As Color)
            _PanelBackColorB = value
            Invalidate()
        End Set
    End Property

    <Category("Drop Down Panel")> _
    Public Property PanelBorderColor() As Color
        Get
            Return _PanelBorderColor
        End Get
        Set(ByVal value As Color)
            _PanelBorderColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' RoundRect caps the arc diameter at the rectangle's smaller side, and a radius of 0 or less
    ''' gives square corners.
    ''' </summary>
    <Category("Drop Down Panel")> _
    Public Property PanelCornerRadius() As Integer
        Get
            Return _PanelCornerRadius
        End Get
        Set(ByVal value As Integer)
            _PanelCornerRadius = value
            Invalidate()
        End Set
    End Property

    ' The open panel's size; the control is this size plus the header when open.
    <Category("Drop Down Panel")> _
    Public Property PanelSize() As Size
        Get
            Return _PanelSize
        End Get
        Set(ByVal value As Size)
            ' Set while closed, the new size is only stored: SizeToState's closed branch ignores
            ' it until the panel opens.
            _PanelSize = value
            SizeToState()
        End Set
    End Property

    <Category("Drop Down Panel")> _
    Public Property IsOpen() As Boolean
        Get
            Return _IsOpen
        End Get
        Set(ByVal value As Boolean)
            ' Setting the same value again still resizes and repaints; the button click also comes
            ' through here.
            _IsOpen = value
            SizeToState()
        End Set
    End Property

    <Category("Drop Down Panel")> _
    Public Property AutoControlMargin() As Integer
        Get
            Return _AutoControlMargin
        End Get
        Set(ByVal value As Integer)
            ' Only stored: neither a resize nor a repaint follows.
            _AutoControlMargin = value
        End Set
    End Property

    <Category("Text Area")> _
    Public Property HeaderWidth() As Integer
        Get
            Return _HeaderWidth
        End Get
        Set(ByVal value As Integer)
            ' Changing this moves the drop-down button as well, since ButtonRect is measured from
            ' the header's right edge.
            _HeaderWidth = value
            SizeToState()
        End Set
    End Property

    <Category("Text Area")> _
    Public Property TextBoxGradientType() As eGradientType
        Get
            Return _TextBoxGradientType
        End Get
        Set(ByVal value As eGradientType)
            _TextBoxGradientType = value
            Invalidate()
        End Set
    End Property

    <Category("Text Area")> _
    Public Property TextBoxBackColorA() As Color
        Get
            Return _TextBoxBackColorA
        End Get
        Set(ByVal value As Color)
            _TextBoxBackColorA = value
            Invalidate()
        End Set
    End Property

    <Category("Text Area")> _
    Public Property TextBoxBackColorB() As Color
        Get
            Return _TextBoxBackColorB
        End Get
        Set(ByVal value As Color)
            _TextBoxBackColorB = value
            Invalidate()
        End Set
    End Property

    <Category("Text Area")> _
    Public Property TextBoxBorderColor() As Color
        Get
            Return _TextBoxBorderColor
        End Get
        Set(ByVal value As Color)
            _TextBoxBorderColor = value
            Invalidate()
        End Set
    End Property

    <Category("Text Area")> _
    Public Property TextBoxCornerRadius() As Integer
        Get
            Return _TextBoxCornerRadius
        End Get
        Set(ByVal value As Integer)
            _TextBoxCornerRadius = value
            Invalidate()
        End Set
    End Property

    <Category("Text Area")> _
    Public Property ShowPushPin() As Boolean
        Get
            Return _ShowPushPin
        End Get
        Set(ByVal value As Boolean)
            ' When shown, the pin takes the 16 px left of the button, so the text area shrinks by
            ' that much.
            _ShowPushPin = value
            Invalidate()
        End Set
    End Property

    <Category("Text Area")> _
    Public Property ButtonShape() As eButtonShape
        Get
            Return _ButtonShape
        End Get
        Set(ByVal value As eButtonShape)
            _ButtonShape = value
            Invalidate()
        End Set
    End Property

    ' The header text, shown in ForeColor.
    <Category("Text Area"), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' The text is painted in Paint, not held by a child control, so a new value appears
            ' only after Invalidate.
            MyBase.Text = value
            Invalidate()
        End Set
    End Property

    <Category("Graphic")> _
    Public Property Graphic() As Image
        Get
            Return _Graphic
        End Get
        Set(ByVal value As Image)
            _Graphic = value
            Invalidate()
        End Set
    End Property

    <Category("Graphic")> _
    Public Property GraphicBorderColor() As Color
        Get
            Return _GraphicBorderColor
        End Get
        Set(ByVal value As Color)
            _GraphicBorderColor = value
            Invalidate()
        End Set
    End Property

    <Category("Graphic")> _
    Public Property GraphicWidth() As Integer
        Get
            Return _GraphicWidth
        End Get
        Set(ByVal value As Integer)
            _GraphicWidth = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When True, the graphic's width follows the image's aspect ratio at a height of 16: a 32 x 32
    ''' image gives 16 px, a 48 x 16 image gives 48 px.
    ''' </summary>
    <Category("Graphic")> _
    Public Property GraphicAutoWidth() As Boolean
        Get
            Return _GraphicAutoWidth
        End Get
        Set(ByVal value As Boolean)
            _GraphicAutoWidth = value
            Invalidate()
        End Set
    End Property

#End Region

    ' Open: header over the panel; closed: the header alone.
    Private Sub SizeToState()
        If _IsOpen Then
            ' Example: header 150 and panel 200 x 100 give 200 x 121 when open; a panel narrower
            ' than the header keeps the header's width.
            Me.Size = New Size(Math.Max(_HeaderWidth, _PanelSize.Width), HeaderHeight + _PanelSize.Height)
        Else
            Me.Size = New Size(_HeaderWidth, HeaderHeight)
        End If
        Invalidate()
    End Sub

    ''' <summary>
    ''' Paint and MouseClick both use this rectangle, so the drawn button and the clickable one
    ''' always agree; with HeaderWidth 150 it spans x 131 to 147, leaving 2 px to the header's last
    ''' pixel at 149.
    ''' </summary>
    Private Function ButtonRect() As Rectangle
        Return New Rectangle(_HeaderWidth - 19, 2, 16, 16)
    End Function

    Private Shared Function RoundRect(ByVal r As Rectangle, ByVal radius As Integer) As GraphicsPath
        Dim path As New GraphicsPath
        ' The diameter is twice the radius but no more than the smaller side: radius 5 on a 149 x
        ' 20 rectangle gives 10, and radius 15 on the same rectangle gives 20.
        Dim d As Integer = Math.Min(radius * 2, Math.Min(r.Width, r.Height))
        If d <= 0 Then
            path.AddRectangle(r)
            Return path
        End If
        ' The four quarter arcs run clockwise from the top-left corner, and the path joins each to
        ' the next with a straight edge.
        path.AddArc(r.X, r.Y, d, d, 180, 90)
        path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
        path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
        path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
        path.CloseFigure()
        Return path
    End Function

    Private Shared Sub FillArea(ByVal g As Graphics, ByVal r As Rectangle, ByVal radius As Integer, ByVal colorA As Color, _
                                ByVal colorB As Color, ByVal gradient As eGradientType, ByVal border As Color)
        ' Paint passes sizes reduced by 1, so this keeps the gradient brush from getting a
        ' zero-width or zero-height rectangle, such as from a 1 px wide panel.
        If r.Width < 2 OrElse r.Height < 2 Then Exit Sub
        Using path As GraphicsPath = RoundRect(r, radius), _
              brush As New LinearGradientBrush(r, colorA, colorB, CType(gradient, LinearGradientMode)), _
              pen As New Pen(border)
            g.FillPath(brush, path)
            ' The border is drawn after the fill so the outline stays on top.
            g.DrawPath(pen, path)
        End Using
    End Sub

    Private Sub Dralanor_DropDownPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        ' Anti-aliasing smooths the rounded corners, the round button and the arrow.
        g.SmoothingMode = SmoothingMode.AntiAlias

        If _IsOpen Then
            ' The one-pixel cut keeps the border's right and bottom lines inside the control: a
            ' 150 x 100 panel becomes 0, 21, 149, 99 and ends on row 120 of a 121 px control.
            FillArea(g, New Rectangle(0, HeaderHeight, _PanelSize.Width - 1, _PanelSize.Height - 1), _PanelCornerRadius, _
                     _PanelBackColorA, _PanelBackColorB, _PanelGradientType, _PanelBorderColor)
        End If
        FillArea(g, New Rectangle(0, 0, _HeaderWidth - 1, HeaderHeight - 1), _TextBoxCornerRadius, _
                 _TextBoxBackColorA, _TextBoxBackColorB, _TextBoxGradientType, _TextBoxBorderColor)

        ' Graphic at the left, its width kept to the image's aspect ratio when GraphicAutoWidth.
        Dim textLeft As Integer = 3
        If _Graphic IsNot Nothing Then
            Dim w As Integer = _GraphicWidth
            ' The width comes from the image's proportions at a fixed height of 16, overriding
            ' GraphicWidth.
            If _GraphicAutoWidth Then w = CInt(16 * _Graphic.Width / _Graphic.Height)
            Dim gr As New Rectangle(3, 2, w, 16)
            g.DrawImage(_Graphic, gr)
            Using pen As New Pen(_GraphicBorderColor)
                g.DrawRectangle(pen, gr)
            End Using
            ' Text starts 3 px right of the graphic: a 16 px graphic ends at x 19, so the text
            ' starts at 22.
            textLeft = gr.Right + 3
        End If

        Dim btn As Rectangle = ButtonRect()
        ' With no pin, the text stops 2 px before the button: at x 129 for a 150 px header.
        Dim textRight As Integer = btn.Left - 2
        If _ShowPushPin Then
            ' Push pin: a head, a collar and a needle.
            Dim px As Integer = btn.Left - 16
            Using pen As New Pen(ForeColor), head As New SolidBrush(ForeColor)
                g.FillRectangle(head, px + 4, 3, 6, 7)
                g.DrawLine(pen, px + 2, 10, px + 11, 10)
                g.DrawLine(pen, px + 7, 10, px + 7, 18)
            End Using
            textRight = px - 2
        End If

        ' The width is kept at 0 or more so a narrow header holding a graphic and a pin gives an
        ' empty text box rather than a negative one; EndEllipsis cuts long text with "...".
        TextRenderer.DrawText(g, Me.Text, Me.Font, New Rectangle(textLeft, 0, Math.Max(0, textRight - textLeft), HeaderHeight), _
                              Me.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)

        ' Drop-down button with an arrow pointing down when folded and up when open.
        Using fill As New LinearGradientBrush(btn, _TextBoxBackColorA, _TextBoxBackColorB, LinearGradientMode.Vertical), _
              pen As New Pen(_TextBoxBorderColor), arrow As New SolidBrush(ForeColor)
            If _ButtonShape = eButtonShape.Circle Then
                g.FillEllipse(fill, btn)
                g.DrawEllipse(pen, btn)
            Else
                g.FillRectangle(fill, btn)
                g.DrawRectangle(pen, btn)
            End If
            ' This is the button's centre: (139, 10) for a 150 px header.
            Dim cx As Integer = btn.X + btn.Width \ 2
            Dim cy As Integer = btn.Y + btn.Height \ 2
            If _IsOpen Then
                ' Open: the base is at y 12 and the tip at 7, pointing up. Folded: the base is at
                ' 8 and the tip at 13, pointing down.
                g.FillPolygon(arrow, New Point() {New Point(cx - 4, cy + 2), New Point(cx + 4, cy + 2), New Point(cx, cy - 3)})
            Else
                g.FillPolygon(arrow, New Point() {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 3)})
            End If
        End Using
    End Sub

    Private Sub Dralanor_DropDownPanel_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick
        ' Only a left click inside the button toggles; clicks elsewhere on the header or panel do
        ' nothing. Going through IsOpen runs SizeToState.
        If e.Button = MouseButtons.Left AndAlso ButtonRect().Contains(e.Location) Then
            IsOpen = Not IsOpen
        End If
    End Sub

End Class

''' <summary>
''' Designer of Dralanor_DropDownPanel: it takes child controls and gives the smart tag.
''' </summary>
Public Class DDPDesigner
    Inherits System.Windows.Forms.Design.ParentControlDesigner

    Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
        Get
            Dim lists As New DesignerActionListCollection
            ' Component is the Dralanor_DropDownPanel being designed; a fresh list holding one
            ' action list is built each time the smart tag asks for it.
            lists.Add(New DDPActionList(Component))
            Return lists
        End Get
    End Property
End Class

' Builds a themed numeric entry field: a panel holds a description label and an inner number-box
' control, and most public properties read or write one of these three children directly. Layout
' is computed in code, not by anchoring. The handle-creation and resize handlers place the label
' near the panel's top-left corner and size the box from the width the label leaves. Setters that
' change the label text or the line mode call the resize handler directly to redo that layout.
' Theme colours and gradient come from ControlTheme and are applied in the constructor and again
' on Load. Focus entry and exit swap the panel colour between the theme's focus and background
' colours.
Imports System.ComponentModel

''' <summary>
''' Themed wrapper: a rounded DralaNor_Panel holding a description label and an DralaNor_NumberBoxExt.
''' Most properties pass straight through to the inner ExtDralaNor_NumberBox.
''' </summary>
Public Class DralaNor_NumberBoxThm

#Region "Theme Control Events"
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
    End Sub


    ''' <summary>
    ''' First layout pass, done when the window handle is created. The resize handler repeats the
    ''' same choice later and also sets the box height.
    ''' </summary>
    Private Sub DralaNor_NumberBoxThm_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated

        ' In both branches the label sits 20 px right of and 4 px below the panel's display-area
        ' origin, so only the box moves when the label is shown or hidden.
        ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 20, ThmDralaNor_Panel.DisplayRectangle.Y + 4)
        ' An empty label is hidden. The box then takes almost the full panel width (306 - 5 = 301).
        If ThmlblDesc.Text = "" Then
            ThmlblDesc.Visible = False
            ThmDralaNor_NumberBoxExt.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 3, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_NumberBoxExt.Width = ThmDralaNor_Panel.Width - 5
        Else
            ThmlblDesc.Visible = True
            ' The box starts 30 px past the label's width, measured from the label's own
            ' display-rectangle X, which is 0 for a label. With a 300 px panel and a 100 px label,
            ' the box gets X = 130 and width 300 - 100 - 35 = 165, so it ends at 295.
            ThmDralaNor_NumberBoxExt.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 30, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_NumberBoxExt.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 35
        End If
    End Sub

    ''' <summary>
    ''' Makes the same layout choice as on handle creation, on every size change. Multiline and
    ''' LabelText also call it directly with Nothing arguments, which it never reads.
    ''' </summary>
    Private Sub DralaNor_NumberBoxThm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 20, ThmDralaNor_Panel.DisplayRectangle.Y + 4)

        If ThmlblDesc.Text = "" Then
            ThmlblDesc.Visible = False
            ThmDralaNor_NumberBoxExt.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 5, ThmDralaNor_Panel.DisplayRectangle.Y + 5)

            ThmDralaNor_NumberBoxExt.Width = ThmDralaNor_Panel.Width - 5
        Else
            ThmlblDesc.Visible = True
            ThmDralaNor_NumberBoxExt.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 30, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_NumberBoxExt.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 35
        End If
        ' In both branches the height follows the panel less 5 px, so a 40 px panel gives a 35 px
        ' box.
        ThmDralaNor_NumberBoxExt.Height = ThmDralaNor_Panel.Height - 5
    End Sub


    ''' <summary>
    ''' Focus entering any child of this control raises this event, so the whole panel takes the
    ''' theme focus colour. Refresh repaints at once instead of waiting for the next paint cycle.
    ''' </summary>
    Private Sub DralaNor_NumberBoxThm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ThmDralaNor_Panel.BackColor = ControlTheme.TextFocus
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Restores the theme background colour, the same one Load applies through BackColor.
    ''' </summary>
    Private Sub DralaNor_NumberBoxThm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        ThmDralaNor_Panel.BackColor = ControlTheme.TextBackColor
        Me.Refresh()

    End Sub
#End Region

#Region "Properties"
    <Category("DralaNor_Custom"), _
         Description("Set the control to run in single line or multiple line.")> _
    Public Property Multiline() As Boolean
        Get
            Return ThmDralaNor_NumberBoxExt.Multiline
        End Get
        Set(ByVal value As Boolean)
            ThmDralaNor_NumberBoxExt.Multiline = value
            ' Layout is redone straight after the change, so the box position and size are
            ' recomputed with the new mode.
            DralaNor_NumberBoxThm_Resize(Nothing, Nothing)
            ' Only in the designer does Invalidate request a repaint, so the design surface shows
            ' the new value. The other setters follow the same pattern.
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    <Category("DralaNor_Custom"), _
         Description("The primary background color used to display text and graphics in the control."), _
         DefaultValue(GetType(Color), "Control")> _
    Public Shadows Property BackColor() As Color
        Get
            Return ThmDralaNor_Panel.BackColor
        End Get
        Set(ByVal value As Color)
            ThmDralaNor_Panel.BackColor = value
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    <Category("DralaNor_Custom"), _
         Description("The secondary background color used to paint the control."), _
         DefaultValue(GetType(Color), "Control")> _
    Public Shadows Property BackColor2() As Color
        Get
            Return ThmDralaNor_Panel.BackColor2
        End Get
        Set(ByVal value As Color)
            ThmDralaNor_Panel.BackColor2 = value
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    <Category("DralaNor_Custom"), _
          Description("The gradient direction used to paint the control."), _
         DefaultValue(GetType(LinearGradientMode), "None")> _
     Public Shadows Property GradientMode() As LinearGradientMode
        Get
            Return ThmDralaNor_Panel.GradientMode
        End Get
        Set(ByVal value As LinearGradientMode)
            ' The panel's gradient is set and repainted first, then the inner box's border is
            ' chosen to match: None gives it Fixed3D, and any other mode gives FixedSingle.
            ThmDralaNor_Panel.GradientMode = value
            Me.Refresh()
            If value = LinearGradientMode.None Then
                ThmDralaNor_NumberBoxExt.Borderstyle = BorderStyle.Fixed3D
                ' This runs after the Borderstyle assignment, so the inner box's own panel keeps
                ' None, whatever that setter did to it. In the gradient branch that panel's border
                ' is left unchanged.
                ThmDralaNor_NumberBoxExt.ExtDralaNor_Panel.BorderStyle = BorderStyle.None

            Else
                ThmDralaNor_NumberBoxExt.Borderstyle = BorderStyle.FixedSingle
            End If
            ' A second repaint shows the border changes made after the first one.
            Me.Refresh()
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property
    <Category("DralaNor_Custom"), _
     Description("The control label font color."), _
     DefaultValue(GetType(Color), "ControlText")> _
    Public Property LabelColor() As Color
        Get
            Return ThmlblDesc.ForeColor
        End Get
        Set(ByVal value As Color)
            ThmlblDesc.ForeColor = value
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    <Category("DralaNor_Custom"), _
       Description("The control label description text."), _
       DefaultValue("[Owner Description..]")> _
     Public Overloads Property LabelText() As String
        Get
            Return ThmlblDesc.Text
        End Get
        Set(ByVal value As String)
            ThmlblDesc.Text = value
            ' The box position and width depend on the label width, so layout is redone. Setting
            ' "" here hides the label on that pass.
            DralaNor_NumberBoxThm_Resize(Nothing, Nothing)
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MaxLength and the properties after it go straight to the innermost number box, two levels
    ''' down, and do not touch layout.
    ''' </summary>
    <Category("DralaNor_Custom"), _
        Description("Set the control maxlength."), _
        DefaultValue("32767")> _
    Public Shadows Property MaxLength() As Integer
        Get
            Return ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.MaxLength
        End Get
        Set(ByVal value As Integer)
            ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.MaxLength = value
        End Set
    End Property

    ''' <summary>
    ''' Overloads the inherited Text, so code using this type reads and writes the number box's
    ''' text, not the UserControl's own.
    ''' </summary>
    <Description("Set the text."), _
     Category("")> _
    Public Overloads Property Text() As String
        Get
            Return ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.Text
        End Get
        Set(ByVal value As String)
            ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The value is handed to the inner number box unchanged, and any meaning it has is decided
    ''' there.
    ''' </summary>
    <Description("Set DataType."), _
    DefaultValue(""), _
    Category("DralaNor_Custom")> _
    Public Property DataType() As String
        Get
            Return ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.DataType
        End Get
        Set(ByVal value As String)
            ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.DataType = value
        End Set
    End Property

    <Category("DralaNor_Custom"), _
        DefaultValue(""), _
        Description("Set decimal point.")> _
    Public Property DecimalPoint() As Short
        Get
            Return ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.DecimalPoint
        End Get
        Set(ByVal value As Short)
            ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.DecimalPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Only the inner number box is enabled or disabled. The panel, label and this control keep
    ''' their own Enabled state, and the getter reports the box's state.
    ''' </summary>
    <Description("Set the text."), _
        Category("")> _
          Public Overloads Property Enabled() As Boolean
        Get
            Return ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.Enabled
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.Enabled = True
            Else
                ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.Enabled = False
            End If
        End Set
    End Property

    <Description("text allign."), _
        DefaultValue(""), _
        Category("DralaNor_Custom")> _
         Public Overloads Property TextAlign() As HorizontalAlignment
        Get
            Return ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.TextAlign

        End Get
        Set(ByVal Value As HorizontalAlignment)
            ThmDralaNor_NumberBoxExt.ExtDralaNor_NumberBox.TextAlign = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' A Horizontal theme gradient is replaced by None, and other modes pass through unchanged.
    ''' Assigning through the GradientMode property also sets the inner box border. The colours go
    ''' through the shadowed properties, so they land on the panel and label, not on this control.
    ''' </summary>
    Private Sub DralaNor_NumberBoxThm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If ControlTheme.Gradient = LinearGradientMode.Horizontal Then
            GradientMode = LinearGradientMode.None
        Else
            GradientMode = ControlTheme.Gradient
        End If

        Me.BackColor = ControlTheme.TextBackColor
        Me.BackColor2 = ControlTheme.TextBackColor2
        Me.LabelColor = ControlTheme.LabelColor
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Unlike Load, this rewrites ControlTheme.Gradient itself when it is Horizontal, so code
    ''' reading it afterwards sees None. The GradientMode assignment comes after InitializeComponent
    ''' because it uses the panel and inner box created there.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        If ControlTheme.Gradient = LinearGradientMode.Horizontal Then
            ControlTheme.Gradient = LinearGradientMode.None
        End If
        Me.GradientMode = ControlTheme.Gradient
        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class

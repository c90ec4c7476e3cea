''' <summary>
''' Wraps an inner check box inside a gradient panel and presents them as one themed control whose
''' colors, gradient, text, alignment and checked state are forwarded to those two inner controls.
''' On load it takes its colors and gradient from ControlTheme, and the focus enter and leave
''' handlers swap the panel's first color to show focus. The resize handler keeps the check box
''' inset within the panel, and the text and alignment setters call it directly so the layout
''' follows each change. The inner check box's CheckedChanged is raised again as this control's own
''' event.
''' </summary>
Public Class DralaNor_CheckBoxThm

    ''' <summary>
    ''' Adds no drawing of its own; the panel and check box paint themselves.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)

        ' Call the OnPaint method of the base class.

        MyBase.OnPaint(pe)
    End Sub

    Private Sub DralaNor_CheckBoxThm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The GradientMode setter already sets the check box style and color, but the branch below
        ' runs afterwards, so its color choice is the one that remains.
        Me.GradientMode = ControlTheme.Gradient

        ' BackColor is shadowed below, so this colors the inner panel rather than the outer
        ' control.
        Me.BackColor = ControlTheme.TextBackColor
        Me.BackColor2 = ControlTheme.TextBackColor2
        Me.LabelColor = ControlTheme.LabelColor

        ' A vertical gradient gets a transparent check box so the panel gradient shows through it;
        ' any other mode, None included, uses the flat panel color.
        If Me.GradientMode = LinearGradientMode.Vertical Then
            Me.ThmDralaNor_Checkbox.BackColor = Color.Transparent
        Else

            Me.ThmDralaNor_Checkbox.BackColor = ControlTheme.PanelColor
        End If

        Me.Refresh()
    End Sub

    Private Sub DralaNor_CheckBoxThm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Worked example: a panel display rectangle at (0,0) sized 200 by 30 gives the check box
        ' position (10,2), width 165 and height 25. Sizes come from the panel as it is when this
        ' runs.
        Me.ThmDralaNor_Checkbox.Location = New Point(Me.ThmDralaNor_Panel.DisplayRectangle.X + 10, Me.ThmDralaNor_Panel.DisplayRectangle.Y + 2)


        Me.ThmDralaNor_Checkbox.Width = Me.ThmDralaNor_Panel.Width - 35
        Me.ThmDralaNor_Checkbox.Height = Me.ThmDralaNor_Panel.Height - 5

    End Sub

    Private Sub DralaNor_CheckBoxThm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Only the panel's first color changes on focus; BackColor2 keeps its value.
        Me.ThmDralaNor_Panel.BackColor = ControlTheme.TextFocus
        Me.Refresh()
    End Sub

    Private Sub DralaNor_CheckBoxThm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        ' Restores the same color that Load gives the panel, so focus leaves no lasting change.
        Me.ThmDralaNor_Panel.BackColor = ControlTheme.TextBackColor
        Me.Refresh()
    End Sub

#Region "Checked Change"
    Public Event CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' The sender passed on is the inner check box, not this control.
    ''' </summary>
    Private Sub DralaNor_CheckBoxThm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThmDralaNor_Checkbox.CheckedChanged
        RaiseEvent CheckedChanged(sender, e)

    End Sub
    Private Sub DralaNor_CheckBoxThm_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover


        ' This applies in every gradient mode, and no shown handler restores the earlier color
        ' when the mouse leaves.
        Me.ThmDralaNor_Checkbox.BackColor = Color.Transparent



    End Sub

#End Region


#Region "Properties"


#Region "Color"
    <System.ComponentModel.Description("The primary background color used to display text and graphics in the control.")> _
    <System.ComponentModel.Category("DralaNor_Custom")> _
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Control")> _
    Public Shadows Property BackColor() As Color
        Get
            Return Me.ThmDralaNor_Panel.BackColor


        End Get
        Set(ByVal Value As Color)


            Me.ThmDralaNor_Panel.BackColor = Value

            ' Invalidate is called only in the designer; at run time the panel repaints itself.
            If Me.DesignMode Then
                Me.Invalidate()
            End If

        End Set
    End Property

    <System.ComponentModel.Description("The secondary background color used to paint the control.")> _
     <System.ComponentModel.Category("DralaNor_Custom")> _
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Control")> _
    Public Property BackColor2() As Color
        Get
            Return Me.ThmDralaNor_Panel.BackColor2
        End Get
        Set(ByVal Value As Color)

            Me.ThmDralaNor_Panel.BackColor2 = Value

            If Me.DesignMode Then
                Me.Invalidate()
            End If

        End Set
    End Property
    <System.ComponentModel.Description("The gradient direction used to paint the control.")> _
    <System.ComponentModel.Category("DralaNor_Custom")> _
    <System.ComponentModel.DefaultValue(GetType(LinearGradientMode), "None")> _
    Public Property GradientMode() As LinearGradientMode
        Get
            Return Me.ThmDralaNor_Panel.GradientMode
        End Get
        Set(ByVal Value As LinearGradientMode)
            Me.ThmDralaNor_Panel.GradientMode = Value
            Me.Refresh()

            ' None gives a system-style check box on the panel color; any gradient gives a flat
            ' check box on the text back color.
            If Value = LinearGradientMode.None Then
                Me.ThmDralaNor_Checkbox.FlatStyle = FlatStyle.System

                Me.ThmDralaNor_Checkbox.BackColor = ControlTheme.PanelColor
            Else
                Me.ThmDralaNor_Checkbox.FlatStyle = FlatStyle.Flat
                Me.ThmDralaNor_Checkbox.BackColor = ControlTheme.TextBackColor
            End If

            If Me.DesignMode Then

                Me.Invalidate()

            End If

        End Set
    End Property

#End Region

    <System.ComponentModel.Description("The control label font color.")> _
            <System.ComponentModel.Category("DralaNor_Custom")> _
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "ControlText")> _
    Public Property LabelColor() As Color
        Get
            Return Me.ThmDralaNor_Checkbox.ForeColor

        End Get
        Set(ByVal Value As Color)
            Me.ThmDralaNor_Checkbox.ForeColor = Value
            If Me.DesignMode Then
                Me.Invalidate()
            End If

        End Set
    End Property
    <System.ComponentModel.Description("The control label description text.")> _
            <System.ComponentModel.Category("DralaNor_Custom")> _
    <System.ComponentModel.DefaultValue("[Owner Description..]")> _
    Public Property LabelText() As String
        Get
            Return Me.ThmDralaNor_Checkbox.Text

        End Get
        Set(ByVal Value As String)
            Me.ThmDralaNor_Checkbox.Text = Value
            ' The resize handler ignores its arguments, so passing Nothing is enough to rerun the
            ' layout.
            DralaNor_CheckBoxThm_Resize(Nothing, Nothing)
            If Me.DesignMode Then
                Me.Invalidate()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Text and LabelText read and write the same check box text, so setting either one changes
    ''' both.
    ''' </summary>
    <System.ComponentModel.Description("The control label  text.")> _
          <System.ComponentModel.Category("DralaNor_Custom")> _
     <System.ComponentModel.DefaultValue("[text..]")> _
     Public Shadows Property Text() As String
        Get
            Return Me.ThmDralaNor_Checkbox.Text

        End Get
        Set(ByVal Value As String)
            Me.ThmDralaNor_Checkbox.Text = Value
            DralaNor_CheckBoxThm_Resize(Nothing, Nothing)
            If Me.DesignMode Then
                Me.Invalidate()
            End If

        End Set
    End Property
    <System.ComponentModel.Description("The control label description text.")> _
  <System.ComponentModel.Category("DralaNor_Custom")> _
  <System.ComponentModel.DefaultValue("MiddleLeft")> _
    Public Property CheckAlign() As Align
        Get
            ' The value is cast straight from ContentAlignment, so an alignment with no matching
            ' Align member comes back as a bare number.
            Return CType(Me.ThmDralaNor_Checkbox.CheckAlign, Align)

        End Get
        Set(ByVal Value As Align)
            Me.ThmDralaNor_Checkbox.CheckAlign = CType(Value, System.Drawing.ContentAlignment)
            DralaNor_CheckBoxThm_Resize(Nothing, Nothing)
            If Me.DesignMode Then
                Me.Invalidate()
            End If

        End Set
    End Property


    ''' <summary>
    ''' AlignLeft and MiddleLeft share one value, so a value read back shows as whichever name is
    ''' displayed first; only middle-left and middle-right have names here.
    ''' </summary>
    Public Enum Align

        AlignLeft = System.Drawing.ContentAlignment.MiddleLeft
        MiddleLeft = System.Drawing.ContentAlignment.MiddleLeft
        AlignRight = System.Drawing.ContentAlignment.MiddleRight


    End Enum

    <System.ComponentModel.Description("Checked")> _
<System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property Checked() As Boolean
        Get
            Return Me.ThmDralaNor_Checkbox.Checked

        End Get
        Set(ByVal Value As Boolean)
            ' Setting a different value raises the inner CheckedChanged, which the handler above
            ' passes on as this control's event.
            Me.ThmDralaNor_Checkbox.Checked = Value

        End Set
    End Property

    <System.ComponentModel.Description("VisualItem")> _
    <System.ComponentModel.Category("DralaNor_Custom")> _
        Public Property UseVisualStyleBackColor() As Boolean
        Get
            Return Me.ThmDralaNor_Checkbox.UseVisualStyleBackColor

        End Get
        Set(ByVal Value As Boolean)
            ' Forwarded only to the inner check box; the panel is not affected.
            Me.ThmDralaNor_Checkbox.UseVisualStyleBackColor = Value

        End Set
    End Property
#End Region

End Class

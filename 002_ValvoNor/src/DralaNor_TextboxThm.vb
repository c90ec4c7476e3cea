''' <summary>
''' Captioned text box: an auto-sized label and an DralaNor_TextBoxExt laid out on an DralaNor_Panel.
''' Most public properties forward to those children rather than to this control.
''' </summary>
Public Class DralaNor_TextboxThm

    ''' <summary>
    ''' Runs the designer setup first so the panel, label and inner text box exist before the
    ''' GradientMode setter below touches them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The change is written back to ControlTheme.Gradient itself, not kept local, so any code
        ' that reads that value afterwards sees None instead of Horizontal.
        If ControlTheme.Gradient = LinearGradientMode.Horizontal Then
            ControlTheme.Gradient = LinearGradientMode.None
        End If
        ' Going through the property setter also picks the inner box's border style: Fixed3D for
        ' None, FixedSingle for any other gradient.
        GradientMode = ControlTheme.Gradient
    End Sub

#Region "Construct"
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
    End Sub

    ''' <summary>
    ''' Lays out the children once a handle exists, using the same arithmetic as the Resize handler
    ''' below, so the first layout uses real sizes.
    ''' </summary>
    Private Sub DralaNor_TextboxThm_HandleCreated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.HandleCreated
        If Multiline = True Then
            ThmDralaNor_Panel.Curvature = 20
            ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 20, ThmDralaNor_Panel.DisplayRectangle.Y + 4)
            ' Worked example: with a panel 300 wide and a label 80 wide whose display rectangle
            ' starts at 0, the box starts at 0 + 80 + 30 = 110 and is 300 - 80 - 35 = 185 wide.
            ' That ends at 295, leaving 5 pixels on the right. Because the label itself sits at
            ' 20, it ends at 100, which leaves a 10 pixel gap before the box.
            ThmDralaNor_TextboxExt.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 30, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_TextboxExt.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 35
            ThmDralaNor_TextboxExt.Height = ThmDralaNor_Panel.Height - 5
            ThmDralaNor_TextboxExt.Multiline = Multiline
        Else
            ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 20, ThmDralaNor_Panel.DisplayRectangle.Y + 4)
            ThmDralaNor_TextboxExt.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 30, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_TextboxExt.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 35
            ThmDralaNor_TextboxExt.Height = ThmDralaNor_Panel.Height - 5
        End If
    End Sub

    ''' <summary>
    ''' This handler ignores sender and e, so the Multiline and LabelText setters can call it
    ''' directly with Nothing to redo the layout. Only the multiline branch sets Curvature and
    ''' copies Multiline into the inner box.
    ''' </summary>
    Private Sub DralaNor_TextboxThm_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If Multiline = True Then
            ThmDralaNor_Panel.Curvature = 20
            ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 20, ThmDralaNor_Panel.DisplayRectangle.Y + 4)
            ThmDralaNor_TextboxExt.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 30, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_TextboxExt.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 35
            ThmDralaNor_TextboxExt.Height = ThmDralaNor_Panel.Height - 5
            ThmDralaNor_TextboxExt.Multiline = Multiline
        Else
            ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 20, ThmDralaNor_Panel.DisplayRectangle.Y + 4)
            ThmDralaNor_TextboxExt.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 30, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_TextboxExt.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 35
            ThmDralaNor_TextboxExt.Height = ThmDralaNor_Panel.Height - 5
        End If
    End Sub

    ''' <summary>
    ''' Focus shows as a panel colour change. Setting the panel directly has the same effect as the
    ''' BackColor property, and Refresh repaints at once instead of waiting for the next paint.
    ''' </summary>
    Private Sub DralaNor_TextboxThm_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        ThmDralaNor_Panel.BackColor = ControlTheme.TextFocus
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the normal theme colour. This ignores any BackColor set through the property, since
    ''' it writes ControlTheme.TextBackColor directly.
    ''' </summary>
    Private Sub DralaNor_TextboxThm_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave
        ThmDralaNor_Panel.BackColor = ControlTheme.TextBackColor
        Me.Refresh()
    End Sub
#End Region

#Region "Property"
    ''' <summary>
    ''' The value is kept only on the inner text box. The setter reruns the layout because the
    ''' multiline branch changes the panel's Curvature.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), _
        System.ComponentModel.Description("Set the control to run in single line or multiple line.")> _
    Public Property Multiline() As Boolean
        Get
            Return ThmDralaNor_TextboxExt.Multiline
        End Get
        Set(ByVal value As Boolean)
            ThmDralaNor_TextboxExt.Multiline = value
            DralaNor_TextboxThm_Resize(Nothing, Nothing)
            If DesignMode Then Invalidate()
        End Set
    End Property

#Region "Paint"
    ''' <summary>
    ''' Overloads hides Control.BackColor. The colour lives on the panel, so this control's own
    ''' inherited BackColor is never changed by it.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.Description("The primary background color used to display text and graphics in the control."), _
    System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Control")> _
    Public Overloads Property BackColor() As Color
        Get
            Return ThmDralaNor_Panel.BackColor
        End Get
        Set(ByVal value As Color)
            ThmDralaNor_Panel.BackColor = value
            Me.Refresh()
            If DesignMode Then Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' This is the panel's second gradient colour. Unlike BackColor, the setter calls no Refresh,
    ''' so the change shows on the next normal repaint.
    ''' </summary>
    <System.ComponentModel.Description("The secondary background color used to paint the control."), _
    System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Control")> _
    Public Property BackColor2() As Color
        Get
            Return ThmDralaNor_Panel.BackColor2
        End Get
        Set(ByVal value As Color)
            ThmDralaNor_Panel.BackColor2 = value
            If DesignMode Then Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' The border depends on the gradient: a flat panel gets a 3D inner box with its inner panel
    ''' border removed. Any gradient gets a single-line box, and the inner panel border is left as
    ''' it was.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.Description("The gradient direction used to paint the control."), _
    System.ComponentModel.DefaultValue(GetType(ValvoNor.LinearGradientMode), "None")> _
    Public Property GradientMode() As LinearGradientMode
        Get
            Return ThmDralaNor_Panel.GradientMode
        End Get
        Set(ByVal value As LinearGradientMode)
            ThmDralaNor_Panel.GradientMode = value
            Me.Refresh()
            If value = LinearGradientMode.None Then
                ThmDralaNor_TextboxExt.Borderstyle = BorderStyle.Fixed3D
                ThmDralaNor_TextboxExt.ExtDralaNor_Panel.BorderStyle = BorderStyle.None
            Else
                ThmDralaNor_TextboxExt.Borderstyle = BorderStyle.FixedSingle
            End If
            Me.Refresh()
            If DesignMode Then Invalidate()
        End Set
    End Property
#End Region

    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.Description("The control label font color."), _
    System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "ControlText")> _
    Public Property LabelColor() As Color
        Get
            Return ThmlblDesc.ForeColor
        End Get
        Set(ByVal value As Color)
            ThmlblDesc.ForeColor = value
            If DesignMode Then Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The label auto-sizes, so new text changes its width. Rerunning the layout moves the box and
    ''' shrinks or grows it by the same amount, keeping its right edge 5 pixels from the panel's
    ''' edge.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.Description("The control label description text."), _
    System.ComponentModel.DefaultValue("[Owner Description..]")> _
    Public Property LabelText() As String
        Get
            Return ThmlblDesc.Text
        End Get
        Set(ByVal value As String)
            ThmlblDesc.Text = value
            DralaNor_TextboxThm_Resize(Nothing, Nothing)
            If DesignMode Then Invalidate()
        End Set
    End Property

#Region "DralaNor_TextBoxExt"
    ''' <summary>
    ''' This and the properties that follow only pass values through to the innermost text box. This
    ''' control adds no checks of its own.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), _
        System.ComponentModel.Description("Set the control maxlength."), _
        System.ComponentModel.DefaultValue("32767")> _
    Public Property MaxLength() As Integer
        Get
            Return ThmDralaNor_TextboxExt.ExtDralanor_TextBox.MaxLength
        End Get
        Set(ByVal value As Integer)
            ThmDralaNor_TextboxExt.ExtDralanor_TextBox.MaxLength() = value
        End Set
    End Property
    ''' <summary>
    ''' This reads and writes the inner text box's text, not the text of this control.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.Description("Set the text.")> _
    Public Property Text() As String
        Get
            Return ThmDralaNor_TextboxExt.ExtDralanor_TextBox.Text()
        End Get
        Set(ByVal value As String)
            ThmDralaNor_TextboxExt.ExtDralanor_TextBox.Text() = value
        End Set
    End Property

    ''' <summary>
    ''' How DataType and DecimalPoint affect input is decided by the inner text box. Here they are
    ''' only stored on it.
    ''' </summary>
    <System.ComponentModel.Category(""), _
    System.ComponentModel.Description("Set the datatype.")> _
    Public Property DataType() As String
        Get
            Return ThmDralaNor_TextboxExt.ExtDralanor_TextBox.DataType
        End Get
        Set(ByVal value As String)
            ThmDralaNor_TextboxExt.ExtDralanor_TextBox.DataType = value
        End Set
    End Property

    <System.ComponentModel.Category(""), _
    System.ComponentModel.Description("Set the DecimalPoint.")> _
    Public Property DecimalPoint() As Short
        Get
            Return ThmDralaNor_TextboxExt.ExtDralanor_TextBox.DecimalPoint
        End Get
        Set(ByVal value As Short)
            ThmDralaNor_TextboxExt.ExtDralanor_TextBox.DecimalPoint = value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.Description("Set the password char.")> _
    Public Property PasswordChar() As String
        Get
            Return ThmDralaNor_TextboxExt.ExtDralanor_TextBox.PasswordChar()
        End Get
        Set(ByVal value As String)
            ThmDralaNor_TextboxExt.ExtDralanor_TextBox.PasswordChar() = value
        End Set
    End Property
#End Region


#End Region

    ''' <summary>
    ''' This reapplies the theme at load time, overriding whatever colours and gradient the designer
    ''' stored.
    ''' </summary>
    Private Sub DralaNor_TextboxThm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DoubleBuffered = True
        ' The control is hidden while the setters below each refresh, so intermediate colours are
        ' not shown. It becomes visible again after one final Refresh.
        Me.Visible = False
        ' Applies the same Horizontal-to-None rule as the constructor, this time without writing
        ' back to ControlTheme.
        If ControlTheme.Gradient = LinearGradientMode.Horizontal Then
            GradientMode = LinearGradientMode.None
        Else
            GradientMode = ControlTheme.Gradient
        End If
        BackColor = ControlTheme.TextBackColor
        BackColor2 = ControlTheme.TextBackColor2
        LabelColor = ControlTheme.LabelColor

        Me.Refresh()
        Me.Visible = True
    End Sub
End Class

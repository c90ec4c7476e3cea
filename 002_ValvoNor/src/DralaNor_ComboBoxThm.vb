' Builds a composite control that puts a description label (ThmlblDesc) and an inner combo box
' (ThmDralaNor_ComboBox) on a gradient panel (ThmDralaNor_Panel), styled from the shared
' ControlTheme settings. The label and combo box are laid out when the handle is created and on
' every resize, with offsets chosen by whether ControlTheme.Gradient is Horizontal. The color and
' gradient properties read and write the panel. The data properties pass straight through to the
' inner combo box, whose SelectedIndexChanged and DropDown events are raised again as this
' control's own. Enabled is shadowed and stored in mblnEnabled, which HandleCreated and Load read
' to apply the disabled look.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Public Class DralaNor_ComboBoxThm
    Public comboBoxCollection As ComboBox.ObjectCollection
    ''' <summary>
    ''' Backing flag for the shadowed Enabled property. It starts True, and Load paints the panel
    ''' Gray when it is False.
    ''' </summary>
    Private mblnEnabled As Boolean = True

#Region "Event"
    ''' <summary>
    ''' Raised from the inner combo box's handler with the original sender passed through, so
    ''' handlers receive the inner combo box as sender, not this control.
    ''' </summary>
    Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region


#Region "Enum"
    ''' <summary>
    ''' The DropDownStyle property converts to DralaNor_ComboBoxExt.DropDwonStyle by underlying
    ''' value, so these numbers must match that enum's.
    ''' </summary>
    Public Enum DropDwonStyle
        Simple = 0
        DropDown = 1
        DropDownList = 2
    End Enum
#End Region

    ''' <summary>
    ''' InitializeComponent must run first because the GradientMode setter writes to the panel and
    ''' the inner combo box that it creates.
    ''' </summary>
    Sub New()

        InitializeComponent()

        ' This writes to the shared ControlTheme itself, not to a local copy, so every later
        ' reader of ControlTheme.Gradient sees None in place of Horizontal.
        If ControlTheme.Gradient = LinearGradientMode.Horizontal Then
            ControlTheme.Gradient = LinearGradientMode.None
        End If

        ' Goes through the GradientMode setter, which also sets the inner combo box's FlatStyle
        ' and border.
        GradientMode = ControlTheme.Gradient

    End Sub
    ''' <summary>
    ''' MyBase.OnPaint is not called, so handlers attached to this control's Paint event never run;
    ''' the visible surface comes from the child panel and combo box.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        ' No need to call base class method.
    End Sub
    

    ''' <summary>
    ''' Places the label 18 pixels in from the panel's client origin, then puts the combo box after
    ''' the label's width. For example, in the non-Horizontal branch with a label 100 wide and a
    ''' panel 300 wide, the combo box starts at the label's DisplayRectangle.X + 150 and is 300 -
    ''' 100 - 53 = 147 wide.
    ''' </summary>
    Private Sub DralaNor_ComboBoxThm_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated

        If ControlTheme.Gradient = LinearGradientMode.Horizontal Then
            Me.ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 18, ThmDralaNor_Panel.DisplayRectangle.Y + 4)
            Me.ThmDralaNor_ComboBox.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 30, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_ComboBox.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 35
            ThmDralaNor_ComboBox.Height = ThmDralaNor_Panel.Height - 5
        Else
            ' Reduces the height from its current value instead of setting a fixed size, so each
            ' run of this branch takes off another 4 pixels.
            ThmDralaNor_Panel.Height = ThmDralaNor_Panel.Height - 4
            Me.ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 18, ThmDralaNor_Panel.DisplayRectangle.Y + 4)
            Me.ThmDralaNor_ComboBox.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 50, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_ComboBox.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 53
            ThmDralaNor_ComboBox.Height = ThmDralaNor_Panel.Height - 5
        End If

        Me.mblnEnabled = Me.Enabled
        ' Inside this class Me.Enabled is the shadowed property. When the stored flag is False,
        ' assigning it runs the setter again so the grey panel, the cleared TabStop and the
        ' disabled inner combo box are applied once the handle exists.
        If Me.Enabled = False Then
            Me.Enabled = Me.mblnEnabled
        End If

    End Sub

    ''' <summary>
    ''' Enter is marked handled and a Tab keystroke is queued, so pressing Enter moves focus on the
    ''' way Tab would.
    ''' </summary>
    Private Sub DralaNor_ComboBoxThm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DralaNor_ComboBoxThm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress


    End Sub

    ''' <summary>
    ''' Copies the theme colors into the properties. Setting GradientMode first makes its setter
    ''' restyle the inner combo box before the colors are applied.
    ''' </summary>
    Private Sub DralaNor_ComboBoxThm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If ControlTheme.Gradient = LinearGradientMode.Horizontal Then
            GradientMode = LinearGradientMode.None
            BackColor = ControlTheme.TextBackColor
            BackColor2 = ControlTheme.TextBackColor2
            LabelColor = ControlTheme.LabelColor
        Else
            GradientMode = ControlTheme.Gradient
            ' The GradientMode setter above also sets this inner panel to White.
            ThmDralaNor_ComboBox.ExtDralaNor_Panel.BackColor = System.Drawing.Color.White
            BackColor = ControlTheme.TextBackColor
            BackColor2 = ControlTheme.TextBackColor2
            LabelColor = ControlTheme.LabelColor
        End If

        ' This runs after the theme colors, so a disabled control ends up Gray whatever the theme
        ' sets.
        If mblnEnabled = False Then
            Me.BackColor = System.Drawing.Color.Gray
        End If
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Uses the same layout rules as HandleCreated except for a 20-pixel label offset. The
    ''' LabelText setter calls it with Nothing arguments, so it must not use sender or e.
    ''' </summary>
    Private Sub DralaNor_ComboThm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        If ControlTheme.Gradient = LinearGradientMode.Horizontal Then

            Me.ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 20, ThmDralaNor_Panel.DisplayRectangle.Y + 4)
            Me.ThmDralaNor_ComboBox.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 30, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_ComboBox.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 35
            ThmDralaNor_ComboBox.Height = ThmDralaNor_Panel.Height - 5
        Else
            ThmDralaNor_Panel.Height = ThmDralaNor_Panel.Height - 4
            Me.ThmlblDesc.Location = New Point(ThmDralaNor_Panel.DisplayRectangle.X + 20, ThmDralaNor_Panel.DisplayRectangle.Y + 4)
            Me.ThmDralaNor_ComboBox.Location = New Point(ThmlblDesc.DisplayRectangle.X + ThmlblDesc.Width + 50, ThmDralaNor_Panel.DisplayRectangle.Y + 2)
            ThmDralaNor_ComboBox.Width = ThmDralaNor_Panel.Width - ThmlblDesc.Width - 53
            ThmDralaNor_ComboBox.Height = ThmDralaNor_Panel.Height - 5

        End If



    End Sub

    Private Sub DralaNor_ComboBoxThm_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter

        ' The Enabled setter clears TabStop when disabling, so a disabled control never gets the
        ' focus highlight.
        If Me.TabStop Then

            Me.ThmDralaNor_Panel.BackColor = ControlTheme.TextFocus
            Me.Refresh()

        End If

    End Sub

    Private Sub DralaNor_ComboThm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

        If Me.TabStop Then

            ' Restores ControlTheme.TextBackColor, not any BackColor assigned earlier, so a custom
            ' back color is lost after the first focus round trip.
            Me.ThmDralaNor_Panel.BackColor = ControlTheme.TextBackColor
            Me.Refresh()

        End If

    End Sub


    Private Sub DralaNor_ComboThmSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThmDralaNor_ComboBox.SelectedIndexChanged
        RaiseEvent SelectedIndexChanged(sender, e)
    End Sub

    Private Sub DralaNor_ComboThmDropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThmDralaNor_ComboBox.DropDown
        RaiseEvent DropDown(sender, e)
    End Sub


#Region "Property"

    <DefaultValue(GetType(System.Drawing.Color), "Control")> _
    <Category("DralaNor_Custom")> _
    <Description("The primary background color used to display text and graphics in the control.")> _
    Public Shadows Property BackColor() As System.Drawing.Color
        Get
            Return Me.ThmDralaNor_Panel.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)

            ' The value is stored only on the panel; the getter reads it back from there, and the
            ' base control's BackColor is left untouched.
            ThmDralaNor_Panel.BackColor = Value
            Me.Refresh()
            ' In the designer an extra Invalidate follows the Refresh so the design surface
            ' repaints too.
            If Me.DesignMode = True Then
                Me.Invalidate()
            End If

        End Set

    End Property

    <DefaultValue(GetType(System.Drawing.Color), "Control")> _
    <Category("DralaNor_Custom")> _
    <Description("The secondary background color used to paint the control.")> _
    Public Property BackColor2() As System.Drawing.Color
        Get
            Return Me.ThmDralaNor_Panel.BackColor2
        End Get
        Set(ByVal Value As System.Drawing.Color)

            ThmDralaNor_Panel.BackColor2 = Value
            Me.Refresh()
            If Me.DesignMode = True Then
                Me.Invalidate()
            End If

        End Set

    End Property

    <DefaultValue(GetType(LinearGradientMode), "None")> _
    <Category("DralaNor_Custom")> _
    <Description("The gradient direction used to paint the control.")> _
    Public Property GradientMode() As LinearGradientMode
        Get
            Return Me.ThmDralaNor_Panel.GradientMode
        End Get
        Set(ByVal Value As LinearGradientMode)

            ThmDralaNor_Panel.GradientMode = Value
            Me.Refresh()

            ' None gives the inner combo box the system look with no border around its panel. Any
            ' other mode switches it to a flat style with a single-line border. Both branches set
            ' the panel White.
            If Value = LinearGradientMode.None Then
                Me.ThmDralaNor_ComboBox.FlatStyle = FlatStyle.System
                Me.ThmDralaNor_ComboBox.ExtDralaNor_Panel.BorderStyle = BorderStyle.None
                Me.ThmDralaNor_ComboBox.ExtDralaNor_Panel.BackColor = System.Drawing.Color.White
            Else
                Me.ThmDralaNor_ComboBox.FlatStyle = FlatStyle.Flat
                Me.ThmDralaNor_ComboBox.ExtDralaNor_Panel.BorderStyle = BorderStyle.FixedSingle
                Me.ThmDralaNor_ComboBox.ExtDralaNor_Panel.BackColor = System.Drawing.Color.White
            End If

            Me.Refresh()
            If Me.DesignMode = True Then
                Me.Invalidate()
            End If

        End Set

    End Property

    <DefaultValue(GetType(System.Drawing.Color), "ControlText")> _
    <Category("DralaNor_Custom")> _
    <Description("The control label font color.")> _
    Public Property LabelColor() As System.Drawing.Color
        Get
            Return Me.ThmlblDesc.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)

            ' Unlike the color setters, this does not call Refresh; outside the designer the label
            ' repaints on its own when its ForeColor changes.
            Me.ThmlblDesc.ForeColor = Value
            If Me.DesignMode = True Then
                Me.Invalidate()
            End If

        End Set

    End Property

    <DefaultValue("[Owner Description..]")> _
    <Category("DralaNor_Custom")> _
    <Description("The control label description text.")> _
    Public Property LabelText() As String
        Get
            Return Me.ThmlblDesc.Text
        End Get
        Set(ByVal Value As String)

            Me.ThmlblDesc.Text = Value
            ' The combo box's position and width depend on the label's width, so layout is run
            ' again. For example, if the label grows from 100 to 140 pixels wide, the combo box
            ' moves 40 pixels right and becomes 40 pixels narrower.
            DralaNor_ComboThm_Resize(Nothing, Nothing)
            If Me.DesignMode = True Then
                Me.Invalidate()
            End If

        End Set

    End Property


    <Category("DralaNor_Custom")> _
    <Description("Set the text.")> _
    Public Overloads Property SelectedText() As String
        Get
            Return Me.ThmDralaNor_ComboBox.SelectedText
        End Get
        Set(ByVal Value As String)

            Me.ThmDralaNor_ComboBox.SelectedText = Value

        End Set
    End Property

    <Category("DralaNor_Custom")> _
    <Description("Set the text.")> _
    Public Overloads Property SelectedValue() As String
        Get
            Return Me.ThmDralaNor_ComboBox.SelectedValue
        End Get
        Set(ByVal Value As String)

            Me.ThmDralaNor_ComboBox.SelectedValue = Value

        End Set
    End Property

    <Category("DralaNor_Custom")> _
    <Description("datasource")> _
    Public Overloads Property DataSource() As System.Data.DataTable
        Get
            Return Me.ThmDralaNor_ComboBox.DataSource
        End Get
        Set(ByVal Value As System.Data.DataTable)
            Me.ThmDralaNor_ComboBox.DataSource = Value
        End Set
    End Property

    <Category("DralaNor_Custom")> _
    <Description("DisplayMember")> _
    Public Overloads Property DisplayMember() As String
        Get
            Return Me.ThmDralaNor_ComboBox.DisplayMember
        End Get
        Set(ByVal Value As String)
            Me.ThmDralaNor_ComboBox.DisplayMember = Value
        End Set
    End Property

    <Category("DralaNor_Custom")> _
    <Description("ValueMember")> _
    Public Overloads Property ValueMember() As String
        Get
            Return Me.ThmDralaNor_ComboBox.ValueMember
        End Get
        Set(ByVal Value As String)
            Me.ThmDralaNor_ComboBox.ValueMember = Value
        End Set
    End Property

    <Category("DralaNor_Custom")> _
    <Description("DropDwonStyle")> _
    Public Overloads Property DropDownStyle() As DropDwonStyle
        Get
            ' The two enums are converted by their underlying numbers, which is why their members
            ' must keep matching values.
            Return CType(Me.ThmDralaNor_ComboBox.DropDownStyle, DropDwonStyle)
        End Get
        Set(ByVal Value As DropDwonStyle)
            Me.ThmDralaNor_ComboBox.DropDownStyle = CType(Value, DralaNor_ComboBoxExt.DropDwonStyle)

            If Me.ThmDralaNor_ComboBox.DropDownStyle = DralaNor_ComboBoxExt.DropDwonStyle.DropDownList Then
            End If
        End Set


    End Property

    <Category("DralaNor_Custom")> _
    <Description("DropDwonStyle")> _
    Public Overloads ReadOnly Property Items() As ComboBox.ObjectCollection
        Get
            Return Me.ThmDralaNor_ComboBox.Item
        End Get
    End Property

    <Category("DralaNor_Custom")> _
    <Description("FormattingEnabled")> _
    Public Overloads Property FormattingEnabled() As Boolean
        Get
            Return Me.ThmDralaNor_ComboBox.FormattingEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me.ThmDralaNor_ComboBox.FormattingEnabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Shadows Enabled; the getter returns the stored flag. Setting False greys the panel, clears
    ''' TabStop and disables the inner combo box; setting True undoes that.
    ''' </summary>
    Public Shadows Property Enabled() As Boolean

        Get
            ' Returns the stored flag rather than MyBase.Enabled.
            Return Me.mblnEnabled
        End Get

        Set(ByVal Value As Boolean)

            ' Static keeps its value across calls on this instance. It stops a nested call from
            ' re-entering this setter.
            Static InProc As Boolean

            If InProc = True Then
                Exit Property
            End If

            InProc = True
            Me.mblnEnabled = Value
            ' The base Enabled is set as well, so the base control and its children follow the
            ' same state.
            MyBase.Enabled = Me.mblnEnabled

            If Me.mblnEnabled = False Then

                ' The panel is made Gray before Refresh so the repaint already shows the disabled
                ' color.
                Me.ThmDralaNor_Panel.BackColor = System.Drawing.Color.Gray

                Me.Refresh()
                ' Clearing TabStop also turns off the Enter and Leave highlight handlers, which
                ' check TabStop.
                Me.TabStop = False
                Me.ThmDralaNor_ComboBox.ExtDralanor_ComboBox.Enabled = False
            Else
                ' Re-enabling restores the theme's text back color, not any BackColor that was set
                ' before disabling.
                Me.ThmDralaNor_Panel.BackColor = ControlTheme.TextBackColor
                Me.TabStop = True
                Me.ThmDralaNor_ComboBox.ExtDralanor_ComboBox.Enabled = True
            End If
            Me.Invalidate()

            ' The guard is cleared only after every change is done, so calls nested inside the
            ' setter are ignored.
            InProc = False

        End Set

    End Property


#End Region

End Class

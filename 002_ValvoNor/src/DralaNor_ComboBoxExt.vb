' Hosts a DralaNor_ComboBox inside a DralaNor_Panel and passes most properties straight to
' whichever of the two holds the value, so reading a property always reads the inner control's
' state. Layout runs in the Resize handler, which places the combo inside the panel's display
' area. The Borderstyle and Enabled setters call that same layout, and BorderStyle Fixed3D
' replaces it by docking the combo to fill the panel. The combo's SelectedIndexChanged and
' DropDown events are raised again as this control's own events. Enabled keeps its own flag
' instead of reading the base property.
Imports System.Runtime.InteropServices

''' <summary>
''' UserControl that puts a DralaNor_ComboBox inside a DralaNor_Panel; most properties pass straight
''' through to one of the two.
''' </summary>
Public Class DralaNor_ComboBoxExt
    Public comboBoxCollection As ComboBox.ObjectCollection
    ''' <summary>
    ''' Backing flag for Enabled; the getter returns it, so it must stay in step with
    ''' MyBase.Enabled, which only the Enabled setter writes.
    ''' </summary>
    Private mblnEnabled As Boolean

    ''' <summary>
    ''' The flag is set before InitializeComponent, so Enabled reads True during designer
    ''' initialisation unless the designer code assigns it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        mblnEnabled = True
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#Region " Overridden Methods "

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
    End Sub
#End Region

#Region " Public Properties "
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("Set the border style.")> Public Property Borderstyle() As System.Windows.Forms.BorderStyle
        ' ----------------------------------------------
        ' Border style selection - BorderStyle
        ' ----------------------------------------------
        Get
            Return Me.ExtDralaNor_Panel.BorderStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.BorderStyle)
            ' Fixed3D docks the combo to fill the panel. Every other style reruns the margin
            ' layout and paints the panel white. The panel's BorderStyle is assigned only
            ' afterwards, so that layout uses the panel's display area from before the border
            ' changes.
            If Value = BorderStyle.Fixed3D Then
                NonGradientResize()
            Else
                DralaNor_ComboBoxExt_Resize(Nothing, Nothing)
                Me.ExtDralaNor_Panel.BackColor = Color.White
                Me.Refresh()
            End If
            Me.ExtDralaNor_Panel.BorderStyle = Value
        End Set
    End Property
    ''' <summary>
    ''' Both branches leave an 11 px margin on each side. For example, a 200 px wide panel gives a
    ''' combo 178 px wide at DisplayRectangle.X + 11. The top offset is 2 px with no gradient and 1
    ''' px otherwise. Both branches are skipped in effect once NonGradientResize has set Dock to
    ''' Fill.
    ''' </summary>
    Private Sub DralaNor_ComboBoxExt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.GradientMode = LinearGradientMode.None Then
            ExtDralanor_ComboBox.BackColor = Color.White
            ExtDralanor_ComboBox.Location = New Point(ExtDralaNor_Panel.DisplayRectangle.X + 11, ExtDralaNor_Panel.DisplayRectangle.Y + 2)
            ExtDralanor_ComboBox.Width = ExtDralaNor_Panel.Width - 22
            ' Sends the fixed 21 px item-height message before Height is assigned, so the height
            ' assignment comes last.
            ExtDralanor_ComboBox.SetComboBoxEditHeight(ExtDralanor_ComboBox)
            ExtDralanor_ComboBox.Height = ExtDralaNor_Panel.Height
        Else
            ExtDralanor_ComboBox.BackColor = Color.White
            ExtDralanor_ComboBox.Location = New Point(ExtDralaNor_Panel.DisplayRectangle.X + 11, ExtDralaNor_Panel.DisplayRectangle.Y + 1)
            ExtDralanor_ComboBox.Width = ExtDralaNor_Panel.Width - 22
            ExtDralanor_ComboBox.SetComboBoxEditHeight(ExtDralanor_ComboBox)
            ExtDralanor_ComboBox.Height = ExtDralaNor_Panel.Height

        End If
    End Sub
    ''' <summary>
    ''' Re-raised with the inner combo as sender, so handlers receive the ComboBox rather than this
    ''' control.
    ''' </summary>
    Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub DralaNor_ComboBoxExtSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExtDralanor_ComboBox.SelectedIndexChanged
        RaiseEvent SelectedIndexChanged(sender, e)

    End Sub

    ''' <summary>
    ''' The inner combo also handles its own DropDown to size the list width, so subscribers here
    ''' see the event as the list opens.
    ''' </summary>
    Public Event DropDown(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub DralaNor_ComboBoxExtDropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExtDralanor_ComboBox.DropDown
        RaiseEvent DropDown(sender, e)

    End Sub
    ''' <summary>
    ''' With Dock set to Fill, the combo takes the panel's whole display area, and the Location and
    ''' Width set in the Resize handler no longer apply.
    ''' </summary>
    Private Sub NonGradientResize()
        ExtDralanor_ComboBox.FlatStyle = FlatStyle.System
        ExtDralanor_ComboBox.Dock = DockStyle.Fill
    End Sub

    ' ----------------------------------------------
    ' Background Color selection - BackColor
    ' ----------------------------------------------
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("The primary background color used to display text and graphics in the control."), System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Control")> Public Overloads Property BackColor() As System.Drawing.Color
        Get
            ' Overloads hides the base BackColor. Reading or writing through this type uses the
            ' panel's color, while code holding a base Control reference still reaches the
            ' control's own color.
            Return ExtDralaNor_Panel.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Gives the new color to the panel.
            Me.ExtDralaNor_Panel.BackColor = Value

            ' In Design mode force the control to redraw.
            If Me.DesignMode Then Me.Invalidate()
        End Set
    End Property

    ' ----------------------------------------------
    ' Background Color selection - BackColor2
    ' ----------------------------------------------
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("The secondary background color used to paint the control."), System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Control")> Public Property BackColor2() As System.Drawing.Color
        Get
            ' The secondary gradient color lives only on the panel, which does the gradient
            ' painting.
            Return Me.ExtDralaNor_Panel.BackColor2
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Gives the new color to the panel.
            Me.ExtDralaNor_Panel.BackColor2 = Value

            ' In Design mode force the control to redraw.
            If Me.DesignMode Then Me.Invalidate()
        End Set
    End Property

    ' ----------------------------------------------
    ' Gradient Direction Setting - GradientMode
    ' ----------------------------------------------
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("The gradient direction used to paint the control."), System.ComponentModel.DefaultValue(GetType(System.Drawing.Drawing2D.LinearGradientMode), "None")> Public Property GradientMode() As System.Drawing.Drawing2D.LinearGradientMode
        Get
            Return ExtDralaNor_Panel.GradientMode
        End Get
        Set(ByVal Value As System.Drawing.Drawing2D.LinearGradientMode)
            ' Changing the mode repaints but does not rerun layout, so the 1 px or 2 px top offset
            ' chosen by the Resize handler updates only on the next Resize.
            ExtDralaNor_Panel.GradientMode = Value
            Me.Refresh()
            Me.Refresh()
            If Me.DesignMode Then Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("Set the text.")> Public Property SelectedText() As String
        Get
            Return ExtDralanor_ComboBox.SelectedText
        End Get
        Set(ByVal Value As String)
            ExtDralanor_ComboBox.SelectedText = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as String, so the inner combo's object value is converted to text on read. A Nothing
    ''' value comes back as Nothing.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("Set the text.")> Public Property SelectedValue() As String
        Get
            Return ExtDralanor_ComboBox.SelectedValue
        End Get
        Set(ByVal Value As String)
            ExtDralanor_ComboBox.SelectedValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Typed as DataTable because the inner combo's DropDown handler casts DataSource to DataTable
    ''' and reads the MaxLength of the column named in its Tag to size the list.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("datasource")> Public Property DataSource() As DataTable
        Get
            Return ExtDralanor_ComboBox.DataSource
        End Get
        Set(ByVal Value As DataTable)
            ExtDralanor_ComboBox.DataSource = Value
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("DisplayMember")> Public Property DisplayMember() As String
        Get
            Return ExtDralanor_ComboBox.DisplayMember
        End Get
        Set(ByVal Value As String)
            ExtDralanor_ComboBox.DisplayMember = Value
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("ValueMember")> Public Property ValueMember() As String
        Get
            Return ExtDralanor_ComboBox.ValueMember
        End Get
        Set(ByVal Value As String)
            ExtDralanor_ComboBox.ValueMember = Value
        End Set
    End Property
    ''' <summary>
    ''' Converts between this enum and the combo's ComboBoxStyle by number alone. Simple, DropDown
    ''' and DropDownList must keep the values 0, 1 and 2.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("DropDwonStyle")> Public Property DropDownStyle() As DropDwonStyle
        Get
            Return ExtDralanor_ComboBox.DropDownStyle
        End Get
        Set(ByVal Value As DropDwonStyle)
            ExtDralanor_ComboBox.DropDownStyle = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the inner combo's live Items collection. Windows Forms refuses changes to it while
    ''' DataSource is set.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("Item collection")> Public ReadOnly Property Item() As ComboBox.ObjectCollection
        Get
            Return ExtDralanor_ComboBox.Items
        End Get
    End Property
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("Item collection")> Public Property FlatStyle() As FlatStyle
        Get
            Return ExtDralanor_ComboBox.FlatStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.FlatStyle)
            ExtDralanor_ComboBox.FlatStyle = Value
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.Description("Item collection")> Public Property FormattingEnabled() As Boolean
        Get
            Return ExtDralanor_ComboBox.FormattingEnabled
        End Get
        Set(ByVal Value As Boolean)
            ExtDralanor_ComboBox.FormattingEnabled = Value
        End Set
    End Property
    Public Overloads Property Enabled() As Boolean
        Get
            Return mblnEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' The flag makes a nested call to this property return at once.
            Static lock As Boolean
            'guard against re-entrant calls: lock is not thread-safe
            If lock Then Exit Property
            ' A Static local in an instance member is kept per instance, so this guard only blocks
            ' nested calls on the same control.
            lock = True

            mblnEnabled = Value

            ' MyBase.Enabled is set from the flag, so the base state and the value the getter
            ' returns agree after each assignment.
            MyBase.Enabled = mblnEnabled

            ' Disabling clears TabStop and the panel; enabling sets them again.
            Me.TabStop = mblnEnabled
            Me.ExtDralaNor_Panel.Enabled = mblnEnabled
            If Not mblnEnabled Then
                ' Only disabling reruns the margin layout, so enabling leaves the combo where it
                ' was.
                DralaNor_ComboBoxExt_Resize(Nothing, Nothing)
            End If
            Me.Invalidate()
            lock = False
        End Set
    End Property
    ''' <summary>
    ''' Mirrors the three ComboBoxStyle values so the designer lists them under this control's own
    ''' type.
    ''' </summary>
    Public Enum DropDwonStyle As Integer
        Simple = 0
        DropDown = 1
        DropDownList = 2
    End Enum

#End Region

End Class

' Frames a single text box inside a rounded panel and exposes its line mode, length limit, text
' and password character as pass-through properties. The border-style setter and the resize
' handler decide how the inner box fills the panel. A FixedSingle border docks the box to fill the
' panel with a 3D edge. Resizing sizes it from the panel with fixed margins, and with a rounder
' panel in multiline mode. Each paint resets the panel colour to the theme's second text
' background.
Imports System.ComponentModel

''' <summary>
''' A rounded DralaNor_Panel wrapping one Dralanor_TextBox. The properties forward to that inner box.
''' </summary>
Public Class DralaNor_TextBoxExt


    ''' <summary>
    ''' Because this runs on every paint, the white set by Borderstyle lasts only until the next
    ''' repaint.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
        ExtDralaNor_Panel.BackColor = ControlTheme.TextBackColor2
    End Sub


    <Category("DralaNor_Custom"), _
        Description("Set the control to run in single line or multiple line.")> _
    Public Overloads Property Multiline() As Boolean
        Get
            ' Reading the property also sets the scroll bars: both when multiline, none otherwise.
            ' The value is returned by assigning to the property name.
            If (ExtDralanor_TextBox.Multiline = True) Then
                ExtDralanor_TextBox.ScrollBars = ScrollBars.Both
            Else
                ExtDralanor_TextBox.ScrollBars = ScrollBars.None
            End If
            Multiline = ExtDralanor_TextBox.Multiline
        End Get
        Set(ByVal Value As Boolean)
            ExtDralanor_TextBox.Multiline = Value
        End Set
    End Property

    <Description("Set the control maxlength."), _
   Category("DralaNor_Custom")> _
     Public Overloads Property MaxLength() As Integer
        Get
            Return ExtDralanor_TextBox.MaxLength
        End Get
        Set(ByVal Value As Integer)
            ExtDralanor_TextBox.MaxLength = Value
        End Set
    End Property

    <Description("Set the control text value."), _
        Category("DralaNor_Custom")> _
   Public Overloads Property Text() As String
        Get
            Return ExtDralanor_TextBox.Text
        End Get
        Set(ByVal Value As String)
            ExtDralanor_TextBox.Text = Value
        End Set
    End Property

    <Description("Set the control password char value."), _
       Category("DralaNor_Custom")> _
     Public Overloads Property PasswordChar() As String
        Get
            Return ExtDralanor_TextBox.PasswordChar
        End Get
        Set(ByVal Value As String)
            ExtDralanor_TextBox.PasswordChar = Value
        End Set
    End Property
    ''' <summary>
    ''' Takes and returns the BorderStyle enum as its Integer value.
    ''' </summary>
    <Description("Set the border style."), _
     Category("DralaNor_Custom")> _
    Public Overloads Property Borderstyle() As Integer
        Get
            Return ExtDralaNor_Panel.BorderStyle
        End Get
        Set(ByVal Value As Integer)

            ' FixedSingle hands layout to NonGradientResize, while any other value only whitens
            ' the panel. In either case the panel border gets the value last.
            If Value = System.Windows.Forms.BorderStyle.FixedSingle Then
                NonGradientResize()
            Else
                ExtDralaNor_Panel.BackColor = Color.White
                Me.Refresh()
            End If
            ExtDralaNor_Panel.BorderStyle = Value
        End Set
    End Property

    Private Sub DralaNor_TextboxExt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' In multiline mode, a 200 by 100 panel gives a 180 by 82 box placed at 15,10 from the
        ' panel's display origin. In single-line mode the box only shrinks by 30 and 50 px and
        ' keeps its position.
        If ExtDralanor_TextBox.Multiline Then
            ExtDralaNor_Panel.Curvature = 20
            ExtDralanor_TextBox.Width = ExtDralaNor_Panel.Width - 20
            ExtDralanor_TextBox.Height = ExtDralaNor_Panel.Height - 18
            ExtDralanor_TextBox.Location = New Point(ExtDralaNor_Panel.DisplayRectangle.X + 15, ExtDralaNor_Panel.DisplayRectangle.Y + 10)

        Else
            ExtDralanor_TextBox.Width = ExtDralaNor_Panel.Width - 30
            ExtDralanor_TextBox.Height = ExtDralaNor_Panel.Height - 50
        End If


    End Sub

    Private Sub NonGradientResize()

        ' Docking to fill makes the box follow the panel's size, overriding the sizes set in the
        ' resize handler.
        ExtDralanor_TextBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ExtDralanor_TextBox.Dock = DockStyle.Fill


    End Sub
End Class

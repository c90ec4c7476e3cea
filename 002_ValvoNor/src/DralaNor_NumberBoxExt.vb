Imports System.ComponentModel

''' <summary>
''' A rounded DralaNor_Panel wrapping one Dralanor_TextBox used for numbers. The properties forward
''' to that inner box.
''' </summary>
Public Class DralaNor_NumberBoxExt

    <Category("DralaNor_Custom"), _
        Description("Set the control to run in single line or multiple line.")> _
    Public Property Multiline() As Boolean
        Get
            Return ExtDralaNor_NumberBox.Multiline
        End Get
        Set(ByVal Value As Boolean)
            ExtDralaNor_NumberBox.Multiline = Value
        End Set
    End Property

    <Description("Set the control maxlength."), _
        Category("DralaNor_Custom")> _
    Public Property MaxLength() As Integer
        Get
            Return ExtDralaNor_NumberBox.MaxLength
        End Get
        Set(ByVal Value As Integer)
            ExtDralaNor_NumberBox.MaxLength = Value
        End Set
    End Property

    <Description("Set the border style."), _
        Category("DralaNor_Custom")> _
    Public Overloads Property Borderstyle() As BorderStyle
        Get
            Return ExtDralaNor_Panel.BorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            ' Fixed3D lets the inner box fill the panel with its own 3D border. Other values put it
            ' back inside the rounded panel, painted white.
            If Value = System.Windows.Forms.BorderStyle.Fixed3D Then
                ExtDralaNor_NumberBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                ExtDralaNor_NumberBox.Dock = DockStyle.Fill
            Else
                ExtDralaNor_NumberBox.BorderStyle = System.Windows.Forms.BorderStyle.None
                ExtDralaNor_NumberBox.Dock = DockStyle.None
                ExtDralaNor_Panel.BackColor = Color.White
                DralaNor_NumberBoxExt_Resize(Nothing, Nothing)
            End If
            ExtDralaNor_Panel.BorderStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' The box sits 8 px in from each side of the panel; a multiline box also takes the height.
    ''' </summary>
    Private Sub DralaNor_NumberBoxExt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If ExtDralaNor_NumberBox.Dock = DockStyle.Fill Then Exit Sub
        ExtDralaNor_NumberBox.Location = New Point(ExtDralaNor_Panel.DisplayRectangle.X + 8, ExtDralaNor_Panel.DisplayRectangle.Y + 4)
        ExtDralaNor_NumberBox.Width = ExtDralaNor_Panel.Width - 16
        If ExtDralaNor_NumberBox.Multiline Then
            ExtDralaNor_NumberBox.Height = ExtDralaNor_Panel.Height - 8
        End If
    End Sub
End Class

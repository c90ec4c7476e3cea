' Wizard header control that shows a title and a description in two labels and exposes their text
' as Appearance properties in the designer. Every resize is routed to ResizeImageAndText.
' HeaderDesigner makes the control a container at design time and leaves its property list
' unchanged.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Collections


Namespace UI.Wizard
<Designer(GetType(HeaderDesigner))> _
Partial Public Class Header

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub ResizeImageAndText()

    End Sub

    Private Sub Header_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ResizeImageAndText()
    End Sub

   ''' <summary>
   ''' Reads and writes straight through to the label, so the control keeps no separate copy of the
   ''' title.
   ''' </summary>
   <System.ComponentModel.Category("Appearance")> _
    Public Property Title() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal Value As String)
            lblTitle.Text = Value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")> _
    Public Property Description() As String
        Get
            Return lblDescription.Text
        End Get
        Set(ByVal Value As String)
            lblDescription.Text = Value
        End Set
    End Property
End Class

Public Class HeaderDesigner
    Inherits System.Windows.Forms.Design.ParentControlDesigner

    Protected Overrides Sub PreFilterProperties( _
                ByVal properties As System.Collections.IDictionary)

        MyBase.PreFilterProperties(properties)

    End Sub
End Class
End Namespace

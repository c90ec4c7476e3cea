Namespace UI.Wizard
''' <summary>
''' Carries the page that the wizard shows next; a CloseFromNext handler may point it at another page.
''' </summary>
Public Class PageEventArgs
    Inherits EventArgs

    Public Sub New(ByVal page As WizardPage)
        Me.Page = page
    End Sub

    Public Property Page() As WizardPage
End Class
End Namespace

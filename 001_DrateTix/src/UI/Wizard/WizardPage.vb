Namespace UI.Wizard
''' <summary>
''' A Panel with two page flags shown under the designer's Behavior category; its two events can
''' only be raised through the Friend On methods, so only code in this assembly fires them.
''' </summary>
Public Class WizardPage
    Inherits System.Windows.Forms.Panel

    Public Event CloseFromNext(ByVal sender As Object, ByVal e As PageEventArgs)
    Public Event ShowFromNext(ByVal sender As Object, ByVal e As EventArgs)

    <System.ComponentModel.Category("Behavior")> _
    Public Property IsFinishPage() As Boolean

    ''' <summary>
    ''' False keeps the wizard on this page after its CloseFromNext.
    ''' </summary>
    <System.ComponentModel.Category("Behavior")> _
    Public Property IsValidating() As Boolean = True

    Friend Sub OnCloseFromNext(ByVal e As PageEventArgs)
        RaiseEvent CloseFromNext(Me, e)
    End Sub

    Friend Sub OnShowFromNext(ByVal e As EventArgs)
        RaiseEvent ShowFromNext(Me, e)
    End Sub
End Class
End Namespace

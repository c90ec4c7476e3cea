''' <summary>
''' A tool strip that takes its background from the theme's panel colour when its handle is created.
''' </summary>
Public Class DralaNor_ToolStrip
    Inherits ToolStrip

    Public Sub New()
        MyBase.New()
    End Sub

    Private Sub DralaNor_ToolStrip_HandleCreated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.HandleCreated
        MyBase.BackColor = ControlTheme.PanelColor
    End Sub
End Class

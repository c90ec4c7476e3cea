''' <summary>
''' A tool strip container that, on handle creation, colours itself and its top tool strip panel
''' with the theme's panel colour.
''' </summary>
Public Class DralaNor_ToolStripContainer
    Inherits ToolStripContainer

    Private Sub DralaNor_ToolStripContainer_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated
        MyBase.BackColor = ControlTheme.PanelColor
        MyBase.TopToolStripPanel.BackColor = ControlTheme.PanelColor
    End Sub
End Class

''' <summary>
''' A tool strip button that resets its background to the theme's panel colour on every paint.
''' </summary>
Public Class DralaNor_ToolStripButton
    Inherits ToolStripButton

    Private Sub DralaNor_ToolStripButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        MyBase.BackColor = ControlTheme.PanelColor
    End Sub

End Class

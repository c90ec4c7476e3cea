Public Class DralaNor_CheckBox
    Inherits System.Windows.Forms.CheckBox

    Private Sub Dralanor_CheckBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Enter is consumed and resent as Tab, so focus moves to the next control in tab order.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.BackColor = ControlTheme.PanelColor

    End Sub

End Class

''' <summary>
''' The TabControl that clsLoadTheme colours with the theme's PanelColor.
''' </summary>
Public Class DralaNor_TabControl
    Inherits System.Windows.Forms.TabControl
End Class

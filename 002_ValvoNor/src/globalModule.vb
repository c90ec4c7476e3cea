''' <summary>
''' Shared settings held as module fields: the theme layout, named colours and an integer format
''' that groups thousands, so 1234567 shows as 1,234,567.
''' </summary>
Module globalModule

    Public ControlTheme As clsLoadTheme.ThemeLayout
    Public MimetiaFocusColour As Color = Color.LightYellow
    Public MimetiaAwayColour As Color = Color.White
    Public MimetiaAlternateColor As Color = Color.AliceBlue
    Public MimetiaIntegerFormat As String = "###,###,###,###,###,##0"
    Public FinmergeFocusColour As Color = Color.LightYellow
    Public FinmergeAwayColour As Color = Color.White
End Module

Module globalModule

    Public ControlTheme As clsLoadTheme.ThemeLayout
    Public SplashForm As Animated
    ''' <summary>
    ''' Comma and period here are culture placeholders for the group and decimal separators. With
    ''' invariant separators 1234.5 prints as "1,234.500" and zero as "0.000"; extra leading digits
    ''' still print.
    ''' </summary>
    Public MimetiaDecimalFormat As String = "###,###,###,###,###,##0.000"
    Public MimetiaIntegerFormat As String = "###,###,###,###,###,##0"
    Public MimetiaDateFormat As String = "dd/MM/yyyy"
    Public MaxLenNumberBox As String = 15

    ''' <summary>
    ''' These are flag masks: an alignment counts as matching when And with the mask is nonzero.
    ''' </summary>
    Public anyRight As ContentAlignment = ContentAlignment.BottomRight Or
                                        ContentAlignment.MiddleRight Or
                                        ContentAlignment.TopRight

    Public anyTop As ContentAlignment = ContentAlignment.TopLeft Or
                                        ContentAlignment.TopCenter Or
                                        ContentAlignment.TopRight

    Public anyBottom As ContentAlignment = ContentAlignment.BottomRight Or
                                           ContentAlignment.BottomCenter Or
                                           ContentAlignment.BottomLeft

    Public anyCenter As ContentAlignment = ContentAlignment.MiddleCenter Or
                                           ContentAlignment.BottomCenter Or
                                           ContentAlignment.TopCenter

    Public anyMiddle As ContentAlignment = ContentAlignment.MiddleCenter Or
                                           ContentAlignment.MiddleRight Or
                                           ContentAlignment.MiddleLeft

    ''' <summary>
    ''' Application.Run blocks this thread until the form closes, and any failure is swallowed so the
    ''' caller always continues. Unlike ShowDialog under Mono, it leaves the other threads' forms
    ''' enabled, so a message box that the caller shows meanwhile can still be answered.
    ''' </summary>
    Sub BackgroundProcessBar()
        Try
            SplashForm = New Animated
            SplashForm.Parent = Nothing
            Application.Run(SplashForm)

        Catch ex As Exception

        End Try
    End Sub
End Module

Imports System.ComponentModel

''' <summary>
''' UserControl hosting txtNumber with the same input and display rules as DralaNor_NumberBox. It
''' adds its own MaxLength, a TextboxBackColor and a Text property that reads and writes the inner
''' box.
''' </summary>
Public Class DralaNor_NumberBox_ext

    Public Enum intDataType
        [Integer] = 0
        [Decimal] = 1
    End Enum

    ''' <summary>
    ''' Yes is 0, so negatives are allowed until AllowNegative is set to No.
    ''' </summary>
    Public Enum intNegative
        Yes = 0
        No = 1
    End Enum
    ''' <summary>
    ''' These start at 0, which means Integer type, no decimals and negatives allowed.
    ''' </summary>
    Private intDecimalPoint As Integer
    Private intData As Integer
    Private intAllowNegative As Integer
    ''' <summary>
    ''' Compared in KeyPress against the re-rendered length of the parsed value, where sign and
    ''' point count as characters.
    ''' </summary>
    Private intMaxLength As Integer = 15
    Private intText As Decimal
    Private BackColour As System.Drawing.Color = Color.White

    '-------------------------------------------------------
    '                       HANDLE CREATED
    '-------------------------------------------------------
    Private Sub DralaNor_NumberBox_ext_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        ' Runs when the window handle is created, so a value assigned before then is shown
        ' formatted. Values assigned later through Text stay raw until Validated.
        With txtNumber
            'Set default text of '0' if there is no text.
            If .Text = "" Then
                .Text = 0
            End If

            'Format the display of numbers
            If intData = intDataType.Integer Then
                .Text = CDbl(.Text).ToString("N0")
            Else
                .Text = CDbl(.Text).ToString("N" & intDecimalPoint)
                'Format numbers if it exceeds 5 d.p.
                If intDecimalPoint > 5 Then
                    ' This passes the user control itself, not txtNumber.
                    Call clsExtend.gf_NumBoxFormatNumber(Me, intDecimalPoint, True)
                End If
            End If

            'Aligns the text in the text box to the right
            .TextAlign = HorizontalAlignment.Right
        End With

    End Sub

    '-------------------------------------------------------
    '                       PROPERTIES
    '-------------------------------------------------------
    <CategoryAttribute("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Property DecimalPoint() As Integer
        Get
            Return intDecimalPoint
        End Get
        Set(ByVal Value As Integer)
            intDecimalPoint = Value
        End Set
    End Property

    <CategoryAttribute("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Property DataType() As intDataType
        Get
            Return intData
        End Get
        Set(ByVal Value As intDataType)
            intData = Value
        End Set
    End Property

    <CategoryAttribute("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Property AllowNegative() As intNegative
        Get
            Return intAllowNegative
        End Get
        Set(ByVal Value As intNegative)
            intAllowNegative = Value
        End Set
    End Property

    <CategoryAttribute("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Property MaxLength() As Integer
        Get
            Return intMaxLength
        End Get
        Set(ByVal Value As Integer)
            intMaxLength = Value
        End Set
    End Property

    <CategoryAttribute("DralaNor_Custom"), DefaultValueAttribute(GetType(System.Drawing.Color), "White")> _
    Public Property TextboxBackColor() As System.Drawing.Color
        Get
            Return BackColour
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Applied to the inner box at once. In design mode the control is repainted so the
            ' designer shows the change.
            BackColour = Value
            txtNumber.BackColor = BackColour
            If Me.DesignMode Then
                Invalidate()
            End If
        End Set
    End Property

    <CategoryAttribute("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Overrides Property Text() As String
        Get
            Dim intCountDecimal As Integer

            Try
                ' This is a string comparison, true for any non-empty text. Empty text is returned
                ' as "".
                If txtNumber.Text > "" Then

                    ' Only 1 to 5 decimals go straight to FormatNumber. DecimalPoint 0, which
                    ' includes an Integer box left at its default, takes the other branch.
                    If intDecimalPoint > 0 And intDecimalPoint < 6 Then
                        'Error Check: The min allowed decimal is 1 and max is 5
                        Return FormatNumber(txtNumber.Text, intDecimalPoint)
                    Else
                        'Format No.
                        FormatNumber(txtNumber.Text, intDecimalPoint)

                        'Call subroutine to format numbers
                        intCountDecimal = intDecimalPoint
                        ' The inner box is passed here, and the value returned below is formatted
                        ' with intCountDecimal rather than intDecimalPoint.
                        Call clsExtend.gf_NumBoxFormatNumber(txtNumber, intCountDecimal, False)

                        Return FormatNumber(txtNumber.Text, intCountDecimal)
                    End If
                Else
                    Return txtNumber.Text
                End If

            Catch ex As Exception
                ' Reading Text can overwrite the box with "0" when its content cannot be
                ' formatted.
                txtNumber.Text = 0
                Return txtNumber.Text
            End Try

        End Get
        Set(ByVal Value As String)
            ' Stored exactly as given, with no check or formatting.
            txtNumber.Text = Value
        End Set
    End Property

    '-------------------------------------------------------
    '                       TEXTBOX EVENTS
    '-------------------------------------------------------
    '-------------------------------------------------------
    '                       GOT FOCUS
    '-------------------------------------------------------
    Private Sub txtNumber_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.GotFocus

        With txtNumber

            'Check for negative number
            If txtNumber.ForeColor = System.Drawing.Color.Red Then

                'Reset format
                .ForeColor = System.Drawing.Color.Black

                'Check for bracket
                If .Text.Contains("(") Then
                    Dim arryRemoveBracket() As String
                    Dim strNegNumber As String

                    ' "(1,234.50)" becomes "-1,234.50". Because the text contains "(", the split
                    ' always has a second part.
                    arryRemoveBracket = Split(Trim(.Text), "(")

                    'Remove '(' and ')' from negative numbers
                    strNegNumber = arryRemoveBracket(1)
                    Dim arryRemoveNegativeNotation() As String = Split(Trim(strNegNumber), ")")
                    .Text = "-" & arryRemoveNegativeNotation(0)

                End If

            End If

            'Select all the text if text is entered
            If Len(.Text) > 0 Then
                ' With the whole value selected, the first key typed replaces it.
                .SelectAll()
            End If

        End With

    End Sub

    '-------------------------------------------------------
    '                       KEY DOWN
    '-------------------------------------------------------

    Private Sub txtNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumber.KeyDown
        'Ignore 'F2' keypress
        If e.KeyCode = Keys.F2 Then
            e.Handled = True
        End If

        'Force 'return' key to tab
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            'Tab to next textbox
            SendKeys.Send("{TAB}")
        End If


        'Allow '.' to be entered from the numerical keypad
        If e.KeyCode = Keys.OemPeriod Then
            e.Handled = False
        End If

    End Sub

    '-------------------------------------------------------
    '                       KEY PRESSED
    '-------------------------------------------------------
    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        'Check if the entire number is selected. If selected, enables deletion when 'Backspace' key is pressed.

        With txtNumber

            Try
                If e.KeyChar = ControlChars.Back Then
                    .Text = .Text.Remove(.SelectionStart, .SelectionLength)
                End If

                If IsNumeric(.Text) And e.KeyChar <> ControlChars.Back And .SelectionLength = 0 Then
                    ' Uses this control's MaxLength. With the default of 15, once the parsed value
                    ' renders as 15 characters, such as "-123456789012.5", every key is rejected,
                    ' except Backspace and a key that replaces a selection. Text that is not yet a
                    ' number, such as "-.", is not measured.
                    If CStr(CType(.Text, Double)).Length >= intMaxLength Then
                        e.Handled = True
                        Exit Sub
                    End If
                End If

                'Number Box has Decimal data type
                If Not e.KeyChar = ControlChars.Back Then
                    If intData = intDataType.Decimal Then

                        'Allow only one decimal place
                        If e.KeyChar = "." AndAlso .Text.IndexOf(".") >= 0 Then
                            e.Handled = True
                            Exit Sub
                        End If

                        'Allow only one "-"
                        If Not Char.IsDigit(e.KeyChar) Then
                            ' A minus is accepted only when negatives are allowed, none is present
                            ' and the caret is at position 0. Exit Sub keeps the later checks from
                            ' acting on it.
                            If e.KeyChar = "-" Then
                                If intAllowNegative = intNegative.Yes Then
                                    If .Text.IndexOf("-") < 0 Then
                                        If .SelectionStart > 0 Then
                                            e.Handled = True
                                        End If
                                    Else
                                        e.Handled = True
                                    End If
                                    Exit Sub
                                Else
                                    e.Handled = True
                                End If
                            End If
                        End If

                        If Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "." OrElse e.KeyChar = "-" Then
                            'Check if the first character is 0 when the second character is a decimal point
                            If e.KeyChar = "." AndAlso .Text = "" Then
                                e.Handled = True
                                .Text = "0."
                                .SelectionStart = 2
                            End If

                            'Check if the number of characters entered
                            If .Text.IndexOf(".") >= 0 AndAlso _
                                .SelectionStart >= .Text.IndexOf(".") + 1 AndAlso _
                                .TextLength - (.Text.IndexOf(".") + 1) >= intDecimalPoint Then

                                e.Handled = True

                            End If

                            'Check if the 1st digit is the negative sign
                            If .Text.IndexOf("-") = 0 AndAlso .SelectionStart <= .Text.IndexOf("-") AndAlso .SelectionLength = 0 Then
                                e.Handled = True
                            End If

                        Else
                            e.Handled = True
                        End If

                    ElseIf intData = intDataType.Integer Then

                        ' Same minus rule as the decimal branch, and both outcomes end handling
                        ' here.
                        If Not Char.IsDigit(e.KeyChar) Then
                            If e.KeyChar = "-" Then
                                If intAllowNegative = intNegative.Yes Then
                                    If .Text.IndexOf("-") < 0 Then
                                        If .SelectionStart > 0 Then
                                            e.Handled = True
                                        End If
                                    Else
                                        e.Handled = True
                                    End If
                                    Exit Sub
                                Else
                                    e.Handled = True
                                    Exit Sub
                                End If
                            End If
                        End If


                        ' Every other non-digit, including ".", is rejected in an Integer box.
                        If Not Char.IsDigit(e.KeyChar) Then
                            e.Handled = True
                        Else
                            'Check if the 1st digit is the negative sign
                            If .Text.IndexOf("-") = 0 AndAlso .SelectionStart <= .Text.IndexOf("-") AndAlso .SelectionLength = 0 Then
                                e.Handled = True
                            End If
                        End If

                    End If

                End If

            Catch ex As Exception
                ' Any failure while checking the key leaves the box at "0".
                .Text = "0"
            End Try

        End With

    End Sub

    '-------------------------------------------------------
    '                       LOST FOCUS
    '-------------------------------------------------------
    Private Sub txtNumber_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.Validated

        With txtNumber

            Dim intCountDecimal As Integer
            Dim arryRemoveNegativeNotation() As String

            Try
                'Check if negative numbers are allowed. 
                If intAllowNegative = intNegative.No Then
                    ' A minus in a box that disallows negatives turns the whole value into an
                    ' unformatted 0.
                    If .Text.Contains("-") Then
                        .Text = 0
                        Exit Sub
                    End If
                End If

                If Len(.Text) > 0 Then
                    'Format the display of numbers
                    If intData = intDataType.Integer Then
                        ' "N0" rounds to a whole number, so "1234.6" shows as "1,235".
                        .Text = CDbl(.Text).ToString("N0")
                    Else
                        .Text = CDbl(.Text).ToString("N" & intDecimalPoint)
                        'Format numbers if it exceeds 5 d.p.
                        If intDecimalPoint > 5 Then
                            intCountDecimal = intDecimalPoint
                            ' This passes the user control itself, not txtNumber.
                            Call clsExtend.gf_NumBoxFormatNumber(Me, intCountDecimal, True)
                        End If
                    End If

                    'Format negative numbers
                    If .Text.IndexOf("-") = 0 Then
                        .ForeColor = System.Drawing.Color.Red
                        ' "-1,234.50" is shown as "(1,234.50)" in red, which GotFocus reverses.
                        arryRemoveNegativeNotation = Split(Trim(.Text), "-")
                        .Text = "(" & arryRemoveNegativeNotation(1) & ")"
                    End If
                Else
                    .Text = "0"
                End If

            Catch ex As Exception
                ' Text that cannot be converted, such as a lone "-", becomes "0".
                .Text = "0"
            End Try

        End With

    End Sub


End Class

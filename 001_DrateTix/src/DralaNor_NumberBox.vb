Imports System.Windows.Forms

Imports System.ComponentModel
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System

''' <summary>
''' TextBox for numeric entry. While focused it holds plain text such as "-1234.5". After Validated
''' it holds display text such as "(1,234.50)" in red, and GotFocus turns that back into editable
''' form.
''' </summary>
Public Class DralaNor_NumberBox
    Inherits System.Windows.Forms.TextBox

    Public Enum intDataType
        [Integer] = 0
        [Decimal] = 1
    End Enum

    ''' <summary>
    ''' Yes is 0, so a new box whose field was never set allows negatives. Both (positive and
    ''' negative) is the same value as Yes.
    ''' </summary>
    Public Enum intNegative
        Yes = 0
        No = 1
        Both = 0
    End Enum
    
    ''' <summary>
    ''' All three start at 0, which means Integer type, no decimals and negatives allowed.
    ''' </summary>
    Private intDecimalPoint As Integer
    Private intData As Integer
    Private intAllowNegative As Integer

    Private Sub DralaNor_NumberBox_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated

        ' Me.Text = 0 stores the string "0".
        If Me.Text = "" Then
            Me.Text = 0
        End If


        'Aligns the text in the text box to the right
        Me.TextAlign = HorizontalAlignment.Right
    End Sub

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

    Private Sub DralaNor_NumberBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

        'Check for negative number
        If Me.ForeColor = System.Drawing.Color.Red Then

            'Reset format
            Me.ForeColor = System.Drawing.Color.Black

            'Check for bracket
            If Me.Text.Contains("(") Then

                ' "(1,234.50)" splits into "" and "1,234.50)", and the ")" split then leaves
                ' "1,234.50", giving "-1,234.50". Group separators stay in the text.
                Dim arryRemoveBracket() As String = Split(Trim(Me.Text), "(")
                Dim strNegNumber As String

                'Format negative numbers
                Try
                    strNegNumber = arryRemoveBracket(1)

                    Dim arryRemoveNegativeNotation() As String = Split(Trim(strNegNumber), ")")
                    Me.Text = "-" & arryRemoveNegativeNotation(0)
                Catch ex As Exception
                    Me.Text = 0
                End Try

            End If

        End If

        'Select all the text if text is entered
        If Len(Me.Text) > 0 Then
            ' With the whole value selected, the first key typed replaces it.
            Me.SelectAll()
        End If

    End Sub


    Private Sub DralaNor_NumberBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'Force 'return' key to tab
        If e.KeyCode = Keys.Return Then
            ' The Enter character still reaches KeyPress, which rejects it as a non-digit.
            e.Handled = True
            'Tab to next textbox
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub DralaNor_NumberBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        'Check if the entire number is selected. If selected, enables deletion when 'Backspace' key is pressed.
        With Me

            Try

                If e.KeyChar = ControlChars.Back Then
                    .Text = .Text.Remove(.SelectionStart, .SelectionLength)
                End If

                If IsNumeric(.Text) And e.KeyChar <> ControlChars.Back And .SelectionLength = 0 Then
                    ' The current text is parsed and re-rendered before the key is added, so
                    ' "001.50" counts as "1.5", which is 3 characters. Once that length reaches
                    ' globalModule.MaxLenNumberBox every key is rejected, except Backspace and a
                    ' key that replaces a selection. Text that is not yet a number, such as "-.",
                    ' is not measured.
                    If CStr(CType(.Text, Double)).Length >= globalModule.MaxLenNumberBox Then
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

    Private Sub DralaNor_NumberBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated

        With Me

            Dim intCountDecimal As Integer
            Dim arryRemoveNegativeNotation() As String

            Try
                'Check if negative numbers are allowed. 
                If intAllowNegative = intNegative.No Then
                    ' A minus in a box that disallows negatives turns the whole value into an
                    ' unformatted 0.
                    If .Text.Contains("-") Then
                        Me.Text = 0
                        Exit Sub
                    End If
                End If

                If Len(.Text) > 0 Then
                    If intData = intDataType.Integer Then
                        ' "N0" rounds to a whole number with group separators, so "1234.6" shows
                        ' as "1,235".
                        Me.Text = CDbl(Me.Text).ToString("N0")
                    Else
                        ' With DecimalPoint 2, "1234.5" shows as "1,234.50". Separators follow the
                        ' current culture.
                        Me.Text = CDbl(Me.Text).ToString("N" & intDecimalPoint)

                        'Format numbers
                        If intDecimalPoint > 5 Then
                            intCountDecimal = intDecimalPoint
                            Call clsExtend.gf_NumBoxFormatNumber(Me, intCountDecimal, True)
                        End If
                    End If

                    'Format negative numbers
                    If Me.Text.IndexOf("-") = 0 Then
                        Me.ForeColor = System.Drawing.Color.Red
                        ' "-1,234.50" splits into "" and "1,234.50" and is shown as "(1,234.50)".
                        arryRemoveNegativeNotation = Split(Trim(Me.Text), "-")
                        Me.Text = "(" & arryRemoveNegativeNotation(1) & ")"
                    End If
                Else
                    Me.Text = "0"
                End If

            Catch ex As Exception
                ' Text that cannot be converted, such as a lone "-", becomes "0".
                Me.Text = "0"
            End Try

        End With

    End Sub

End Class

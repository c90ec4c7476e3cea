' Extends the WinForms text box with typing rules and focus behaviour. DataType picks a key
' filter, "decimal" or "integer", compared case-insensitively, and DecimalPoint caps the digits
' after the point. On focus the existing text is selected and the background switches to a focus
' colour, switching back on leaving. Enter moves focus on as a Tab would.
Imports System.ComponentModel

Public Class Dralanor_TextBox
    Inherits System.Windows.Forms.TextBox

    Private strDataType As String
    Private strGotFocusColor As String
    Private strLostFocusColor As String


    Private intLength As Short
    Private intDecimalPoint As Short
    <DefaultValue("String")> Public Property DataType() As String
        Get
            Return strDataType
        End Get
        Set(ByVal Value As String)
            strDataType = Value
        End Set
    End Property

    Public Property DecimalPoint() As Short
        Get
            Return intDecimalPoint
        End Get
        Set(ByVal Value As Short)
            intDecimalPoint = Value
        End Set
    End Property

    Private Sub Dralanor_TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus

        ' Selecting everything lets the next keystroke replace the old value. An empty box is left
        ' as it is.
        If Len(sender.Text) > 0 Then
            CType(sender, TextBox).SelectAll()
        End If
        Me.BackColor = FinmergeFocusColour
    End Sub

    Private Sub Dralanor_TextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        If Me.BorderStyle = Windows.Forms.BorderStyle.Fixed3D Then
            Me.BackColor = FinmergeAwayColour
        Else
            Me.BackColor = FinmergeAwayColour
        End If

    End Sub

    Private Sub Dralanor_TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Backspace passes before any filtering, so it works in every mode.
        If e.KeyChar = Chr(Keys.Back) Then Exit Sub
        ' With no DataType set, no key is filtered.
        If Not strDataType Is Nothing Then
            If strDataType.ToLower = "decimal" Then
                ' A second point is rejected wherever the caret is.
                If e.KeyChar = "." AndAlso Me.Text.IndexOf(".") >= 0 Then
                    e.Handled = True
                    Exit Sub
                End If
                If Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "." Then
                    ' A point typed into an empty box becomes "0." with the caret after it, and
                    ' the key itself is dropped.
                    If e.KeyChar = "." AndAlso Me.Text = "" Then
                        e.Handled = True
                        Me.Text = "0."
                        Me.SelectionStart = 2
                    End If
                    If Me.Text.IndexOf(".") >= 0 Then
                        ' Caps the digits after the point when the caret is past it. With
                        ' DecimalPoint 2, text "12.34" and the caret at 5, 5 >= 3 and 5 - 3 = 2 >=
                        ' 2, so the key is dropped. With the caret at 1 the key is accepted.
                        If Me.SelectionStart >= Me.Text.IndexOf(".") + 1 AndAlso Me.TextLength - (Me.Text.IndexOf(".") + 1) >= intDecimalPoint Then
                            e.Handled = True
                        End If
                    End If
                Else
                    ' Any other character is dropped, including control keys other than backspace.
                    e.Handled = True
                End If
            ElseIf strDataType.ToLower = "integer" Then
                ' Integer mode accepts digits only, so no sign or separator can be typed.
                If Not Char.IsDigit(e.KeyChar) Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub Dralanor_TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter is marked handled and a Tab is sent, moving focus to the next control in tab
        ' order.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class

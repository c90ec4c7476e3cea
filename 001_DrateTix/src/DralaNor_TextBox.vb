Imports System.Windows.Forms

Imports System.ComponentModel
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System

''' <summary>
''' Plain text box that selects its text on focus and moves to the next field on Enter.
''' </summary>
Public Class DralaNor_TextBox
    Inherits System.Windows.Forms.TextBox

    ''' <summary>
    ''' String and Text both mean plain text, and DataType just stores the value.
    ''' </summary>
    Public Enum intDataType
        [String] = 0
        Text = 1
    End Enum

    Private intData As Integer

    <CategoryAttribute("DralaNor_Custom"), DefaultValueAttribute("String")> _
   Public Property DataType() As intDataType
        Get
            Return intData
        End Get
        Set(ByVal Value As intDataType)
            intData = Value
        End Set
    End Property


    Private Sub DralaNor_TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        'Select all the text if text has been entered
        If Len(Me.Text) > 0 Then
            Me.SelectAll()
        End If
    End Sub

    Private Sub DralaNor_TextBox_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        'When single text field needs to increase in size, but does not need to carridge jump
        'and when user requires to carridge jump, but not extent of text field is required
        If e.KeyCode = Keys.Return AndAlso e.Shift = True Then
            ' Shift+Enter is left to the text box's own handling.
            Exit Sub
        End If

        'Force 'return' key to tab
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            ' This keeps the Enter character from reaching KeyPress, so the box adds nothing for
            ' it.
            e.SuppressKeyPress = True
            'Tab to next textbox
            SendKeys.Send("{TAB}")
            Exit Sub
        End If

    End Sub

End Class

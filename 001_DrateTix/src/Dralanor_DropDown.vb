' A user control that pairs a text box with a button which opens a separately supplied form
' (subForm) as a modal popup placed next to the text box. The button handler copies the current
' text, the tag and several pass-through objects onto that form by late binding, shows it with
' ShowDialog, then reads back the text, the tag and returnObject. Keystrokes in the text box are
' filtered by DataType, MaxLength and DecimalPoint. While the button is visible the text box is
' read-only, so values arrive only through the popup.
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports System

Public Class Dralanor_DropDown
    ''' <summary>
    ''' Kept as a string but converted with CInt on each keypress, so it must hold an integer value;
    ''' Nothing turns the length limit off.
    ''' </summary>
    Dim strMaxLength As string
    ''' <summary>
    ''' Exposed through the shadowed Tag, sent to the popup, and replaced only when the popup
    ''' returns non-empty text and a non-empty tag.
    ''' </summary>
    Dim sReturnTag As String = ""

    ''' <summary>
    ''' Holds an intDataType value as a plain Integer; KeyPress and HandleCreated compare it against
    ''' the enum members.
    ''' </summary>
    Private intData As Integer
    Private intDecimalPoint As Integer
    ''' <summary>
    ''' Defaults to True, so unless changed, Load makes the text box read-only and shows it in the
    ''' disable colour.
    ''' </summary>
    Dim bVisibleBtn As Boolean = True
    Dim fSubForm As Object
    Dim objParent As Object
    Dim objReturn As Object
    Dim objReturn2 As Object
    Dim objReturn3 As Object
    Dim objParentObject As Object
    Public blnIsBtnClick As Boolean = False
    ' Store the back color.
    Dim BackColour As System.Drawing.Color = Color.White
    ' Store the enable foreground color.
    Dim EnableFontColour As System.Drawing.Color = Color.Black
    ' Store the disable foreground color.
    Dim DisableFontColour As System.Drawing.Color = Color.CornflowerBlue

    Public Enum intDataType
        [String] = 0
        [Integer] = 1
        [Decimal] = 2
    End Enum

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
    Public Property DecimalPoint() As Integer
        Get
            DecimalPoint = intDecimalPoint
        End Get
        Set(ByVal Value As Integer)
            intDecimalPoint = Value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("5")> _
        Public Property MaxLength() As String
        Get
            MaxLength = strMaxLength
        End Get

        Set(ByVal Value As String)
            strMaxLength = Value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
       Public Property DataType() As intDataType
        Get
            DataType = CType(intData, intDataType)
        End Get

        Set(ByVal Value As intDataType)
            intData = Value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "White")> _
    Public Property TextboxBackColor() As System.Drawing.Color
        Get
            ' Return the color.
            Return BackColour
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Set the color.
            BackColour = Value
            txtDropDown.BackColor = BackColour

            ' Redraw.
            If Me.DesignMode Then Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Black")> _
    Public Property TextboxEnableForeColor() As System.Drawing.Color
        Get
            ' Return the color.
            Return EnableFontColour
        End Get
        Set(ByVal Value As System.Drawing.Color)
            EnableFontColour = Value
            ' This setter and TextboxDisableForeColor both write the same ForeColor, so the last
            ' one set wins until VisibleDropDownButton or Load picks a colour again based on
            ' button visibility.
            txtDropDown.ForeColor = EnableFontColour
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "CornflowerBlue")> _
    Public Property TextboxDisableForeColor() As System.Drawing.Color
        Get
            ' Return the color.
            Return DisableFontColour
        End Get
        Set(ByVal Value As System.Drawing.Color)
            DisableFontColour = Value
            txtDropDown.ForeColor = DisableFontColour
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue(GetType(Boolean), "True")> _
    Public Property VisibleDropDownButton() As Boolean
        Get
            VisibleDropDownButton = bVisibleBtn
        End Get
        Set(ByVal Value As Boolean)
            bVisibleBtn = Value
            btnDropDown.Visible = bVisibleBtn

            ' A visible button means input comes from the popup, so the box is locked and drawn in
            ' the disable colour; without it the box is editable and drawn in the enable colour.
            ' Load repeats this choice so the stored flag applies even if this setter never runs.
            If bVisibleBtn = True Then
                With txtDropDown
                    .ReadOnly = True
                    .BackColor = Color.White
                    .ForeColor = DisableFontColour
                End With
            Else
                With txtDropDown
                    .ReadOnly = False
                    .BackColor = Color.White
                    .ForeColor = EnableFontColour
                End With
            End If
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
    Public Shadows Property [Text]() As String
        Get
            ' Reads are trimmed but writes are stored as given, so a value with surrounding spaces
            ' will not read back unchanged.
            [Text] = txtDropDown.Text.Trim
        End Get
        Set(ByVal Value As String)
            txtDropDown.Text = value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
    Public Shadows Property Tag() As String
        Get
            ' Shadows Control.Tag with a String that round-trips through the popup form's
            ' returnValueTag.
            Tag = sReturnTag
        End Get
        Set(ByVal Value As String)
            sReturnTag = value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property subForm() As Object
        Get
            subForm = fSubForm
        End Get
        Set(ByVal Value As Object)
            fSubForm = value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property parentFormSetting() As Object
        Get
            parentFormSetting = objParent
        End Get
        Set(ByVal Value As Object)
            objParent = value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property returnObject() As Object
        Get
            returnObject = objReturn
        End Get
        Set(ByVal Value As Object)
            objReturn = value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property returnObject2() As Object
        Get
            returnObject2 = objReturn2
        End Get
        Set(ByVal Value As Object)
            objReturn2 = value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property returnObject3() As Object
        Get
            returnObject3 = objReturn3
        End Get
        Set(ByVal Value As Object)
            objReturn3 = value
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property parentFormObject() As Object
        Get
            parentFormObject = objParentObject
        End Get
        Set(ByVal Value As Object)
            objParentObject = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the base TextChanged event; it is raised from the inner text box, so sender is that
    ''' text box and not this control.
    ''' </summary>
    Public Shadows Event TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Private Sub pf_Main()
        clsError.resourcesError.InitializeResources()
    End Sub

    Private Sub btnDropDown_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles btnDropDown.Click

        Dim lngY As Integer
        Dim lngX As Integer
        Dim lngParentHeight As Integer
        Dim lngParentWidth As Integer
        Dim lngParentChildX As Integer
        Dim objForm As Object

        ' F2, Ctrl+Down and double-click also call this handler, so hiding the button or leaving
        ' subForm unset disables every way of opening the popup.
        If btnDropDown.Visible = False Then Exit Sub
        If fSubForm Is Nothing Then Exit Sub
        lngParentHeight = Me.ParentForm.Height
        lngParentWidth = Me.ParentForm.Width
        lngParentChildX = Me.Parent.Left
        objForm = fSubForm

        ' First vertical guess, used only when the control's name is not the default. When the
        ' control sits at the top of its parent, the parent's Y is used instead. Example:
        ' Location.Y 40 and a popup height of 200 give 40 - 15 + 200 = 225.
        If Me.Location.Y = 0 Then
            lngY = Me.Parent.Location.Y - 15 + objForm.Height
        Else
            lngY = Me.Location.Y - 15 + objForm.Height
        End If


        ' Chooses between left-aligning the popup with the text box (-2) and right-aligning it
        ' with the button's right edge. Example: popup 300 wide, text box 120, button 20 gives -2
        ' - 300 + 140 = -162, so the popup extends 162 px to the left of the text box.
        If Me.Parent.Left + btnDropDown.Width + objForm.Width + 80 < Screen.PrimaryScreen.WorkingArea.Width - objForm.width Then
            If Me.Parent.Left = 0 Then
                lngX = -2 - objForm.Width + txtDropDown.Width + btnDropDown.Width
            Else
                If Me.Parent.Left < 10 Then
                    lngX = -2
                Else
                    lngX = -2
                End If
            End If
        Else
            lngX = -2 - objForm.Width + txtDropDown.Width + btnDropDown.Width

        End If

        ' Only a control that keeps its default name opens directly below the button. The button's
        ' Y is measured in this control's coordinates but converted through the text box.
        If Me.Name = "Dralanor_DropDown" Then
            lngY = btnDropDown.Location.Y + btnDropDown.Height - 2
            objForm.Location = txtDropDown.PointToScreen(New Point(lngX, lngY))
            ' If the popup would run past the bottom of the working area, it is moved above the
            ' control. When that would leave its top within 30 px of the screen top, the client Y
            ' of the current screen position minus the popup height is used instead.
            If objForm.Location.Y + objForm.Height > Screen.PrimaryScreen.WorkingArea.Height Then
                If objForm.location.y - objForm.Height <= 30 Then
                    lngY = txtDropDown.PointToClient(New Point(0, objForm.location.Y - objForm.Height)).Y
                Else
                    lngY = btnDropDown.Location.Y - 2 - objForm.Height
                End If
            End If
        Else
            objForm.Location = txtDropDown.PointToScreen(New Point(lngX, lngY))
            If objForm.Location.Y + objForm.Height > Screen.PrimaryScreen.WorkingArea.Height Then
                lngY = btnDropDown.Location.Y - 2 - objForm.Height
            End If
        End If


        ' The earlier Location assignments only serve the overflow tests; this is the final
        ' placement, using the adjusted lngY.
        objForm.Location = txtDropDown.PointToScreen(New Point(lngX, lngY))
        ' All members written here and read back after ShowDialog are late-bound, so the popup
        ' form must expose them or the call fails at run time.
        objForm.returnValueText = txtDropDown.Text
        objForm.returnValueTag = sReturnTag
        objForm.parentFormSetting = objParent
        objForm.returnObject = objReturn
        objForm.returnObject2 = objReturn2
        objForm.returnObject3 = objReturn3
        objForm.parentFormObject = objParentObject
        ' Lets the popup form see key presses before its own controls do.
        objForm.KeyPreview = True
        objForm.ShowDialog()

        ' An empty returnValueText counts as a cancel and leaves everything unchanged. Only
        ' returnObject is copied back; returnObject2, returnObject3 and the parent settings are
        ' one-way.
        If objForm.returnValueText <> "" Then
            txtDropDown.Text = objForm.returnValueText
            If objForm.returnValueTag <> "" Then sReturnTag = objForm.returnValueTag
            objReturn = objForm.returnObject
        End If

        txtDropDown.Focus()
        Me.Parent.BringToFront()
        objForm = Nothing

    End Sub

    Private Sub txtDropDown_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDropDown.KeyDown
        ' Enter moves focus on by sending TAB, while F2 and Ctrl+Down open the popup as if the
        ' button were clicked.
        If e.KeyCode = [Keys].Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        ElseIf e.KeyCode = [Keys].F2 Then
            e.Handled = True
            btnDropDown_Click(Nothing, Nothing)
        ElseIf e.KeyCode = [Keys].Down And e.Control Then
            e.Handled = True
            btnDropDown_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub txtDropDown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDropDown.KeyPress
        ' Backspace skips the length and type checks, so text can always be shortened.
        If e.KeyChar = ControlChars.Back Then
            Exit Sub
        End If

        If strMaxLength Is Nothing = False Then
            ' Selected text counts as replaceable. Example: length 5, MaxLength 5 and 2 characters
            ' selected gives 3 < 5, so the key is accepted.
            If txtDropDown.Text.Length - txtDropDown.SelectionLength >= CInt(strMaxLength) Then
                e.Handled = True
                Exit Sub
            End If
        End If

        ' Decimal mode accepts only digits and a single point, so every other character is
        ' refused, including control characters other than backspace.
        If intData = intDataType.Decimal Then
            If e.KeyChar = "." And txtDropDown.Text.IndexOf(".") >= 0 Then
                e.Handled = True
                Exit Sub
            End If

            If Char.IsDigit(e.KeyChar) = True Or e.KeyChar = "." Then
                ' A point typed into an empty box becomes "0." with the caret after it, and the
                ' typed key itself is suppressed.
                If e.KeyChar = "." And txtDropDown.Text = "" Then
                    e.Handled = True
                    txtDropDown.Text = "0."
                    txtDropDown.SelectionStart = 2
                End If
                If txtDropDown.Text.IndexOf(".") >= 0 Then
                    ' Limits digits after the point only while the caret is past it. Example:
                    ' "12.34" with DecimalPoint 2 gives 5 - 3 = 2 >= 2, so the key is refused, but
                    ' digits before the point are still allowed. With DecimalPoint at 0, no digit
                    ' after the point is ever accepted.
                    If txtDropDown.SelectionStart >= txtDropDown.Text.IndexOf(".") + 1 Then
                        If (txtDropDown.TextLength - (txtDropDown.Text.IndexOf(".") + 1)) >= intDecimalPoint Then e.Handled = True
                    End If
                End If
            Else
                e.Handled = True
            End If
        Else
            ' Integer mode accepts digits only, so a minus sign or a point is refused; String mode
            ' is limited by length alone.
            If intData = intDataType.Integer Then
                If Not Char.IsDigit(e.KeyChar) Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub txtDropDown_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDropDown.MouseDown
        ' Gives the text box a new empty ContextMenu on each mouse down, so right-click shows no
        ' cut, copy or paste menu.
        sender.contextmenu = New Windows.Forms.ContextMenu
    End Sub

    Private Sub txtDropDown_TextChanged(sender As Object, e As EventArgs) Handles txtDropDown.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub

    Private Sub Dralanor_DropDown_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        ' Selecting on focus makes the next typed key replace the whole value.
        If Len(txtDropDown.Text) > 0 Then
            txtDropDown.SelectAll()
        End If
    End Sub

    Private Sub Dralanor_DropDown_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated

        With txtDropDown
            ' Alignment is set only when the handle is created, so changing DataType later does
            ' not re-align the text.
            If intData = intDataType.String Then
                .TextAlign = HorizontalAlignment.Left
            Else
                .TextAlign = HorizontalAlignment.Right
            End If
        End With
    End Sub

    Private Sub Dralanor_DropDown_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter pressed on the control itself sends two TABs, unlike the single TAB sent from the
        ' text box.
        If e.KeyCode = [Keys].Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Dralanor_DropDown_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Initializes the error resources before the read-only state and colours are applied.
        Call pf_Main()
        If bVisibleBtn = True Then
            With txtDropDown
                .ReadOnly = True
                .BackColor = Color.White
                .ForeColor = DisableFontColour
            End With
        Else
            With txtDropDown
                .ReadOnly = False
                .BackColor = Color.White
                .ForeColor = EnableFontColour
            End With
        End If
    End Sub

    Private Sub Dralanor_DropDown_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Me.MouseDoubleClick
        ' Double-clicking the control's own surface opens the popup; the sender passed here is
        ' ignored by the click handler.
        Call btnDropDown_Click(sender, Nothing)
    End Sub
End Class

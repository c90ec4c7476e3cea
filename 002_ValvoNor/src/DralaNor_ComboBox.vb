Imports System.Runtime.InteropServices

''' <summary>
''' ComboBox that recolours itself on focus, turns Enter into Tab, and sizes its drop-down from the
''' length of the bound column named in Tag.
''' </summary>
Public Class DralaNor_ComboBox

    Private lnDataTable As DataTable
    Private mblnEnabled As Boolean
    Const CB_ERR As Integer = -1
    Const CB_SETITEMHEIGHT As Integer = 339
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal wMsg As Int32, _
        ByVal wParam As Int32, ByVal lParam As Int32) As Int32

    ''' <summary>
    ''' A wParam of -1 makes CB_SETITEMHEIGHT set the height of the selection field rather than of
    ''' the list items.
    ''' </summary>
    Public Function SetComboBoxEditHeight(ByVal ComboBox As ComboBox) As Boolean
        ' / Sets the combobox's Edit Height to the optimal value
        ' / Height's 21 and 23 are optimum minimum Height for SingleLine and MultiLine respectively
        SendMessage(ComboBox.Handle, CB_SETITEMHEIGHT, CB_ERR, 21)
        ComboBox.Refresh()
    End Function

    Private Sub DralaNor_ComboBox_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DropDown
        'DropDownWidth property of comboBox controls collapses the list to zero if the length is undefined. Set the DropDownWidth based on the length of the data.
        AdjustWidthComboBox_DropDown(sender)
    End Sub

    Private Sub Dralanor_ComboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Me.BackColor = MimetiaFocusColour
    End Sub
    Private Sub Dralanor_ComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' Enter is marked handled and replaced by a Tab keystroke, so focus moves on to the
            ' next tab stop.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DralaNor_ComboBox_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub DralaNor_ComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
    End Sub

    Private Sub Dralanor_ComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Me.BackColor = MimetiaAwayColour
    End Sub
    Private Sub DralaNor_ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged
    End Sub

    Private Sub DralaNor_ComboBox_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedValueChanged

    End Sub

    Private Sub DralaNor_ComboBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating

    End Sub

    ''' <summary>
    ''' When Tag is set, DataSource must be a DataTable that holds a column with that name.
    ''' </summary>
    Private Sub AdjustWidthComboBox_DropDown(ByVal ComboBox As ComboBox)
        Dim g As Graphics
        Dim f As Font
        Dim ddWidth As Integer
        Dim vertScrollBarWidth As Integer
        Dim itemWidth As Integer = ComboBox.DropDownWidth
        g = ComboBox.CreateGraphics()
        f = ComboBox.Font
        ' Scrollbar room is only needed when the list holds more items than it shows at once.
        vertScrollBarWidth = IIf(ComboBox.Items.Count > ComboBox.MaxDropDownItems, SystemInformation.VerticalScrollBarWidth, 0)
        Dim dt As New DataTable
        dt = ComboBox.DataSource
        If Not ComboBox.Tag = Nothing Then
            Dim lnMaxLength As Integer
            lnMaxLength = dt.Columns(ComboBox.Tag).MaxLength
            If lnMaxLength > 50 Then lnMaxLength = 50
            ' Example: MaxLength 30, "W" 11 px wide and a 17 px scrollbar give (330 + 17) / 1.42,
            ' stored as 244.
            ' An unset MaxLength (-1) gives no width, so the list keeps its own.
            If lnMaxLength > 0 Then ddWidth = (lnMaxLength * CInt(g.MeasureString("W", f).Width) + vertScrollBarWidth) / 1.42

        End If
        ' A zero result, as when Tag is unset, keeps the width read on entry.
        If ddWidth = 0 Then
            ComboBox.DropDownWidth = itemWidth
        Else
            ComboBox.DropDownWidth = ddWidth
        End If
        g.Dispose()
    End Sub

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        Me.mblnEnabled = True
        InitializeComponent()
        ' Reading Handle here creates the native window during construction, so the edit height
        ' applies from the start.
        SetComboBoxEditHeight(Me)
        ' Add any initialization after the InitializeComponent() call.
    End Sub


End Class

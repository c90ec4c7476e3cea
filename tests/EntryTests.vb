Imports System.Reflection
Imports DrateTix.DralaNor_DataGridViewEntry

''' <summary>
''' DralaNor_DataGridViewEntry on a panel of a shown form. Modal forms (look-up popup, drop-down
''' picker, message boxes, print dialogs) are answered from a timer inside their own loop.
''' </summary>
Public Class EntryTests
    Implements IDisposable

    ''' <summary>
    ''' The one form the timer never answers; it is shown in the constructor so the grid has a
    ''' handle, can paint for DrawToBitmap and can take the keyboard focus.
    ''' </summary>
    ReadOnly frm As New Form With {.Size = New Size(900, 300)}
    ReadOnly g As New DrateTix.DralaNor_DataGridViewEntry With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' Text of each message box the timer answers, in the order they came up; tests assert it is
    ''' empty or holds exactly the expected questions.
    ''' </summary>
    ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' Each dialog is answered once: a form stays listed, so later ticks skip it even while it is
    ''' still closing. The list also feeds Dispose, and the print test clears it so a returning
    ''' dialog is answered again.
    ''' </summary>
    ReadOnly seen As New List(Of Form)
    ''' <summary>
    ''' A WinForms Timer ticks on the UI thread, so it keeps firing inside a modal dialog's own
    ''' message loop while the test thread is blocked in ShowDialog; that is how every dialog below
    ''' gets answered.
    ''' </summary>
    ReadOnly tmr As New Timer With {.Interval = 50}
    ' What a message box is answered with; any other dialog goes to onDialog, or is closed.
    Dim answer As String = "OK"
    ''' <summary>
    ''' Returns True when it has dealt with the form; False, or no handler at all, leaves the form
    ''' to be closed.
    ''' </summary>
    Dim onDialog As Func(Of Form, Boolean)

    ''' <summary>
    ''' Runs once before any test and rebuilds the table, so each lookup sees exactly three rows in
    ''' the order A01 Apple, B02 Banana, C03 Cherry.
    ''' </summary>
    Shared Sub New()
        RunSql("DROP TABLE IF EXISTS Fruits",
                "CREATE TABLE Fruits (Code VARCHAR(10), Name VARCHAR(50))",
                "INSERT INTO Fruits VALUES ('A01','Apple'),('B02','Banana'),('C03','Cherry')")
    End Sub

    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets a fresh form, grid, message
    ''' list and running timer.
    ''' </summary>
    Public Sub New()
        Dim pnl As New Panel With {.Dock = DockStyle.Fill}
        pnl.Controls.Add(g)
        frm.Controls.Add(pnl)
        AddHandler tmr.Tick, Sub()
                                 ' The array is a snapshot taken up front, because answering or
                                 ' closing a form changes Application.OpenForms while the loop
                                 ' runs.
                                 For Each f In Application.OpenForms.Cast(Of Form).ToArray()
                                     ' Skipped are hidden forms, the test's own form, forms
                                     ' already handled, and the Animated splash, which is left to
                                     ' run its course instead of being closed.
                                     If Not f.Visible OrElse f Is frm OrElse seen.Contains(f) OrElse TypeOf f Is DrateTix.Animated Then Continue For
                                     seen.Add(f)
                                     ' Message boxes are recognised by their runtime type name,
                                     ' because that class is internal to the framework.
                                     If f.GetType().Name = "MessageBoxForm" Then
                                         messages.Add(MessageText(f))
                                         ' First throws when the box has no button with the
                                         ' caption in answer, so a test that expects Yes/No must
                                         ' set answer before the box appears.
                                         Buttons(f).First(Function(b) b.Text = answer).PerformClick()
                                     ElseIf onDialog Is Nothing OrElse Not onDialog(f) Then
                                         ' Closing a form shown with ShowDialog ends its loop with
                                         ' DialogResult.Cancel, which is how print and other
                                         ' dialogs are refused by default.
                                         f.Close()
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        frm.Show()
    End Sub

    ''' <summary>
    ''' The timer is disposed first so no tick can act on forms that are being disposed; handled
    ''' dialogs are disposed here because a form closed from ShowDialog is only hidden.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
        For Each f In seen
            f.Dispose()
        Next
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Walks the whole control tree lazily: the buttons directly on c come first, then each child's
    ''' subtree in turn, so buttons nested in panels are found too.
    ''' </summary>
    Private Shared Function Buttons(ByVal c As Control) As IEnumerable(Of Button)
        Return c.Controls.OfType(Of Button)().Concat(c.Controls.Cast(Of Control).SelectMany(Function(x) Buttons(x)))
    End Function

    ' Gives the form the input focus, types keys (or presses one through the
    ' grid's ProcessCmdKey, as a key message does) and lets the form handle what follows.
    Private Sub TypeKeys(ByVal text As String, Optional ByVal press As Keys = Keys.None)
        GiveFocus(frm)
        ' Focus goes to the grid only when neither it nor its editing control already holds it, so
        ' an editor that has the focus keeps it.
        If Not g.ContainsFocus Then g.Focus()
        If press = Keys.None Then
            ' SendKeys only queues the keystrokes; they reach the focused control during the
            ' DoEvents loop below.
            SendKeys.Send(text)
        Else
            ' Calls the grid's protected ProcessCmdKey by reflection with a WM_KEYDOWN (&H100)
            ' message whose wParam is the key, the same path a real key press takes before normal
            ' key handling.
            GetType(DrateTix.DralaNor_DataGridViewEntry).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {Message.Create(g.Handle, &H100, New IntPtr(press), IntPtr.Zero), press})
        End If
        ' Pumps messages for about 400 ms (20 rounds of 20 ms), long enough for the keys and
        ' whatever they open to be handled.
        For i = 1 To 20
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Next
    End Sub

    ' Clicks a right-click menu item as the user does: the menu is open and the item is under
    ' the pointer.
    Private Sub Menu(ByVal item As Integer)
        ' Item indexes used by the tests: 0 deletes the current row, 1 deletes all, 2 adds a row,
        ' 3 prints, 4 copies the current row, 5 copies all rows, 6 pastes.
        Raise(g, GetType(Control), "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        g.GridOption.Items(item).Select()
        Raise(g.GridOption, GetType(ToolStrip), "OnClick", EventArgs.Empty)
        ' The menu is closed and messages pumped so that the item's work, and any dialog it opens,
        ' runs before the caller goes on.
        g.GridOption.Close()
        Application.DoEvents()
    End Sub

    ' F2 from the keyboard (Mono's SendKeys types it as Q).
    Private Sub PressF2()
        GiveFocus(frm)
        ' xdotool sends a real X key event to the window that has the focus, so the form must be
        ' focused first; WaitForExit makes sure the key has been sent before pumping begins.
        Process.Start("xdotool", "key F2").WaitForExit()
        ' An empty TypeKeys sends nothing; it only refocuses and pumps messages so the F2 press
        ' gets handled.
        TypeKeys("")
    End Sub

    ' Clicks a cell with the pointer, as the user does.
    Private Sub ClickCell(ByVal row As Integer, ByVal col As Integer)
        GiveFocus(frm)
        ' The point is 5 px in from the cell's top-left corner, turned into screen coordinates,
        ' since xdotool moves the real pointer in screen space.
        Dim r = g.GetCellDisplayRectangle(col, row, False)
        Dim p = g.PointToScreen(New Point(r.X + 5, r.Y + 5))
        Process.Start("xdotool", "mousemove " & p.X & " " & p.Y & " click 1").WaitForExit()
        TypeKeys("")
    End Sub

    ''' <summary>
    ''' Adds plain text columns, each named and headed by its own string, in argument order.
    ''' </summary>
    Private Function TextColumns(ByVal ParamArray names() As String) As DrateTix.DralaNor_DataGridViewEntry
        For Each n In names
            g.Columns.Add(n, n)
        Next
        Return g
    End Function

    Private Function Values(ByVal row As Integer) As String()
        ' CStr of an empty cell gives Nothing, which is why tests can compare rows against arrays
        ' that contain Nothing.
        Return g.Rows(row).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray()
    End Function

    ' Edits a cell through its own editor as the grid shows it, and ends the edit.
    Private Function Edit(ByVal row As Integer, ByVal col As Integer, ByVal setValue As Action(Of Control)) As Boolean
        g.CurrentCell = g.Rows(row).Cells(col)
        ' BeginEdit(True) selects the editor's contents, so the setter replaces them rather than
        ' appending.
        g.BeginEdit(True)
        setValue(g.EditingControl)
        ' EndEdit returns False when the grid refuses the value, and the test asserts on that
        ' result.
        Return g.EndEdit()
    End Function

    <Fact>
    Public Sub LookupColumnPutsTheChosenRowsTextInTheCellAndItsIdInTheTag()
        g.Columns.Add(New LookupColumn With {.Name = "Fruit"})
        TextColumns("Note")
        g.Rows.Add()
        ' Registered before the edit starts, so the lookup button has a query to run against the
        ' Fruits table.
        g.AddLookupData("Code", Conn, "SELECT Code, Name FROM Fruits", "", "Name")
        Dim shown() As String = Nothing
        onDialog = Function(p)
                       ' Only the look-up popup contains a dgvLookUp grid; any other dialog is
                       ' left to be closed.
                       If p.Controls.Find("dgvLookUp", True).Length = 0 Then Return False
                       Dim dg As DataGridView = p.Controls.Find("dgvLookUp", True)(0)
                       shown = dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Name").Value)).ToArray()
                       ' Row 1 of the popup is Banana, because the rows come back in table order.
                       dg.CurrentCell = dg.Rows(1).Cells("Name")
                       ' DataGridViewCellEventArgs takes the column first and then the row, so (1,
                       ' 1) is the Name cell of Banana, matching the current cell set just above.
                       Raise(dg, GetType(DataGridView), "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 1))
                       Return True
                   End Function
        g.CurrentCell = g.Rows(0).Cells(0)
        g.BeginEdit(True)
        Dim lk As LookupCell.LookupEditingControl = g.EditingControl
        ' The lookup opens the popup modally, so PerformClick only returns after onDialog has
        ' chosen Banana and the popup has closed.
        CType(lk.Controls("btnLookUp"), Button).PerformClick()
        TypeKeys("{ENTER}")
        Assert.Equal({"Apple", "Banana", "Cherry"}, shown)
        Assert.Equal("Banana", g.Rows(0).Cells(0).Value)
        Assert.Equal("B02", g.Rows(0).Cells(0).Tag)
        ' Enter, after the choice, ends the edit and moves the current cell on to the Note column.
        Assert.Equal(1, g.CurrentCell.ColumnIndex)
        Assert.Empty(messages)
    End Sub

    ''' <summary>The program's own picker form, as the drop-down reads and writes it late-bound.</summary>
    Public Class Picker
        Inherits Form
        ''' <summary>
        ''' Public fields, because the drop-down reads and writes them late-bound by name, so each
        ''' name must stay exactly as it is.
        ''' </summary>
        Public returnValueText, returnValueTag As String
        Public parentFormSetting, returnObject, returnObject2, returnObject3, parentFormObject As Object
    End Class

    <Fact>
    Public Sub DropDownColumnTakesThePickersTextAndTag()
        Dim pick As New Picker
        ' Registered before the column is added; the fourth colour argument, Blue, is the one the
        ' picked cell's ForeColor is asserted against below.
        g.AddDropDownData("10", 0, Color.Black, Color.Blue, True, pick, Nothing, Nothing, Nothing, Nothing, "", Nothing)
        g.Columns.Add(New DropDownColumn With {.Name = "Colour"})
        TextColumns("Note")
        g.Rows.Add()
        onDialog = Function(f)
                       If f IsNot pick Then Return False
                       ' The return fields are filled before Close, so they are already set when
                       ' the drop-down's ShowDialog call returns and reads them.
                       pick.returnValueText = "Red"
                       pick.returnValueTag = "R1"
                       pick.Close()
                       Return True
                   End Function
        g.CurrentCell = g.Rows(0).Cells(0)
        g.BeginEdit(True)
        CType(g.EditingControl.Controls("btnDropDown"), Button).PerformClick()
        TypeKeys("{ENTER}")
        Assert.Equal("Red", g.Rows(0).Cells(0).Value)
        Assert.Equal("R1", g.Rows(0).Cells(0).Tag)
        Assert.Equal(Color.Blue, g.Rows(0).Cells(0).Style.ForeColor)
    End Sub

    <Fact>
    Public Sub KeysReachTheNumberLookUpAndDropDownEditorsThatTabMovesInto()
        g.AddNumberBox(False, 0)
        g.AddLookupData("Code", Conn, "SELECT Code, Name FROM Fruits", "", "Name")
        ' Each editor is registered before its column is added; the columns then sit as Note 0,
        ' number 1, lookup 2 and drop-down 3.
        g.AddDropDownData("10", 0, Color.Black, Color.Blue, True, New Picker, Nothing, Nothing, Nothing, Nothing, "", Nothing)
        TextColumns("Note")
        g.Columns.AddRange(New DrateTix.DralaNor_DataGridViewEntry.DralaNor_NumberBox, New LookupColumn, New DropDownColumn)
        g.Rows.Add()
        ' The grid has the focus on the cell left of the editor's, and Tab starts the edit.
        Dim tabInto = Sub(col As Integer)
                          ' With EditProgrammatically, neither ending the current edit nor moving
                          ' to the cell on the left starts a new edit; only the Tab below does,
                          ' once EditOnEnter is back.
                          g.EditMode = DataGridViewEditMode.EditProgrammatically
                          g.EndEdit()
                          g.CurrentCell = g.Rows(0).Cells(col - 1)
                          g.EditMode = DataGridViewEditMode.EditOnEnter
                          g.Focus()
                          TypeKeys("{TAB}")
                      End Sub
        tabInto(1)
        TypeKeys("12")
        ' The typed digits must land in the number editor's inner txtNumber box, not in the grid
        ' itself.
        Assert.Equal("12", g.EditingControl.Controls("txtNumber").Text)
        Dim shown As New List(Of String)
        onDialog = Function(f)
                       ' Records the type name of each dialog F2 opens and closes it, so the order
                       ' of the list proves which editor answered each press.
                       shown.Add(f.GetType().Name)
                       f.Close()
                       Return True
                   End Function
        tabInto(2)
        PressF2()
        tabInto(3)
        PressF2()
        Assert.Equal({"DralaNor_LookUpDGV", "Picker"}, shown)
    End Sub

    <Fact>
    Public Sub CalendarNumberMaskedAndTextColumnsTakeTheirEditorsValue()
        ' The second argument shows up as two decimals: 12.5 is stored as 12.50.
        g.AddNumberBox(False, 2)
        ' This mask is what turns the typed 5551234 into 555-1234 in the masked column.
        mskn.msk = "000-0000"
        g.Columns.AddRange(New CalendarColumn, New DrateTix.DralaNor_DataGridViewEntry.DralaNor_NumberBox, New MaskedTextColumn, New DrateTix.DralaNor_DataGridViewEntry.DralaNor_TextBox, New LinkLabelColumn)
        g.Rows.Add()
        ' The leap day makes sure the full date survives the calendar editor.
        Assert.True(Edit(0, 0, Sub(c) CType(c, DateTimePicker).Value = New Date(2024, 2, 29)))
        Assert.True(Edit(0, 1, Sub(c) c.Controls("txtNumber").Text = "12.5"))
        Assert.True(Edit(0, 2, Sub(c) c.Text = "5551234"))
        Assert.True(Edit(0, 3, Sub(c) c.Text = "hello"))
        ' The link-label editor shows the text Edit, and the cell keeps that text as its value.
        Assert.True(Edit(0, 4, Sub(c) Assert.Equal("Edit", c.Text)))
        ' Only the Date part is compared, so any time of day the calendar value carries is
        ' ignored.
        Assert.Equal(New Date(2024, 2, 29), CDate(g.Rows(0).Cells(0).Value).Date)
        Assert.Equal({"12.50", "555-1234", "hello", "Edit"}, Values(0).Skip(1))
        ' The formatted value is day/abbreviated month/year; the month part comes from the current
        ' culture, so it is built the same way here, for example 29/Feb/2024.
        Assert.Equal("29/" & New Date(2024, 2, 29).ToString("MMM") & "/2024", g.Rows(0).Cells(0).FormattedValue)
        ' A null date, as a database gives it, opens the picker on today.
        g.Rows(0).Cells(0).Value = DBNull.Value
        ' Reopening the editor on a DBNull value must not throw and must show today's date.
        Assert.True(Edit(0, 0, Sub(c) Assert.Equal(Today, CType(c, DateTimePicker).Value.Date)))
    End Sub

    Private Function Snap() As Bitmap
        Dim bmp As New Bitmap(g.Width, g.Height)
        ' The whole grid is drawn into the bitmap at (0, 0), so cell display rectangles can be
        ' used as pixel positions in it.
        g.DrawToBitmap(bmp, New Rectangle(0, 0, g.Width, g.Height))
        Return bmp
    End Function

    ''' <summary>
    ''' A negative offset counts back from the right or bottom edge: dx = -3 samples r.Right - 3,
    ''' and dy = -1 the last row of pixels. A row of -1 selects the column header.
    ''' </summary>
    Private Function Pixel(ByVal bmp As Bitmap, ByVal col As Integer, ByVal row As Integer, ByVal dx As Integer, ByVal dy As Integer) As Color
        Dim r = g.GetCellDisplayRectangle(col, row, False)
        Return bmp.GetPixel(If(dx < 0, r.Right + dx, r.X + dx), If(dy < 0, r.Bottom + dy, r.Y + dy))
    End Function

    Private Shared Function Same(ByVal a As Color, ByVal b As Color) As Boolean
        ' Colors are compared by ARGB because Color equality also compares names, so Color.White
        ' would not equal a pixel read back as FromArgb(255, 255, 255).
        Return a.ToArgb() = b.ToArgb()
    End Function

    <Fact>
    Public Sub ProgressAndDisabledButtonCellsPaintTheirState()
        g.Columns.Add(New ProgressColumn)
        g.Columns.Add(New DataGridViewDisableButtonColumn With {.Text = "Go", .UseColumnTextForButtonValue = True, .Width = 80})
        g.Rows.Add(2)
        ' At 50 the bar should fill the left half of the cell; row 1 at 0 should show no bar at
        ' all.
        g.Rows(0).Cells(0).Value = 50
        g.Rows(1).Cells(0).Value = 0
        CType(g.Rows(1).Cells(1), DataGridViewDisableButtonCell).Enabled = False
        ' No current cell, so no selection highlight alters the colours being sampled.
        g.CurrentCell = Nothing
        Dim bmp = Snap()
        Dim bar = Color.FromArgb(163, 189, 242)
        Dim w = g.Columns(0).Width
        ' Sampled 4 px above the bottom: 8 px left of the middle must be bar colour, and 8 px
        ' right of it must not be.
        Assert.True(Same(bar, Pixel(bmp, 0, 0, w \ 2 - 8, -4)))
        Assert.False(Same(bar, Pixel(bmp, 0, 0, w \ 2 + 8, -4)))
        Assert.False(Same(bar, Pixel(bmp, 0, 1, w \ 4, -4)))
        ' The new row starts at no progress rather than with an error image.
        Assert.Null(g.Rows(2).Cells(0).Value)
        ' A disabled button is drawn as the bare cell, with no button face.
        Assert.True(Same(g.AlternatingRowsDefaultCellStyle.BackColor, Pixel(bmp, 1, 1, 3, 3)))
        ' An enabled button is drawn with its face, so at the same spot the row's plain back
        ' colour must not show through.
        Assert.False(Same(g.RowsDefaultCellStyle.BackColor, Pixel(bmp, 1, 0, 3, 3)))
    End Sub

    <Fact>
    Public Sub HeaderAndRowsPaintTheirImageAndColours()
        TextColumns("A", "B")
        g.Rows.Add("x", "")
        g.Rows.Add("", "")
        g.CurrentCell = g.Rows(1).Cells(0)
        Dim bmp = Snap()
        ' The header background is sampled 5 px in from the left edge, on its last line of pixels.
        Assert.True(Same(Color.LightSlateGray, Pixel(bmp, 0, -1, 5, -1)))
        Dim header = g.GetCellDisplayRectangle(0, -1, False)
        ' Every pixel inside the header except its top line and bottom two lines; at least one
        ' must be clearly blue (blue above red by more than 60) to show the header's image was
        ' drawn.
        Dim ink = Enumerable.Range(header.X, header.Width).SelectMany(Function(x) Enumerable.Range(header.Y + 1, header.Height - 3).Select(Function(y) bmp.GetPixel(x, y)))
        Assert.Contains(ink, Function(c) c.B > c.R + 60)
        ' Each cell is sampled 3 px in from its right edge and 3 px down: row 0 is LightSteelBlue,
        ' row 1 is White, and the current cell (0, 1) is LightYellow.
        Assert.True(Same(Color.LightSteelBlue, Pixel(bmp, 1, 0, -3, 3)))
        Assert.True(Same(Color.White, Pixel(bmp, 1, 1, -3, 3)))
        Assert.True(Same(Color.LightYellow, Pixel(bmp, 0, 1, -3, 3)))
        ' Setting the property changes what row 0 paints in a fresh snapshot, so it drives that
        ' row's colour at paint time.
        g.DGVRowAlternatingColour = Color.Pink
        Assert.True(Same(Color.Pink, Pixel(Snap(), 1, 0, -3, 3)))
    End Sub

    <Fact>
    Public Sub EnterMovesToTheNextCellAndInsertAddsARow()
        TextColumns("A", "B")
        g.Rows.Add()
        g.CurrentCell = g.Rows(0).Cells(0)
        TypeKeys("", Keys.Enter)
        ' CurrentCellAddress is X = column and Y = row, so Enter moved from column 0 to column 1
        ' on the same row.
        Assert.Equal(New Point(1, 0), g.CurrentCellAddress)
        TypeKeys("", Keys.Insert)
        ' One data row plus the new row is 2; Insert adds a row, making 3.
        Assert.Equal(3, g.Rows.Count)
    End Sub

    Private Function Accepts(ByVal col As Integer, ByVal text As String) As Boolean
        ' An edit is only started when none is open, so after a refused value the next call
        ' retypes in the same still-open cell and its col argument is ignored.
        If Not g.IsCurrentCellInEditMode Then
            g.CurrentCell = g.Rows(0).Cells(col)
            g.BeginEdit(True)
        End If
        g.EditingControl.Text = text
        Return g.EndEdit()
    End Function

    <Fact>
    Public Sub ValidationRuleRefusesABadCellUntilItIsMended()
        TextColumns("Mail")
        g.Rows.Add()
        ' Arguments are column name, required, style and the message put in the row's ErrorText.
        g.AddValidation("Mail", True, ValidationStyle.Email, "Not an e-mail address")
        Assert.False(Accepts(0, "ann@example"))
        Assert.Equal("Not an e-mail address", g.Rows(0).ErrorText)
        ' A refused value keeps the cell in edit mode, so the user has to mend it before leaving.
        Assert.True(g.IsCurrentCellInEditMode)
        Assert.True(Accepts(0, "ann@example.com"))
        Assert.Equal("", g.Rows(0).ErrorText)
        Assert.Equal("ann@example.com", g.Rows(0).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub EachStyleRefusesItsOwnBadValue()
        TextColumns("Int", "Dbl", "Day")
        g.Rows.Add()
        g.AddValidation("Int", False, ValidationStyle.NumericInt, "int")
        g.AddValidation("Dbl", False, ValidationStyle.NumericDouble, "dbl")
        g.AddValidation("Day", False, ValidationStyle.TrxDate, "day")
        ' Integers refuse a decimal point but accept 1200.
        Assert.False(Accepts(0, "1.5"))
        Assert.True(Accepts(0, "1200"))
        Assert.False(Accepts(1, "abc"))
        ' A value in exponent form is a valid double.
        Assert.True(Accepts(1, "1e3"))
        ' Day month year with slashes or dots is accepted; an ISO date and unknown separators are
        ' refused.
        Assert.False(Accepts(2, "2024-01-05"))
        Assert.Equal("day", g.Rows(0).ErrorText)
        Assert.False(Accepts(2, "12x31x2024"))
        Assert.True(Accepts(2, "12/31/2024"))
        Assert.True(Accepts(2, "10.05.2024"))
    End Sub

    <Fact>
    Public Sub RequiredAloneSaysEmptyAStyleSpeaksForItselfAndDuplicatesCheckNothing()
        TextColumns("Req", "Both", "Twice", "Free")
        g.Rows.Add()
        g.AddValidation("Req", True)
        g.AddValidation("Both", True, ValidationStyle.NumericInt, "whole number")
        g.AddValidation("Twice", True, ValidationStyle.NumericInt, "a")
        g.AddValidation("Twice", True, ValidationStyle.NumericInt, "b")
        Assert.False(Accepts(0, ""))
        ' With only required set, an empty cell reports the fixed text Empty Text.
        Assert.Equal("Empty Text", g.Rows(0).ErrorText)
        Assert.True(Accepts(0, "x"))
        Assert.False(Accepts(1, ""))
        ' With a style as well, an empty cell reports the style's own message instead.
        Assert.Equal("whole number", g.Rows(0).ErrorText)
        Assert.True(Accepts(1, "7"))
        ' The column given the same rule twice accepts an empty value, so no check applies to it;
        ' the Free column has no rule at all.
        Assert.True(Accepts(2, ""))
        Assert.True(Accepts(3, ""))
    End Sub

    <Fact>
    Public Sub MenuAddsDeletesAndDeletesAllRowsRaisingItsEvents()
        TextColumns("A")
        g.Rows.Add("a") : g.Rows.Add("b") : g.Rows.Add("c") : g.Rows.Add("d")
        ' With EditOnEnter, clicking a cell makes it current so that the delete acts on the row
        ' clicked.
        g.EditMode = DataGridViewEditMode.EditOnEnter
        Dim raised As New List(Of String)
        ' The handler reads the current row when the event is raised, so "row b" proves it fires
        ' before that row is removed.
        AddHandler g.RowDelete_Click, Sub() raised.Add("row " & CStr(g.CurrentRow.Cells(0).Value))
        AddHandler g.RowDeleteAll_Click, Sub() raised.Add("all")
        Menu(2)
        ' Four rows plus the new row is 5; the add item makes 6.
        Assert.Equal(6, g.Rows.Count)
        ClickCell(1, 0)
        Menu(0)
        ' The second delete removes the row the user is on now.
        ClickCell(2, 0)
        Menu(0)
        ' After deleting b and then d, the rows are a, c, the added empty row and the new row.
        Assert.Equal({"a", "c", Nothing, Nothing}, Enumerable.Range(0, 4).Select(Function(i) CStr(g.Rows(i).Cells(0).Value)))
        Menu(1)
        ' Delete all leaves only the new row.
        Assert.Equal(1, g.Rows.Count)
        Assert.Equal({"row b", "row d", "all"}, raised)
    End Sub

    Private Function Splash() As DrateTix.Animated
        ' SplashForm is read by reflection as a Shared field of DrateTix.globalModule, so each
        ' call returns whatever splash form that field holds at that moment.
        Return GetType(DrateTix.Animated).Assembly.GetType("DrateTix.globalModule").GetField("SplashForm").GetValue(Nothing)
    End Function

    Private Function Circle() As Microsoft.Tools.LoadingCircle.LoadingCircle
        Return Splash().Controls("LoadingCircle1")
    End Function

    ' Pastes from the menu; the splash runs on its own thread, so this waits for the paste's own
    ' splash to come and go, and says whether it did.
    Private Function Paste() As Boolean
        ' The splash held before the paste; success needs a different one, so an old,
        ' already-hidden splash cannot be mistaken for this paste's.
        Dim before = Splash()
        Menu(6)
        ' Up to 60 rounds of 50 ms, about 3 s; the first 10 rounds, about half a second, never
        ' count, which leaves the new splash time to appear.
        For i = 1 To 60
            Dim s = Splash()
            If i > 10 AndAlso s IsNot before AndAlso Not s.Visible Then Return True
            Threading.Thread.Sleep(50)
            Application.DoEvents()
        Next
        ' A splash still turning would hold its modal loop into the next test.
        Circle().Active = False
        Return False
    End Function

    <Fact>
    Public Sub MenuCopiesARowAndPastesItIntoAnEmptyRowUnderTheSplash()
        TextColumns("A", "B")
        g.Rows.Add("a", "1") : g.Rows.Add()
        g.CurrentCell = g.Rows(0).Cells(0)
        Menu(4)
        ' Copying one row relabels the paste item with the number of rows held.
        Assert.Equal("Paste (1)", g.GridOption.Items(6).Text)
        g.CurrentCell = g.Rows(1).Cells(1)
        Assert.True(Paste())
        Assert.Equal({"a", "1"}, Values(1))
        ' The grid's panel is enabled again once the paste has finished.
        Assert.True(frm.Controls(0).Enabled)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub PasteOverAFilledRowAsksFirst()
        TextColumns("A", "B")
        g.Rows.Add("a", "1") : g.Rows.Add("z", Nothing)
        g.CurrentCell = g.Rows(0).Cells(0)
        Menu(4)
        g.CurrentCell = g.Rows(1).Cells(0)
        ' Row 1 already has data, so the paste asks first; No leaves the row as it was.
        answer = "No"
        Paste()
        Assert.Equal({"z", Nothing}, Values(1))
        answer = "Yes"
        Paste()
        Assert.Equal({"a", "1"}, Values(1))
        ' The question is asked once for each paste over the filled row.
        Assert.Equal({"Overwrite the existing data?", "Overwrite the existing data?"}, messages)
    End Sub

    ' Paste asks on this thread while its splash starts on another, so the splash may come up
    ' after the question; the question must still take its answer (under Mono a form shown with
    ' ShowDialog disables every other form, also another thread's, and the paste waited forever).
    <Fact>
    Public Sub AQuestionAskedBeforeThePasteSplashShowsCanStillBeAnswered()
        ' The shared timer is stopped so only this test's own timer sees the message box and
        ' decides when to answer it.
        tmr.Stop()
        Dim before = Splash(), splashThread As Threading.Thread = Nothing, answerable As Boolean
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                               If box Is Nothing Then Return
                               If splashThread Is Nothing Then
                                   ' Started on the first tick that finds the box, so the splash
                                   ' always begins after the question is already up; the thread is
                                   ' a background thread, so it cannot keep the process alive.
                                   splashThread = New Threading.Thread(Sub() GetType(DrateTix.Animated).Assembly.GetType("DrateTix.globalModule").GetMethod("BackgroundProcessBar").Invoke(Nothing, Nothing)) With {.IsBackground = True}
                                   splashThread.Start()
                               ElseIf Splash() IsNot before AndAlso Circle().Active Then
                                   ' The splash turns once its Load has run; its loop starts right after.
                                   t.Stop()
                                   ' Waits for the splash's modal loop to start, then records
                                   ' whether Yes can still take the focus while that loop runs.
                                   Threading.Thread.Sleep(200)
                                   answerable = Buttons(box).First(Function(b) b.Text = "Yes").CanSelect
                                   ' Setting DialogResult on the box ends its ShowDialog loop with
                                   ' Yes, as a click would.
                                   box.DialogResult = DialogResult.Yes
                               End If
                           End Sub
        t.Start()
        ' The call blocks inside the message box's loop, where t keeps ticking, and returns the
        ' answer given there.
        Assert.Equal(DialogResult.Yes, New DrateTix.clsError().gf_DialogResult("Overwrite"))
        t.Dispose()
        ' Stopping the circle lets the splash end, so its thread can finish within the 5 s join.
        Circle().Active = False
        Assert.True(splashThread.Join(5000))
        Assert.True(answerable)
    End Sub

    <Fact>
    Public Sub MenuCopiesAllRowsAndPastesThemAfterTheLast()
        TextColumns("A", "B")
        g.Rows.Add("a", "1") : g.Rows.Add("b", "2")
        Menu(5)
        ' Copying all rows holds both rows.
        Assert.Equal("Paste (2)", g.GridOption.Items(6).Text)
        Paste()
        ' With a data row current, the two copied rows are pasted after the last data row, ahead
        ' of the new row.
        Assert.Equal({"a", "b", "a", "b", Nothing}, Enumerable.Range(0, 5).Select(Function(i) CStr(g.Rows(i).Cells(0).Value)))
        Assert.Equal({"a", "2"}, {Values(2)(0), Values(3)(1)})
        ' With the new row current, one row is added to paste after, not one per row.
        g.CurrentCell = g.Rows(4).Cells(0)
        Paste()
        ' Starting from 5 rows with the new row current, the paste ends with 8 rows.
        Assert.Equal(8, g.Rows.Count)
    End Sub

    <Fact>
    Public Sub CopyingNothingIsRefusedAndCopyIsOffForBoundGrids()
        TextColumns("A", "B")
        g.Rows.Add("a") : g.Rows.Add()
        g.CurrentCell = g.Rows(1).Cells(0)
        Menu(4)
        ' Copying the empty row 1 is refused, so Paste stays disabled; the message counts rows
        ' from 1, so it names Row 2.
        Assert.False(g.GridOption.Items(6).Enabled)
        g.Rows(0).Cells(0).Value = ""
        ' With row 0 emptied too, copying all finds no data at all.
        Menu(5)
        Assert.Equal({"Row 2 has no data to copy.", "There is no data to copy."}, messages)
        Dim t As New DataTable
        t.Columns.Add("A")
        ' The unbound text columns are removed, so the grid shows only the bound table's column.
        g.Columns.Clear()
        g.DataSource = t
        Menu(4)
        Assert.False(g.GridOption.Items(4).Enabled)
        Assert.False(g.GridOption.Items(5).Enabled)
    End Sub

    <Fact>
    Public Sub PrintMenuShowsAPreviewOfTheParentForm()
        TextColumns("A")
        g.Rows.Add("a")
        ' Cancel in the print dialog prints nothing.
        Menu(3)
        Assert.NotEmpty(seen)
        Assert.DoesNotContain(seen, Function(f) TypeOf f Is PrintPreviewDialog)
        ' The print dialog comes back as the same form, to be answered again.
        seen.Clear()
        onDialog = Function(f)
                       Dim ok = Buttons(f).FirstOrDefault(Function(b) b.Text = "OK")
                       ' The preview and forms without an OK button are left for the timer to
                       ' close; the print dialog is answered with OK.
                       If TypeOf f Is PrintPreviewDialog OrElse ok Is Nothing Then Return False
                       ok.PerformClick()
                       Return True
                   End Function
        Menu(3)
        Assert.Contains(seen, Function(f) TypeOf f Is PrintPreviewDialog)
    End Sub
End Class

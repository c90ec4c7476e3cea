Imports System.Reflection
Imports System.ComponentModel.Design
Imports DrateTix

' The late-bound picker form that Dralanor_DropDown opens: it answers with its own values.
Public Class PickerForm
    Inherits Form
    ''' <summary>
    ''' Only returnValueText, returnValueTag and returnObject are ever filled; the other public
    ''' fields stay Nothing.
    ''' </summary>
    Public returnValueText As String
    Public returnValueTag As String
    Public parentFormSetting, returnObject, returnObject2, returnObject3, parentFormObject As Object
    ''' <summary>
    ''' When Answer is Nothing, the return fields keep whatever an earlier showing left in them.
    ''' </summary>
    Public Answer As String
    Public ShownAt As Point

    ''' <summary>
    ''' Only the change to visible is handled. ShownAt is taken at that moment, so it is where the
    ''' drop-down placed the form.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Not Visible Then Exit Sub
        ShownAt = Location
        If Answer IsNot Nothing Then
            returnValueText = Answer
            returnValueTag = "T-" & Answer
            returnObject = New Object() {Answer}
        End If
        ' Close is posted rather than called, so the form closes on a later turn of the message
        ' loop instead of during its own showing.
        BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub
End Class

' Runs a form as a user meets it: in its own message loop, holding the input focus that a window
' manager would give it (xdotool gives it under Xvfb), so that keys sent with SendKeys reach it.
Public Module UserSession
    ' Shows frm modally and runs one step on each later turn of its loop; the first failure closes it
    ' and is thrown here.
    Public Sub RunSteps(ByVal frm As Form, ByVal ParamArray steps() As Action)
        Dim i As Integer = 0
        Dim failure As Exception = Nothing
        ' 150 ms between steps gives the keys a step sends time to be handled before the next step
        ' checks them.
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               Try
                                   ' Each tick runs one step and moves on. The tick after the last
                                   ' step closes the form, which ends ShowDialog.
                                   If i < steps.Length Then steps(i)() : i += 1 Else frm.Close()
                               Catch ex As Exception
                                   ' Closing on the first failure ends the modal loop, so that
                                   ' failure is the one reported.
                                   failure = ex
                                   frm.Close()
                               End Try
                           End Sub
        ' The timer starts only after the form is shown and GiveFocus has run, so the first step
        ' meets a focused window.
        AddHandler frm.Shown, Sub()
                                  GiveFocus(frm)
                                  t.Start()
                              End Sub
        frm.ShowDialog()
        t.Dispose()
        ' The exception is rethrown on the test's thread after the dialog has closed, with the
        ' same message and the original kept as InnerException.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub
End Module

Public Class DropDownTests

    <Fact>
    Public Sub DropDownOpensPickerUnderTheBoxAndCopiesBack()
        ' The picker made here is handed to the drop-down through subForm, so this very instance
        ' is shown and its fields are read back.
        Using frm As New Form, dd As New Dralanor_DropDown, picker As New PickerForm
            ' A manual start position keeps the Location the drop-down sets, so ShownAt shows
            ' where it put the picker.
            picker.StartPosition = FormStartPosition.Manual
            picker.Size = New Size(200, 100)
            frm.Controls.Add(dd)
            dd.Location = New Point(10, 30)
            frm.Show()
            dd.Tag = "old"
            picker.Answer = "Apple"
            dd.subForm = picker
            ' PickerForm closes itself once shown, so the click returns with Apple, T-Apple and
            ' the one-element array copied into Text, Tag and returnObject.
            CType(dd.Controls("btnDropDown"), Button).PerformClick()
            Assert.Equal("Apple", dd.Text)
            Assert.Equal("T-Apple", dd.Tag)
            Assert.Equal("Apple", dd.returnObject(0))
            Dim txt As Control = dd.Controls("txtDropDown")
            ' The picker's top must lie below the text box's top in screen coordinates.
            Assert.True(picker.ShownAt.Y > txt.PointToScreen(Point.Empty).Y)

            ' An empty answer keeps what the box held.
            picker.Answer = Nothing
            CType(dd.Controls("btnDropDown"), Button).PerformClick()
            Assert.Equal("Apple", dd.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DropDownWithoutButtonFiltersKeysByDataTypeAndLength()
        Using frm As New Form, dd As New Dralanor_DropDown
            frm.Controls.Add(dd)
            ' With the button hidden, the text box is driven by real keystrokes inside RunSteps.
            dd.VisibleDropDownButton = False
            Dim txt As TextBox = dd.Controls("txtDropDown")
            RunSteps(frm,
                Sub()
                    txt.Focus()
                    dd.DataType = Dralanor_DropDown.intDataType.Integer
                    ' As an Integer, 1a-2 keeps only the digits, 12: the letter and the minus are
                    ' refused.
                    SendKeys.Send("1a-2")
                End Sub,
                Sub()
                    Assert.Equal("12", dd.Text)
                    txt.Text = ""
                    dd.DataType = Dralanor_DropDown.intDataType.Decimal
                    dd.DecimalPoint = 2
                    ' With two decimals, .5x.678 gives 0.56. The leading point gains a 0, x and
                    ' the second point are refused, and the third decimal is dropped.
                    SendKeys.Send(".5x.678")
                End Sub,
                Sub()
                    Assert.Equal("0.56", dd.Text)
                    txt.Text = ""
                    dd.DataType = Dralanor_DropDown.intDataType.String
                    ' MaxLength is set from the string 4, so abcdef stops at abcd.
                    dd.MaxLength = "4"
                    SendKeys.Send("abcdef")
                End Sub,
                Sub() Assert.Equal("abcd", dd.Text))
        End Using
    End Sub

    <Fact>
    Public Sub TextBoxSelectsAllOnFocusAndEnterMovesOn()
        Using frm As New Form, tb As New DralaNor_TextBox, nxt As New TextBox With {.Top = 40}
            frm.Controls.Add(nxt)
            frm.Controls.Add(tb)
            tb.TabIndex = 0
            nxt.TabIndex = 1
            tb.Text = "hello"
            RunSteps(frm,
                Sub()
                    ' Focus first moves away and the selection is cleared, so a SelectionLength of
                    ' 5 can only come from tb selecting all of hello as it takes focus.
                    nxt.Focus()
                    tb.Select(0, 0)
                    tb.Focus()
                    Assert.Equal(5, tb.SelectionLength)
                    ' Enter must move focus on to nxt, the next tab stop, and leave the text
                    ' unchanged.
                    SendKeys.Send("{ENTER}")
                End Sub,
                Sub()
                    Assert.True(nxt.Focused)
                    Assert.Equal("hello", tb.Text)
                End Sub)
        End Using
    End Sub

    ' Types into a number box's text box, then leaves it with Enter.
    Private Shared Sub TypeAndLeave(ByVal box As Control, ByVal txt As TextBox, ByVal keys As String, ByVal typed As String, ByVal shown As String)
        ' Each call builds a fresh form with nxt after the box, so Enter has somewhere to go.
        ' Disposing the form disposes the box too.
        Using frm As New Form, nxt As New TextBox With {.Top = 40}
            frm.Controls.Add(box)
            frm.Controls.Add(nxt)
            RunSteps(frm,
                Sub()
                    txt.Focus()
                    SendKeys.Send(keys)
                End Sub,
                Sub()
                    Assert.Equal(typed, txt.Text)
                    SendKeys.Send("{ENTER}")
                End Sub,
                Sub()
                    Assert.True(nxt.Focused)
                    Assert.Equal(shown, txt.Text)
                    ' A value shown in brackets, the negative form, must be red, and any other
                    ' value must not be.
                    Assert.Equal(shown.StartsWith("("), txt.ForeColor = Color.Red)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub NumberBoxesTakeOnlyNumbersAndFormatOnLeaving()
        Dim nb As New DralaNor_NumberBox With {.DataType = DralaNor_NumberBox.intDataType.Decimal, .DecimalPoint = 2}
        ' The input -1a234.567 types as -1234.56, with the letter refused and the third decimal
        ' dropped. On leaving it shows as (1,234.56), with thousands separated and the negative in
        ' brackets.
        TypeAndLeave(nb, nb, "-1a234.567", "-1234.56", "(1,234.56)")
        nb = New DralaNor_NumberBox With {.AllowNegative = DralaNor_NumberBox.intNegative.No}
        ' The minus is refused. With no DataType set, the point is refused too, so -5.3 gives 53.
        TypeAndLeave(nb, nb, "-5.3", "53", "53")

        Dim ext As New DralaNor_NumberBox_ext With {.DataType = DralaNor_NumberBox_ext.intDataType.Decimal, .DecimalPoint = 2}
        ' The _ext box takes its keys in its inner TextBox txtNumber. The same inputs must give
        ' the same results.
        TypeAndLeave(ext, ext.Controls("txtNumber"), "-1a234.567", "-1234.56", "(1,234.56)")
        ext = New DralaNor_NumberBox_ext With {.AllowNegative = DralaNor_NumberBox_ext.intNegative.No}
        TypeAndLeave(ext, ext.Controls("txtNumber"), "-5.3", "53", "53")
    End Sub

    ' A full box still takes Backspace and a key that replaces its selection; a selected minus is
    ' typed over; an entry that is no number yet, such as "-.", is kept.
    <Fact>
    Public Sub NumberBoxesLetAFullOrSelectedEntryBeEdited()
        Dim nb As New DralaNor_NumberBox With {.DataType = DralaNor_NumberBox.intDataType.Decimal, .DecimalPoint = 2}
        Dim ext As New DralaNor_NumberBox_ext With {.DataType = DralaNor_NumberBox_ext.intDataType.Decimal, .DecimalPoint = 2, .MaxLength = 4}
        ' Sets the text and the selection, raises the protected OnKeyPress with the key, and
        ' returns Handled, which is how a box refuses a key.
        Dim refused = Function(box As TextBox, text As String, start As Integer, length As Integer, key As Char) As Boolean
                          box.Text = text
                          box.Select(start, length)
                          Dim args As New KeyPressEventArgs(key)
                          Raise(box, GetType(Control), "OnKeyPress", args)
                          Return args.Handled
                      End Function
        ' The plain box counts 15 digits as full, and the _ext box its MaxLength of 4.
        For Each full In {New With {.Box = CType(nb, TextBox), .Text = "123456789012345"}, New With {.Box = CType(ext.Controls("txtNumber"), TextBox), .Text = "1234"}}
            Assert.True(refused(full.Box, full.Text, full.Text.Length, 0, "5"c))
            ' ChrW(8) is Backspace.
            Assert.False(refused(full.Box, full.Text, full.Text.Length, 0, ChrW(8)))
            Assert.False(refused(full.Box, full.Text, 0, full.Text.Length, "5"c))
            Assert.False(refused(full.Box, "-12", 0, 3, "5"c))
            ' Raising OnKeyPress does not insert the key, so "-." staying as it is shows the
            ' handler left the text alone.
            Assert.False(refused(full.Box, "-.", 2, 0, "5"c))
            Assert.Equal("-.", full.Box.Text)
        Next
    End Sub

    <Fact>
    Public Sub ClsLoadThemeReadsItsFileAndRecoloursAForm()
        ' The program reads the theme file beside itself; here the program is the test host.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DralaNor_theme.xml"), IO.Path.Combine(Application.StartupPath, "DralaNor_theme.xml"), True)
        Dim theme As New clsLoadTheme
        ' LoadTheme reads the file copied above; the theme name Default comes from that file.
        theme.LoadTheme()
        Assert.Equal("Default", theme.Theme.ThemeName)
        Using frm As New Form
            ' The plain Panel between outer and the rest means ControlTheme must reach controls
            ' two levels below the form.
            Dim outer As New ValvoNor.DralaNor_Panel With {.Dock = DockStyle.Fill}
            Dim inner As New Panel With {.Dock = DockStyle.Fill}
            Dim bg As New ValvoNor.DralaNor_Panel With {.Name = "pnlFormBG"}
            Dim tb As New DralaNor_TextBox, nb As New DralaNor_NumberBox, lbl As New Label, tabs As New TabControl
            tabs.TabPages.Add("One")
            inner.Controls.AddRange(New Control() {bg, tb, nb, lbl, tabs})
            outer.Controls.Add(inner)
            frm.Controls.Add(outer)
            frm.Show()
            theme.ControlTheme(frm)
            Assert.False(bg.Visible)
            ' The outer panel and the tab page share #EEF2F8, and both kinds of text box share
            ' #DCE6F4.
            Assert.Equal(ColorTranslator.FromHtml("#EEF2F8"), outer.BackColor)
            Assert.Equal(ValvoNor.LinearGradientMode.Vertical, outer.GradientMode)
            Assert.Equal(ColorTranslator.FromHtml("#DCE6F4"), tb.BackColor)
            Assert.Equal(ColorTranslator.FromHtml("#DCE6F4"), nb.BackColor)
            Assert.Equal(ColorTranslator.FromHtml("#1F3A60"), lbl.ForeColor)
            Assert.Equal(ColorTranslator.FromHtml("#EEF2F8"), tabs.TabPages(0).BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub ClsExtendTrimsTrailingDecimalZeros()
        ' Trailing decimal zeros are dropped: 12.500 becomes 12.5, and 12.000 becomes 12 without
        ' the point. Text that is no number gives 0.
        Assert.Equal("12.5", clsExtend.gf_NumBoxFormatNumber(CObj("12.500")))
        Assert.Equal("12", clsExtend.gf_NumBoxFormatNumber(CObj("12.000")))
        Assert.Equal("0", clsExtend.gf_NumBoxFormatNumber(CObj("x.1")))

        Dim tb As New TextBox With {.Text = "1234.5600"}
        ' With 4 decimals and True, 1234.5600 becomes 1,234.56: zeros trimmed and the thousands
        ' separator added.
        clsExtend.gf_NumBoxFormatNumber(tb, 4, True)
        Assert.Equal("1,234.56", tb.Text)
        Dim dp As Integer = 4
        tb.Text = "7.10"
        ' dp changes, so it is passed ByRef. It comes back as 1, the decimals that 7.10 keeps once
        ' trimmed, while the text stays 7.10.
        clsExtend.gf_NumBoxFormatNumber(tb, dp, False)
        Assert.Equal(1, dp)
        Assert.Equal("7.10", tb.Text)
    End Sub

    <Fact>
    Public Sub DropDownPanelOpensAndFoldsFromItsButton()
        Using frm As New Form, ddp As New Dralanor_DropDownPanel
            ddp.HeaderWidth = 120
            ddp.PanelSize = New Size(200, 80)
            frm.Controls.Add(ddp)
            frm.Show()
            ' Closed, the panel is the header alone: HeaderWidth 120 by a height of 21.
            Assert.Equal(New Size(120, 21), ddp.Size)
            ' x 110 lies near the right end of the 120-wide header, where the button is; x 20 lies
            ' on the header text.
            Dim click As New MouseEventArgs(MouseButtons.Left, 1, 110, 10, 0)
            Raise(ddp, GetType(Control), "OnMouseClick", click)
            Assert.True(ddp.IsOpen)
            ' Open, the panel is PanelSize's width, 200, and 80 + 21 = 101 high.
            Assert.Equal(New Size(200, 101), ddp.Size)
            ' A click on the header text does nothing.
            Raise(ddp, GetType(Control), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 20, 10, 0))
            Assert.True(ddp.IsOpen)
            Raise(ddp, GetType(Control), "OnMouseClick", click)
            Assert.Equal(New Size(120, 21), ddp.Size)
        End Using
    End Sub

    <Fact>
    Public Sub DesignerSmartTagSetsThePanelsPropertiesByName()
        ' A DesignSurface with a Form root gives the panel its designer as it would have at design
        ' time.
        Using surface As New DesignSurface(GetType(Form))
            Dim host As IDesignerHost = surface.GetService(GetType(IDesignerHost))
            Dim ddp As Dralanor_DropDownPanel = host.CreateComponent(GetType(Dralanor_DropDownPanel))
            Dim designer As ComponentDesigner = host.GetDesigner(ddp)
            Dim list As DDPActionList = designer.ActionLists(0)
            ' Each smart-tag property except HeaderWidth is read and written back with its own
            ' value through reflection, so its getter and setter run without changing anything.
            For Each item As Object In list.GetSortedActionItems()
                Dim pi As DesignerActionPropertyItem = TryCast(item, DesignerActionPropertyItem)
                ' HeaderWidth also refreshes the smart-tag panel, which Mono's designer service lacks.
                If pi IsNot Nothing AndAlso pi.MemberName <> "HeaderWidth" Then
                    Dim p As PropertyInfo = GetType(DDPActionList).GetProperty(pi.MemberName)
                    p.SetValue(list, p.GetValue(list))
                End If
            Next
            ' Setting ButtonShape through the action list must reach the panel itself.
            list.ButtonShape = Dralanor_DropDownPanel.eButtonShape.Square
            Assert.Equal(Dralanor_DropDownPanel.eButtonShape.Square, ddp.ButtonShape)

            ' Sizing to the children leaves out one that the form's code marks with the ignore text.
            ddp.IsOpen = True
            ddp.Controls.Add(New Button With {.Bounds = New Rectangle(10, 30, 50, 20)})
            ' The tag is a new string object equal to IgnoreMe, so only a comparison by value can
            ' recognise it.
            ddp.Controls.Add(New Label With {.Bounds = New Rectangle(300, 300, 10, 10), .Tag = New String("IgnoreMe".ToCharArray())})
            ' The smart-tag panel is refreshed last, through a service Mono's designer lacks.
            Record.Exception(Sub() list.SizeToChildControls())
            ' The height is the button's bottom, 30 + 20 = 50, plus AutoControlMargin. Counting
            ' the label, whose bottom is at 310, would have made it larger.
            Assert.Equal(50 + ddp.AutoControlMargin, ddp.Height)
        End Using
    End Sub
End Class

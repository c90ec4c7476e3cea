' Mono's WinForms driver does not stand forms on several threads at once: test classes run one
' after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ValvoNorTests

    ''' <summary>
    ''' Raises KeyPress directly and returns True when the box let the character through, that is,
    ''' did not mark it Handled.
    ''' </summary>
    Private Shared Function Typed(tb As ValvoNor.Dralanor_TextBox, ch As Char) As Boolean
        Dim e As New KeyPressEventArgs(ch)
        Raise(tb, GetType(Control), "OnKeyPress", e)
        Return Not e.Handled
    End Function

    Private Shared Function Snap(ctl As Control) As Bitmap
        Dim bmp As New Bitmap(ctl.Width, ctl.Height)
        ' Draws the control through its own painting into a bitmap of its size.
        ctl.DrawToBitmap(bmp, New Rectangle(0, 0, ctl.Width, ctl.Height))
        Return bmp
    End Function

    ' The program reads the theme file beside itself; here the program is the test host, so the
    ' file shipped into the test's output is put beside the host first.
    Private Shared Function LoadShippedTheme() As ValvoNor.clsLoadTheme
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DralaNor_theme.xml"), IO.Path.Combine(Application.StartupPath, "DralaNor_theme.xml"), True)
        Dim theme As New ValvoNor.clsLoadTheme
        theme.LoadTheme()
        Return theme
    End Function

    ''' <summary>
    ''' Each channel may differ by up to 11, allowing for blended and gradient pixels: RoyalBlue
    ''' (65, 105, 225) matches (60, 110, 230) but not (50, 105, 225); CInt makes each difference an
    ''' Integer so it can go negative before Abs.
    ''' </summary>
    Private Shared Function Near(a As Color, b As Color) As Boolean
        Return Math.Abs(CInt(a.R) - b.R) < 12 AndAlso Math.Abs(CInt(a.G) - b.G) < 12 AndAlso Math.Abs(CInt(a.B) - b.B) < 12
    End Function

    <Fact>
    Public Sub TextboxThmShowsLabelAndBoxOnThePanelAndPassesItsText()
        ' The themed box nests a panel holding a description label and an Ext text box; LabelText
        ' and Text are expected to pass through to them, with the box placed right of the label.
        Using frm As New Form, tb As New ValvoNor.DralaNor_TextboxThm
            frm.Controls.Add(tb)
            tb.LabelText = "Name"
            frm.Show()
            tb.Text = "Alice"
            Dim pnl As Control = tb.Controls("ThmDralaNor_Panel")
            Dim lbl As Control = pnl.Controls("ThmlblDesc")
            Dim ext As ValvoNor.DralaNor_TextBoxExt = pnl.Controls("ThmDralaNor_TextboxExt")
            Assert.Equal("Name", lbl.Text)
            Assert.True(lbl.Visible AndAlso ext.Visible)
            Assert.True(ext.Left > lbl.Right)
            Assert.Equal("Alice", ext.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NumberBoxThmPassesItsNumberAndKeepsItWhenDisabled()
        Using frm As New Form, nb As New ValvoNor.DralaNor_NumberBoxThm
            frm.Controls.Add(nb)
            nb.LabelText = "Amount"
            frm.Show()
            Dim pnl As Control = nb.Controls("ThmDralaNor_Panel")
            ' The number box sits three levels deep: theme panel, number Ext control, then its
            ' rounded panel.
            Dim box As ValvoNor.Dralanor_TextBox = pnl.Controls("ThmDralaNor_NumberBoxExt").Controls("ExtDralaNor_Panel").Controls("ExtDralaNor_NumberBox")
            Assert.True(box.Left + box.Parent.Parent.Left > pnl.Controls("ThmlblDesc").Right)
            nb.Text = "12.50"
            Assert.Equal("12.50", box.Text)
            ' Setting Text on the themed control reaches the inner box, and DataType reports
            ' decimal.
            Assert.Equal("decimal", nb.DataType)
            ' Disabling reaches the inner box without clearing the number.
            nb.Enabled = False
            Assert.False(box.Enabled)
            Assert.Equal("12.50", nb.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NumberBoxThmWithoutGradientFillsTheFrameWithA3DBox()
        Using nb As New ValvoNor.DralaNor_NumberBoxThm
            Dim ext As ValvoNor.DralaNor_NumberBoxExt = nb.Controls("ThmDralaNor_Panel").Controls("ThmDralaNor_NumberBoxExt")
            Dim box As TextBox = ext.Controls("ExtDralaNor_Panel").Controls("ExtDralaNor_NumberBox")
            ' No form is needed, since only properties are read; with a gradient the frame keeps a
            ' single border and the borderless box floats inside it, while with None the box fills
            ' the frame and draws its own 3D border.
            nb.GradientMode = ValvoNor.LinearGradientMode.Vertical
            Assert.Equal(BorderStyle.FixedSingle, ext.Borderstyle)
            Assert.Equal(DockStyle.None, box.Dock)
            Assert.Equal(BorderStyle.None, box.BorderStyle)
            nb.GradientMode = ValvoNor.LinearGradientMode.None
            Assert.Equal(DockStyle.Fill, box.Dock)
            Assert.Equal(BorderStyle.Fixed3D, box.BorderStyle)
        End Using
    End Sub

    <Fact>
    Public Sub ComboBoxThmPassesItsSelectionAndSelectedIndexChanged()
        Using frm As New Form, cb As New ValvoNor.DralaNor_ComboBoxThm
            frm.Controls.Add(cb)
            frm.Show()
            cb.Items.Add("Red")
            cb.Items.Add("Green")
            Dim changed As Integer = 0
            AddHandler cb.SelectedIndexChanged, Sub(s, e) changed += 1
            ' The inner combo box sits under two panels; setting its index should raise the outer
            ' control's SelectedIndexChanged exactly once.
            Dim inner As ComboBox = cb.Controls("ThmDralaNor_Panel").Controls("ThmDralaNor_ComboBox").Controls("ExtDralaNor_Panel").Controls("ExtDralanor_ComboBox")
            inner.SelectedIndex = 1
            Assert.Equal(1, changed)
            Assert.Equal("Green", inner.Text)
            Assert.True(cb.Controls("ThmDralaNor_Panel").Controls("ThmlblDesc").Visible)

            ' The box turns off and on again.
            cb.Enabled = False
            ' Disabled means the inner box off and the outer control out of the tab order;
            ' enabling restores both.
            Assert.False(inner.Enabled OrElse cb.TabStop)
            cb.Enabled = True
            Assert.True(inner.Enabled AndAlso cb.TabStop)
        End Using
    End Sub

    <Fact>
    Public Sub ComboBoxListKeepsItsWidthForAColumnOfNoSetLength()
        Using frm As New Form, combo As New ValvoNor.DralaNor_ComboBox
            ' A DataColumn added by name is a string column whose MaxLength keeps its default of
            ' -1, no set length; Tag names that column.
            Dim t As New DataTable
            t.Columns.Add("Name")
            t.Rows.Add("Anna")
            frm.Controls.Add(combo)
            combo.DataSource = t
            combo.DisplayMember = "Name"
            combo.Tag = "Name"
            frm.Show()
            Dim width As Integer = combo.DropDownWidth
            ' Raising OnDropDown runs the control's own drop-down handling, and the list width
            ' must come out as it went in.
            Raise(combo, GetType(ComboBox), "OnDropDown", EventArgs.Empty)
            Assert.Equal(width, combo.DropDownWidth)
        End Using
    End Sub

    <Fact>
    Public Sub CheckBoxThmPassesCheckedAndCheckedChanged()
        Using frm As New Form, ch As New ValvoNor.DralaNor_CheckBoxThm
            frm.Controls.Add(ch)
            ch.LabelText = "Agree"
            ' The control's own Align value is expected to map onto the inner CheckBox's
            ' ContentAlignment.
            ch.CheckAlign = ValvoNor.DralaNor_CheckBoxThm.Align.MiddleLeft
            frm.Show()
            Dim changed As Integer = 0
            AddHandler ch.CheckedChanged, Sub(s, e) changed += 1
            Dim inner As CheckBox = ch.Controls("ThmDralaNor_Panel").Controls("ThmDralaNor_Checkbox")
            ' Checking the inner box is reported by the outer Checked and a single CheckedChanged.
            inner.Checked = True
            Assert.True(ch.Checked)
            Assert.Equal(1, changed)
            Assert.Equal("Agree", inner.Text)
            Assert.Equal(ContentAlignment.MiddleLeft, inner.CheckAlign)
        End Using
    End Sub

    <Fact>
    Public Sub ExtControlsShowTheirInputInsideTheRoundedFrame()
        Using frm As New Form
            ' The three Ext controls share one layout: a rounded, single-bordered panel named
            ' ExtDralaNor_Panel whose first control is the input.
            Dim exts As Control() = {New ValvoNor.DralaNor_TextBoxExt, New ValvoNor.DralaNor_NumberBoxExt, New ValvoNor.DralaNor_ComboBoxExt}
            frm.Controls.AddRange(exts)
            frm.Show()
            For Each ext As Control In exts
                Dim pnl As ValvoNor.DralaNor_Panel = ext.Controls("ExtDralaNor_Panel")
                Dim input As Control = pnl.Controls(0)
                Assert.True(pnl.Curvature > 0 AndAlso pnl.BorderStyle = BorderStyle.FixedSingle)
                ' The input must lie wholly inside the frame horizontally and have its centre
                ' within the panel's client area.
                Assert.True(input.Left > 0 AndAlso input.Right < pnl.Width, ext.Name)
                Assert.True(pnl.ClientRectangle.Contains(input.Left + input.Width \ 2, input.Top + input.Height \ 2), ext.Name)
                Using bmp As Bitmap = Snap(pnl)
                    ' The border runs along the top edge but the corner is cut off.
                    Assert.True(Near(bmp.GetPixel(pnl.Width \ 2, 0), Color.RoyalBlue), ext.Name)
                    Assert.False(Near(bmp.GetPixel(0, 0), Color.RoyalBlue), ext.Name)
                End Using
            Next
            ' A multiline box scrolls, and the combo box turns off and on again.
            Dim tbe As ValvoNor.DralaNor_TextBoxExt = exts(0)
            ' Multiline on the Ext control passes to the inner text box, which then gets both
            ' scroll bars.
            tbe.Multiline = True
            Assert.True(tbe.Multiline)
            Assert.Equal(ScrollBars.Both, CType(tbe.Controls("ExtDralaNor_Panel").Controls(0), TextBox).ScrollBars)
            Dim cbe As ValvoNor.DralaNor_ComboBoxExt = exts(2)
            ' After a disable and an enable, the control, its tab stop and its panel must all be
            ' on again.
            cbe.Enabled = False
            cbe.Enabled = True
            Assert.True(cbe.Enabled AndAlso cbe.TabStop AndAlso cbe.Controls("ExtDralaNor_Panel").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PanelPaintsGradientCornersAndBorderAsSet()
        ' A black form behind a red-to-blue panel, so any corner cut out of the panel shows black.
        Using frm As New Form With {.BackColor = Color.Black}, pnl As New ValvoNor.DralaNor_Panel With {.Size = New Size(100, 60), .BackColor = Color.Red, .BackColor2 = Color.Blue}
            frm.Controls.Add(pnl)
            frm.Show()
            Using bmp As Bitmap = Snap(pnl)
                ' With no gradient and no curvature the panel is solid red throughout, corners
                ' included.
                Assert.True(Near(bmp.GetPixel(50, 2), Color.Red) AndAlso Near(bmp.GetPixel(50, 57), Color.Red))
                Assert.True(Near(bmp.GetPixel(0, 0), Color.Red))
            End Using
            ' A vertical gradient runs from red at the top to blue at the bottom; a 30-pixel curve
            ' on the top-left corner alone lets the form's black show at (1, 1), while the
            ' top-right point (98, 1) stays red.
            pnl.GradientMode = ValvoNor.LinearGradientMode.Vertical
            pnl.Curvature = 30
            pnl.CornerCurveMode = ValvoNor.CornerCurveMode.TopLeft
            Using bmp As Bitmap = Snap(pnl)
                Assert.True(Near(bmp.GetPixel(50, 1), Color.Red) AndAlso Near(bmp.GetPixel(50, 58), Color.Blue))
                Assert.True(Near(bmp.GetPixel(1, 1), Color.Black))
                Assert.True(Near(bmp.GetPixel(98, 1), Color.Red))
                ' No border is drawn yet, so the left edge at y 30 is not lime.
                Assert.False(Near(bmp.GetPixel(0, 30), Color.Lime))
            End Using
            pnl.BorderColor = Color.Lime
            pnl.BorderStyle = BorderStyle.FixedSingle
            Using bmp As Bitmap = Snap(pnl)
                ' Once FixedSingle is set, the border is drawn in BorderColor at that same point.
                Assert.True(Near(bmp.GetPixel(0, 30), Color.Lime))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TextBoxFiltersKeysByDataType()
        ' Decimal with two places: letters are refused and digits accepted.
        Using tb As New ValvoNor.Dralanor_TextBox With {.DataType = "Decimal", .DecimalPoint = 2}
            Assert.False(Typed(tb, "a"c))
            Assert.True(Typed(tb, "5"c))
            ' A point typed into an empty box is handled by the control itself, which writes 0. in
            ' its place.
            tb.Text = ""
            Assert.False(Typed(tb, "."c))
            Assert.Equal("0.", tb.Text)
            tb.Text = "12.34"
            ' With the caret at the end of 12.34 both decimals are used, so a third digit and a
            ' second point are refused; at position 1, in the whole part, a digit passes, and so
            ' does Backspace.
            tb.SelectionStart = 5
            Assert.False(Typed(tb, "5"c))
            Assert.False(Typed(tb, "."c))
            tb.SelectionStart = 1
            Assert.True(Typed(tb, "5"c))
            Assert.True(Typed(tb, Chr(Keys.Back)))
            ' Integer refuses a minus sign but takes digits; with no DataType, x passes
            ' unfiltered.
            tb.DataType = "integer"
            Assert.False(Typed(tb, "-"c))
            Assert.True(Typed(tb, "7"c))
            tb.DataType = Nothing
            Assert.True(Typed(tb, "x"c))
        End Using
    End Sub

    <Fact>
    Public Sub TextBoxColoursItselfOnFocus()
        Using frm As New Form, tb As New ValvoNor.Dralanor_TextBox, other As New TextBox With {.Top = 40}
            frm.Controls.Add(tb)
            frm.Controls.Add(other)
            frm.Show()
            ' Focus events are raised directly, so no real input focus is needed; the box turns
            ' LightYellow on focus and back to White on losing it.
            Raise(tb, GetType(Control), "OnGotFocus", EventArgs.Empty)
            Assert.Equal(Color.LightYellow, tb.BackColor)
            Raise(tb, GetType(Control), "OnLostFocus", EventArgs.Empty)
            Assert.Equal(Color.White, tb.BackColor)
        End Using
    End Sub

    ' Types keys into the first control while the form runs its own message loop, as a user
    ' would, and says whether the focus then stands on the second. Xvfb has no window manager, so
    ' xdotool gives the form the input focus that a desktop would give it.
    Private Shared Function FocusMovesOn(first As Control, keys As String) As Boolean
        ' Both are written by the timer handler and read after Application.Run returns.
        Dim moved As Boolean
        Dim ticks As Integer
        Using frm As New Form, nxt As New TextBox With {.Top = 60}, tm As New Timer With {.Interval = 100}
            frm.Controls.Add(first)
            frm.Controls.Add(nxt)
            ' Shown fires once the form is visible inside Application.Run, so focus and keys are
            ' set up within the running message loop that SendKeys feeds.
            AddHandler frm.Shown, Sub()
                                      GiveFocus(frm)
                                      first.Focus()
                                      SendKeys.Send(keys)
                                      tm.Start()
                                  End Sub
            ' Polls every 100 ms and stops once the focus has left first for nxt, or after 20
            ' ticks, about two seconds; closing the form ends Application.Run.
            AddHandler tm.Tick, Sub()
                                    ticks += 1
                                    moved = nxt.Focused AndAlso Not first.Focused
                                    If moved OrElse ticks = 20 Then tm.Stop() : frm.Close()
                                End Sub
            Application.Run(frm)
        End Using
        Return moved
    End Function

    <Fact>
    Public Sub ComboBoxCheckBoxAndDatePickerMoveOnWithEnter()
        ' For the combo box and the checkbox a single Enter should move the focus to the next text
        ' box.
        Assert.True(FocusMovesOn(New ValvoNor.DralaNor_ComboBox, "{ENTER}"))
        Assert.True(FocusMovesOn(New ValvoNor.DralaNor_CheckBox, "{ENTER}"))
        ' The date picker steps through its date parts and moves on at the third Enter.
        Assert.False(FocusMovesOn(New ValvoNor.DralaNor_DatePicker, "{ENTER}{ENTER}"))
        Assert.True(FocusMovesOn(New ValvoNor.DralaNor_DatePicker, "{ENTER}{ENTER}{ENTER}"))
    End Sub

    <Fact>
    Public Sub DataGridViewFormatsDecimalColumnsWhenBound()
        Using frm As New Form, dg As New ValvoNor.DralaNor_DataGridView
            frm.Controls.Add(dg)
            Dim dt As New DataTable
            dt.Columns.Add("Item", GetType(String))
            dt.Columns.Add("Price", GetType(Decimal))
            dt.Rows.Add("Pen", 1234567D)
            dg.DataSource = dt
            frm.Show()
            ' A Decimal column gets a thousands-grouped pattern with no decimals and right
            ' alignment, while the String column keeps an empty format; 1234567 then shows as
            ' 1,234,567, and the final 0 in the pattern makes zero show as 0.
            Assert.Equal("###,###,###,###,###,##0", dg.Columns("Price").DefaultCellStyle.Format)
            Assert.Equal(DataGridViewContentAlignment.MiddleRight, dg.Columns("Price").DefaultCellStyle.Alignment)
            Assert.Equal("", dg.Columns("Item").DefaultCellStyle.Format)
            Assert.Equal("1,234,567", dg.Rows(0).Cells("Price").FormattedValue)
        End Using
    End Sub

    <Fact>
    Public Sub ToolStripClassesTakeTheThemePanelColour()
        ' The shipped theme is loaded before any control is made; its panel colour #EEF2F8 is then
        ' expected on the strip, its button, the container and the container's top panel.
        Dim theme As ValvoNor.clsLoadTheme = LoadShippedTheme()
        Dim panelColour As Color = ColorTranslator.FromHtml("#EEF2F8")
        Using frm As New Form, ts As New ValvoNor.DralaNor_ToolStrip, tsc As New ValvoNor.DralaNor_ToolStripContainer With {.Top = 50}
            Dim btn As New ValvoNor.DralaNor_ToolStripButton With {.Text = "Go"}
            ts.Items.Add(btn)
            frm.Controls.Add(ts)
            frm.Controls.Add(tsc)
            frm.Show()
            ' Refresh paints the strip before its colours are read.
            ts.Refresh()
            Assert.Equal(panelColour.ToArgb, ts.BackColor.ToArgb)
            Assert.Equal(panelColour.ToArgb, btn.BackColor.ToArgb)
            Assert.Equal(panelColour.ToArgb, tsc.BackColor.ToArgb)
            Assert.Equal(panelColour.ToArgb, tsc.TopToolStripPanel.BackColor.ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub ClsLoadThemeAppliesItsThemeFileToAForm()
        ' The shipped file names the theme Default and sets a vertical gradient.
        Dim theme As ValvoNor.clsLoadTheme = LoadShippedTheme()
        Assert.Equal("Default", theme.Theme.ThemeName)
        Assert.Equal(ValvoNor.LinearGradientMode.Vertical, theme.Theme.Gradient)
        Using frm As New Form
            ' The nesting puts the themed controls two containers below the form, so ControlTheme
            ' has to reach nested controls; the panel named pnlFormBG is expected to end up
            ' hidden.
            Dim outer As New ValvoNor.DralaNor_Panel With {.Dock = DockStyle.Fill}
            Dim inner As New Panel With {.Dock = DockStyle.Fill}
            Dim bg As New ValvoNor.DralaNor_Panel With {.Name = "pnlFormBG"}
            Dim tb As New ValvoNor.DralaNor_TextboxThm
            Dim lbl As New Label With {.Text = "Caption"}
            Dim tabs As New ValvoNor.DralaNor_TabControl
            tabs.TabPages.Add("One")
            inner.Controls.AddRange(New Control() {bg, tb, lbl, tabs})
            outer.Controls.Add(inner)
            frm.Controls.Add(outer)
            frm.Show()
            theme.ControlTheme(frm)
            Assert.False(bg.Visible)
            ' Each kind of control takes its own theme colour: the outer panel the panel colour
            ' and gradient, the themed text box its second back colour and label colour, the plain
            ' label its fore colour, and the tab page the panel colour.
            Assert.Equal(ColorTranslator.FromHtml("#EEF2F8"), outer.BackColor)
            Assert.Equal(ValvoNor.LinearGradientMode.Vertical, outer.GradientMode)
            Assert.Equal(ColorTranslator.FromHtml("#FFFFFF"), tb.BackColor2)
            Assert.Equal(ColorTranslator.FromHtml("#1F3A60"), tb.LabelColor)
            Assert.Equal(ColorTranslator.FromHtml("#1F3A60"), lbl.ForeColor)
            Assert.Equal(ColorTranslator.FromHtml("#EEF2F8"), tabs.TabPages(0).BackColor)
        End Using
    End Sub
End Class

Imports VbPowerPack

''' <summary>
''' Each test puts a DrateTix control on a form, shows it, finds its parts by control name and
''' drives them through protected handlers or real messages, then checks the state that results.
''' </summary>
Public Class ControlsTests

    ''' <summary>
    ''' OnClick is protected on Control, so it cannot be called from here; Raise is handed the
    ''' declaring type, the method name and empty event data. On an ImageButton, the OnClick
    ''' override then raises the button's one-argument Click event.
    ''' </summary>
    Private Shared Sub Click(ByVal c As Control)
        Raise(c, GetType(Control), "OnClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub ToolbarShowsHidesDisablesAndRaisesItsButtons()
        ' Both the form and the toolbar are disposed when the block ends, even if an assert fails
        ' part way.
        Using frm As New Form, tb As New DrateTix.DralaNor_Toolbar
            frm.Controls.Add(tb)
            frm.Show()
            Dim pn As Control = tb.Controls("pnToolbar")
            ' Only ImageButton children of pnToolbar are counted. Each of the 12 must carry an
            ' image, a non-empty label and a width above zero.
            Dim buttons = pn.Controls.OfType(Of ImageButton)().ToList()
            Assert.Equal(12, buttons.Count)
            Assert.All(buttons, Sub(b)
                                    Assert.NotNull(b.NormalImage)
                                    Assert.NotEqual("", b.Text)
                                    Assert.True(b.Width > 0)
                                End Sub)

            ' A hidden button is seen as a width of zero, while a disabled one keeps its width and
            ' only clears Enabled. Showing delete again must restore its full width of 56.
            tb.ShowDeleteButton = False
            tb.EnabledPrintButton = False
            Assert.Equal(0, pn.Controls("btnDelete").Width)
            Assert.False(pn.Controls("btnPrint").Enabled)
            tb.ShowDeleteButton = True
            Assert.Equal(56, pn.Controls("btnDelete").Width)

            ' Two neighbours hidden together: both go, and the next button takes the first one's place.
            Dim deleteLeft As Integer = pn.Controls("btnDelete").Left
            ' An ImageButton whose owner sets its width to zero takes itself off screen through
            ' SetVisibleCore, which is why Visible rather than Width is checked for the pair.
            tb.ShowDeleteButton = False
            tb.ShowUpButton = False
            ' DoEvents lets pending layout and messages run before positions and visibility are
            ' read.
            Application.DoEvents()
            Assert.False(pn.Controls("btnDelete").Visible OrElse pn.Controls("btnUp").Visible)
            Assert.Equal(deleteLeft, pn.Controls("btnDown").Left)
            tb.ShowUpButton = True
            Application.DoEvents()
            Assert.True(pn.Controls("btnUp").Visible)
            ' Delete is still hidden, so btnUp now sits at deleteLeft and btnDown follows 36
            ' pixels further on, the room btnUp takes in the row.
            Assert.Equal(deleteLeft + 36, pn.Controls("btnDown").Left)

            Dim processed As Integer = 0
            ' The handler counts raised events, so a click forwarded twice would show as 2 rather
            ' than 1.
            AddHandler tb.ToolBarbtnProcess_Click, Sub() processed += 1
            Click(pn.Controls("btnProcess"))
            Assert.Equal(1, processed)
        End Using
    End Sub

    <Fact>
    Public Sub WizardHeaderShowsTitleAndDescriptionOnTheBlendedBanner()
        ' Title and Description are set before the header is added or shown, so its labels must
        ' take them up whenever the header builds itself.
        Using frm As New Form, hd As New DrateTix.UI.Wizard.Header
            hd.Title = "Register"
            hd.Description = "Enter your name."
            frm.Controls.Add(hd)
            frm.Show()
            ' Assigning the found control to a BlendPanel variable is an implicit narrowing and
            ' fails at run time if pnlTop is some other control.
            Dim banner As BlendPanel = hd.Controls("pnlTop")
            Assert.Equal("Register", banner.Controls("lblTitle").Text)
            Assert.Equal("Enter your name.", banner.Controls("lblDescription").Text)
            ' A BlendPanel fills its client area with a linear blend of two colours, so the pixels
            ' 2 rows from the top and 3 from the bottom, at the same x, differ. A plain fill would
            ' make them equal. The banner must have a non-zero size, or the Bitmap could not be
            ' made.
            Using bmp As New Bitmap(banner.Width, banner.Height)
                banner.DrawToBitmap(bmp, New Rectangle(Point.Empty, banner.Size))
                Assert.NotEqual(bmp.GetPixel(5, 2), bmp.GetPixel(5, banner.Height - 3))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Like Click, it hands the protected OnKeyDown to Raise, here with a KeyEventArgs built from
    ''' the key alone, so no modifier is set.
    ''' </summary>
    Private Shared Sub KeyDown(ByVal c As Control, ByVal key As Keys)
        Raise(c, GetType(Control), "OnKeyDown", New KeyEventArgs(key))
    End Sub

    ''' <summary>
    ''' Four rows in ID order. Two names start with C, so a second letter decides between Carl and
    ''' Chris. ID and Qty are number columns and Name is text.
    ''' </summary>
    Private Shared Function People() As DataTable
        Dim t As New DataTable
        t.Columns.Add("ID", GetType(Integer))
        t.Columns.Add("Name", GetType(String))
        t.Columns.Add("Qty", GetType(Decimal))
        t.Rows.Add(1, "Anna", 12.5D)
        t.Rows.Add(2, "Carl", 3D)
        t.Rows.Add(3, "Chris", 140D)
        t.Rows.Add(4, "Dora", 7.25D)
        Return t
    End Function

    ' People with a column whose name holds a space.
    Private Shared Function Towns() As DataTable
        ' Home Town is added with no type, so it holds strings. York and Cork both contain "ork"
        ' and start with letters that the name search also meets.
        Dim t As DataTable = People()
        t.Columns.Add("Home Town")
        For i = 0 To 3
            t.Rows(i)("Home Town") = {"Hull", "York", "Cork", "Leeds"}(i)
        Next
        Return t
    End Function

    ''' <summary>Runs act while a timer hands each form that opens over it to answer.</summary>
    Private Shared Sub WithDialogs(ByVal answer As Action(Of Form), ByVal act As Action)
        ' A Windows Forms Timer ticks on the UI thread through the message loop, so it fires only
        ' while act is pumping messages, for example inside a modal ShowDialog.
        Dim t As New Timer With {.Interval = 300}
        ' Forms already open before act starts are never handed to answer, so the test's own form
        ' is left alone.
        Dim known = Application.OpenForms.Cast(Of Form)().ToList()
        AddHandler t.Tick, Sub()
                               ' ToArray copies the list first, because answer may close a form
                               ' and so change Application.OpenForms while the loop runs.
                               For Each f In Application.OpenForms.Cast(Of Form)().ToArray()
                                   ' Every tick hands each new form still open to answer again, so
                                   ' answer must cope with meeting the same form several times.
                                   If Not known.Contains(f) Then answer(f)
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            ' The timer is disposed even when act throws, so no later tick can reach the forms of
            ' another test.
            t.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DataGridViewShowsTheTableReadOnlyAndFindsTypedText()
        Using frm As New Form, g As New DrateTix.DralaNor_DataGridView
            frm.Controls.Add(g)
            frm.Show()
            g.DataSource = People()
            Assert.Equal(4, g.Rows.Count)
            Assert.True(g.ReadOnly)
            Assert.Equal(DataGridViewAutoSizeColumnsMode.Fill, g.AutoSizeColumnsMode)
            ' ID and Qty, the two number columns, are right aligned; Name, a text column, is not.
            Assert.Equal(DataGridViewContentAlignment.MiddleRight, g.Columns("ID").DefaultCellStyle.Alignment)
            Assert.Equal(DataGridViewContentAlignment.MiddleRight, g.Columns("Qty").DefaultCellStyle.Alignment)
            Assert.NotEqual(DataGridViewContentAlignment.MiddleRight, g.Columns("Name").DefaultCellStyle.Alignment)

            ' C moves to Carl, the first of the two names that start with C. Adding H moves on to
            ' Chris, the name that fits the typed letters CH.
            KeyDown(g, Keys.C)
            Assert.Equal("Carl", g.CurrentRow.Cells("Name").Value)
            KeyDown(g, Keys.H)
            Assert.Equal("Chris", g.CurrentRow.Cells("Name").Value)

            ' Each visible text column is searched in turn, and the last with a match places the row.
            g.DataSource = Towns()
            ' Escape comes first, so letters typed earlier are not carried into the new search.
            KeyDown(g, Keys.Escape)
            KeyDown(g, Keys.C)
            ' C matches Carl (row 2) in Name and Cork (row 3, Chris) in Home Town. Home Town is
            ' searched later, so row 3 is selected.
            Assert.Equal("Chris", g.CurrentRow.Cells("Name").Value)
        End Using
    End Sub

    <Fact>
    Public Sub DataGridViewPrintMenuShowsThePreviewOfItsForm()
        Using frm As New Form, g As New DrateTix.DralaNor_DataGridView
            frm.Controls.Add(g)
            frm.Show()
            g.DataSource = People()
            ' Records each form answer sees, in order. A print dialog already seen is then closed
            ' rather than confirmed again, and the preview can be looked for afterwards.
            Dim seen As New List(Of Form)
            WithDialogs(Sub(f)
                            ' The print dialog is answered OK once; the preview, and anything still open, is closed.
                            Dim ok = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK")
                            ' DialogForm is matched by its type name. The OK button is looked for
                            ' at any depth through AllControls.
                            If f.GetType().Name = "DialogForm" AndAlso ok IsNot Nothing AndAlso Not seen.Contains(f) Then ok.PerformClick() Else f.Close()
                            seen.Add(f)
                        End Sub,
                        Sub()
                            ' The context menu is shown over the grid and its first item selected,
                            ' then the protected ToolStrip OnClick is raised on the menu. The
                            ' dialogs this opens are met by WithDialogs' timer.
                            g.GridOption.Show(g, 10, 10)
                            g.GridOption.Items(0).Select()
                            Raise(g.GridOption, GetType(ToolStrip), "OnClick", EventArgs.Empty)
                        End Sub)
            ' TypeOf also accepts a form derived from PrintPreviewDialog.
            Assert.Contains(seen, Function(f) TypeOf f Is PrintPreviewDialog)
        End Using
    End Sub

    ''' <summary>
    ''' Walks depth-first, yielding each control before its children at every level. A control with
    ''' no children adds nothing more.
    ''' </summary>
    Private Shared Iterator Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        For Each x As Control In c.Controls
            Yield x
            For Each y In AllControls(x)
                Yield y
            Next
        Next
    End Function

    <Fact>
    Public Sub DataGridViewExtFiltersByTypingAndThroughItsFilterDialog()
        Using frm As New Form, ext As New DrateTix.DralaNor_DataGridView_Ext
            frm.Controls.Add(ext)
            frm.Show()
            ext.dgvData.DataSource = Towns()
            ' A keeps 3 of the 4 rows. Anna, Carl and Dora have an a in some text column, while
            ' Chris and Cork have none, so Chris's row goes.
            KeyDown(ext.dgvData, Keys.A)
            Assert.Equal(3, ext.dgvData.Rows.Count)
            KeyDown(ext.dgvData, Keys.Escape)
            Assert.Equal(4, ext.dgvData.Rows.Count)
            ' Digits filter the number columns, the last one too: Qty >= 12.
            KeyDown(ext.dgvData, Keys.D1)
            ' The digits make 12. Anna (12.5) and Chris (140) stay; Carl (3) and Dora (7.25) go,
            ' and no ID from 1 to 4 reaches 12.
            KeyDown(ext.dgvData, Keys.D2)
            Assert.Equal(2, ext.dgvData.Rows.Count)
            KeyDown(ext.dgvData, Keys.Escape)

            ' field and typed are captured by the answer lambda, so later assignments redirect the
            ' same answer to another filter.
            Dim field As String = "Name", typed As String = "ar"
            Dim message As String = Nothing
            Dim answer = Sub(f As Form)
                             ' A message box is recognised by its type name. Its text is kept and
                             ' it is closed, so message is set only when one appeared.
                             If f.GetType().Name = "MessageBoxForm" Then
                                 message = MessageText(f)
                                 f.Close()
                                 Return
                             End If
                             Dim bg = f.Controls("BlendBg")
                             ' The dialog is closed once it has said something, and any other form at once.
                             If bg Is Nothing OrElse message IsNot Nothing Then f.Close() : Return
                             ' Text already in the field means this dialog was filled on an
                             ' earlier tick and its click is already queued, so nothing more is
                             ' done.
                             If bg.Controls("TableLayoutPanel").Controls(field).Text <> "" Then Return
                             bg.Controls("TableLayoutPanel").Controls(field).Text = typed
                             ' Clicked after this tick, so that a message box it shows meets the next tick.
                             f.BeginInvoke(New MethodInvoker(Sub() Click(bg.Controls("ToolbarOption").Controls("pnToolbar").Controls("btnProcess"))))
                         End Sub
            WithDialogs(answer, Sub() Click(ext.chkFilterBy))
            Assert.True(ext.chkFilterBy.Checked)
            ' "ar" occurs in Carl only (Anna has "an"), so one row is left.
            Assert.Equal(1, ext.dgvData.Rows.Count)
            Assert.Equal("Carl", ext.dgvData.Rows(0).Cells("Name").Value)
            ' The test form must be enabled again once the filter dialog is gone.
            Assert.True(frm.Enabled)

            ' A filter that matches nothing is cleared, and says so in the shared message (set up
            ' here as in a program whose only DrateTix control is this one).
            GetType(DrateTix.clsError.resourcesError).GetField("gResourcesManager", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
            ' Unchecking removes the earlier filter before the next one is set through the dialog.
            Click(ext.chkFilterBy)
            typed = "zz"
            WithDialogs(answer, Sub() Click(ext.chkFilterBy))
            Assert.False(ext.chkFilterBy.Checked)
            Assert.Equal(4, ext.dgvData.Rows.Count)
            Assert.NotNull(message)
            ' The message must not contain the text "[?:".
            Assert.DoesNotContain("[?:", message)
            Assert.True(frm.Enabled)

            ' A column name with a space filters too.
            field = "Home Town" : typed = "ork" : message = Nothing
            WithDialogs(answer, Sub() Click(ext.chkFilterBy))
            Assert.True(ext.chkFilterBy.Checked)
            ' "ork" matches York (Carl) and Cork (Chris) in Home Town, so two rows stay.
            Assert.Equal(2, ext.dgvData.Rows.Count)
            Click(ext.chkFilterBy)
            ' Letters for a number are reported, and nothing is filtered.
            field = "Qty" : typed = "abc" : message = Nothing
            ' Qty is a number column, so the letters abc are refused with a message and the box
            ' stays unchecked.
            WithDialogs(answer, Sub() Click(ext.chkFilterBy))
            Assert.NotNull(message)
            Assert.False(ext.chkFilterBy.Checked)
            Assert.Equal(4, ext.dgvData.Rows.Count)
            Assert.True(frm.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BackgroundProcessBarShowsTheTurningSplashUntilItsCircleStops()
        ' globalModule is looked up by name in the assembly that holds Animated, and its members
        ' are reached through reflection.
        Dim gm As Type = GetType(DrateTix.Animated).Assembly.GetType("DrateTix.globalModule")
        ' BackgroundProcessBar runs on its own thread so this thread stays free to poll.
        ' IsBackground keeps the thread from holding the process open.
        Dim splash As Threading.Thread = New Threading.Thread(Sub() gm.GetMethod("BackgroundProcessBar").Invoke(Nothing, Nothing)) With {.IsBackground = True}
        splash.Start()
        Dim frm As DrateTix.Animated = Nothing, circle As Microsoft.Tools.LoadingCircle.LoadingCircle = Nothing
        ' Under Mono a form is Visible before its Load has run (and set the circle turning).
        For i = 1 To 100
            Threading.Thread.Sleep(50)
            frm = gm.GetField("SplashForm").GetValue(Nothing)
            If frm IsNot Nothing AndAlso frm.Visible Then circle = frm.Controls("LoadingCircle1")
            If circle IsNot Nothing AndAlso circle.Active Then Exit For
        Next
        Assert.True(circle.Active)
        Assert.True(splash.IsAlive)
        ' Stopping the circle must let BackgroundProcessBar return. Join waits up to 5000 ms and
        ' gives False if the thread is still running.
        circle.Active = False
        Assert.True(splash.Join(5000))
    End Sub
End Class

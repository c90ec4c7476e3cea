Imports System.ComponentModel
Public Class DralaNor_DataGridView_Ext
    ''' <summary>
    ''' Backing fields for the three designer properties below. The Load handler reads them once to
    ''' fill the title and add labels.
    ''' </summary>
    Private strFrmName, strLabelText, strTitle As String
    ''' <summary>
    ''' Bit masks over ContentAlignment. Its members are single bit flags, so a value that is And-ed
    ''' with one of these masks gives nonzero exactly when it falls in that row or column.
    ''' HAlignWithin and VAlignWithin test against them.
    ''' </summary>
    Public Shared anyRight As ContentAlignment = ContentAlignment.BottomRight Or _
        ContentAlignment.MiddleRight Or ContentAlignment.TopRight
    Public Shared anyTop As ContentAlignment = ContentAlignment.TopLeft Or _
        ContentAlignment.TopCenter Or ContentAlignment.TopRight
    Public Shared anyBottom As ContentAlignment = ContentAlignment.BottomLeft Or _
        ContentAlignment.BottomCenter Or ContentAlignment.BottomRight
    Public Shared anyCenter As ContentAlignment = ContentAlignment.TopCenter Or _
       ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter
    Public Shared anyMiddle As ContentAlignment = ContentAlignment.MiddleLeft Or _
       ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight

    ''' <summary>
    ''' The designer writes this value into form code only when it differs from the literal text
    ''' String. Load appends it to the add label's existing text.
    ''' </summary>
    <DefaultValue("String"), Category("DralaNor_Custom")> _
   Public Property AddFormDescription() As String
        Get
            Return strLabelText
        End Get
        Set(ByVal value As String)
            strLabelText = value
        End Set
    End Property


    <DefaultValue("String"), Category("DralaNor_Custom")> _
    Public Property AddFormName() As String
        Get
            Return strFrmName
        End Get
        Set(ByVal value As String)
            strFrmName = value
        End Set
    End Property

    <DefaultValue("String"), Category("DralaNor_Custom")> _
    Public Property DGVTitle() As String
        Get
            Return strTitle
        End Get
        Set(ByVal value As String)
            strTitle = value
        End Set
    End Property


    ''' <summary>
    ''' Start colours for the grid. Their properties below change them, and InitializeDataGridView
    ''' applies them once during Load.
    ''' </summary>
    Private DGVAlternatingColour As Color = Color.LightSteelBlue
    Private DGVAlternatingRowColour As Color = Color.White
    Private DGVSelectionRowColor As Color = Color.LightYellow

    ''' <summary>
    ''' The value goes to RowsDefaultCellStyle, so it colours the non-alternating rows. Outside
    ''' design mode, setting it after Load leaves the grid as it is, because only
    ''' InitializeDataGridView copies the colour across.
    ''' </summary>
    <Category("DralaNor_Custom"), _
       DefaultValue(GetType(Color), "LightSteelBlue")> _
       Public Property DGVRowAlternatingColour() As Color
        Get
            Return DGVAlternatingColour
        End Get
        Set(ByVal c As Color)
            Me.DGVAlternatingColour = c
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value goes to AlternatingRowsDefaultCellStyle. Like the other colours, it reaches the
    ''' grid only when InitializeDataGridView runs during Load.
    ''' </summary>
    <Category("DralaNor_Custom"), _
          DefaultValue(GetType(Color), "White")> _
          Public Property DGVRowAlternatingRowColour() As Color
        Get
            Return DGVAlternatingRowColour
        End Get
        Set(ByVal c As Color)
            Me.DGVAlternatingRowColour = c
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Becomes DefaultCellStyle.SelectionBackColor in InitializeDataGridView. At design time the
    ''' setter repaints; at run time a change after Load has no effect on the grid.
    ''' </summary>
    <Category("DralaNor_Custom"), _
             DefaultValue(GetType(Color), "LightYellow")> _
             Public Property DGVRowSelectionColor() As Color
        Get
            Return DGVSelectionRowColor
        End Get
        Set(ByVal c As Color)
            Me.DGVSelectionRowColor = c
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property


    ''' <summary>
    ''' True while a typed quick filter is active. KeyDown uses it to decide whether a new key
    ''' starts a fresh filter text or extends the current one.
    ''' </summary>
    Dim bFilter As Boolean = False

    ''' <summary>
    ''' Restarted on every filtering keystroke. Only one instance lives at a time, because the old
    ''' one is disposed before a new one is made.
    ''' </summary>
    Dim oTimer As System.Threading.Timer
    Public objFilterForm As New DralaNor_DatagridViewFilter

    Public Event labelAdd_Click()

    Private Sub lblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAdd.Click
        RaiseEvent labelAdd_Click()
    End Sub

    Public Event labelCollapse_Click()

    Private Sub lblCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent labelCollapse_Click()
    End Sub

    Public Event DGV_Ext_CellDoubleClick()

    ''' <summary>
    ''' Carries no cell or row index. KeyDown also calls this handler for Enter with both arguments
    ''' Nothing, so Enter and double click raise the same event.
    ''' </summary>
    Private Sub dgvData_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvData.CellDoubleClick

        RaiseEvent DGV_Ext_CellDoubleClick()
    End Sub


    ''' <summary>
    ''' Custom painting applies to cells with RowIndex -1, which are the column headers and the
    ''' top-left corner cell. Row header cells and data cells keep the grid's default painting.
    ''' </summary>
    Private Sub dgvData_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvData.CellPainting

        With dgvData

            'Paint de achtergrond
            If e.RowIndex = -1 Then
                ' The header image is fetched and then disposed for each header cell that is
                ' painted. Index 1 selects the image's first horizontal slice.
                Dim sourceImage As Image = My.Resources.Header
                TekenAchtergrond(e.Graphics, sourceImage, e.CellBounds, 1)
                sourceImage.Dispose()


                'Paint de tekst op de achtergrond
                Dim sf As New StringFormat
                sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                Dim CellSize As Size = Size.Empty
                ' Measures the header text within the cell size, using the same StringFormat that
                ' draws it. The size is then used to centre the text. Ceiling rounds up so the
                ' text box never comes out smaller than the text.
                CellSize = Size.Ceiling(e.Graphics.MeasureString(e.Value, .Font, _
                                                                           New SizeF(e.CellBounds.Width, e.CellBounds.Height), sf))

                ' Centring is done in two passes. The horizontal pass sets X and Width, and the
                ' vertical pass, applied to that result, sets Y and Height.
                Dim alignedNeededRect As Rectangle = HAlignWithin( _
                                                                                        CellSize, e.CellBounds, ContentAlignment.MiddleCenter)


                alignedNeededRect = VAlignWithin(CellSize, _
                                                            alignedNeededRect, ContentAlignment.MiddleCenter)

                sf = New StringFormat
                sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

                ' The header text is drawn in a fixed dark blue, whatever the
                ' ColumnHeadersDefaultCellStyle fore colour is.
                Dim dk As New System.Drawing.SolidBrush(Color.FromArgb(21, 66, 139))
                e.Graphics.DrawString(e.Value, .Font, dk, _
                                                           alignedNeededRect, sf)

                dk.Dispose()


                ' DrawRectangle covers Width+1 by Height+1 pixels. Starting one pixel left and
                ' shrinking the height by one keeps the right and bottom edges inside the cell,
                ' and the left edge overlaps the neighbouring header's right edge, so adjacent
                ' headers share one line.
                Dim rect As New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - 1)

                e.Graphics.DrawRectangle(Pens.LightSlateGray, rect)
                ' Handled stops the grid from painting its own header over the background, text
                ' and outline drawn above.
                e.Handled = True

            End If

        End With

    End Sub
    ''' <summary>
    ''' Draws a slice of an image strip into rectangle r, splitting it into edge pieces and a
    ''' stretched centre. The slice is index times the image width: index 1 starts at x=0 and index
    ''' 2 at x=imgW. The four branches cover every combination of r being taller or not, and wider
    ''' or not, than the slice, so exactly one runs for a non-null image.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        If obj Is Nothing Then
            Exit Sub
        End If
        Dim imgW As Integer = obj.Width
        ' Gives the widths of the image edges that are copied at their own size, while the
        ' remainder is stretched. Here it is empty, so each branch's middle piece covers the whole
        ' slice.
        Dim border As Rectangle = System.Drawing.Rectangle.FromLTRB(0, 0, 0, 0)
        Dim x = (index - 1) * imgW
        Dim y = 0
        Dim img As Rectangle
        Dim a As Rectangle
        Dim xa As Integer = r.Left
        Dim ya As Integer = r.Top
        ' Taller than the image but not wider: the slice is drawn as top, middle and bottom bands,
        ' each stretched to r's full width.
        If r.Height > obj.Height AndAlso r.Width <= imgW Then 'buttonHeight > buttonImageHeight en buttonWidth < buttonImageWidth
            'Horizontaal de achtergrond tekenen
            'Boven
            img = New Rectangle(x, y, imgW, border.Top)
            a = New Rectangle(xa, ya, r.Width, border.Top)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Midden
            img = New Rectangle(x, y + border.Top, imgW, obj.Height - (border.Top - border.Bottom))
            a = New Rectangle(xa, ya + border.Top, r.Width, r.Height - (border.Top - border.Bottom))
            ' With no top or bottom edge, the last pixel row of the source is left out of the
            ' stretched middle band.
            If border.Top + border.Bottom = 0 Then
                img.Height -= 1
            End If
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Onder
            img = New Rectangle(x, y + (obj.Height - border.Bottom), imgW, border.Bottom)
            a = New Rectangle(xa, ya + (r.Height - border.Bottom), r.Width, border.Bottom)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width > imgW Then
            'Verticaal 
            'Links
            img = New Rectangle(x, y, border.Left, obj.Height)
            a = New Rectangle(xa, ya, border.Left, r.Height)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Midden
            img = New Rectangle((x + border.Left), y, (imgW - (border.Left - border.Right)), obj.Height)
            a = New Rectangle((xa + border.Left), ya, (r.Width - (border.Left - border.Right)), r.Height)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Rechts
            img = New Rectangle((x + (imgW - border.Right)), y, border.Right, obj.Height)
            a = New Rectangle((xa + (r.Width - border.Right)), ya, border.Right, r.Height)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
        ElseIf (r.Height <= obj.Height AndAlso r.Width <= imgW) Then
            'Helderheid en de hoeken tekenen alleen
            img = New Rectangle(((index - 1) * imgW), 0, imgW, obj.Height - 1)
            ' Cell no larger than the slice in either direction: the whole slice, minus its last
            ' pixel row, is scaled into r in one call.
            g.DrawImage(obj, New Rectangle(xa, ya, r.Width, r.Height), img, GraphicsUnit.Pixel)
        ElseIf r.Height > obj.Height AndAlso r.Width > imgW Then
            'Horizontaal
            'De hoeken tekenen
            'Linkse hoeken
            'Bovenste hoek
            img = New Rectangle(x, y, border.Left, border.Top)
            a = New Rectangle(xa, ya, border.Left, border.Top)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Onderste hoek
            img = New Rectangle(x, y + (obj.Height - border.Bottom), border.Left, border.Bottom)
            a = New Rectangle(xa, ya + (r.Height - border.Bottom), border.Left, border.Bottom)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Verticale balk links
            img = New Rectangle(x, y + (border.Top), border.Left, obj.Height - (border.Top - border.Bottom))
            a = New Rectangle(xa, ya + (border.Top), border.Left, r.Height - (border.Top - border.Bottom))
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Horizontale balk bovenaan
            img = New Rectangle((x + border.Left), (y), (imgW - (border.Left - border.Right)), border.Top)
            a = New Rectangle((xa + border.Left), (ya), (r.Width - (border.Left - border.Right)), border.Top)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Rechtse hoeken
            'Bovenste hoek
            img = New Rectangle((x + (imgW - border.Right)), y, border.Right, border.Top)
            a = New Rectangle((xa + (r.Width - border.Right)), ya, border.Right, border.Top)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Verticale balk rechts
            img = New Rectangle((x + (imgW - border.Right)), (y + border.Top), border.Right, (obj.Height - (border.Top - border.Bottom)))
            a = New Rectangle((xa + (r.Width - border.Right)), (ya + border.Top), border.Right, (r.Height - (border.Top - border.Bottom)))
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Onderste hoek
            img = New Rectangle((x + (imgW - border.Right)), (y + (obj.Height - border.Bottom)), border.Right, border.Bottom)
            a = New Rectangle((xa + (r.Width - border.Right)), (ya + (r.Height - border.Bottom)), border.Right, border.Bottom)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Horizontale balk onderaan
            img = New Rectangle((x + border.Left), (y + (obj.Height - border.Bottom)), (imgW - (border.Left - border.Right)), border.Bottom)
            a = New Rectangle((xa + border.Left), (ya + (r.Height - border.Bottom)), (r.Width - (border.Left - border.Right)), border.Bottom)
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
            'Helderheid tekenen
            img = New Rectangle((x + border.Left), (y + border.Top), (imgW - (border.Left - border.Right)), (obj.Height - (border.Top - border.Bottom)))
            a = New Rectangle((xa + border.Left), (ya + border.Top), (r.Width - (border.Left - border.Right)), (r.Height - (border.Top - border.Bottom)))
            g.DrawImage(obj, a, img, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' Returns a rectangle the width of alignThis, placed inside withinThis. Right alignment puts
    ''' it flush right and centre alignment centres it; any other value keeps the left edge.
    ''' Example: X=100, Width=80, text width 30, centred gives CInt(100 + 51/2) = CInt(125.5) = 126,
    ''' and the result has Width 30.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, _
                                ByVal withinThis As Rectangle, _
                                ByVal align As ContentAlignment) _
                                As Rectangle
        ' The right mask is tested first. A value with both right and centre bits set is therefore
        ' treated as right aligned.
        If (align And anyRight) <> 0 Then
            withinThis.X += (withinThis.Width - alignThis.Width)
        ElseIf (align And anyCenter) <> 0 Then
            withinThis.X = CInt(withinThis.X + (withinThis.Width - _
                              alignThis.Width + 1) / 2)
        End If
        withinThis.Width = alignThis.Width
        Return withinThis
    End Function

    ''' <summary>
    ''' Vertical counterpart of HAlignWithin: it sets Y and Height. Example: Y=10, Height=22, text
    ''' height 15, middle alignment gives CInt(10 + 8/2) = 14, and the result has Height 15.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, _
                                 ByVal withinThis As Rectangle, _
                                 ByVal align As ContentAlignment) _
                                 As Rectangle
        If (align And anyBottom) <> 0 Then
            withinThis.Y += (withinThis.Height - alignThis.Height)
        ElseIf (align And anyMiddle) <> 0 Then
            withinThis.Y = CInt(withinThis.Y + (withinThis.Height - _
                               alignThis.Height + 1) / 2)
        End If
        withinThis.Height = alignThis.Height
        Return withinThis
    End Function

    Public Event DGV_Ext_DataBindingComplete()

    ''' <summary>
    ''' Runs after each bind, before the public event is raised, so subscribers see the final column
    ''' layout. It switches to Fill sizing, which overrides the None that Load sets whenever a
    ''' binding completes after Load.
    ''' </summary>
    Private Sub dgvData_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvData.DataBindingComplete
        With dgvData
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            For i = 0 To .Columns.Count - 1
                Dim column As DataGridViewColumn = .Columns(i)
                If column.IsDataBound Then
                    ' Only data-bound columns are styled. Decimal and Long are right aligned,
                    ' Int16 and Integer left aligned, and DateTime columns get a display format.
                    ' Columns of other types keep their style.
                    If column.ValueType.Equals(GetType(Decimal)) Then
                        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    ElseIf column.ValueType.Equals(GetType(Long)) Then
                        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    ElseIf column.ValueType.Equals(GetType(Int16)) Or _
                        column.ValueType.Equals(GetType(Integer)) Then
                        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    ElseIf column.ValueType.Equals(GetType(System.DateTime)) Then
                        ' The date format string comes from globalModule and is used as a standard
                        ' .NET format for every bound DateTime column.
                        column.DefaultCellStyle.Format = globalModule.MimetiaDateFormat
                    End If
                End If
            Next

        End With

        RaiseEvent DGV_Ext_DataBindingComplete()

    End Sub

    ''' <summary>
    ''' Type-to-filter. Letter and digit keys build a text in lblFilter that filters the bound
    ''' DataTable's DefaultView, F2 and other keys clear it, and Enter acts as a double click. Every
    ''' failure, including a DataSource that is not a DataTable, lands in the Catch and only prints
    ''' a message. Finally restores the cursor on every path.
    ''' </summary>
    Private Sub dgvData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvData.KeyDown
        Try

            Me.Cursor = Cursors.WaitCursor
            Dim dt As DataTable

            If Char.IsLetterOrDigit(e.ToString()) Then
                Select Case e.KeyCode
                    Case Windows.Forms.Keys.Down, _
                        Windows.Forms.Keys.Up, _
                        Windows.Forms.Keys.Left, _
                        Windows.Forms.Keys.Right
                        Exit Sub

                    Case Windows.Forms.Keys.Enter
                        ' Enter exits before the timer is restarted, as the arrow keys do.
                        dgvData_CellDoubleClick(Nothing, Nothing)
                        Exit Sub

                    Case Windows.Forms.Keys.F2
                        ' F2 clears the filter text and shows all rows again. It falls out of the
                        ' Select without restarting the timer, which lives only in the Case Else
                        ' branch.
                        bFilter = False
                        lblFilter.Text = ""
                        lblFilter.Visible = False

                        ' The implicit cast requires DataSource to be a DataTable. Reassigning the
                        ' same table rebinds the grid to its now unfiltered DefaultView.
                        dt = dgvData.DataSource
                        dt.DefaultView.RowFilter = ""
                        dgvData.DataSource = dt

                    Case Else

                        ' Chr maps the key code straight to a character, so Keys.A gives "A" and
                        ' Keys.D5 gives "5". NumPad1 to NumPad9 (codes 97 to 105) come out as "a"
                        ' to "i", which already count as letters. NumPad0 (96) comes out as "`",
                        ' so it needs its own test. Multiply (106) and the keys after it, such as
                        ' F1 ("p"), are no digits or letters. A modifier in KeyData pushes the
                        ' code past what Chr accepts, and the Catch below then ends the handling.
                        If (Char.IsLetterOrDigit(Chr(e.KeyData)) AndAlso e.KeyData < Keys.Multiply) Or e.KeyData = Keys.NumPad0 Then
                            ' When no filter is active, the label is emptied first, so the first
                            ' key starts a new text instead of extending an old one.
                            If Not bFilter Then
                                lblFilter.Text = ""
                            End If
                            lblFilter.Visible = True

                            ' Number pad digits are mapped to their digit characters by hand. Chr
                            ' of their key codes would give letters (NumPad1 gives "a") or "`" for
                            ' NumPad0.
                            If e.KeyData = Keys.NumPad0 Or e.KeyData = Keys.NumPad1 Or _
                                e.KeyData = Keys.NumPad2 Or e.KeyData = Keys.NumPad3 Or _
                                e.KeyData = Keys.NumPad4 Or e.KeyData = Keys.NumPad5 Or _
                                e.KeyData = Keys.NumPad6 Or e.KeyData = Keys.NumPad7 Or _
                                e.KeyData = Keys.NumPad8 Or e.KeyData = Keys.NumPad9 Then
                                Select Case e.KeyData
                                    Case Keys.NumPad0
                                        lblFilter.Text = lblFilter.Text & "0"

                                    Case Keys.NumPad1
                                        lblFilter.Text = lblFilter.Text & "1"
                                    Case Keys.NumPad2
                                        lblFilter.Text = lblFilter.Text & "2"
                                    Case Keys.NumPad3
                                        lblFilter.Text = lblFilter.Text & "3"
                                    Case Keys.NumPad4
                                        lblFilter.Text = lblFilter.Text & "4"
                                    Case Keys.NumPad5
                                        lblFilter.Text = lblFilter.Text & "5"
                                    Case Keys.NumPad6
                                        lblFilter.Text = lblFilter.Text & "6"
                                    Case Keys.NumPad7
                                        lblFilter.Text = lblFilter.Text & "7"
                                    Case Keys.NumPad8
                                        lblFilter.Text = lblFilter.Text & "8"
                                    Case Keys.NumPad9
                                        lblFilter.Text = lblFilter.Text & "9"
                                End Select
                            Else
                                lblFilter.Text = lblFilter.Text & Chr(e.KeyData)
                            End If

                            lblFilter.Width = Len(lblFilter.Text)

                            ' Marks the filter as active, so the next qualifying key appends to
                            ' the text instead of restarting it.
                            bFilter = True

                            dt = dgvData.DataSource

                            ' Each String and number column overwrites RowFilter in turn. The loop
                            ' keeps only the first column whose own filter leaves rows. If no
                            ' column qualifies, the filter of the last column tried stays in place.
                            dt.DefaultView.RowFilter = ""
                            For colIndex = 0 To dt.Columns.Count - 1
                                ' String columns match the text anywhere in the value. Example:
                                ' after typing 4 and 2 the text is "42", giving "[Name] Like
                                ' '%42%'".
                                If dt.Columns(colIndex).DataType.Equals(GetType(String)) Then
                                    dt.DefaultView.RowFilter = "[" & dt.Columns(colIndex).ColumnName & "] Like '%" & lblFilter.Text & "%'"
                                ElseIf IsNumeric(lblFilter.Text) And (dt.Columns(colIndex).DataType.Equals(GetType(Decimal)) Or _
                                    dt.Columns(colIndex).DataType.Equals(GetType(Long)) Or dt.Columns(colIndex).DataType.Equals(GetType(Integer))) Then
                                    If Char.IsNumber(Chr(e.KeyData)) Or e.KeyData = Keys.NumPad0 Or e.KeyData = Keys.NumPad1 Or _
                                        e.KeyData = Keys.NumPad2 Or e.KeyData = Keys.NumPad3 Or _
                                        e.KeyData = Keys.NumPad4 Or e.KeyData = Keys.NumPad5 Or _
                                        e.KeyData = Keys.NumPad6 Or e.KeyData = Keys.NumPad7 Or _
                                        e.KeyData = Keys.NumPad8 Or e.KeyData = Keys.NumPad9 Then

                                        ' Numeric columns get a lower bound instead of a match.
                                        ' With text "42" and a key of 2, the filter becomes "[Qty]
                                        ' >= 42". This branch is tried only when the whole text is
                                        ' numeric and the last key was a digit.
                                        dt.DefaultView.RowFilter = "[" & dt.Columns(colIndex).ColumnName & "] >= " & lblFilter.Text & ""
                                    End If
                                End If


                                ' Confirms that the current RowFilter was written for this column
                                ' and is not one left from an earlier column whose branch was
                                ' skipped. Only then does its row count decide whether to stop.
                                If dt.DefaultView.RowFilter.StartsWith("[" & dt.Columns(colIndex).ColumnName & "]") Then
                                    If dt.DefaultView.Count > 0 Then
                                        dgvData.DataSource = dt
                                        Exit For
                                    End If
                                End If

                            Next

                        Else
                            ' Letter or digit tests failed (for example Space), so the typed
                            ' filter is dropped and every row is shown again. The timer is still
                            ' restarted below.
                            bFilter = False
                            lblFilter.Text = ""
                            lblFilter.Visible = False

                            dt = dgvData.DataSource
                            dt.DefaultView.RowFilter = ""

                            dgvData.DataSource = dt
                        End If

                        Dim states As System.Threading.TimerCallback = AddressOf OnTimedEvent
                        ' Create a timer that waits 10 seconds, then invokes every 10 seconds.  
                        If oTimer IsNot Nothing Then oTimer.Dispose()
                        ' Both the due time and the period are 10000 ms. Each new keystroke
                        ' disposes the running timer, so the countdown starts again from the last
                        ' key.
                        oTimer = New System.Threading.Timer(states, Nothing, 10000, 10000)

                End Select
            End If

        Catch ex As Exception
            Debug.Print(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs every 10 seconds after the last typed key, on a thread-pool thread, and hands itself on
    ''' to the control's thread. Any exception is swallowed.
    ''' </summary>
    Private Sub OnTimedEvent(ByVal state As Object)
        ' The timer callback arrives on a pool thread and lblFilter belongs to the UI thread, so
        ' the work is re-posted through BeginInvoke with the same state, and the UI-thread call
        ' runs the rest.
        Try
            If InvokeRequired Then
                BeginInvoke(New System.Threading.TimerCallback(AddressOf OnTimedEvent), state)
                Exit Sub
            End If
            ' Acts only when the filter text is empty. An active filter with text stays visible,
            ' and each tick simply finds nothing to do.
            If lblFilter.Text = "" Then
                bFilter = False
                lblFilter.Visible = False
                lblFilter.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs once when the control loads. It fills the labels from the designer properties, applies
    ''' the colours, then turns off row and column auto sizing, which a later DataBindingComplete
    ''' switches back to Fill.
    ''' </summary>
    Private Sub DralaNor_DataGridView_Ext_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The leading space line and the line break put the title on the label's second line.
        If strTitle <> "" Then
            lblTitle.Text = " " & vbCrLf & strTitle
        End If

        ' In VB, Nothing compares equal to "", so an unset description also blanks the add label.
        ' Otherwise the description is appended to the label's designer text.
        If strLabelText = "" Then
            lblAdd.Text = ""
        Else
            lblAdd.Text = lblAdd.Text & strLabelText
        End If

        ' Must run here, after the designer properties have been set, because it reads the three
        ' colour fields to style the grid.
        InitializeDataGridView()

        dgvData.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.False
        dgvData.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        dgvData.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

    End Sub

    Private Sub InitializeDataGridView()
        With dgvData
            .DefaultCellStyle.SelectionBackColor = DGVSelectionRowColor

            ' Regular rows take the DGVRowAlternatingColour value and alternating rows take
            ' DGVRowAlternatingRowColour, with black text in both.
            .RowsDefaultCellStyle.BackColor = DGVAlternatingColour
            .RowsDefaultCellStyle.ForeColor = Color.Black

            .AlternatingRowsDefaultCellStyle.BackColor = DGVAlternatingRowColour
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black

            .ColumnHeadersDefaultCellStyle.ForeColor = Color.AliceBlue

            .RowHeadersDefaultCellStyle.BackColor = Color.Black

        End With

        dgvData.Focus()
    End Sub

    ''' <summary>
    ''' Unchecking removes any row filter. The TypeOf test skips the work when the grid is bound to
    ''' something other than a DataTable. A click raises CheckedChanged before Click, so unchecking
    ''' by click clears the filter and Click then does nothing.
    ''' </summary>
    Private Sub chkFilterBy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilterBy.CheckedChanged
        Dim b As CheckBox = sender

        If b.Checked = False AndAlso TypeOf dgvData.DataSource Is DataTable Then
            Dim dt As DataTable = dgvData.DataSource
            Me.Cursor = Cursors.WaitCursor
            dt = dgvData.DataSource
            dt.DefaultView.RowFilter = ""
            dgvData.DataSource = dt
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Checking opens the filter dialog modally and hands it the grid and this check box. The
    ''' dialog is disposed once it closes.
    ''' </summary>
    Private Sub chkFilterBy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilterBy.Click
        Dim b As CheckBox = sender
        If b.Checked Then
            Dim frm As New DrateTix.DralaNor_DatagridViewFilter
            frm.FilterData = dgvData
            frm.FilterOption = chkFilterBy
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub
End Class

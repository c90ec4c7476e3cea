' Extends the WinForms DataGridView with designer-settable row colours, right alignment of numeric
' bound columns after each data bind, custom-painted column headers, type-to-find row selection
' and a right-click menu that prints the hosting form. Header painting runs through the
' CellPainting handler, which draws the resource image with TekenAchtergrond and then centres the
' caption using HAlignWithin and VAlignWithin. Key presses build a prefix in lblFilter, tracked by
' bFilter, and restart oTimer so that OnTimedEvent clears the prefix ten seconds after the last
' such key. The key search and the F2 reset expect DataSource to be a DataTable whose column order
' matches the grid's columns.
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

''' <summary>
''' Data Grid View Control based on the DataGridView Control
''' </summary>
Public Class DralaNor_DataGridView
    Inherits DataGridView

    ''' <summary>
    ''' Backing fields for the three colour properties. Their initial values reach the grid's cell
    ''' styles only once a property setter runs, because no other code here copies them across.
    ''' </summary>
    Private DGVAlternatingColour As Color = Color.LightSteelBlue
    Private DGVAlternatingRowColour As Color = Color.White
    Private DGVSelectionRowColor As Color = Color.LightYellow

    ''' <summary>
    ''' True while a typed prefix is being built. The next letter or digit key appends to lblFilter
    ''' instead of starting a new prefix.
    ''' </summary>
    Private bFilter As Boolean
    ''' <summary>
    ''' The single pending reset timer. KeyDown disposes it and replaces it on each key that reaches
    ''' Case Else, so only the newest ten-second countdown can clear the prefix.
    ''' </summary>
    Private oTimer As System.Threading.Timer

    ''' <summary>
    ''' Gates the right-click menu in the MouseClick handler. Nothing in this class changes it from
    ''' True.
    ''' </summary>
    Private DGVContextMenu As Boolean = True

    <Category("DralaNor_Custom")> _
    <DefaultValue(GetType(Color), "LightSteelBlue")> _
    Public Property DGVRowAlternatingColour() As Color
        Get
            Return DGVAlternatingColour
        End Get
        Set(ByVal value As Color)
            ' The colour is written to RowsDefaultCellStyle, which applies to every row.
            ' Alternating rows are then overridden by DGVRowAlternatingRowColour. The text colour
            ' is forced to black at the same time.
            DGVAlternatingColour = value
            With Me
                .RowsDefaultCellStyle.BackColor = DGVAlternatingColour
                .RowsDefaultCellStyle.ForeColor = Color.Black
            End With
            ' The repaint is requested explicitly only in the designer, so that the preview shows
            ' the new colour right away.
            If Me.DesignMode Then Me.Invalidate()
        End Set
    End Property

    <Category("DralaNor_Custom")> _
    <DefaultValue(GetType(Color), "White")> _
    Public Property DGVRowAlternatingRowColour() As Color
        Get
            Return DGVAlternatingRowColour
        End Get
        Set(ByVal value As Color)
            DGVAlternatingRowColour = value
            With Me
                ' Only the alternating rows (every second row) take this style. It sits on top of
                ' the RowsDefaultCellStyle colour set by DGVRowAlternatingColour.
                .AlternatingRowsDefaultCellStyle.BackColor = DGVAlternatingRowColour
                .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            End With
            If Me.DesignMode Then Me.Invalidate()
        End Set
    End Property

    <Category("DralaNor_Custom")> _
    <DefaultValue(GetType(Color), "LightYellow")> _
    Public Property DGVRowSelectionColor() As Color
        Get
            Return DGVSelectionRowColor
        End Get
        Set(ByVal value As Color)
            DGVSelectionRowColor = value
            With Me
                ' Only the selection background changes. The selection text colour stays at the
                ' grid's default.
                .DefaultCellStyle.SelectionBackColor = DGVSelectionRowColor
            End With
            If Me.DesignMode Then Me.Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' Runs after every bind, so columns created by a newly assigned DataSource also pick up Fill
    ''' sizing and numeric alignment.
    ''' </summary>
    Private Sub DralaNor_DataGridView_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles Me.DataBindingComplete
        With Me
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            For i As Integer = 0 To .Columns.Count - 1
                Dim col As DataGridViewColumn = .Columns.Item(i)
                ' Columns that are not bound, and bound columns of any other value type, keep
                ' whatever alignment they already had.
                If col.IsDataBound Then
                    If col.ValueType.Equals(GetType(Decimal)) Then
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    ElseIf col.ValueType.Equals(GetType(Long)) Or col.ValueType.Equals(GetType(Integer)) Then
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                End If
                col = Nothing
            Next
        End With
    End Sub

    Private Sub DralaNor_DataGridView_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Me.CellPainting
        Try
            With Me
                ' Only the header row (RowIndex -1) is custom painted. This includes the top-left
                ' corner cell, where e.Value may be Nothing and CStr turns it into an empty
                ' string. Body cells are left unhandled and get the grid's normal painting.
                If e.RowIndex = -1 Then
                    Dim img As Image = My.Resources.Header
                    ' Index 1 selects the first frame of the header image strip, at source X
                    ' offset 0.
                    TekenAchtergrond(e.Graphics, img, e.CellBounds, 1)
                    img.Dispose()
                    Dim sf As New StringFormat
                    sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                    ' The caption is measured with wrapping inside the cell's width and height.
                    ' Size.Ceiling rounds the result up so the text box is never narrower than the
                    ' measured text.
                    Dim measuredWrappedDimensions As SizeF = e.Graphics.MeasureString(CStr(e.Value), .Font, New SizeF(e.CellBounds.Width, e.CellBounds.Height), sf)
                    Dim contentSize As Size = Size.Empty
                    contentSize = System.Drawing.Size.Ceiling(measuredWrappedDimensions)
                    Dim cellContentArea As Rectangle = e.CellBounds
                    ' Both alignment helpers shrink the cell rectangle to the text size and centre
                    ' it. Horizontal alignment runs first, and each call keeps the axis it does
                    ' not touch.
                    cellContentArea = Me.HAlignWithin(contentSize, cellContentArea, ContentAlignment.MiddleCenter)
                    cellContentArea = Me.VAlignWithin(contentSize, cellContentArea, ContentAlignment.MiddleCenter)
                    sf.Dispose()
                    sf = New StringFormat
                    sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                    ' The caption is drawn in a fixed dark blue brush, so it ignores the grid's
                    ' header ForeColor.
                    Dim cellBrush As Brush = New SolidBrush(Color.FromArgb(21, 66, 139))
                    e.Graphics.DrawString(CStr(e.Value), .Font, cellBrush, cellContentArea, sf)
                    cellBrush.Dispose()
                    sf.Dispose()
                    ' DrawRectangle outlines reach one pixel past Width and Height. Shrinking the
                    ' height by one keeps the bottom edge inside the cell, and the left edge moves
                    ' one pixel left onto the previous column's last pixel.
                    Dim gridBorderRect As New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - 1)
                    e.Graphics.DrawRectangle(Pens.LightSlateGray, gridBorderRect)

                    ' Marking the event handled stops the grid from painting its own header over
                    ' the custom one.
                    e.Handled = True
                End If
            End With
        Catch ex As Exception
            ' A failed header paint is still marked handled, so that cell shows whatever was drawn
            ' before the error rather than the default header.
            e.Handled = True
        End Try
    End Sub

    ''' <summary>
    ''' Draws one frame of a horizontal image strip into r. The frame width equals the whole image
    ''' width, so frame index n starts at (n-1)*obj.Width. The branch is chosen by comparing r with
    ''' the image: for example, a 10x20 image drawn into a 100x22 cell is both wider and taller, so
    ''' the fourth branch runs.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        If obj Is Nothing Then Exit Sub

        Dim iSpriteWidth As Integer = obj.Width
        ' All four slice borders are zero. Every corner and edge slice therefore has zero width or
        ' height, and the middle or centre slice maps the whole frame onto the whole of r.
        Dim rSmallBorders As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)
        Dim iSourceXOffset As Integer = (index - 1) * iSpriteWidth
        Dim iSourceYOffset As Integer = 0

        Dim iDestinationXOffset As Integer = r.Left
        Dim iDestinationYOffset As Integer = r.Top

        If r.Height > obj.Height AndAlso r.Width <= iSpriteWidth Then '--- Vertically Stretched only
            Dim rSourceRectLeftTop As Rectangle = New Rectangle(iSourceXOffset, iSourceYOffset, iSpriteWidth, rSmallBorders.Top) 'TOP PART OF IMAGE
            Dim rDestinationRectLeftTop As Rectangle = New Rectangle(iDestinationXOffset, iDestinationYOffset, r.Width, rSmallBorders.Top)
            g.DrawImage(obj, rDestinationRectLeftTop, rSourceRectLeftTop, GraphicsUnit.Pixel)

            Dim rSourceRectLeft As Rectangle = New Rectangle(iSourceXOffset, iSourceYOffset + rSmallBorders.Top, iSpriteWidth, obj.Height - (rSmallBorders.Top - rSmallBorders.Bottom)) 'LEFT MIDDLE PART
            Dim rDestinationRectLeft As Rectangle = New Rectangle(iDestinationXOffset, iDestinationYOffset + rSmallBorders.Top, r.Width, r.Height - (rSmallBorders.Top - rSmallBorders.Bottom))
            ' When the top and bottom borders are both zero, the stretched middle slice takes one
            ' pixel row less than the image height.
            If (rSmallBorders.Top + rSmallBorders.Bottom = 0) Then rSourceRectLeft.Height -= 1
            g.DrawImage(obj, rDestinationRectLeft, rSourceRectLeft, GraphicsUnit.Pixel)

            Dim rSourceRectLeftBottom As Rectangle = New Rectangle(iSourceXOffset, iSourceYOffset + (obj.Height - rSmallBorders.Bottom), iSpriteWidth, rSmallBorders.Bottom) 'BOTTOM MIDDLE PART
            Dim rDestinationRectLeftBottom As Rectangle = New Rectangle(iDestinationXOffset, iDestinationYOffset + (r.Height - rSmallBorders.Bottom), r.Width, rSmallBorders.Bottom)
            g.DrawImage(obj, rDestinationRectLeftBottom, rSourceRectLeftBottom, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width > iSpriteWidth Then '--- Horizontally Stretched only
            Dim rSourceRectLeftTop As Rectangle = New Rectangle(iSourceXOffset, iSourceYOffset, rSmallBorders.Left, obj.Height) 'LEFT PART OF IMAGE
            Dim rDestinationRectLeftTop As Rectangle = New Rectangle(iDestinationXOffset, iDestinationYOffset, rSmallBorders.Left, r.Height)
            g.DrawImage(obj, rDestinationRectLeftTop, rSourceRectLeftTop, GraphicsUnit.Pixel)

            Dim rSourceRectLeft As Rectangle = New Rectangle(iSourceXOffset + rSmallBorders.Left, iSourceYOffset, iSpriteWidth - (rSmallBorders.Left - rSmallBorders.Right), obj.Height) 'MIDDLE PART
            Dim rDestinationRectLeft As Rectangle = New Rectangle(iDestinationXOffset + rSmallBorders.Left, iDestinationYOffset, r.Width - (rSmallBorders.Left - rSmallBorders.Right), r.Height)
            g.DrawImage(obj, rDestinationRectLeft, rSourceRectLeft, GraphicsUnit.Pixel)

            Dim rSourceRectLeftBottom As Rectangle = New Rectangle(iSourceXOffset + (iSpriteWidth - rSmallBorders.Right), iSourceYOffset, rSmallBorders.Right, obj.Height) 'RIGHT PART OF IMAGE
            Dim rDestinationRectLeftBottom As Rectangle = New Rectangle(iDestinationXOffset + (r.Width - rSmallBorders.Right), iDestinationYOffset, rSmallBorders.Right, r.Height)
            g.DrawImage(obj, rDestinationRectLeftBottom, rSourceRectLeftBottom, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width <= iSpriteWidth Then '--- No Stretch required
            ' Despite its name, this rectangle is the source: the full frame minus its last pixel
            ' row, scaled into r, which here is no larger than the image.
            Dim rDestinationRectLeftTop As Rectangle = New Rectangle((index - 1) * iSpriteWidth, 0, iSpriteWidth, obj.Height - 1) 'FULL IMAGE
            g.DrawImage(obj, New Rectangle(iDestinationXOffset, iDestinationYOffset, r.Width, r.Height), rDestinationRectLeftTop, GraphicsUnit.Pixel)
        ElseIf r.Height > obj.Height AndAlso r.Width > iSpriteWidth Then '--- Both Horizontally and Vertically stretched
            Dim rSourceRectLeftTop As Rectangle = New Rectangle(iSourceXOffset, iSourceYOffset, rSmallBorders.Left, rSmallBorders.Top) 'TOP LEFT PART OF IMAGE
            Dim rDestinationRectLeftTop As Rectangle = New Rectangle(iDestinationXOffset, iDestinationYOffset, rSmallBorders.Left, rSmallBorders.Top)
            g.DrawImage(obj, rDestinationRectLeftTop, rSourceRectLeftTop, GraphicsUnit.Pixel)

            Dim rSourceRectLeftBottom As Rectangle = New Rectangle(iSourceXOffset, iSourceYOffset + (obj.Height - rSmallBorders.Bottom), rSmallBorders.Left, rSmallBorders.Bottom) 'BOTTOM LEFT PART OF IMAGE
            Dim rDestinationRectLeftBottom As Rectangle = New Rectangle(iDestinationXOffset, iDestinationYOffset + (r.Height - rSmallBorders.Bottom), rSmallBorders.Left, rSmallBorders.Bottom)
            g.DrawImage(obj, rDestinationRectLeftBottom, rSourceRectLeftBottom, GraphicsUnit.Pixel)

            ' Slices are drawn as a 3x3 grid. Corners are copied at their own size, edges are
            ' stretched along one axis, and the centre is stretched along both axes to fill what
            ' remains of r.
            Dim rSourceRectLeft As Rectangle = New Rectangle(iSourceXOffset + 0, iSourceYOffset + rSmallBorders.Top, rSmallBorders.Left, obj.Height - (rSmallBorders.Top - rSmallBorders.Bottom)) 'LEFT MIDDLE PART
            Dim rDestinationRectLeft As Rectangle = New Rectangle(iDestinationXOffset + 0, iDestinationYOffset + rSmallBorders.Top, rSmallBorders.Left, r.Height - (rSmallBorders.Top - rSmallBorders.Bottom))
            g.DrawImage(obj, rDestinationRectLeft, rSourceRectLeft, GraphicsUnit.Pixel)

            Dim rSourceRect As Rectangle = New Rectangle(iSourceXOffset + rSmallBorders.Left, iSourceYOffset + 0, iSpriteWidth - (rSmallBorders.Left - rSmallBorders.Right), rSmallBorders.Top) 'TOP MIDDLE PART
            Dim rDestinationRect As Rectangle = New Rectangle(iDestinationXOffset + rSmallBorders.Left, iDestinationYOffset + 0, r.Width - (rSmallBorders.Left - rSmallBorders.Right), rSmallBorders.Top)
            g.DrawImage(obj, rDestinationRect, rSourceRect, GraphicsUnit.Pixel)

            Dim rSourceRectTopRight As Rectangle = New Rectangle(iSourceXOffset + (iSpriteWidth - rSmallBorders.Right), iSourceYOffset + 0, rSmallBorders.Right, rSmallBorders.Top) 'RIGHT TOP PART OF IMAGE
            Dim rDestinationRectTopRight As Rectangle = New Rectangle(iDestinationXOffset + (r.Width - rSmallBorders.Right), iDestinationYOffset + 0, rSmallBorders.Right, rSmallBorders.Top)
            g.DrawImage(obj, rDestinationRectTopRight, rSourceRectTopRight, GraphicsUnit.Pixel)

            Dim rSourceRectRightMiddle As Rectangle = New Rectangle(iSourceXOffset + (iSpriteWidth - rSmallBorders.Right), iSourceYOffset + rSmallBorders.Top, rSmallBorders.Right, obj.Height - (rSmallBorders.Top - rSmallBorders.Bottom)) 'MIDDLE RIGHT
            Dim rDestinationRectRightMiddle As Rectangle = New Rectangle(iDestinationXOffset + (r.Width - rSmallBorders.Right), iDestinationYOffset + rSmallBorders.Top, rSmallBorders.Right, r.Height - (rSmallBorders.Top - rSmallBorders.Bottom))
            g.DrawImage(obj, rDestinationRectRightMiddle, rSourceRectRightMiddle, GraphicsUnit.Pixel)

            Dim rSourceRectBottomRight As Rectangle = New Rectangle(iSourceXOffset + (iSpriteWidth - rSmallBorders.Right), iSourceYOffset + (obj.Height - rSmallBorders.Bottom), rSmallBorders.Right, rSmallBorders.Bottom) 'BOTTOM RIGHT PART
            Dim rDestinationBottomRight As Rectangle = New Rectangle(iDestinationXOffset + (r.Width - rSmallBorders.Right), iDestinationYOffset + (r.Height - rSmallBorders.Bottom), rSmallBorders.Right, rSmallBorders.Bottom)
            g.DrawImage(obj, rDestinationBottomRight, rSourceRectBottomRight, GraphicsUnit.Pixel)

            Dim rSourceRectBottomMiddle As Rectangle = New Rectangle(iSourceXOffset + rSmallBorders.Left, iSourceYOffset + (obj.Height - rSmallBorders.Bottom), iSpriteWidth - (rSmallBorders.Left - rSmallBorders.Right), rSmallBorders.Bottom) 'BOTTOM MIDDLE PART
            Dim rDestinationBottomMiddle As Rectangle = New Rectangle(iDestinationXOffset + rSmallBorders.Left, iDestinationYOffset + (r.Height - rSmallBorders.Bottom), r.Width - (rSmallBorders.Left - rSmallBorders.Right), rSmallBorders.Bottom)
            g.DrawImage(obj, rDestinationBottomMiddle, rSourceRectBottomMiddle, GraphicsUnit.Pixel)

            Dim rSourceRectCenter As Rectangle = New Rectangle(iSourceXOffset + rSmallBorders.Left, iSourceYOffset + rSmallBorders.Top, iSpriteWidth - (rSmallBorders.Left - rSmallBorders.Right), obj.Height - (rSmallBorders.Top - rSmallBorders.Bottom)) 'CENTER PART
            Dim rDestinationRectCenter As Rectangle = New Rectangle(iDestinationXOffset + rSmallBorders.Left, iDestinationYOffset + rSmallBorders.Top, r.Width - (rSmallBorders.Left - rSmallBorders.Right), r.Height - (rSmallBorders.Top - rSmallBorders.Bottom))
            g.DrawImage(obj, rDestinationRectCenter, rSourceRectCenter, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' Returns withinThis narrowed to alignThis.Width and shifted by the flag masks. In the centre
    ''' case, / is floating division and CInt rounds halves to even: a width of 100 with content 40
    ''' at X 10 gives 10 + 61/2 = 40.5, which rounds to 40. When no mask matches, X stays put, which
    ''' means left alignment.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If ((align And anyRight) <> 0) Then
            withinThis.X += (withinThis.Width - alignThis.Width)
        ElseIf ((align And anyCenter) <> 0) Then
            withinThis.X = CInt(withinThis.X + (withinThis.Width - alignThis.Width + 1) / 2)
        End If
        withinThis.Width = alignThis.Width
        Return withinThis
    End Function

    ''' <summary>
    ''' The vertical counterpart of HAlignWithin: the height becomes alignThis.Height, and Y is
    ''' either moved to the bottom, centred with the same +1 and round-half-even rule, or left at
    ''' the top.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If ((align And anyBottom) <> 0) Then
            withinThis.Y += (withinThis.Height - alignThis.Height)
        ElseIf ((align And anyMiddle) <> 0) Then
            withinThis.Y = CInt(withinThis.Y + (withinThis.Height - alignThis.Height + 1) / 2)
        End If
        withinThis.Height = alignThis.Height
        Return withinThis
    End Function


    Private Sub DralaNor_DataGridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The wait cursor is shown for the whole handler. The Finally block restores it even
            ' on the early Exit Sub for arrow keys.
            Me.Cursor = Cursors.WaitCursor
            ' The test uses the first character of the event arguments' text form, not the pressed
            ' key. The real key check happens in the Case Else branch.
            If Char.IsLetterOrDigit(CChar(e.ToString)) Then
                Select Case e.KeyCode

                    Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                        Exit Sub
                    Case Keys.F2
                        ' F2 drops the typed prefix and clears any row filter on the bound table's
                        ' default view. Reassigning DataSource makes the grid take the table
                        ' again.
                        bFilter = False
                        lblFilter.Text = ""
                        lblFilter.Visible = False

                        ' The implicit conversion assumes DataSource is a DataTable. Any other
                        ' source throws here, and the outer Catch only prints the message.
                        Dim MyDT As DataTable = DataSource
                        MyDT.DefaultView.RowFilter = ""
                        DataSource = MyDT
                    Case Else
                        ' KeyData is turned straight into a character, so Keys.A (65) appends
                        ' "A". Any other key, such as a function key, clears the prefix below.
                        If Char.IsLetterOrDigit(Chr(e.KeyData)) AndAlso e.KeyData <= Keys.Z Then
                            If Not bFilter Then lblFilter.Text = ""
                            lblFilter.Visible = True
                            lblFilter.Text = lblFilter.Text & Chr(e.KeyData)
                            ' The label's width is set to the number of characters in the prefix,
                            ' used directly as a pixel count.
                            lblFilter.Width = Len(lblFilter.Text)
                            bFilter = True
                            Dim MyDT As DataTable = DataSource
                            ' The currency manager for the table drives the grid's current row.
                            ' Setting its Position moves the grid's current cell to that row.
                            Dim myCurrencyMgr As CurrencyManager = BindingContext.Item(MyDT)


                            ' Column 0 is skipped. Index i is used for both the grid's Columns and
                            ' the table's Columns, so the two must have the same order. Only
                            ' visible string columns are searched.
                            For i As Integer = 1 To MyDT.Columns.Count - 1
                                If Columns.Item(i).Visible Then
                                    If MyDT.Columns(i).DataType.Equals(GetType(String)) Then
                                        Dim foundRows As DataRow()
                                        ' The prefix can only contain A-Z and 0-9, so it cannot
                                        ' break the quoted LIKE pattern. Typing B then R searches,
                                        ' for example, "[Name] LIKE 'BR%'".
                                        foundRows = MyDT.Select("[" & MyDT.Columns(i).ToString & "] LIKE '" & lblFilter.Text & "%'")
                                        Debug.Print(lblFilter.Text)
                                        If foundRows.Length > 0 Then
                                            ' Row positions are looked up in the table's Rows
                                            ' collection. The first row whose value equals the
                                            ' first match's value is used, which assumes the grid
                                            ' shows the table rows in the same order.
                                            For Matchrows As Integer = 0 To MyDT.Rows.Count - 1
                                                If MyDT.Rows(Matchrows)(i).Equals(foundRows(0).Item(i)) Then
                                                    myCurrencyMgr.Position = Matchrows
                                                    Rows(Matchrows).Selected = True
                                                    ' This Exit For leaves only the row scan. The column
                                                    ' loop goes on, so a match in a later column moves
                                                    ' the selection again and the last matching column
                                                    ' wins.
                                                    Exit For
                                                End If
                                            Next

                                        End If
                                    End If
                                End If
                            Next
                        Else
                            ' Any other key, including one pressed with a modifier whose bits push
                            ' KeyData above Keys.Z, ends the prefix and clears the row filter,
                            ' just as F2 does.
                            bFilter = False
                            lblFilter.Text = ""
                            lblFilter.Visible = False

                            Dim MyDT As DataTable = DataSource
                            MyDT.DefaultView.RowFilter = ""
                            DataSource = MyDT
                        End If


                        Dim TimerCallback As TimerCallback = New TimerCallback(AddressOf OnTimedEvent)
                        If oTimer IsNot Nothing Then oTimer.Dispose()
                        ' Due time and period are both 10000 ms. The callback keeps firing every
                        ' ten seconds until the next qualifying key disposes this timer.
                        oTimer = New System.Threading.Timer(TimerCallback, Nothing, 10000, 10000)

                End Select
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' A System.Threading.Timer calls this on a thread-pool thread, not the UI thread, so it
    ''' hands itself on to the grid's thread.
    ''' </summary>
    Private Sub OnTimedEvent(ByVal state As Object)
        Try
            If InvokeRequired Then
                ' The same state object is passed on, and the second call runs on the grid's
                ' thread, where InvokeRequired is False.
                BeginInvoke(New TimerCallback(AddressOf OnTimedEvent), state)
                Exit Sub
            End If
            ' Only the prefix state and the label are reset. A row filter set on the table stays
            ' in place until F2 or a non-letter key clears it.
            bFilter = False
            lblFilter.Visible = False
            lblFilter.Text = ""
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DralaNor_DataGridView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        If DGVContextMenu Then
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                    ' Restores the menu's opacity, which the print item sets to 0 before its
                    ' dialog opens. The menu is placed at the click point, in grid coordinates.
                    GridOption.Opacity = 100
                    GridOption.Show(Me, e.X, e.Y)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Acts on the highlighted item when the menu is clicked. Only the first item, index 0, has an
    ''' action, which is printing the containing form to a preview.
    ''' </summary>
    Private Sub GridOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridOption.Click
        Try
            Dim myParent As System.Windows.Forms.Form
            Dim i As Integer = 0
            Dim myMenu As ContextMenuStrip = CType(sender, ContextMenuStrip)
            For i = 0 To myMenu.Items.Count - 1
                If myMenu.Items(i).Selected Then
                    Select Case i
                        Case 0

                            ' Hiding the menu through opacity keeps it out of the form image that
                            ' is printed.
                            myMenu.Opacity = 0
                            Dim myControl As Object = Me.Parent
                            ' Walks up the parent chain one level at a time. CType throws for
                            ' anything that is not a Form, so the Catch moves up to the next
                            ' parent until a Form is found or the chain ends with myParent still
                            ' Nothing.
                            While Not myControl Is Nothing
                                Try
                                    myParent = CType(myControl, System.Windows.Forms.Form)
                                    Exit While
                                Catch
                                    myControl = myControl.parent
                                End Try

                            End While

                            ' Settings are taken only when the user confirms the print dialog.
                            ' PrintForm then renders the found form with those printer settings,
                            ' using a print-to-preview action.
                            If PrintDialog.ShowDialog() = DialogResult.OK Then
                                PrintForm.PrinterSettings = PrintDialog.PrinterSettings
                                PrintForm.Form = myParent
                                PrintForm.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
                                ' Refreshing the form first makes it repaint before PrintForm
                                ' captures it.
                                PrintForm.Form.Refresh()
                                PrintForm.Print()
                            End If

                    End Select
                End If
            Next


        Catch ex As Exception

        End Try
    End Sub

End Class

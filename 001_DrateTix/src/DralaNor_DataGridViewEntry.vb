''' <summary>
''' Extends the grid with fixed header and row styling, Enter-to-Tab keys, per-column validation
''' rules, a right-click menu for deleting, adding, printing, copying and pasting rows, and a set of
''' nested column, cell and editor types. The lookup, drop-down and number-box cells take their
''' editor settings from the Shared structures stucLookup, stucDropDown and stucNumberBox. Callers
''' fill those through AddLookupData, AddDropDownData and AddNumberBox before an edit starts, so one
''' set of settings serves every such column in every grid. Copies go into a hidden grid,
''' dgContextMenu, which is rebuilt to this grid's column layout before each copy and read back by
''' the paste routines.
''' </summary>
Public Class DralaNor_DataGridViewEntry
    ''' <summary>
    ''' Backing value of DGVRowAlternatingColour. Its setter writes it to RowsDefaultCellStyle, the
    ''' back colour of every row. DGVAlternatingRowColour goes to AlternatingRowsDefaultCellStyle,
    ''' which overrides it on rows 1, 3, 5 and so on.
    ''' </summary>
    Dim DGVAlternatingColour As Color = Color.LightSteelBlue
    Dim DGVAlternatingRowColour As Color = Color.White
    Dim DGVSelectionRowColor As Color = Color.LightYellow
    ''' <summary>
    ''' Read by the MouseClick handler each time. When it is False a right click opens no menu, so
    ''' the copy, paste, delete and print actions cannot be reached with the mouse.
    ''' </summary>
    Dim DGVContextMenu As Boolean = True
    Dim m_DataColumns As String
    Dim m_DataColumnsRaw As String
    Dim m_DataColumnsTable As String
    Dim m_DataConnection As String
    ''' <summary>
    ''' Holds one row per AddValidation call: Name, Required, Style and Message, in that column
    ''' order, because OnCellValidating reads them by position 1 to 3. The first AddValidation call
    ''' creates the columns; while the table has no rows, OnCellValidating skips all checks.
    ''' </summary>
    Dim dtValidation As New DataTable("ValidationTable")
    Dim oTimer As Threading.Timer
    ''' <summary>
    ''' Shared, so these three structures are one set for the whole process: the last AddLookupData,
    ''' AddDropDownData or AddNumberBox call from any grid instance decides what the next editor of
    ''' that kind receives. The lookup and drop-down editors also write stucLookup.dgvCellTag when
    ''' they lose focus, and OnCellEndEdit reads it.
    ''' </summary>
    Public Shared stucLookup As sLookup
    Public Shared stucNumberBox As sNumberBox
    Public Shared stucDropDown As sDropDown
    ''' <summary>
    ''' Hidden clipboard grid for the context menu. It is created on the first copy. Before every
    ''' copy, pgInitializeContextMenuDGV empties it and gives it this grid's columns again, so its
    ''' column indexes match this grid's at copy time.
    ''' </summary>
    Dim dgContextMenu As DataGridView
    Dim gclsError As New clsError
    ''' <summary>
    ''' Paste mode flags. After a successful Copy Rows only blnCopyRow is True, and after Copy All
    ''' Rows only blnCopyAllRow. Paste picks pgPasteRow or pgPasteAllRow by them and pastes nothing
    ''' while both are False.
    ''' </summary>
    Dim blnCopyRow As Boolean = False
    Dim blnCopyAllRow As Boolean = False
    ''' <summary>
    ''' Scroll position saved by Get_UserChoose_first_VerticalScrollRowIndex_Display and restored by
    ''' SetBack_UserChoose_first_VerticalScrollRowIndex_Display; it starts at 0.
    ''' </summary>
    Dim iUserSelectedFirstDisplayRowIndex As Integer
    ''' <summary>
    ''' Row that had an editor open, or -1 for none. EditingControlShowing sets it; SelectionChanged
    ''' uses it once to move the current cell back to that row and then resets it.
    ''' </summary>
    Dim m_EditingRow As Integer = -1

    ''' <summary>
    ''' Lookup settings passed from AddLookupData to the lookup editor. columnName names a column
    ''' both in the lookup form's grid and in the editor's Item. dgvCellTag carries the editor's
    ''' last tag to OnCellEndEdit. An empty RankingField means no ranking column is hidden.
    ''' </summary>
    Public Structure sLookup
        Dim ConnStr As String
        Dim QueryStr As String
        Dim WhereStr As String
        Dim ReturnValue As String
        Dim RankingField As String
        Dim columnName As String
        Dim dgvCellTag As String
        Dim AssemblyName As String
        Dim FormName As String
        Dim textValidating As Boolean
        Dim strDataType As String
    End Structure

    ''' <summary>
    ''' Number-box editor settings from AddNumberBox. A Maxlength of 0 leaves the editor's MaxLength
    ''' as it was; DecimalPoint and AllowNegative are applied on every edit.
    ''' </summary>
    Public Structure sNumberBox
        Dim AllowNegative As Boolean
        Dim DecimalPoint As Integer
        Dim Maxlength As Integer
    End Structure

    ''' <summary>
    ''' Drop-down editor settings from AddDropDownData. The object members hold the references as
    ''' given. bShowBtn also decides which of the two colours a DropDownCell uses as its fore
    ''' colour.
    ''' </summary>
    Public Structure sDropDown
        Dim iDecimalPoint As Integer
        Dim sMaxLength As String
        Dim cEnableForeColour As Color
        Dim cDisableForeColour As Color
        Dim bShowBtn As Boolean
        Dim objSubForm As Object
        Dim objParent As Object
        Dim objReturn As Object
        Dim objReturn2 As Object
        Dim objReturn3 As Object
        Dim sReturnTag As String
        Dim objParentObj As Object
    End Structure

    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.DefaultValue(GetType(Color), "LightSteelBlue")> _
    Public Property DGVRowAlternatingColour() As Color
        Get
            Return DGVAlternatingColour
        End Get
        Set(ByVal value As Color)
            ' The setter also forces black text on the rows' default style, whatever fore colour
            ' was set before. In design mode, Invalidate makes the designer surface show the new
            ' colour at once.
            DGVAlternatingColour = value
            With Me
                .RowsDefaultCellStyle.BackColor = DGVAlternatingColour
                .RowsDefaultCellStyle.ForeColor = Color.Black
            End With
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.DefaultValue(GetType(Color), "White")> _
    Public Property DGVRowAlternatingRowColour() As Color
        Get
            Return DGVAlternatingRowColour
        End Get
        Set(ByVal value As Color)
            ' Goes to AlternatingRowsDefaultCellStyle, which the grid applies to rows 1, 3, 5 and
            ' so on, over the colour of DGVRowAlternatingColour. Text on those rows is also forced
            ' to black.
            DGVAlternatingRowColour = value
            With Me
                .AlternatingRowsDefaultCellStyle.BackColor = DGVAlternatingRowColour
                .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            End With
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.DefaultValue(GetType(Color), "LightYellow")> _
    Public Property DGVRowSelectionColor() As Color
        Get
            Return DGVSelectionRowColor
        End Get
        Set(ByVal value As Color)
            ' Only the selection back colour is set here; the selection fore colour keeps whatever
            ' the default style holds.
            DGVSelectionRowColor = value
            With Me
                .DefaultCellStyle.SelectionBackColor = DGVSelectionRowColor
            End With
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom"), _
    System.ComponentModel.DefaultValue("Boolean")> _
    Public Property DataGridContextMenu() As Boolean
        Get
            Return DGVContextMenu
        End Get
        Set(ByVal value As Boolean)
            ' Takes effect on the next right click, since the MouseClick handler reads the field
            ' each time.
            DGVContextMenu = value
        End Set
    End Property

    ''' <summary>
    ''' Runs after every data binding. Columns share the width by Fill. Bound, visible columns of
    ''' type Decimal, Int64 or Int32 are right-aligned, and every other type keeps its alignment.
    ''' The grid then switches to EditOnEnter, so a cell enters edit as soon as it becomes current.
    ''' An exception from any column ends the loop and is discarded, which leaves the later columns
    ''' and the edit mode unchanged.
    ''' </summary>
    Private Sub DralaNor_DataGridView_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles Me.DataBindingComplete
        Try
            With Me
                .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
                Dim i As Integer
                For i = 0 To .Columns.Count - 1 Step 1
                    With .Columns(i)
                        If .IsDataBound And .Visible = True Then
                            If .ValueType.Equals(GetType(System.Decimal)) Then
                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            ElseIf .ValueType.Equals(GetType(System.Int64)) Or .ValueType.Equals(GetType(System.Int32)) Then
                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            End If
                        End If
                    End With
                Next
                .EditMode() = DataGridViewEditMode.EditOnEnter
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Draws the header cells itself. Every cell with RowIndex -1, meaning the column headers and
    ''' the top-left corner cell, gets the Header image stretched by TekenAchtergrond, its text
    ''' centred and a border. e.Handled is then set so the grid does not paint over it. Data cells
    ''' fall through to default painting. If an exception occurs before e.Handled is set, it is
    ''' discarded and the grid then paints that header in its default way.
    ''' </summary>
    Private Sub DralaNor_DataGridView_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Me.CellPainting

        Try
            With Me
                If e.RowIndex = -1 Then
                    Dim obj As Image = My.Resources.Resources.Header
                    ' Index 1 makes TekenAchtergrond read from X 0, so the whole image is
                    ' stretched over the header cell.
                    TekenAchtergrond(e.Graphics, obj, e.CellBounds, 1)
                    Dim sf As New StringFormat
                    sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show

                    Dim newSize As System.Drawing.SizeF
                    ' Measures the header text with the cell size as the layout box, so long text
                    ' is measured as it would wrap inside the cell. Both StringFormats use
                    ' HotkeyPrefix.Show, so the measured and the drawn text agree.
                    newSize = e.Graphics.MeasureString(CStr(e.Value), .Font, _
                       New System.Drawing.SizeF(e.CellBounds.Width, e.CellBounds.Height), sf)


                    Dim textSize As System.Drawing.Size = System.Drawing.Size.Empty
                    ' Size.Ceiling rounds both sides up: a measured 41.3 by 13.2 becomes 42 by 14,
                    ' so the text rectangle is never smaller than the text.
                    textSize = Size.Ceiling(newSize)


                    Dim textRect As Rectangle = e.CellBounds
                    ' Centres the text box in the cell. Example, when the centre branches apply: a
                    ' cell at 0, 0 that is 100 by 22 with text 41 by 13 gives X = (100 - 41 + 1) /
                    ' 2 = 30 and Y = (22 - 13 + 1) / 2 = 5, so the text is drawn in the rectangle
                    ' 30, 5, 41, 13.
                    textRect = HAlignWithin(textSize, textRect, ContentAlignment.MiddleCenter)
                    textRect = VAlignWithin(textSize, textRect, ContentAlignment.MiddleCenter)

                    Dim drawFormat As New StringFormat()
                    drawFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show

                    ' The text brush uses a fixed ARGB colour, not the header style's fore colour,
                    ' and is disposed right after the text is drawn.
                    Dim brush As New SolidBrush(Color.FromArgb(21, 66, 139))
                    e.Graphics.DrawString(CStr(e.Value), .Font, brush, textRect, drawFormat)
                    brush.Dispose()


                    ' DrawRectangle covers Width + 1 by Height + 1 pixels, so one pixel is taken
                    ' off the height to keep the bottom line inside the cell. The left line is
                    ' drawn one pixel left of the cell.
                    Dim r As New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - 1)
                    e.Graphics.DrawRectangle(Pens.LightSlateGray, r)
                    e.Handled = True
                End If

                ' These run on every CellPainting call, data cells included, so any other setting
                ' of these three colours is put back on the next paint.
                Me.BackgroundColor = Color.White
                Me.RowHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
                Me.RowHeadersDefaultCellStyle.SelectionBackColor = Color.LightSteelBlue
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stretches an image into r. index picks a source X of (index - 1) * obj.Width; CellPainting
    ''' passes 1, so the source starts at 0. marge holds edge widths that are kept unscaled on each
    ''' side. They are all 0 here, so every edge slice has no area and only the middle or centre
    ''' slice draws. The slicing depends on whether r is taller than the image, wider, both or
    ''' neither. A Nothing image draws nothing.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        If obj Is Nothing Then Return
        Dim imgWidth As Integer = obj.Width
        Dim marge As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)
        Dim xpos As Integer = (index - 1) * imgWidth
        Dim ypos As Integer = 0
        Dim destX As Integer = r.Left
        Dim destY As Integer = r.Top
        Dim srcR As Rectangle
        Dim destR As Rectangle
        ' Taller but not wider: top, middle and bottom strips, each as wide as r. Example with
        ' zero margins: a 100 by 20 image drawn into an 80 by 30 cell draws only the middle, from
        ' source 0, 0, 100, 19 (one row is dropped below) to 80 by 30.
        If r.Height > obj.Height AndAlso r.Width <= imgWidth Then
            srcR = New Rectangle(xpos, ypos, imgWidth, marge.Top)
            destR = New Rectangle(destX, destY, r.Width, marge.Top)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle(xpos, ypos + marge.Top, imgWidth, obj.Height - (marge.Top - marge.Bottom))
            destR = New Rectangle(destX, destY + marge.Top, r.Width, r.Height - (marge.Top - marge.Bottom))
            ' With no top or bottom margin the source loses its last pixel row, so the stretched
            ' middle comes from rows 0 to Height - 2 of the image.
            If (marge.Top + marge.Bottom) = 0 Then srcR.Height -= 1
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle(xpos, ypos + (obj.Height - marge.Bottom), imgWidth, marge.Bottom)
            destR = New Rectangle(destX, destY + (r.Height - marge.Bottom), r.Width, marge.Bottom)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            Return
        End If
        ' Wider but not taller: left, middle and right strips, each as high as r. With zero
        ' margins only the middle draws, and here it uses the full image height.
        If r.Height <= obj.Height AndAlso r.Width > imgWidth Then
            srcR = New Rectangle(xpos, ypos, marge.Left, obj.Height)
            destR = New Rectangle(destX, destY, marge.Left, r.Height)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle((xpos + marge.Left), ypos, imgWidth - (marge.Left - marge.Right), obj.Height)
            destR = New Rectangle(destX + marge.Left, destY, r.Width - (marge.Left - marge.Right), r.Height)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle((xpos + (imgWidth - marge.Right)), ypos, marge.Right, obj.Height)
            destR = New Rectangle((destX + (r.Width - marge.Right)), destY, marge.Right, r.Height)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            Return
        End If
        ' Fits both ways: one draw of the whole image less its last row, scaled to r. Example: a
        ' 100 by 20 image drawn into a 90 by 18 cell draws source 0, 0, 100, 19 into 90 by 18.
        If r.Height <= obj.Height AndAlso r.Width <= imgWidth Then
            srcR = New Rectangle((index - 1) * imgWidth, 0, imgWidth, obj.Height - 1)
            g.DrawImage(obj, New Rectangle(destX, destY, r.Width, r.Height), srcR, GraphicsUnit.Pixel)
            Return
        End If
        ' Larger both ways: nine pieces, corners and edges first and the centre last. With zero
        ' margins only the centre draw covers any area.
        If r.Height > obj.Height AndAlso r.Width > imgWidth Then
            srcR = New Rectangle(xpos, ypos, marge.Left, marge.Top)
            destR = New Rectangle(destX, destY, marge.Left, marge.Top)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle(xpos, (ypos + (obj.Height - marge.Bottom)), marge.Left, marge.Bottom)
            destR = New Rectangle(destX, (destY + (r.Height - marge.Bottom)), marge.Left, marge.Bottom)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle(xpos, ypos + marge.Top, marge.Left, obj.Height - (marge.Top - marge.Bottom))
            destR = New Rectangle(destX, destY + marge.Top, marge.Left, r.Height - (marge.Top - marge.Bottom))
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle(xpos + marge.Left, ypos, imgWidth - (marge.Left - marge.Right), marge.Top)
            destR = New Rectangle(destX + marge.Left, destY, r.Width - (marge.Left - marge.Right), marge.Top)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle((xpos + (imgWidth - marge.Right)), ypos, marge.Right, marge.Top)
            destR = New Rectangle((destX + (r.Width - marge.Right)), destY, marge.Right, marge.Top)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle(xpos + (imgWidth - marge.Right), ypos + marge.Top, marge.Right, obj.Height - (marge.Top - marge.Bottom))
            destR = New Rectangle(destX + (r.Width - marge.Right), destY + marge.Top, marge.Right, r.Height - (marge.Top - marge.Bottom))
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle(xpos + (imgWidth - marge.Right), ypos + (obj.Height - marge.Bottom), marge.Right, marge.Bottom)
            destR = New Rectangle(destX + (r.Width - marge.Right), destY + (r.Height - marge.Bottom), marge.Right, marge.Bottom)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle(xpos + marge.Left, ypos + (obj.Height - marge.Bottom), imgWidth - (marge.Left - marge.Right), marge.Bottom)
            destR = New Rectangle(destX + marge.Left, destY + (r.Height - marge.Bottom), r.Width - (marge.Left - marge.Right), marge.Bottom)
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
            srcR = New Rectangle(xpos + marge.Left, ypos + marge.Top, imgWidth - (marge.Left - marge.Right), obj.Height - (marge.Top - marge.Bottom))
            destR = New Rectangle(destX + marge.Left, destY + marge.Top, r.Width - (marge.Left - marge.Right), r.Height - (marge.Top - marge.Bottom))
            g.DrawImage(obj, destR, srcR, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' Returns withinThis narrowed to alignThis.Width and shifted. It moves to the right edge when
    ''' align matches anyRight, is centred when it matches anyCenter, and otherwise stays at the
    ''' left. Rectangle is a structure passed ByVal, so the caller's rectangle is unchanged and only
    ''' the return value counts. The / gives a Double, which is rounded half to even when it is
    ''' stored in X.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If (align And anyRight) <> 0 Then
            withinThis.X += withinThis.Width - alignThis.Width
        ElseIf (align And anyCenter) <> 0 Then
            withinThis.X += (withinThis.Width - alignThis.Width + 1) / 2
        End If
        withinThis.Width = alignThis.Width
        Return withinThis
    End Function

    ''' <summary>
    ''' Same as HAlignWithin for the vertical axis, using anyBottom and anyMiddle: Y moves to the
    ''' bottom or the middle, and Height becomes alignThis.Height.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If (align And anyBottom) <> 0 Then
            withinThis.Y += withinThis.Height - alignThis.Height
        ElseIf (align And anyMiddle) <> 0 Then
            withinThis.Y += (withinThis.Height - alignThis.Height + 1) / 2
        End If
        withinThis.Height = alignThis.Height
        Return withinThis
    End Function

    ''' <summary>
    ''' Checks the key in msg.WParam, the virtual-key code without modifier bits, so Shift+Enter is
    ''' treated like Enter. Enter becomes a Tab keystroke, so it moves to the next cell instead of
    ''' the next row. Escape cancels the current edit and Insert appends a row. These three return
    ''' True, so the grid never sees them, even when adding the row fails. Every other key goes to
    ''' the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If msg.WParam.ToInt32 = CInt(Keys.Enter) Then
            ' SendKeys.Send queues a Tab keystroke, which the grid then handles like a Tab press
            ' after this call returns.
            SendKeys.Send("{Tab}")
            Return True
        ElseIf msg.WParam.ToInt32 = CInt(Keys.Escape) Then
            ' CancelEdit reverts the cell to its stored value; the key counts as handled even when
            ' no edit is in progress.
            Me.CancelEdit()
            Return True
        ElseIf msg.WParam.ToInt32 = CInt(Keys.Insert) Then
            Try
                ' On a data-bound grid Rows.Add throws; the exception is discarded and the key
                ' still counts as handled.
                Me.Rows.Add()
            Catch ex As Exception

            End Try
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Records the row whose editor is being shown. SelectionChanged then keeps the current cell on
    ''' that row: if the selection moves, for example from row 3 to row 4 in column 2, the current
    ''' cell goes back to row 3, column 2.
    ''' </summary>
    Private Sub EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        m_EditingRow = Me.CurrentRow.Index
    End Sub


    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        If m_EditingRow >= 0 Then
            Dim Index As Integer = m_EditingRow
            ' Reset before setting CurrentCell, because that assignment raises SelectionChanged
            ' again; with the index still set, the handler would act a second time.
            m_EditingRow = -1
            Me.CurrentCell = Me.Rows(Index).Cells(CurrentCell.ColumnIndex)
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the shared stucLookup, so the settings hold for every lookup column opened
    ''' afterwards in any grid until the next call. dgvCellTag is left alone. textValidating
    ''' defaults to True, which makes the lookup editor resolve the picked entry when it loses
    ''' focus.
    ''' </summary>
    Public Sub AddLookupData(ByVal ColumnName As String, _
                             ByVal HeaderText As String, _
                             ByVal SetQuerry As String, _
                             ByVal WhereClause As String, _
                             ByVal ReturnValue As String, _
                             Optional ByVal RankingField As String = "", _
                             Optional ByVal AssemblyName As String = "", _
                             Optional ByVal FormName As String = "", _
                             Optional ByVal btextValidating As Boolean = True)
        stucLookup.columnName = ColumnName
        stucLookup.ConnStr = HeaderText
        stucLookup.QueryStr = SetQuerry
        stucLookup.WhereStr = WhereClause
        stucLookup.ReturnValue = ReturnValue
        stucLookup.AssemblyName = AssemblyName
        stucLookup.FormName = FormName
        stucLookup.RankingField = RankingField
        stucLookup.textValidating = btextValidating
    End Sub

    ''' <summary>
    ''' Copies every argument into the shared stucDropDown; the ByRef parameters are only read, and
    ''' object arguments are stored as references. A DropDownCell picks its fore colour from
    ''' bShowBtn when it is constructed, so cells created before this call keep that colour until
    ''' their editor sets it on leave.
    ''' </summary>
    Public Sub AddDropDownData(ByRef sMaxLength As String, _
                               ByRef iDecimalPoint As Integer, _
                               ByRef cEnableForeColour As Color, _
                               ByRef cDisableForeColour As Color, _
                               ByRef bShowBtn As Boolean, _
                               ByRef objForm As Object, _
                               ByRef objParentSetting As Object, _
                               ByRef objReturnValue As Object, _
                               ByRef objReturnValue2 As Object, _
                               ByRef objReturnValue3 As Object, _
                               ByRef sTag As String, _
                               ByRef objParentObject As Object)
        stucDropDown.sMaxLength = sMaxLength
        stucDropDown.iDecimalPoint = iDecimalPoint
        stucDropDown.cEnableForeColour = cEnableForeColour
        stucDropDown.cDisableForeColour = cDisableForeColour
        stucDropDown.bShowBtn = bShowBtn
        stucDropDown.objSubForm = objForm
        stucDropDown.objParent = objParentSetting
        stucDropDown.objReturn = objReturnValue
        stucDropDown.objReturn2 = objReturnValue2
        stucDropDown.objReturn3 = objReturnValue3
        stucDropDown.sReturnTag = sTag
        stucDropDown.objParentObj = objParentObject
    End Sub

    ''' <summary>
    ''' Sets the shared number-box settings. A Maxlength of 0, the default, makes FnumberboxCell
    ''' leave the editor's MaxLength unchanged. DecimalPoint and AllowNegative are applied at each
    ''' edit start.
    ''' </summary>
    Public Sub AddNumberBox(ByVal bAllowNegative As Boolean, _
                            ByVal iDecimalPoint As Integer, _
                            Optional ByVal Maxlength As Integer = 0)
        stucNumberBox.AllowNegative = bAllowNegative
        stucNumberBox.DecimalPoint = iDecimalPoint
        stucNumberBox.Maxlength = Maxlength
    End Sub

    Protected Overrides Sub OnCellBeginEdit(ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        MyBase.OnCellBeginEdit(e)
    End Sub
    ''' <summary>
    ''' A row whose back colour is Red is turned Aqua when it passes validation. Only for such a row
    ''' is the base method called, which raises the RowValidated event, so handlers of that event
    ''' are not called for other rows. Errors are shown in a message box.
    ''' </summary>
    Protected Overrides Sub OnRowValidated(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If Me.CurrentRow IsNot Nothing Then
                If Me.CurrentRow.DefaultCellStyle.BackColor = Color.Red Then
                    Me.CurrentRow.DefaultCellStyle.BackColor = Color.Aqua
                    MyBase.OnRowValidated(e)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Protected Overrides Sub OnCellEndEdit(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Clears the row error text that OnCellValidating may have set. A cancelled validation
        ' keeps the cell in edit, so this runs only once a value has been accepted.
        Me.Rows(e.RowIndex).ErrorText = String.Empty
        ' A lookup or drop-down cell that finishes editing gets the shared tag its editor last
        ' wrote. Those editors write it in OnLeave and OnValidated, before the grid ends the edit.
        If TypeOf Me.Rows(e.RowIndex).Cells(e.ColumnIndex) Is LookupCell OrElse TypeOf Me.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DropDownCell Then
            Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag() = stucLookup.dgvCellTag
        End If
        ' The base call raises CellEndEdit after the tag is set, so its handlers see the new tag.
        MyBase.OnCellEndEdit(e)
    End Sub
    ''' <summary>
    ''' Applies the rule AddValidation stored for the column. The DataView filters dtValidation by
    ''' column name, doubling apostrophes, so a name like Col'A becomes 'Col''A'. Checks run only
    ''' when exactly one rule matches, so a column added twice is not checked. The Required and
    ''' Style checks are independent: an empty value under a Style rule can fail both, and the style
    ''' message then replaces Empty Text. The base method runs last, so CellValidating handlers see
    ''' the cancel flag already set.
    ''' </summary>
    Protected Overrides Sub OnCellValidating(ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Try
            Dim iCount As Integer
            Dim iLoopCount As Integer = Me.dtValidation.Rows.Count - 1
            Dim bError As Boolean
            If iLoopCount <> -1 Then
                iCount = 0
                bError = False
                Dim dtVaildSchema As New DataView(dtValidation, "Name='" & Me.Columns(e.ColumnIndex).Name.Replace("'", "''") & "'", Nothing, DataViewRowState.CurrentRows)
                If dtVaildSchema.Count = 1 Then
                    ' Column 1 is Required. AddValidation types it Boolean, so CBool reads it
                    ' directly.
                    If CBool(dtVaildSchema(0)(1)) = True Then
                        If String.IsNullOrEmpty(e.FormattedValue.ToString) = True Then
                            Me.Rows(e.RowIndex).ErrorText = "Empty Text"
                            e.Cancel = True
                        End If
                    End If
                    If Not dtVaildSchema(0)(2).ToString = "" Then
                        Dim sValidateStyle As String = dtVaildSchema(0)(2).ToString
                        ' Style codes are the ValidationStyle values written as text by
                        ' AddValidation: 0 integer, 1 double, 2 e-mail, 3 date. Any other text
                        ' runs no check.
                        If sValidateStyle = "0" Then
                            bError = IsNumericInt(e.FormattedValue.ToString)
                        ElseIf sValidateStyle = "1" Then
                            bError = IsNumericDouble(e.FormattedValue.ToString)
                        ElseIf sValidateStyle = "2" Then
                            bError = IsEmail(e.FormattedValue.ToString)
                        ElseIf sValidateStyle = "3" Then
                            bError = IsDate(e.FormattedValue.ToString)
                        End If
                        ' bError True means the check failed, since each of these helpers returns
                        ' True when the text does not match. The row gets the rule's Message and
                        ' the cell stays in edit.
                        If bError = True Then
                            Me.Rows(e.RowIndex).ErrorText = dtVaildSchema(0)(3).ToString
                            e.Cancel = bError
                        End If
                    End If
                End If
            End If
            MyBase.OnCellValidating(e)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the text cannot be read as a Double. NumberStyles.Any allows signs,
    ''' thousands separators, currency symbols, parentheses and exponents, and the Nothing provider
    ''' means the current culture's symbols. With . as the decimal separator, 1.5e3 passes as 1500
    ''' and abc fails.
    ''' </summary>
    Private Function IsNumericDouble(ByVal ValueToCheck As Object) As Boolean
        Dim result As Double = 0
        Return Not Double.TryParse(ValueToCheck.ToString(), Globalization.NumberStyles.Any, Nothing, result)
    End Function

    ''' <summary>
    ''' Returns True when the text cannot be read as an Integer under the same rules. 3000000000
    ''' fails because it is beyond the Integer range, and a value with a non-zero fraction, such as
    ''' 2.5, fails too.
    ''' </summary>
    Private Function IsNumericInt(ByVal ValueToCheck As Object) As Boolean
        Dim result As Integer = 0
        Return Not Integer.TryParse(ValueToCheck.ToString(), Globalization.NumberStyles.Any, Nothing, result)

    End Function

    Private Function IsEmail(ByVal ValueToCheck As Object) As Boolean
        Dim myRegEx As New System.Text.RegularExpressions.Regex("^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")
        Return Not myRegEx.IsMatch(ValueToCheck.ToString())
    End Function


    Private Function IsDate(ByVal ValueToCheck As Object) As Boolean
        ' Returns True on no match. The pattern is three numeric fields with a "/", "-" or "."
        ' between them and a four-digit year from 1000 to 2999. There is no time part and no check
        ' of day or month ranges.
        Dim myRegEx As New System.Text.RegularExpressions.Regex("^[0-3]?[0-9](/|-|\.)[0-3]?[0-9](/|-|\.)[1-2][0-9][0-9][0-9]$")
        Return Not myRegEx.IsMatch(ValueToCheck.ToString())
    End Function


    ''' <summary>
    ''' AddValidation stores a member as its number in text, and OnCellValidating compares that text
    ''' with 0 to 3. Renumbering a member therefore changes which check its columns get.
    ''' </summary>
    Public Enum ValidationStyle
        NumericInt = 0
        NumericDouble = 1
        Email = 2
        TrxDate = 3
    End Enum

    ''' <summary>
    ''' Puts the rule for a column into dtValidation in the layout OnCellValidating reads: name,
    ''' required, the style's code "0" to "3" (empty for no style check) and the message shown when
    ''' the style fails.
    ''' </summary>
    Public Sub AddValidation(ByVal ColumnName As String, _
                             ByVal Required As Boolean, _
                             Optional ByVal Style As ValidationStyle? = Nothing, _
                             Optional ByVal Message As String = "")
        ' Creates the layout on the first call only. Required is typed Boolean; the other three
        ' columns hold strings.
        If dtValidation.Columns.Count = 0 Then
            dtValidation.Columns.Add("Name")
            dtValidation.Columns.Add("Required", GetType(Boolean))
            dtValidation.Columns.Add("Style")
            dtValidation.Columns.Add("Message")
        End If
        ' No Style stores an empty string, which skips the style check; ValidationStyle.Email
        ' stores 2. A second rule for the same column name is added as a new row, not merged, and
        ' then neither rule is applied.
        dtValidation.Rows.Add(ColumnName, Required, If(Style.HasValue, CInt(Style.Value).ToString, ""), Message)
    End Sub

    ' Add a custom event    
    Public Event RowDelete_Click()
    ''' <summary>
    ''' Raised once by Delete All Rows before Rows.Clear. It is not raised again when clearing falls
    ''' back to removing rows one at a time.
    ''' </summary>
    Public Event RowDeleteAll_Click()
    ''' <summary>
    ''' On a right click, when DataGridContextMenu is True, opens GridOption at the pointer. Copy
    ''' and Copy All are disabled when the grid does not let users add rows or when it is
    ''' data-bound.
    ''' </summary>
    Private Sub DralaNor_DataGridViewEntry_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        If DGVContextMenu = True Then
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                    With GridOption
                        .Opacity = 100
                        If Me.AllowUserToAddRows = False Then
                            ToolCopy.Enabled = False
                            ToolCopyAll.Enabled = False
                        End If
                        If Not Me.DataSource Is Nothing Then
                            ToolCopy.Enabled = False
                            ToolCopyAll.Enabled = False
                        End If
                        ' The menu opens at the pointer, in the grid's own coordinates.
                        .Show(Me, e.X, e.Y)
                    End With
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Acts on the menu item that is Selected, by its position in GridOption.Items: 0 deletes the
    ''' current row, 1 all rows, 2 adds a row, 3 prints, 4 copies the current row, 5 copies all rows
    ''' and 6 pastes. Reordering or inserting items, separators included, shifts these numbers. Any
    ''' exception closes the menu and refreshes the grid.
    ''' </summary>
    Private Sub GridOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridOption.Click
        Try
            Dim myMenu As ContextMenuStrip
            Dim myParent As Form
            myMenu = sender
            ' Every item is tested, so if more than one reported Selected, each of their actions
            ' would run in turn.
            For i As Integer = 0 To myMenu.Items.Count - 1
                If myMenu.Items(i).Selected Then
                    Select Case i
                        Case 0 ' Delete Row
                            Try
                                ' Handlers run before the row is removed, so they still see it as
                                ' CurrentRow. After a removal Mono can leave CurrentRow on another
                                ' row than the current cell's, so the cell is made current again.
                                Me.CurrentCell = Me(Me.CurrentCellAddress.X, Me.CurrentCellAddress.Y)
                                RaiseEvent RowDelete_Click()
                                ' For the new-row placeholder RemoveAt throws; the exception is
                                ' discarded and only the refresh follows.
                                Me.Rows.RemoveAt(Me.CurrentRow.Index)
                            Catch ex As Exception

                            End Try
                            Me.Refresh()
                        Case 1 ' Delete All Rows
                            Try
                                RaiseEvent RowDeleteAll_Click()
                                ' Clear throws on a data-bound grid, which sends control to the
                                ' fallback below.
                                Me.Rows.Clear()
                                Me.Refresh()
                            Catch ex As Exception
                                Me.Refresh()
                                ' Removes rows from Count - 2 down to 0 and leaves the last row,
                                ' which is the new-row entry when users may add rows. Going
                                ' backwards keeps each index valid. Example: with 5 rows it
                                ' removes rows 3, 2, 1 and 0.
                                For j As Integer = Me.Rows.Count - 2 To 0 Step -1
                                    Me.Rows.RemoveAt(Me.Rows(j).Index)
                                Next
                                Me.Refresh()
                            End Try
                            Me.Refresh()
                            GridOption.Close()
                            Me.Refresh()
                        Case 2 ' Add Rows
                            ' On a data-bound grid this throws; the outer Catch then closes the
                            ' menu and refreshes.
                            Me.Rows.Add()
                            Me.Refresh()
                        Case 3 ' Print
                            myMenu.Opacity = 0
                            Dim ctl As Object = Me.Parent
                            ' Walks up the parent chain to the first Form. DirectCast throws for
                            ' any other control, and the Catch moves one level up through a
                            ' late-bound Parent. The loop ends when a Form is found or the top of
                            ' the chain is passed.
                            Do Until ctl Is Nothing
                                Try
                                    myParent = DirectCast(ctl, Form)
                                    Exit Do
                                Catch ex As Exception
                                    ctl = ctl.parent
                                End Try
                            Loop
                            If PrintDialog.ShowDialog() = DialogResult.OK Then
                                PrintForm.PrinterSettings = PrintDialog.PrinterSettings
                                ' myParent stays Nothing when no Form is found in the parent chain.
                                PrintForm.Form = myParent
                                ' PrintToPreview shows a preview instead of sending pages straight
                                ' to the printer.
                                PrintForm.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
                                PrintForm.Form.Refresh()
                                PrintForm.Print()
                            End If
                        Case 4  ' Copy Rows
                            If ToolCopy.Enabled Then
                                ' The clipboard grid is rebuilt before the copy, so a failed copy
                                ' leaves it empty; that is why paste is then disabled and its
                                ' caption reset.
                                Call pgInitializeContextMenuDGV()
                                If pgCopyRow() = True Then
                                    ToolPaste.Enabled = True
                                    blnCopyRow = True
                                    blnCopyAllRow = False
                                    ' A single-row copy always pastes one row, so the caption is
                                    ' fixed here; for Copy All, pgCopyAllRow sets the count.
                                    ToolPaste.Text = "Paste (1)"
                                Else
                                    ToolPaste.Text = "Paste"
                                    ToolPaste.Enabled = False
                                End If
                            End If
                            Me.Refresh()
                            GridOption.Close()
                            Me.Refresh()
                        Case 5 ' Copy All Rows
                            If ToolCopyAll.Enabled Then
                                Call pgInitializeContextMenuDGV()
                                If pgCopyAllRow() = True Then
                                    ToolPaste.Enabled = True
                                    blnCopyRow = False
                                    blnCopyAllRow = True
                                Else
                                    ToolPaste.Text = "Paste"
                                    ToolPaste.Enabled = False
                                End If
                            End If
                            Me.Refresh()
                            GridOption.Close()
                            Me.Refresh()
                        Case 6 ' Paste
                            ' Paste does nothing unless a copy succeeded, since only a successful
                            ' copy enables ToolPaste.
                            If ToolPaste.Enabled Then
                                'Start the splash screen thread.
                                Dim splashthread As Threading.Thread = Nothing
                                ' BackgroundProcessBar runs on a background thread, which does not
                                ' keep the process alive. It is started before the paste, so it
                                ' runs while the UI thread is busy.
                                splashthread = New System.Threading.Thread(AddressOf BackgroundProcessBar)
                                Me.Cursor = Cursors.WaitCursor
                                splashthread.Priority = Threading.ThreadPriority.Highest
                                splashthread.IsBackground = True
                                splashthread.Start()
                                Try
                                    ' BeginInit, SuspendLayout on the grid and its parent, and
                                    ' disabling the parent hold off layout and user input while
                                    ' many cells are written. They are undone after the paste.
                                    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
                                    Me.SuspendLayout()
                                    Me.Parent.SuspendLayout()
                                    Me.Parent.Enabled = False
                                    If blnCopyRow = True And blnCopyAllRow = False Then
                                        Call pgPasteRow()
                                    ElseIf blnCopyRow = False And blnCopyAllRow = True Then
                                        Call pgPasteAllRow()
                                    End If
                                    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
                                    Me.ResumeLayout(False)
                                    Me.Parent.ResumeLayout(False)
                                    Me.Parent.Enabled = True
                                    ' The one-second pause keeps the wait cursor up for at least
                                    ' that long after the paste.
                                    Threading.Thread.Sleep(1000)
                                Catch ex As Exception
                                    Threading.Thread.ResetAbort()
                                    Threading.Thread.Sleep(1000)
                                    SplashForm.LoadingCircle1.Active = False
                                Finally
                                    Me.Cursor = Cursors.Default
                                    Application.DoEvents()
                                    SplashForm.LoadingCircle1.Active = False
                                End Try
                            End If
                            Me.Refresh()
                            GridOption.Close()
                            Me.Refresh()
                    End Select
                End If
            Next i
        Catch ex As Exception
            GridOption.Close()
            Me.Refresh()
        End Try
    End Sub
    ''' <summary>
    ''' Gives dgContextMenu one column per column of this grid, in the same order. Each is named
    ''' after the grid column or, when that name is empty, after its index as text, so column 3
    ''' without a name becomes 3. Copy and paste address cells by column index and rely on this
    ''' order.
    ''' </summary>
    Private Sub pgInitializeContextMenuDGV()
        If Not (dgContextMenu Is Nothing) = True Then
            dgContextMenu.Rows.Clear()
            dgContextMenu.Columns.Clear()
        Else
            dgContextMenu = New DataGridView
        End If
        With Me
            Dim numColumn As Integer
            Dim ColumnName As String
            For numColumn = 0 To .Columns.Count - 1
                ColumnName = ""
                Try
                    If .Columns(numColumn).Name.Length > 0 Then
                        ColumnName = .Columns(numColumn).Name
                    Else
                        ColumnName = numColumn
                    End If
                Catch ex As Exception
                    ColumnName = numColumn
                End Try
                dgContextMenu.Columns.Add(ColumnName, ColumnName)
                Try
                    ' CStr of a Nothing Tag is an empty string, so columns without a Tag pass none
                    ' on. A Tag that cannot be turned into a String throws, and the empty Catch
                    ' skips it.
                    If CStr(.Columns(numColumn).Tag).Length > 0 Then
                        dgContextMenu.Columns(numColumn).Tag = .Columns(numColumn).Tag
                    End If
                Catch ex As Exception
                End Try
            Next
        End With
    End Sub

    ''' <summary>
    ''' Copies the current row into a new row of dgContextMenu and returns True. A cell counts as
    ''' blank when it is Nothing or its text is empty. If every cell is blank, nothing is copied and
    ''' the user gets the NoCopyData messages with the 1-based row number, so row index 4 is
    ''' reported as 5. With no current row the loop throws and the SelectRow warning is shown
    ''' instead.
    ''' </summary>
    Private Function pgCopyRow() As Boolean
        Try
            Dim numColumn As Integer
            Dim intBlankCount As Integer = 0
            Dim numRowsAdd As Integer = 0
            pgCopyRow = True
            With Me
                Try
                    For numColumn = 0 To .Columns.Count - 1
                        If Not .CurrentRow.Cells(numColumn).Value Is Nothing Then
                            If CStr(.CurrentRow.Cells(numColumn).Value) = "" Then
                                intBlankCount += 1
                            End If
                        Else
                            intBlankCount += 1
                        End If
                    Next
                Catch ex As Exception
                    Me.gclsError.gf_ErrorHandler("SelectRow", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End Try
                If intBlankCount = .Columns.Count Then
                    Me.gclsError.gf_ErrorHandler(Me.gclsError.gf_GetError("NoCopyData1") & " " & CStr(.CurrentRow.Index + 1) & " " & Me.gclsError.gf_GetError("NoCopyData2"))
                    Return False
                End If
                ' Cells that are Nothing stay empty in the copy. Cell tags are copied only for
                ' columns whose own Tag has text, the same rule used for the clipboard columns.
                numRowsAdd = dgContextMenu.Rows.Add()
                For numColumn = 0 To .Columns.Count - 1
                    If Not .CurrentRow.Cells(numColumn).Value Is Nothing Then
                        dgContextMenu.Rows(numRowsAdd).Cells(numColumn).Value = .CurrentRow.Cells(numColumn).Value
                        Try
                            If CStr(.Columns(numColumn).Tag).Length > 0 Then
                                dgContextMenu.Rows(numRowsAdd).Cells(numColumn).Tag = .CurrentRow.Cells(numColumn).Tag
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
            End With
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Copies every row that has at least one non-blank cell into the row of dgContextMenu with the
    ''' same index. A cell is blank when it is Nothing, DBNull or empty text, and blank rows are
    ''' skipped but counted. An empty grid returns False, and all rows blank gives the NoCopyAllData
    ''' warning and False. Otherwise the paste caption shows how many rows were copied, so 4 rows
    ''' with 1 blank give Paste (3), and the function returns the True set at its start.
    ''' </summary>
    Private Function pgCopyAllRow() As Boolean
        Try
            Dim numRow As Integer
            Dim numColumn As Integer
            Dim intBlankCount As Integer = 0
            Dim intBlankRowCount As Integer = 0
            pgCopyAllRow = True
            With Me
                If .Rows.Count > 0 Then
                    ' Rows are added up front so the copy can write by this grid's row index;
                    ' skipped rows stay empty there and are skipped again when pasting.
                    dgContextMenu.Rows.Add(.Rows.Count - 1)
                    For numRow = 0 To .Rows.Count - 1
                        intBlankCount = 0
                        For numColumn = 0 To .Columns.Count - 1
                            If Not .Rows(numRow).Cells(numColumn).Value Is Nothing Then
                                If Not .Rows(numRow).Cells(numColumn).Value Is [DBNull].Value Then
                                    If CStr(.Rows(numRow).Cells(numColumn).Value) = "" Then
                                        intBlankCount += 1
                                    End If
                                Else
                                    intBlankCount += 1
                                End If
                            Else
                                intBlankCount += 1
                            End If
                        Next
                        ' A row is copied only when at least one cell is not blank: with 3 columns
                        ' and 3 blank cells, the row is skipped and counted in intBlankRowCount.
                        If Not intBlankCount = .Columns.Count Then
                            For numColumn = 0 To .Columns.Count - 1
                                If Not .Rows(numRow).Cells(numColumn).Value Is Nothing Then
                                    dgContextMenu.Rows(numRow).Cells(numColumn).Value = .Rows(numRow).Cells(numColumn).Value
                                    Try
                                        If CStr(.Columns(numColumn).Tag).Length > 0 Then
                                            dgContextMenu.Rows(numRow).Cells(numColumn).Tag = .Rows(numRow).Cells(numColumn).Tag
                                        End If
                                    Catch ex As Exception

                                    End Try

                                End If
                            Next
                        Else
                            intBlankRowCount += 1
                        End If
                    Next
                    If intBlankRowCount = .Rows.Count Then
                        Me.gclsError.gf_ErrorHandler("NoCopyAllData", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    ElseIf .Rows.Count - intBlankRowCount > 0 Then
                        Me.ToolPaste.Text = "Paste (" & CStr(.Rows.Count - intBlankRowCount) & ")"
                    End If
                Else
                    Return False
                End If
            End With
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Pastes the single copied row into the current row. The loop stops at the first cell holding
    ''' text and leaves the counter at 1. A row with any content asks Overwrite through
    ''' gf_DialogResult and is pasted only on Yes; an all-empty row is pasted without asking. With
    ''' no current row, the SelectPasteRow warning is shown and nothing is pasted.
    ''' </summary>
    Private Function pgPasteRow() As Boolean
        Try
            Dim numColumn As Integer
            Dim intBlankCount As Integer = 0
            With Me
                Try
                    For numColumn = 0 To .Columns.Count - 1
                        If Not .CurrentRow.Cells(numColumn).Value Is Nothing Then
                            If Not .CurrentRow.Cells(numColumn).Value Is [DBNull].Value Then
                                If Not CStr(.CurrentRow.Cells(numColumn).Value) = "" Then
                                    intBlankCount += 1
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Catch ex As Exception
                    Me.gclsError.gf_ErrorHandler("SelectPasteRow", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End Try
            End With
            With dgContextMenu
                If intBlankCount > 0 Then
                    If Me.gclsError.gf_DialogResult("Overwrite") = Windows.Forms.DialogResult.Yes Then
                        Call pgPasteRowDetail()
                    End If
                Else
                    Call pgPasteRowDetail()
                End If
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes each non-blank row of dgContextMenu into the current row, column by column. Every
    ''' column is overwritten, with Nothing where the copied cell was empty. Hidden columns are made
    ''' visible for the duration and hidden again at the end; their indexes are kept as text in
    ''' strColumnHidelist, which has 16 slots. Errors are shown in a message box.
    ''' </summary>
    Private Sub pgPasteRowDetail()
        Dim numColumnFirstVisible As Integer
        Try
            Dim strColumnHidelist(15) As String
            Dim numColumn As Integer
            With Me
                For numColumn = 0 To .Columns.Count - 1
                    If .Columns(numColumn).Visible Then
                        numColumnFirstVisible = numColumn
                        Exit For
                    End If
                Next
                Dim numColumnVisibleIndex As Integer = 0
                For numColumn = 0 To .Columns.Count - 1
                    If Not .Columns(numColumn).Visible Then
                        .Columns(numColumn).Visible = True
                        strColumnHidelist(numColumnVisibleIndex) = numColumn
                        numColumnVisibleIndex += 1
                    End If
                Next
            End With

            Dim numRow As Integer
            With dgContextMenu
                For numRow = 0 To .Rows.Count - 1
                    Dim intBlankCount As Integer = 0
                    For numColumn = 0 To .Columns.Count - 1
                        If Not .Rows(numRow).Cells(numColumn).Value Is Nothing Then
                            If Not .Rows(numRow).Cells(numColumn).Value Is [DBNull].Value Then
                                If CStr(.Rows(numRow).Cells(numColumn).Value) = "" Then
                                    intBlankCount += 1
                                End If
                            Else
                                intBlankCount += 1
                            End If
                        Else
                            intBlankCount += 1
                        End If
                    Next
                    If Not intBlankCount = .Columns.Count Then
                        ' Selection walks along the row as values are written: first cell 0, then
                        ' each written cell and the one after it, or the one before it for the
                        ' last column.
                        CurrentRow.Cells(0).Selected = True
                        For numColumn = 0 To .Columns.Count - 1
                            If CurrentRow.Cells(numColumn).Selected Then
                                If numColumn < .Columns.Count - 1 Then
                                    CurrentRow.Cells(numColumn + 1).Selected = True
                                Else
                                    CurrentRow.Cells(numColumn - 1).Selected = True
                                End If
                            End If
                            CurrentRow.Cells(numColumn).Value = .Rows(numRow).Cells(numColumn).Value
                            Try
                                If CStr(.Columns(numColumn).Tag).Length > 0 Then
                                    CurrentRow.Cells(numColumn).Tag = .Rows(numRow).Cells(numColumn).Tag
                                End If
                            Catch ex As Exception

                            End Try
                            CurrentRow.Cells(numColumn).Selected = True
                            If numColumn < .Columns.Count - 1 Then
                                CurrentRow.Cells(numColumn + 1).Selected = True
                            Else
                                CurrentRow.Cells(numColumn - 1).Selected = True
                            End If
                        Next
                        ' Ends with the selection on the first visible column, which was found
                        ' before the hidden columns were shown.
                        CurrentRow.Cells(numColumnFirstVisible).Selected = True
                    End If
                Next
            End With
            With Me
                ' Re-hides the recorded columns. It stops at the first empty slot, since slots are
                ' filled from 0 without gaps.
                For numColumn = 0 To strColumnHidelist.Length - 1
                    If Not strColumnHidelist(numColumn) Is Nothing Then
                        If strColumnHidelist(numColumn).Length > 0 Then
                            .Columns(CInt(strColumnHidelist(numColumn))).Visible = False
                        Else
                            Exit For
                        End If
                    Else
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pastes all copied rows after the existing ones. The start row, numRowsAdd, is the last row
    ''' of the grid, moved to a newly added row in the cases below. On a bound grid, rows are added
    ''' through the late-bound DataSource.Rows.Add, which needs a data source with such a member, as
    ''' a DataTable has. Clipboard row n goes to grid row numRowsAdd + n, so with numRowsAdd 3, row
    ''' 0 lands in row 3 and row 2 in row 5. Blank clipboard rows leave their target empty.
    ''' </summary>
    Private Function pgPasteAllRow() As Boolean
        Try
            Dim numRow As Integer
            Dim numColumn As Integer
            Dim intBlankCount As Integer = 0
            Dim numRowsAdd As Integer = 0
            Dim blSelected As Boolean = False
            Dim strColumnHidelist(15) As String
            Dim numColumnFirstVisible As Integer
            With Me
                numRowsAdd = .Rows.Count - 1
                For numColumn = 0 To .Columns.Count - 1
                    ' If any cell of the last row is selected, the paste starts on a newly added
                    ' row, so the selected bottom row is not written over.
                    If .Rows(numRowsAdd).Cells(numColumn).Selected Then
                        blSelected = True
                        If (Me.DataSource Is Nothing) Then
                            .Rows.Add()
                        Else
                            Me.DataSource.Rows.Add()
                        End If
                        numRowsAdd = .Rows.Count - 1
                        Exit For
                    End If
                Next
                ' When nothing there is selected, a new row is still added if the last row holds
                ' text in any cell; an empty last row becomes the first target row.
                If Not blSelected Then

                    For numColumn = 0 To .Columns.Count - 1
                        If Not .Rows(numRowsAdd).Cells(numColumn).Value Is Nothing Then
                            If Not CStr(.Rows(numRowsAdd).Cells(numColumn).Value) = "" Then
                                If (Me.DataSource Is Nothing) Then
                                    .Rows.Add()
                                Else
                                    Me.DataSource.Rows.Add()
                                End If
                                numRowsAdd = .Rows.Count - 1
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' Hidden columns are shown for the duration and hidden again at the end, as in
                ' pgPasteRowDetail; the first visible column is found before that.
                For numColumn = 0 To .Columns.Count - 1
                    If .Columns(numColumn).Visible Then
                        numColumnFirstVisible = numColumn
                        Exit For
                    End If
                Next
                Dim numColumnVisibleIndex As Integer = 0
                For numColumn = 0 To .Columns.Count - 1
                    If Not .Columns(numColumn).Visible Then
                        .Columns(numColumn).Visible = True
                        strColumnHidelist(numColumnVisibleIndex) = numColumn
                        numColumnVisibleIndex += 1
                    End If
                Next
            End With
            Dim intNumRow As Integer
            With dgContextMenu
                If Me.DataSource Is Nothing Then
                    ' Count - 1 rows are added for a clipboard of Count rows. The bound branch
                    ' adds the same number through the data source, with its loop running from 0
                    ' to Count - 2.
                    Me.Rows.Add(.Rows.Count - 1)
                Else
                    For intNumRow = 0 To .Rows.Count - 2
                        Me.DataSource.Rows.Add()
                    Next
                End If
                For numRow = 0 To .Rows.Count - 1

                    intBlankCount = 0
                    For numColumn = 0 To .Columns.Count - 1
                        If Not .Rows(numRow).Cells(numColumn).Value Is Nothing Then
                            If Not .Rows(numRow).Cells(numColumn).Value Is [DBNull].Value Then
                                If CStr(.Rows(numRow).Cells(numColumn).Value) = "" Then
                                    intBlankCount += 1
                                End If
                            Else
                                intBlankCount += 1
                            End If
                        Else
                            intBlankCount += 1
                        End If
                    Next
                    If Not intBlankCount = .Columns.Count Then
                        ' Selection walks along each target row as in pgPasteRowDetail and ends on
                        ' the first visible column.
                        Me.Rows(numRowsAdd + numRow).Cells(0).Selected = True
                        For numColumn = 0 To .Columns.Count - 1
                            If Me.Rows(numRowsAdd + numRow).Cells(numColumn).Selected Then
                                If numColumn < .Columns.Count - 1 Then
                                    Me.Rows(numRowsAdd + numRow).Cells(numColumn + 1).Selected = True
                                Else
                                    Me.Rows(numRowsAdd + numRow).Cells(numColumn - 1).Selected = True
                                End If
                            End If
                            Me.Rows(numRowsAdd + numRow).Cells(numColumn).Value = .Rows(numRow).Cells(numColumn).Value
                            Try
                                If CStr(.Columns(numColumn).Tag).Length > 0 Then
                                    Me.Rows(numRowsAdd + numRow).Cells(numColumn).Tag = .Rows(numRow).Cells(numColumn).Tag
                                End If
                            Catch ex As Exception

                            End Try
                            Me.Rows(numRowsAdd + numRow).Cells(numColumn).Selected = True
                            If numColumn < .Columns.Count - 1 Then
                                Me.Rows(numRowsAdd + numRow).Cells(numColumn + 1).Selected = True
                            Else
                                Me.Rows(numRowsAdd + numRow).Cells(numColumn - 1).Selected = True
                            End If
                        Next
                        Me.Rows(numRowsAdd + numRow).Cells(numColumnFirstVisible).Selected = True
                    End If
                Next
            End With
            With Me
                For numColumn = 0 To strColumnHidelist.Length - 1
                    If Not strColumnHidelist(numColumn) Is Nothing Then
                        If strColumnHidelist(numColumn).Length > 0 Then
                            .Columns(CInt(strColumnHidelist(numColumn))).Visible = False
                        Else
                            Exit For
                        End If
                    Else
                        Exit For
                    End If

                Next

            End With
        Catch ex As Exception
        End Try
    End Function

    ' Thru can help user can go back previous view
    Public Sub Get_UserChoose_first_VerticalScrollRowIndex_Display()
        ' Pairs with SetBack_UserChoose_first_VerticalScrollRowIndex_Display: this saves the first
        ' displayed row, and that method scrolls back to it. With no rows nothing is saved and the
        ' previous value is kept.
        With Me
            If .Rows.Count > 0 Then
                iUserSelectedFirstDisplayRowIndex = .FirstDisplayedScrollingRowIndex
            End If
        End With
    End Sub

    Public Sub SetBack_UserChoose_first_VerticalScrollRowIndex_Display()
        With Me
            If .Rows.Count > 0 Then
                ' With no rows the scroll position is left alone. The saved index is used as it
                ' is, so it must still be a row of the grid.
                .FirstDisplayedScrollingRowIndex = iUserSelectedFirstDisplayRowIndex
            End If
        End With
    End Sub

    ''' <summary>
    ''' Scrolls so that row iLoopRowIndex sits about half a screen below the top, unless it already
    ''' lies in the band from first displayed + half up to first displayed + shown - half. Example:
    ''' 9 rows shown gives 9 / 2 = 4.5, rounded half to even to 4. With row 20 at the top, only row
    ''' 24 is left alone, and row 30 makes row 26 the first displayed. The ByRef argument is only
    ''' read.
    ''' </summary>
    Public Sub AutoChanged_VerticalScrollRowIndex_Display_ByLoop(ByRef iLoopRowIndex As Integer)
        With Me
            Dim intRowsHalf As Integer = .DisplayedRowCount(False) / 2
            Dim iFirstRowIndex As Integer
            Dim intLoopRowIndex As Integer
            If Not (.FirstDisplayedScrollingRowIndex + intRowsHalf <= .Rows(iLoopRowIndex).Index AndAlso _
                    .FirstDisplayedScrollingRowIndex + .DisplayedRowCount(False) - intRowsHalf > .Rows(iLoopRowIndex).Index) Then
                iFirstRowIndex = .Rows(iLoopRowIndex).Index
                ' Math.Max keeps the start at 0 near the top: row 2 with a half of 4 gives 0, not
                ' -2.
                iFirstRowIndex = Math.Max(iFirstRowIndex - intRowsHalf, 0)
                ' A hidden row cannot be the first displayed row, so the first visible row of the
                ' grid is used instead; nothing scrolls when no row is visible.
                If .Rows(iFirstRowIndex).Visible Then
                    .FirstDisplayedScrollingRowIndex = iFirstRowIndex
                Else
                    If .Rows.Count > 0 Then
                        iFirstRowIndex = 0
                        For intLoopRowIndex = 0 To .Rows.Count - 1 Step 1
                            If .Rows(intLoopRowIndex).Visible Then
                                iFirstRowIndex = intLoopRowIndex
                                Exit For
                            End If
                        Next
                        If .Rows(iFirstRowIndex).Visible Then
                            .FirstDisplayedScrollingRowIndex = iFirstRowIndex
                        End If
                    End If
                End If
            End If
        End With
    End Sub

#Region "EditorTextBoxCell Class"
    ''' <summary>
    ''' Base of the cells below that bring their own editor. Mono's DataGridViewTextBoxCell puts
    ''' its own text box in as the grid's editor, in place of the EditType one the grid has already
    ''' made, so under Mono its InitializeEditingControl is left out and the editor is only told its
    ''' grid, as .NET does before this call. Mono also leaves the focus on the grid and hands its keys
    ''' to the editor's own window, which an editor made of a box and a button ignores, so the
    ''' editor's first box takes the focus from the grid, as .NET gives it to the editor.
    ''' </summary>
    Public Class EditorTextBoxCell
        Inherits DataGridViewTextBoxCell

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
            If Type.GetType("Mono.Runtime") Is Nothing Then
                MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Else
                Dim ctl As Control = Me.DataGridView.EditingControl
                CType(ctl, IDataGridViewEditingControl).EditingControlDataGridView = Me.DataGridView
                If Me.DataGridView.Focused Then
                    ' The editor is shown before SelectNextControl, because that call only picks
                    ' controls that can take focus, and a hidden control cannot.
                    ctl.Visible = True
                    ctl.SelectNextControl(Nothing, True, True, True, False)
                End If
            End If
        End Sub
    End Class
#End Region

#Region "LookupColumn Class"
    ''' <summary>
    ''' Column whose cells are LookupCell, so each cell edits through a LookupEditingControl set up
    ''' from stucLookup.
    ''' </summary>
    Public Class LookupColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New LookupCell)
        End Sub

        Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal Value As System.Windows.Forms.DataGridViewCell)
                'Ensure that the cell used for the template is a LookupCell.
                If Value IsNot Nothing AndAlso _
                    Not Value.GetType.IsAssignableFrom(GetType(LookupCell)) Then
                    Throw New InvalidCastException("Must be a LookupCell")
                End If
                MyBase.CellTemplate = Value
            End Set
        End Property

    End Class
#End Region

#Region "LookupCell Class"
    Public Class LookupCell
        Inherits EditorTextBoxCell

        Public Sub New()

            Me.Style.ForeColor = Color.Black

        End Sub

        ''' <summary>
        ''' Copies stucLookup into the editor only while its ConnectionString is empty, that is, on
        ''' first use of that editor instance. The grid reuses one editor per type, so later changes
        ''' reach it through PrepareEditingControlForEdit. A DBNull value gives empty text and skips
        ''' the settings copy.
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            ' The cast holds because EditType names LookupEditingControl, the type the grid
            ' creates for this cell.
            Dim ctl As LookupEditingControl = DirectCast(Me.DataGridView.EditingControl, LookupEditingControl)

            If Not IsDBNull(Me.Value) Then
                If ctl.ConnectionString = "" Then
                    ctl.ConnectionString = stucLookup.ConnStr
                    ctl.SetQuerry = stucLookup.QueryStr
                    ctl.WhereClause = stucLookup.WhereStr
                    ctl.ReturnValue = stucLookup.ReturnValue
                    ctl.assemblyName = stucLookup.AssemblyName
                    ctl.AddFormName = stucLookup.FormName
                    ctl.StarRankingField = stucLookup.RankingField
                    ctl.AllowTextValidating = stucLookup.textValidating
                    ctl.bLoadForm = True
                    ctl.bLoadForm = True
                End If
                ctl.Text = Me.Value
            Else
                ctl.Text = ""
            End If
        End Sub

        Public Overrides ReadOnly Property EditType() As System.Type
            Get
                Return GetType(LookupEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType() As System.Type
            Get
                Return GetType(String)
            End Get
        End Property

        ''' <summary>
        ''' Lookup editor hosted in the grid. When it loses focus, and again when it is validated,
        ''' it marks the cell dirty and, when text validation is on, resolves the chosen entry
        ''' through ReturnID. It then records its Item value in stucLookup.dgvCellTag for
        ''' OnCellEndEdit. Finally it writes its text into the cell's Value and that Item value into
        ''' the cell's Tag.
        ''' </summary>
        Public Class LookupEditingControl
            Inherits DralaNor_LookUp
            Implements IDataGridViewEditingControl
            Dim dataGridView As DataGridView
            Dim valueChanged As Boolean = False
            Dim rowIndex As Integer

            Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
                Try
                    ' NotifyCurrentCellDirty tells the grid the cell holds an uncommitted change.
                    ' MyBase.OnTextChanged raises TextChanged for the base control's listeners.
                    valueChanged = True
                    Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                    MyBase.OnTextChanged(e)

                    ' With text validation on, the id comes from the current row of
                    ' frmLookUpDGV.dgvLookUp: from the Tag of its column named by
                    ' stucLookup.columnName when that is set, and from the Value otherwise. If
                    ' that throws, for example with no current row, the Catch tries row 0's Tag.
                    ' Failing that, it compares the editor text and Item with the cell's Value and
                    ' Tag to pick what ReturnID gets.
                    If stucLookup.textValidating Then
                        Try
                            If Me.Text <> "" Then
                                Dim drItem As DataGridViewRow = frmLookUpDGV.dgvLookUp.CurrentRow
                                If Not drItem.Cells.Item(stucLookup.columnName).Tag Is Nothing Then
                                    Me.dataGridView.CurrentCell.Value = Me.ReturnID(drItem.Cells.Item(stucLookup.columnName).Tag, stucLookup.columnName)
                                Else
                                    Me.dataGridView.CurrentCell.Value = Me.ReturnID(drItem.Cells.Item(stucLookup.columnName).Value, stucLookup.columnName)
                                End If
                            End If
                        Catch ex As Exception
                            If Not Me.Text Is Nothing Then
                                If Me.Text <> "" Then

                                    If Not frmLookUpDGV.dgvLookUp.Rows(0).Cells.Item(stucLookup.columnName).Tag Is Nothing Then
                                        Me.dataGridView.CurrentCell.Value = Me.ReturnID(frmLookUpDGV.dgvLookUp.Rows(0).Cells.Item(stucLookup.columnName).Tag, stucLookup.columnName)
                                    Else
                                        If Me.Text = Me.dataGridView.CurrentCell.Value And Not Me.Item(stucLookup.columnName) = Me.dataGridView.CurrentCell.Tag Then
                                            Me.dataGridView.CurrentCell.Value = Me.ReturnID(Me.dataGridView.CurrentCell.Tag, stucLookup.columnName)
                                        Else
                                            Me.dataGridView.CurrentCell.Value = Me.ReturnID(Me.Item(stucLookup.columnName), stucLookup.columnName)
                                        End If
                                    End If
                                End If
                            End If
                        End Try
                        ' Stored whether or not the id lookup above succeeded; OnCellEndEdit
                        ' copies it into the cell's Tag after the edit ends.
                        stucLookup.dgvCellTag = Me.Item(stucLookup.columnName)
                        ' drHidden is given drWithText only when it is still Nothing.
                        If frmLookUpDGV.drHidden Is Nothing Then
                            frmLookUpDGV.drHidden = frmLookUpDGV.drWithText
                        End If
                    End If

                    ' These last two writes run whether or not validation is on, and they replace
                    ' any Value written through ReturnID above. The cell ends with the editor text
                    ' as Value and the Item value as Tag. Any exception stops the sequence where
                    ' it happened and is discarded.
                    Me.dataGridView.CurrentCell.Value = Me.Text
                    Me.dataGridView.CurrentCell.Tag = Me.Item(stucLookup.columnName)
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Repeats OnLeave step for step. On a normal exit both run, and the second run writes
            ''' the same cell again.
            ''' </summary>
            Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
                Try
                    valueChanged = True
                    Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                    MyBase.OnTextChanged(e)

                    If stucLookup.textValidating Then
                        Try
                            If Me.Text <> "" Then
                                Dim drItem As DataGridViewRow = frmLookUpDGV.dgvLookUp.CurrentRow
                                If Not drItem.Cells.Item(stucLookup.columnName).Tag Is Nothing Then
                                    Me.dataGridView.CurrentCell.Value = Me.ReturnID(drItem.Cells.Item(stucLookup.columnName).Tag, stucLookup.columnName)
                                Else
                                    Me.dataGridView.CurrentCell.Value = Me.ReturnID(drItem.Cells.Item(stucLookup.columnName).Value, stucLookup.columnName)
                                End If
                            End If
                        Catch ex As Exception
                            If Not Me.Text Is Nothing Then
                                If Me.Text <> "" Then
                                    If Not frmLookUpDGV.dgvLookUp.Rows(0).Cells.Item(stucLookup.columnName).Tag Is Nothing Then
                                        Me.dataGridView.CurrentCell.Value = Me.ReturnID(frmLookUpDGV.dgvLookUp.Rows(0).Cells.Item(stucLookup.columnName).Tag, stucLookup.columnName)
                                    Else
                                        If Me.Text = Me.dataGridView.CurrentCell.Value And Not Me.Item(stucLookup.columnName) = Me.dataGridView.CurrentCell.Tag Then
                                            Me.dataGridView.CurrentCell.Value = Me.ReturnID(Me.dataGridView.CurrentCell.Tag, stucLookup.columnName)
                                        Else
                                            Me.dataGridView.CurrentCell.Value = Me.ReturnID(Me.Item(stucLookup.columnName), stucLookup.columnName)
                                        End If
                                    End If
                                End If
                            End If
                        End Try
                        stucLookup.dgvCellTag = Me.Item(stucLookup.columnName)
                        If frmLookUpDGV.drHidden Is Nothing Then
                            frmLookUpDGV.drHidden = frmLookUpDGV.drWithText
                        End If
                    End If

                    Me.dataGridView.CurrentCell.Value = Me.Text
                    Me.dataGridView.CurrentCell.Tag = Me.Item(stucLookup.columnName)
                Catch ex As Exception

                End Try
            End Sub

            Protected Overrides Sub OnCausesValidationChanged(ByVal e As EventArgs)
                MyBase.OnCausesValidationChanged(e)
            End Sub

            Protected Sub OnValueChanged(ByVal eventargs As EventArgs)
                valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
            End Sub

            ''' <summary>
            ''' Each time the lookup binds its data, the column named by stucLookup.columnName is
            ''' hidden in the lookup grid, and the ranking column too when one is set. A missing
            ''' column raises an exception, which is shown as a critical message with the inner
            ''' exception's text when there is one.
            ''' </summary>
            Protected Sub DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles MyBase.DataCompleteBinding
                Try
                    With frmLookUpDGV.dgvLookUp
                        .Columns(stucLookup.columnName).Visible = False
                        If Not stucLookup.RankingField = "" Then
                            .Columns(stucLookup.RankingField).Visible = False
                        End If
                    End With

                Catch ex As Exception
                    If ex.InnerException IsNot Nothing Then
                        MsgBox(ex.InnerException.ToString, MsgBoxStyle.Critical)
                    Else
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End If
                End Try
            End Sub

#Region "IDataGridViewEditingControl Members"

            ''' <summary>
            ''' Only the font is taken from the cell style; the lookup control keeps its own
            ''' colours.
            ''' </summary>
            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub

            Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return dataGridView
                End Get
                Set(ByVal value As System.Windows.Forms.DataGridView)
                    dataGridView = value
                End Set
            End Property

            Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    ' Only String values change the text; anything else, Nothing included, leaves
                    ' it as it was.
                    If TypeOf value Is String Then
                        Me.Text = CStr(value)
                    End If
                End Set
            End Property

            Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return rowIndex
                End Get
                Set(ByVal value As Integer)
                    rowIndex = value
                End Set
            End Property

            Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return valueChanged
                End Get
                Set(ByVal value As Boolean)
                    valueChanged = value
                End Set
            End Property

            ''' <summary>
            ''' True keeps a key in the editor instead of letting the grid act on it. Navigation
            ''' keys and the keypad decimal and period keys are kept whatever the modifiers. The
            ''' inner Select compares the full key data, so plain Q and Shift with 9, 5, 3 or 7 are
            ''' kept but Shift+Q is not. Every other key goes to the grid.
            ''' </summary>
            Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
                Select Case keyData And Keys.KeyCode
                    Case _
                         Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                         Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                        Return True

                    Case _
                        Keys.Decimal, _
                        Keys.OemPeriod

                        Return True
                    Case Else
                        Select Case keyData
                            Case Keys.Q, Keys.Shift Or Keys.D9, Keys.Shift Or Keys.D5, Keys.Shift Or Keys.D3, Keys.Shift Or Keys.D7
                                Return True
                            Case Else
                                Return False
                        End Select
                End Select
            End Function

            Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property

            Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return Me.EditingControlFormattedValue
            End Function

            ''' <summary>
            ''' Runs when an edit begins and copies every stucLookup setting again, with no
            ''' first-use guard, before SqlClientQuerry. bLoadForm is set True both before and after
            ''' that call.
            ''' </summary>
            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
                Me.ConnectionString = stucLookup.ConnStr
                Me.SetQuerry = stucLookup.QueryStr
                Me.WhereClause = stucLookup.WhereStr
                Me.ReturnValue = stucLookup.ReturnValue
                Me.assemblyName = stucLookup.AssemblyName
                Me.AddFormName = stucLookup.FormName
                Me.StarRankingField = stucLookup.RankingField
                Me.AllowTextValidating = stucLookup.textValidating
                Me.bLoadForm = True
                Me.SqlClientQuerry()
                Me.bLoadForm = True
            End Sub

            Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property

#End Region

        End Class

    End Class
#End Region

#Region "DropDownColumn Class"
    Public Class DropDownColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New DropDownCell)
        End Sub

        Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal Value As System.Windows.Forms.DataGridViewCell)
                'Ensure that the cell used for the template is a DropDownCell.
                If Value IsNot Nothing AndAlso _
                    Not Value.GetType.IsAssignableFrom(GetType(DropDownCell)) Then
                    Throw New InvalidCastException("Must be a DropDownCell")
                End If
                MyBase.CellTemplate = Value
            End Set
        End Property

    End Class
#End Region

#Region "DropDownCell Class"
    Public Class DropDownCell
        Inherits EditorTextBoxCell

        ''' <summary>
        ''' The fore colour is chosen once, at construction: cDisableForeColour while the drop-down
        ''' button is shown, cEnableForeColour otherwise. The editor applies the same rule to the
        ''' cell when it loses focus.
        ''' </summary>
        Public Sub New()
            If stucDropDown.bShowBtn Then
                Me.Style.ForeColor = stucDropDown.cDisableForeColour
            Else
                Me.Style.ForeColor = stucDropDown.cEnableForeColour
            End If
        End Sub

        ''' <summary>
        ''' Copies the whole of stucDropDown into the editor on every edit start unless the value is
        ''' DBNull. In that case only the text is cleared, and the reused editor keeps the settings
        ''' of its last edit. DataType is always String here.
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As DropDownEditingControl = DirectCast(Me.DataGridView.EditingControl, DropDownEditingControl)

            If Not IsDBNull(Me.Value) Then
                With ctl
                    .DataType = Dralanor_DropDown.intDataType.String
                    .DecimalPoint = stucDropDown.iDecimalPoint
                    .MaxLength = stucDropDown.sMaxLength
                    .TextboxEnableForeColor = stucDropDown.cEnableForeColour
                    .TextboxDisableForeColor = stucDropDown.cDisableForeColour
                    .VisibleDropDownButton = stucDropDown.bShowBtn
                    .subForm = stucDropDown.objSubForm
                    .parentFormSetting = stucDropDown.objParent
                    .returnObject = stucDropDown.objReturn
                    .returnObject2 = stucDropDown.objReturn2
                    .returnObject3 = stucDropDown.objReturn3
                    ' The editor starts each edit with sReturnTag as its Tag, and OnLeave copies
                    ' the editor's Tag into the cell, so a cell gets that tag when the drop-down
                    ' leaves the Tag unchanged.
                    .Tag = stucDropDown.sReturnTag
                    .parentFormObject = stucDropDown.objParentObj
                End With
                ctl.Text = Me.Value
            Else
                ctl.Text = ""
            End If
        End Sub

        Public Overrides ReadOnly Property EditType() As System.Type
            Get
                Return GetType(DropDownEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType() As System.Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Class DropDownEditingControl
            Inherits Dralanor_DropDown
            Implements IDataGridViewEditingControl
            Dim dataGridView As DataGridView
            Dim valueChanged As Boolean = False
            Dim rowIndex As Integer

            ''' <summary>
            ''' Commits the editor text and Tag into the current cell and passes the Tag on through
            ''' stucLookup.dgvCellTag for OnCellEndEdit. It then recolours the cell by bShowBtn.
            ''' OnValidated repeats these steps, so they run twice on a normal exit; any exception
            ''' is discarded.
            ''' </summary>
            Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
                Try
                    valueChanged = True
                    Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                    MyBase.OnTextChanged(e)
                    Me.dataGridView.CurrentCell.Value = Me.Text
                    Me.dataGridView.CurrentCell.Tag = Me.Tag
                    stucLookup.dgvCellTag = Me.dataGridView.CurrentCell.Tag
                    If stucDropDown.bShowBtn Then
                        Me.dataGridView.CurrentCell.Style.ForeColor = stucDropDown.cDisableForeColour
                    Else
                        Me.dataGridView.CurrentCell.Style.ForeColor = stucDropDown.cEnableForeColour
                    End If
                Catch ex As Exception

                End Try
            End Sub

            Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
                Try
                    valueChanged = True
                    Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                    MyBase.OnTextChanged(e)
                    Me.dataGridView.CurrentCell.Value = Me.Text
                    Me.dataGridView.CurrentCell.Tag = Me.Tag
                    stucLookup.dgvCellTag = Me.dataGridView.CurrentCell.Tag
                    If stucDropDown.bShowBtn Then
                        Me.dataGridView.CurrentCell.Style.ForeColor = stucDropDown.cDisableForeColour
                    Else
                        Me.dataGridView.CurrentCell.Style.ForeColor = stucDropDown.cEnableForeColour
                    End If
                Catch ex As Exception

                End Try
            End Sub

            Protected Overrides Sub OnCausesValidationChanged(ByVal e As EventArgs)
                MyBase.OnCausesValidationChanged(e)
            End Sub
            Protected Sub OnValueChanged(ByVal eventargs As EventArgs)
                valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
            End Sub


#Region "IDataGridViewEditingControl Members"

            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub

            Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return dataGridView
                End Get
                Set(ByVal value As System.Windows.Forms.DataGridView)
                    dataGridView = value
                End Set
            End Property

            Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    If TypeOf value Is String Then
                        Me.Text = CStr(value)
                    End If
                End Set
            End Property

            Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return rowIndex
                End Get
                Set(ByVal value As Integer)
                    rowIndex = value
                End Set
            End Property

            Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return valueChanged
                End Get
                Set(ByVal value As Boolean)
                    valueChanged = value
                End Set
            End Property

            ''' <summary>
            ''' Same key rule as the lookup editor, except that the decimal and period keys go to
            ''' the grid.
            ''' </summary>
            Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
                Select Case keyData And Keys.KeyCode
                    Case _
                         Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                         Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                        Return True
                    Case Else
                        Select Case keyData
                            Case Keys.Q, Keys.Shift Or Keys.D9, Keys.Shift Or Keys.D5, Keys.Shift Or Keys.D3, Keys.Shift Or Keys.D7
                                Return True
                            Case Else
                                Return False
                        End Select
                End Select
            End Function

            Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property

            Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return Me.EditingControlFormattedValue
            End Function

            ''' <summary>
            ''' Reapplies stucDropDown at each edit start, whatever the cell's value, setting
            ''' MaxLength before DecimalPoint. Unlike InitializeEditingControl, it does not touch
            ''' the text.
            ''' </summary>
            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
                With Me
                    .DataType = Dralanor_DropDown.intDataType.String
                    .MaxLength = stucDropDown.sMaxLength
                    .DecimalPoint = stucDropDown.iDecimalPoint
                    .TextboxEnableForeColor = stucDropDown.cEnableForeColour
                    .TextboxDisableForeColor = stucDropDown.cDisableForeColour
                    .VisibleDropDownButton = stucDropDown.bShowBtn
                    .subForm = stucDropDown.objSubForm
                    .parentFormSetting = stucDropDown.objParent
                    .returnObject = stucDropDown.objReturn
                    .returnObject2 = stucDropDown.objReturn2
                    .returnObject3 = stucDropDown.objReturn3
                    .Tag = stucDropDown.sReturnTag
                    .parentFormObject = stucDropDown.objParentObj
                End With
            End Sub

            Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property

#End Region

        End Class
    End Class
#End Region

#Region "CalendarColumn Class"
    ''' <summary>
    ''' Column whose cells are CalendarCell, edited with a date picker.
    ''' </summary>
    Public Class CalendarColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New CalendarCell)
        End Sub

        Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal Value As System.Windows.Forms.DataGridViewCell)
                'Ensure that the cell used for the template is a CalendarCell.
                If Value IsNot Nothing AndAlso _
                    Not Value.GetType.IsAssignableFrom(GetType(CalendarCell)) Then
                    Throw New InvalidCastException("Must be a CalendarCell")
                End If
                MyBase.CellTemplate = Value
            End Set
        End Property

    End Class
#End Region

#Region "CalendarCell Class"
    Public Class CalendarCell
        Inherits EditorTextBoxCell

        ''' <summary>
        ''' The display format shows the day, the abbreviated month name and the four-digit year
        ''' separated by slashes. CalendarEditingControl uses the same custom format, so the cell
        ''' and its editor show dates alike.
        ''' </summary>
        Public Sub New()
            ' Use the short date format.
            Me.Style.Format = "dd/MMM/yyyy"
        End Sub

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
            ' Set the value of the editing control to the current cell value.
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As CalendarEditingControl = _
                DirectCast(Me.DataGridView.EditingControl, CalendarEditingControl)

            ' Opening the editor on an empty or null cell writes the current date and time into the
            ' cell itself, not only into the picker.
            If Me.Value Is Nothing OrElse IsDBNull(Me.Value) Then
                Me.Value = Now()
            End If
            ' CDate converts the stored value; a value that is neither a date nor a date-like
            ' string throws here.
            ctl.Value = CDate(Me.Value)
        End Sub

        Public Overrides ReadOnly Property EditType() As System.Type
            Get
                ' Return the type of the editing contol that CalendarCell uses.
                Return GetType(CalendarEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType() As System.Type
            Get
                ' Return the type of the value that CalendarCell contains.
                Return GetType(System.DateTime)
            End Get
        End Property

        Public Overrides ReadOnly Property DefaultNewRowValue() As Object
            Get
                ' Use the current date and time as the default value.
                Return System.DateTime.Now
            End Get
        End Property

    End Class
#End Region

#Region "CalendarEditingControl Class"
    ''' <summary>
    ''' Date picker used as the grid editor for CalendarCell. Its ValueChanged marks the cell dirty,
    ''' and the grid reads the result back as text through EditingControlFormattedValue.
    ''' </summary>
    Public Class CalendarEditingControl
        Inherits DateTimePicker
        Implements IDataGridViewEditingControl
        Dim dataGridView As DataGridView
        Dim valueChanged As Boolean = False
        Dim rowIndex As Integer

        Public Sub New()
            Me.Format = DateTimePickerFormat.Custom
            Me.CustomFormat = "dd/MMM/yyyy"
        End Sub

        Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
            ' Notify the DataGridView that the contents of the cell have changed.
            valueChanged = True
            Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
            MyBase.OnValueChanged(eventargs)
        End Sub

#Region "IDataGridViewEditingControl Members"
        ''' <summary>
        ''' The cell's fore and back colours go to the drop-down calendar, not to the date text box.
        ''' </summary>
        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Me.Font = dataGridViewCellStyle.Font
            Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
            Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
        End Sub

        Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return dataGridView
            End Get
            Set(ByVal value As System.Windows.Forms.DataGridView)
                dataGridView = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns DateTime.ToString in the current culture, with date and time, not the
        ''' dd/MMM/yyyy display format. The setter takes only strings and parses them with
        ''' DateTime.Parse, which throws on text that is not a date.
        ''' </summary>
        Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Me.Value.ToString()
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String Then
                    Me.Value = DateTime.Parse(CStr(value))
                End If
            End Set
        End Property

        Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return rowIndex
            End Get
            Set(ByVal value As Integer)
                rowIndex = value
            End Set
        End Property

        Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return valueChanged
            End Get
            Set(ByVal value As Boolean)
                valueChanged = value
            End Set
        End Property

        ''' <summary>
        ''' Only navigation keys stay in the picker; every other key goes to the grid.
        ''' </summary>
        Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case _
                    Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                    Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                    ' Let the DateTimePicker handle the keys listed above.
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return MyBase.Cursor
            End Get
        End Property

        Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Me.EditingControlFormattedValue
        End Function

        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
            ' No preparation needs to be done.
        End Sub

        Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property
#End Region

    End Class
#End Region

#Region "ProgressColumn Class"
    Public Class ProgressColumn
        Inherits DataGridViewImageColumn


        Public Sub New()
            CellTemplate = New DataGridViewProgressCell
        End Sub
        
    End Class

    ''' <summary>
    ''' Image cell that shows an integer percentage. The value stays an Integer. GetFormattedValue
    ''' hands the grid a blank 1 by 1 image, so the image cell draws nothing of its own, and Paint
    ''' draws the bar and the text.
    ''' </summary>
    Public Class DataGridViewProgressCell
        Inherits DataGridViewImageCell

        Sub New()
            Me.ValueType = GetType(Integer)
        End Sub

        ''' <summary>
        ''' The new row starts at no progress, not with the image cell's error bitmap.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultNewRowValue() As Object
            Get
                Return Nothing
            End Get
        End Property

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object
            ' Always return a fixed image for the formatted value. Only the
            ' integer percent value will be drawn in the Paint event.
            Static imgBlank As _
                New Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            ' The bitmap is a Static local, created on the first call for each cell object and
            ' returned on every later call.
            Return imgBlank
        End Function

        ''' <summary>
        ''' Paints the base cell first, then a bar and the value as text; CInt turns a Nothing value
        ''' into 0. Example: a value of 40 in a cell 100 by 20 gives a bar starting at X + 2, Y + 2
        ''' that is 0.4 * 100 - 4 = 36 wide and 16 high, with 40% drawn at X + 6. At 0 or below no
        ''' bar is drawn, and the text uses the selection fore colour when the cell's row holds the
        ''' current cell.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal cellState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)
            ' The Paint method handles the custom drawing of the cell contents.
            Dim progressVal As Integer = CInt(value)
            Dim percentage As Single = progressVal / 100
            Dim backColorBrush As New System.Drawing.SolidBrush(cellStyle.BackColor)
            Dim foreColorBrush As New System.Drawing.SolidBrush(cellStyle.ForeColor)
            MyBase.Paint(g, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
            If percentage > 0 Then
                Using barBrush As New SolidBrush(Color.FromArgb(163, 189, 242))
                    g.FillRectangle(barBrush, cellBounds.X + 2, cellBounds.Y + 2, CType(percentage * cellBounds.Width - 4, Integer), cellBounds.Height - 4)
                End Using
                g.DrawString(progressVal.ToString + "%", cellStyle.Font, foreColorBrush, cellBounds.X + 6, cellBounds.Y + 2)
            Else
                If (Not Me.DataGridView.CurrentCell Is Nothing) AndAlso _
                 (Me.DataGridView.CurrentCell.RowIndex = rowIndex) Then
                    Using selectionBrush As New SolidBrush(cellStyle.SelectionForeColor)
                        g.DrawString(progressVal.ToString + "%", cellStyle.Font, selectionBrush, cellBounds.X + 6, cellBounds.Y + 2)
                    End Using
                Else
                    g.DrawString(progressVal.ToString + "%", cellStyle.Font, foreColorBrush, cellBounds.X + 6, cellBounds.Y + 2)
                End If
            End If
            backColorBrush.Dispose()
            foreColorBrush.Dispose()
        End Sub

    End Class
#End Region

#Region "MaskedTextColumn Class"
    ''' <summary>
    ''' One mask string for the whole process, read by every MaskedTextEditingControl when it is
    ''' constructed. An empty mask, the start value, lets any text through.
    ''' </summary>
    Public Class mskn
        Public Shared msk As String = ""
    End Class

    Public Class MaskedTextColumn
        Inherits DataGridViewColumn

        ''' <summary>
        ''' Sets the shared mask for all masked columns. An editor already created keeps the mask it
        ''' was built with, and the grid reuses its editor, so the mask in force when the first
        ''' masked edit starts is the one used.
        ''' </summary>
        Sub maskA(ByVal m As String)
            mskn.msk = m
        End Sub

        Public Sub New()
            MyBase.New(New MaskedTextCell)


        End Sub

        Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal Value As System.Windows.Forms.DataGridViewCell)
                'Ensure that the cell used for the template is a MaskedTextCell.
                If Value IsNot Nothing AndAlso _
                    Not Value.GetType.IsAssignableFrom(GetType(MaskedTextCell)) Then
                    Throw New InvalidCastException("Must be a MaskedTextCell")
                End If
                MyBase.CellTemplate = Value
            End Set
        End Property

    End Class
#End Region

#Region "MaskedTextCell Class"
    Public Class MaskedTextCell
        Inherits EditorTextBoxCell

        Public Sub New()

            Me.Style.ForeColor = Color.RoyalBlue


        End Sub

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As MaskedTextEditingControl = DirectCast(Me.DataGridView.EditingControl, MaskedTextEditingControl)

            ' The value is written as text, no value as empty text (Mono's MaskedTextBox throws on
            ' Nothing); the mask then decides which characters are kept.
            ctl.Text = If(Me.Value, "")

        End Sub

        Public Overrides ReadOnly Property EditType() As System.Type
            Get
                Return GetType(MaskedTextEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType() As System.Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Class MaskedTextEditingControl
            Inherits MaskedTextBox
            Implements IDataGridViewEditingControl
            Dim dataGridView As DataGridView
            Dim valueChanged As Boolean
            Dim rowIndex As Integer


            Public Sub New()
                Me.Mask = mskn.msk

            End Sub

            ''' <summary>
            ''' Marks the cell dirty when focus leaves. Unlike the lookup and drop-down editors it
            ''' writes nothing into the cell, so the grid takes the value as text from
            ''' EditingControlFormattedValue when it commits.
            ''' </summary>
            Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)


                valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                MyBase.OnTextChanged(e)
            End Sub


#Region "IDataGridViewEditingControl Members"

            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub

            Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return dataGridView
                End Get
                Set(ByVal value As System.Windows.Forms.DataGridView)
                    dataGridView = value
                End Set
            End Property

            Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    If TypeOf value Is String Then
                        Me.Text = CStr(value)
                    End If
                End Set
            End Property

            Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return rowIndex
                End Get
                Set(ByVal value As Integer)
                    rowIndex = value
                End Set
            End Property

            Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return valueChanged
                End Get
                Set(ByVal value As Boolean)
                    valueChanged = value
                End Set
            End Property

            ''' <summary>
            ''' Only navigation keys stay in the masked box; every other key goes to the grid.
            ''' </summary>
            Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
                Select Case keyData And Keys.KeyCode
                    Case _
                         Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                         Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                        Return True


                    Case Else
                        Return False
                End Select
            End Function

            Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property

            Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return Me.EditingControlFormattedValue
            End Function

            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
                ' No preparation needs to be done.
            End Sub

            Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property

#End Region

        End Class

    End Class
#End Region

#Region "NumberBox Class"
    ''' <summary>
    ''' Column whose cells are FnumberboxCell, edited with a number box set up from stucNumberBox.
    ''' </summary>
    Public Class DralaNor_NumberBox
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New FnumberboxCell)
        End Sub

        Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal Value As System.Windows.Forms.DataGridViewCell)
                'Ensure that the cell used for the template is a FnumberboxCell.
                If Value IsNot Nothing AndAlso _
                    Not Value.GetType.IsAssignableFrom(GetType(FnumberboxCell)) Then
                    Throw New InvalidCastException("Must be a FnumberboxCell")
                End If
                MyBase.CellTemplate = Value
            End Set
        End Property

    End Class
#End Region

#Region "NumberBoxCell Class"
    Public Class FnumberboxCell
        Inherits EditorTextBoxCell

        ''' <summary>
        ''' Right alignment is set on the cell template's own style, so it overrides the column and
        ''' grid alignment for these cells.
        ''' </summary>
        Public Sub New()

            Me.Style.ForeColor = Color.Black
            Me.Style.Alignment = DataGridViewContentAlignment.MiddleRight


        End Sub

        ''' <summary>
        ''' Applies stucNumberBox at each edit start: the decimal type, the decimal places, the
        ''' negative flag, and MaxLength only when it is not 0, so a 0 leaves the limit the reused
        ''' editor last had. A DBNull value leaves the editor's text untouched.
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As FNumberBoxEditingControl = DirectCast(Me.DataGridView.EditingControl, FNumberBoxEditingControl)

            With ctl
                .DataType = DralaNor_NumberBox_ext.intDataType.Decimal
                .DecimalPoint = stucNumberBox.DecimalPoint
                If Not stucNumberBox.Maxlength = 0 Then
                    .MaxLength = stucNumberBox.Maxlength
                End If
                If stucNumberBox.AllowNegative Then
                    .AllowNegative = DralaNor_NumberBox_ext.intNegative.Yes
                Else
                    .AllowNegative = DralaNor_NumberBox_ext.intNegative.No
                End If
            End With
            If Not IsDBNull(Me.Value) Then
                ctl.Text = Me.Value
            End If

        End Sub

        Public Overrides ReadOnly Property EditType() As System.Type
            Get
                Return GetType(FNumberBoxEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType() As System.Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Class FNumberBoxEditingControl
            Inherits DralaNor_NumberBox_ext
            Implements IDataGridViewEditingControl
            Dim dataGridView As DataGridView
            Dim valueChanged As Boolean = False
            Dim rowIndex As Integer


            ''' <summary>
            ''' Marks the cell dirty and writes the text into the cell. Exactly 0 or 0.00 is stored
            ''' as an empty string, so zero shows as an empty cell, while 0.0 or 0.000 is stored as
            ''' typed.
            ''' </summary>
            Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
                valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                MyBase.OnTextChanged(e)
                If Me.Text = "0.00" Or Me.Text = "0" Then
                    Me.dataGridView.CurrentCell.Value = ""
                Else
                    Me.dataGridView.CurrentCell.Value = Me.Text
                End If
            End Sub
            Protected Sub OnValueChanged(ByVal eventargs As EventArgs)
                valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
            End Sub


#Region "IDataGridViewEditingControl Members"

            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub

            Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return dataGridView
                End Get
                Set(ByVal value As System.Windows.Forms.DataGridView)
                    dataGridView = value
                End Set
            End Property

            Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    If TypeOf value Is String Then
                        Me.Text = CStr(value)
                    End If
                End Set
            End Property

            Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return rowIndex
                End Get
                Set(ByVal value As Integer)
                    rowIndex = value
                End Set
            End Property

            Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return valueChanged
                End Get
                Set(ByVal value As Boolean)
                    valueChanged = value
                End Set
            End Property

            ''' <summary>
            ''' Navigation keys and the decimal and period keys stay in the box; all others go to
            ''' the grid.
            ''' </summary>
            Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
                Select Case keyData And Keys.KeyCode
                    Case _
                         Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                         Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                        Return True

                    Case _
                        Keys.Decimal, _
                        Keys.OemPeriod
                        Return True
                    Case Else
                        Return False
                End Select
            End Function

            Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property

            Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return Me.EditingControlFormattedValue
            End Function

            ''' <summary>
            ''' Reapplies the type, the decimal places and the negative flag at edit start.
            ''' MaxLength is set only by FnumberboxCell.InitializeEditingControl.
            ''' </summary>
            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
                Me.DataType = DralaNor_NumberBox_ext.intDataType.Decimal
                Me.DecimalPoint = stucNumberBox.DecimalPoint
                If stucNumberBox.AllowNegative Then
                    Me.AllowNegative = DralaNor_NumberBox_ext.intNegative.Yes
                Else
                    Me.AllowNegative = DralaNor_NumberBox_ext.intNegative.No
                End If

            End Sub

            Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property

#End Region

        End Class

    End Class
#End Region

#Region "LinkLabelColumn Class"
    ''' <summary>
    ''' Column whose cells are LinkLabelCell, edited with a LinkLabel.
    ''' </summary>
    Public Class LinkLabelColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New LinkLabelCell)
        End Sub

        Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal Value As System.Windows.Forms.DataGridViewCell)
                'Ensure that the cell used for the template is a LinkLabelCell.
                If Value IsNot Nothing AndAlso _
                    Not Value.GetType.IsAssignableFrom(GetType(LinkLabelCell)) Then
                    Throw New InvalidCastException("Must be a LinkLabelCell")
                End If
                MyBase.CellTemplate = Value
            End Set
        End Property

    End Class
#End Region

#Region "LinkLabelCell Class"
    Public Class LinkLabelCell
        Inherits EditorTextBoxCell

        Public Sub New()
            Me.Style.ForeColor = Color.Black
            Me.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.Value = "Edit"


        End Sub

        ''' <summary>
        ''' A DBNull value shows as empty text; any other value is converted to text implicitly.
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As LinkLabelEditingControl = DirectCast(Me.DataGridView.EditingControl, LinkLabelEditingControl)
            If Not IsDBNull(Me.Value) Then
                ctl.Text = Me.Value
            Else
                ctl.Text = ""
            End If

        End Sub

        Public Overrides ReadOnly Property EditType() As System.Type
            Get
                Return GetType(LinkLabelEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType() As System.Type
            Get
                Return GetType(String)
            End Get
        End Property

        ''' <summary>
        ''' LinkLabel used as an editor. Nothing in it sets valueChanged to True, so the grid sees a
        ''' change only if it writes EditingControlValueChanged itself.
        ''' </summary>
        Public Class LinkLabelEditingControl
            Inherits LinkLabel
            Implements IDataGridViewEditingControl
            Dim dataGridView As DataGridView
            Dim valueChanged As Boolean = False
            Dim rowIndex As Integer


            Public Sub New()
            End Sub


#Region "IDataGridViewEditingControl Members"

            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub

            Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return dataGridView
                End Get
                Set(ByVal value As System.Windows.Forms.DataGridView)
                    dataGridView = value
                End Set
            End Property

            Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    ' Unlike the other editors, this setter converts any value with CStr: Nothing
                    ' becomes empty text, and a non-string value becomes its text form.
                    Me.Text = CStr(value)
                End Set
            End Property

            Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return rowIndex
                End Get
                Set(ByVal value As Integer)
                    rowIndex = value
                End Set
            End Property

            Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return valueChanged
                End Get
                Set(ByVal value As Boolean)
                    valueChanged = value
                End Set
            End Property

            Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
                Select Case keyData And Keys.KeyCode
                    Case _
                         Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                         Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                        Return True

                    Case _
                        Keys.Decimal, _
                        Keys.OemPeriod
                        Return True
                    Case Else
                        Return False
                End Select
            End Function

            Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property

            Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return Me.EditingControlFormattedValue
            End Function

            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
                ' No preparation needs to be done.

            End Sub

            Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property

#End Region

        End Class

    End Class
#End Region

#Region "Textbox Class"
    ''' <summary>
    ''' Column whose cells are Ftextboxcell, edited with FTextBoxEditingControl.
    ''' </summary>
    Public Class DralaNor_TextBox
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New Ftextboxcell)
        End Sub

        Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal Value As System.Windows.Forms.DataGridViewCell)
                'Ensure that the cell used for the template is a Ftextboxcell.
                If Value IsNot Nothing AndAlso _
                    Not Value.GetType.IsAssignableFrom(GetType(Ftextboxcell)) Then
                    Throw New InvalidCastException("Must be a FnumberboxCell")
                End If
                MyBase.CellTemplate = Value
            End Set
        End Property

    End Class
#End Region

#Region "Textboxcell Class"
    Public Class Ftextboxcell
        Inherits EditorTextBoxCell

        Public Sub New()
            Me.Style.ForeColor = Color.Black
        End Sub

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As FTextBoxEditingControl = DirectCast(Me.DataGridView.EditingControl, FTextBoxEditingControl)

            ' Assigning the value converts it to String. A value that cannot be converted, such as
            ' DBNull, throws, and the text is cleared instead.
            Try
                ctl.Text = Me.Value
            Catch ex As Exception
                ctl.Text = Nothing
            End Try

        End Sub

        Public Overrides ReadOnly Property EditType() As System.Type
            Get
                Return GetType(FTextBoxEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType() As System.Type
            Get
                Return GetType(String)
            End Get
        End Property

        ''' <summary>
        ''' Text editor for Ftextboxcell. The base type is named with the DrateTix namespace
        ''' because, inside this class, DralaNor_TextBox on its own means the nested column class
        ''' above.
        ''' </summary>
        Public Class FTextBoxEditingControl
            Inherits DrateTix.DralaNor_TextBox
            Implements IDataGridViewEditingControl
            Dim dataGridView As DataGridView
            Dim valueChanged As Boolean
            Dim rowIndex As Integer


            ''' <summary>
            ''' Marks the cell dirty on leave and, like the masked editor, leaves the commit to
            ''' EditingControlFormattedValue.
            ''' </summary>
            Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)


                valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                MyBase.OnTextChanged(e)
            End Sub

#Region "IDataGridViewEditingControl Members"

            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub

            Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return dataGridView
                End Get
                Set(ByVal value As System.Windows.Forms.DataGridView)
                    dataGridView = value
                End Set
            End Property

            Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    If TypeOf value Is String Then
                        Me.Text = CStr(value)
                    End If
                End Set
            End Property

            Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return rowIndex
                End Get
                Set(ByVal value As Integer)
                    rowIndex = value
                End Set
            End Property

            Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return valueChanged
                End Get
                Set(ByVal value As Boolean)
                    valueChanged = value
                End Set
            End Property

            ''' <summary>
            ''' Keeps navigation, decimal and period keys, plus plain Q and Shift+9 matched on the
            ''' full key data; all other keys go to the grid.
            ''' </summary>
            Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
                Select Case keyData And Keys.KeyCode
                    Case _
                         Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                         Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                        Return True

                    Case _
                        Keys.Decimal, _
                        Keys.OemPeriod
                        Return True
                    Case Else
                        Select Case keyData
                            Case Keys.Q, Keys.Shift Or Keys.D9
                                Return True
                            Case Else
                                Return False
                        End Select
                End Select
            End Function

            Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property

            Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return Me.EditingControlFormattedValue
            End Function

            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
                ' No preparation needs to be done.

            End Sub

            Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property

#End Region

        End Class

    End Class
#End Region

#Region "DataGridViewDisableButtonColumn Class"
    ''' <summary>
    ''' Button column whose template is DataGridViewDisableButtonCell, so each new cell can be
    ''' greyed out through its Enabled property.
    ''' </summary>
    Public Class DataGridViewDisableButtonColumn
        Inherits DataGridViewButtonColumn


        Public Sub New()
            CellTemplate = New DataGridViewDisableButtonCell

        End Sub

    End Class

    Public Class DataGridViewDisableButtonCell
        Inherits DataGridViewButtonCell

        Private enabledValue As Boolean
        ''' <summary>
        ''' Setting Enabled does not repaint the cell; the new look shows on its next paint.
        ''' </summary>
        Public Property Enabled() As Boolean
            Get
                Return enabledValue
            End Get
            Set(ByVal value As Boolean)
                enabledValue = value
            End Set
        End Property

        ''' <summary>
        ''' The grid makes new cells by cloning the template, and the base Clone knows nothing of
        ''' enabledValue, so it is copied here. Without this, every cloned cell would be enabled.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim dataGridViewCell As DataGridViewDisableButtonCell = _
                DirectCast(MyBase.Clone(), DataGridViewDisableButtonCell)

            dataGridViewCell.Enabled = Me.Enabled
            Return dataGridViewCell
        End Function

        Public Sub New()
            Me.enabledValue = True
        End Sub

        ''' <summary>
        ''' A disabled cell paints its background and border as paintParts asks, then only the
        ''' formatted text in the system grey text colour, inside the cell less its border widths,
        ''' with no button face. An enabled cell is painted by the base class.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal elementState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)
            If Not Me.enabledValue Then
                ' Draw the cell background, if specified.
                If (paintParts And DataGridViewPaintParts.Background) = DataGridViewPaintParts.Background Then
                    Dim cellBackground As _
                        New SolidBrush(cellStyle.BackColor)
                    graphics.FillRectangle(cellBackground, cellBounds)
                    cellBackground.Dispose()
                End If

                ' Draw the cell borders, if specified.
                If (paintParts And DataGridViewPaintParts.Border) = DataGridViewPaintParts.Border Then
                    PaintBorder(graphics, clipBounds, cellBounds, cellStyle, _
                        advancedBorderStyle)
                End If

                ' Calculate the area in which to draw the button.
                Dim buttonArea As Rectangle = cellBounds
                Dim buttonAdjustment As Rectangle = _
                    Me.BorderWidths(advancedBorderStyle)
                buttonArea.X += buttonAdjustment.X
                buttonArea.Y += buttonAdjustment.Y
                buttonArea.Height -= buttonAdjustment.Height
                buttonArea.Width -= buttonAdjustment.Width

                ' Draw the disabled button text. 
                If TypeOf Me.FormattedValue Is String Then
                    TextRenderer.DrawText(graphics, _
                        DirectCast(Me.FormattedValue, String), _
                        Me.DataGridView.Font, _
                        buttonArea, SystemColors.GrayText)
                End If
            Else
                ' The button cell is enabled, so let the base class 
                ' handle the painting.
                MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, _
                    elementState, value, formattedValue, errorText, _
                    cellStyle, advancedBorderStyle, paintParts)
            End If
        End Sub


    End Class
#End Region

End Class

Imports System.ComponentModel
Imports DrateTix

''' <summary>
''' Builds lists and trees on shown forms, paints them to bitmaps and raises mouse-down directly, so
''' layout is checked through bounds and dark pixels and input through selection and events.
''' </summary>
Public Class TreeListTests

    ''' <summary>
    ''' Gives the control a 300 by 200 size on a 400 by 300 form and shows it, so it has a handle
    ''' and a laid-out size before drawing or hit tests; being generic, it hands back the caller's
    ''' concrete type.
    ''' </summary>
    Private Shared Function Shown(Of T As Control)(ByVal c As T) As T
        Dim frm As New Form With {.Width = 400, .Height = 300}
        c.Size = New Size(300, 200)
        frm.Controls.Add(c)
        frm.Show()
        Return c
    End Function

    ' Paints the control as its form would and returns the picture.
    Private Shared Function Picture(ByVal c As Control) As Bitmap
        Dim bmp As New Bitmap(c.Width, c.Height)
        c.DrawToBitmap(bmp, New Rectangle(0, 0, c.Width, c.Height))
        Return bmp
    End Function

    ''' <summary>
    ''' Counts pixels darker than 0.4 brightness in the rectangle, such as text and lines, so a
    ''' rectangle holding only lighter background counts 0; Right and Bottom are exclusive.
    ''' </summary>
    Private Shared Function Ink(ByVal bmp As Bitmap, ByVal r As Rectangle) As Integer
        Dim n As Integer = 0
        For x As Integer = r.Left To r.Right - 1
            For y As Integer = r.Top To r.Bottom - 1
                If bmp.GetPixel(x, y).GetBrightness() < 0.4 Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>
    ''' One left-button press at client coordinates, with no mouse-up or click message after it.
    ''' </summary>
    Private Shared Sub Click(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Raise(c, GetType(Control), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>
    ''' Integer halves, so a 19-pixel-wide rectangle at X 0 gives X 9.
    ''' </summary>
    Private Shared Function Center(ByVal r As Rectangle) As Point
        Return New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
    End Function

    ''' <summary>
    ''' The Name column is 100 wide and Size 80, so the second column starts at x 100; row i reads
    ''' "Item i" with i as its subitem.
    ''' </summary>
    Private Shared Function NewList(ByVal rows As Integer) As DralaNor_ListViewEx
        Dim lv As DralaNor_ListViewEx = Shown(New DralaNor_ListViewEx)
        lv.Columns.Add("Name", 100)
        lv.Columns.Add("Size", 80)
        For i As Integer = 0 To rows - 1
            lv.Items.Add("Item " & i).SubItems.Add(CStr(i))
        Next
        Return lv
    End Function

    ''' <summary>
    ''' Top-level nodes are added in the order b, c, a, which is also their ID order; each carries
    ''' one cell and one child that has its own cell and no children.
    ''' </summary>
    Private Shared Function NewTree() As DralaNor_TreeListView
        Dim tv As DralaNor_TreeListView = Shown(New DralaNor_TreeListView)
        tv.Columns.Add("Node", 120)
        tv.Columns.Add("Cell", 80)
        For Each t As String In New String() {"b", "c", "a"}
            Dim n As Node = tv.Nodes.Add(t)
            n.Items.Add(t & "1")
            n.Nodes.Add(t & "-child").Items.Add(t & "2")
        Next
        Return tv
    End Function

    <Fact>
    Public Sub ListShowsRowsWithSubItemsUnderTheHeaders()
        Dim lv As DralaNor_ListViewEx = NewList(2)
        lv.Items.Add("No subitem")
        Dim bmp As Bitmap = Picture(lv)
        ' Row i lies below the header at i row heights; x 0 covers the first column and x 100 the
        ' second, each 80 wide.
        Dim row As Func(Of Integer, Integer, Rectangle) = Function(i, x) New Rectangle(x, lv.HeaderHeight + i * lv.RowHeight, 80, lv.RowHeight)
        Assert.True(Ink(bmp, New Rectangle(0, 0, 180, lv.HeaderHeight)) > 0)
        Assert.True(Ink(bmp, row(1, 0)) > 0)
        Assert.True(Ink(bmp, row(1, 100)) > 0)
        ' Row 2 is the one added without a subitem, so its second column stays blank, and row 3
        ' does not exist.
        Assert.Equal(0, Ink(bmp, row(2, 100)))
        Assert.Equal(0, Ink(bmp, row(3, 0)))
    End Sub

    <Fact>
    Public Sub ListScrollsInPixelsAndHitsTheScrolledRows()
        Dim lv As DralaNor_ListViewEx = NewList(50)
        ' Painting first makes the control lay out its scroll bars.
        Picture(lv)
        Dim bar As VScrollBar = lv.Controls.OfType(Of VScrollBar)().First()
        Assert.True(bar.Visible)
        ' The vertical range is in pixels, one RowHeight per row; a value of 10 row heights
        ' scrolls item 10 to the top, so a click 5 pixels below the header hits it.
        Assert.Equal(50 * lv.RowHeight, bar.Maximum)
        bar.Value = 10 * lv.RowHeight
        Click(lv, 20, lv.HeaderHeight + 5)
        Assert.True(lv.Items(10).Selected)
        Assert.False(lv.Controls.OfType(Of HScrollBar)().First().Visible)
        ' Widening column 1 to 400 makes the columns 500 wide, past the 300-pixel control, so the
        ' horizontal bar appears.
        lv.Columns(1).Width = 400
        Assert.True(lv.Controls.OfType(Of HScrollBar)().First().Visible)
    End Sub

    <Fact>
    Public Sub ListClickTogglesTheRowInSelectedItems()
        Dim lv As DralaNor_ListViewEx = NewList(3)
        Picture(lv)
        ' y falls 5 pixels into row 1.
        Dim y As Integer = lv.HeaderHeight + lv.RowHeight + 5
        Click(lv, 20, y)
        Assert.True(lv.SelectedItems.Contains(lv.Items(1)))
        Assert.True(lv.Items(1).Selected)
        ' A second click on the same row deselects it, and a click below the last row, at row 3,
        ' selects nothing.
        Click(lv, 20, y)
        Assert.Equal(0, lv.SelectedItems.Count)
        Assert.False(lv.Items(1).Selected)
        Click(lv, 20, lv.HeaderHeight + 3 * lv.RowHeight + 5)
        Assert.Equal(0, lv.SelectedItems.Count)
        ' A selected row that is removed leaves the selection.
        Click(lv, 20, y)
        Dim removed As ListViewExItem = lv.Items(1)
        lv.Items.Remove(removed)
        Assert.Equal(0, lv.SelectedItems.Count)
        Assert.False(removed.Selected)
    End Sub

    <Fact>
    Public Sub TreeShowsNodesWithCellsIndentedUnderExpandedParents()
        Dim tv As DralaNor_TreeListView = NewTree()
        Dim first As Node = tv.Nodes(0)
        first.Expand()
        Dim bmp As Bitmap = Picture(tv)
        Dim child As Node = first.Nodes(0)
        ' Expanding b puts b-child one Indent to the right and one row lower and pushes c to two
        ' rows below b; the child's cell starts at 120, the Node column's width.
        Assert.Equal(first.Bounds.X + tv.Indent, child.Bounds.X)
        Assert.Equal(first.Bounds.Y + tv.RowHeight, child.Bounds.Y)
        Assert.Equal(first.Bounds.Y + 2 * tv.RowHeight, tv.Nodes(1).Bounds.Y)
        Assert.Equal(120, child.Items(0).Bounds.X)
        Assert.True(Ink(bmp, child.Bounds) > 0)
        Assert.True(Ink(bmp, child.Items(0).Bounds) > 0)
        ' Only a node with children draws an expand box: b has one, b-child has none.
        Assert.True(Ink(bmp, first.BoxBounds) > 0)
        Assert.Equal(0, Ink(bmp, child.BoxBounds))
    End Sub

    <Fact>
    Public Sub TreeBoxClickExpandsAndCollapsesWithItsEvents()
        Dim tv As DralaNor_TreeListView = NewTree()
        Dim log As New List(Of String)
        ' Each handler logs the node's state as it stands when the event fires, so Before shows
        ' the old state and After the new one, for expanding and collapsing alike.
        AddHandler tv.BeforeExpand, Sub(n As Node, e As CancelEventArgs) log.Add("before " & n.Text & " " & n.State.ToString())
        AddHandler tv.AfterExpand, Sub(n As Node, e As EventArgs) log.Add("after " & n.Text & " " & n.State.ToString())
        Picture(tv)
        Dim box As Point = Center(tv.Nodes(0).BoxBounds)
        Click(tv, box.X, box.Y)
        Assert.Equal(NodeState.Expanded, tv.Nodes(0).State)
        Click(tv, box.X, box.Y)
        Assert.Equal(NodeState.Collapsed, tv.Nodes(0).State)
        Assert.Equal(New String() {"before b Collapsed", "after b Expanded", "before b Expanded", "after b Collapsed"}, log)
        ' Box clicks select nothing.
        Assert.Equal(0, tv.SelectedNodes.Count)
    End Sub

    <Fact>
    Public Sub TreeBeforeExpandCancelKeepsTheNodeCollapsed()
        Dim tv As DralaNor_TreeListView = NewTree()
        Dim after As Integer = 0
        ' Cancelling BeforeExpand stops the expand, so AfterExpand never fires.
        AddHandler tv.BeforeExpand, Sub(n As Node, e As CancelEventArgs) e.Cancel = True
        AddHandler tv.AfterExpand, Sub(n As Node, e As EventArgs) after += 1
        Picture(tv)
        Dim box As Point = Center(tv.Nodes(0).BoxBounds)
        Click(tv, box.X, box.Y)
        Assert.Equal(NodeState.Collapsed, tv.Nodes(0).State)
        Assert.Equal(0, after)
    End Sub

    <Fact>
    Public Sub TreeClickSelectsTheNodeOrTheCell()
        Dim tv As DralaNor_TreeListView = NewTree()
        Picture(tv)
        ' Nodes(1) is c, since the unsorted tree keeps the order b, c, a.
        Dim n As Node = tv.Nodes(1)
        Dim p As Point = Center(n.Bounds)
        Click(tv, p.X, p.Y)
        Assert.True(tv.SelectedNodes.Contains(n))
        Assert.Equal(0, tv.SelectedItems.Count)
        p = Center(n.Items(0).Bounds)
        Click(tv, p.X, p.Y)
        Assert.True(tv.SelectedItems.Contains(n.Items(0)))
        ' Clicking a cell selects the cell and leaves the node selected.
        Assert.Equal(1, tv.SelectedNodes.Count)
        ' A click where a child stood before its parent collapsed hits the row shown there now.
        n.Expand()
        Picture(tv)
        ' p is where c-child is drawn while c is expanded; after the collapse that row holds a,
        ' which is tv.Nodes(2).
        p = Center(n.Nodes(0).Bounds)
        n.Collapse()
        Picture(tv)
        Click(tv, p.X, p.Y)
        Assert.False(n.Nodes(0).Selected)
        Assert.True(tv.Nodes(2).Selected)

        ' A node and a cell put in with Insert pass their changes and clicks up as added ones do, a
        ' cell made without a node takes clicks too, and Clear lets go of the selected nodes.
        Dim changes As Integer = 0, clicks As Integer = 0
        AddHandler tv.NodesChanged, Sub() changes += 1
        Dim d As New Node(tv, tv.Nodes) With {.Text = "d"}
        tv.Nodes.Insert(0, d)
        d.Items.Add("d1")
        ' Inserting d and adding its cell give two NodesChanged events between them.
        Assert.Equal(2, changes)
        AddHandler d.MouseDown, Sub() clicks += 1
        d.Items.Insert(0, New Item(tv, d) With {.Text = "d0"})
        d.Items.Add(New Item(tv) With {.Text = "loose"})
        Picture(tv)
        ' d0 was inserted at index 0, so Items(0) is d0, and a click on its centre should reach
        ' d's MouseDown handler once.
        p = Center(d.Items(0).Bounds)
        Click(tv, p.X, p.Y)
        Assert.Equal(1, clicks)
        tv.Nodes.Clear()
        Assert.Equal(0, tv.SelectedNodes.Count)
    End Sub

    <Fact>
    Public Sub TreeClicksFindNothingUnderACollapsedGrandparent()
        Dim tv As DralaNor_TreeListView = NewTree()
        Dim b As Node = tv.Nodes(0)
        Dim grandchild As Node = b.Nodes(0).Nodes.Add("b-grandchild")
        b.Expand()
        b.Nodes(0).Expand()
        Picture(tv)
        ' Both positions are taken with b and b-child expanded: the grandchild on the third row
        ' and b-child's box on the second.
        Dim where As Point = Center(grandchild.Bounds)
        Dim box As Point = Center(b.Nodes(0).BoxBounds)
        Dim bBox As Point = Center(b.BoxBounds)
        ' Collapsing b leaves the rows b, c, a, so the grandchild's old position lies on a, and
        ' b-child's old box position lies on c's row at b-child's deeper indent, away from c's
        ' box.
        Click(tv, bBox.X, bBox.Y)
        Picture(tv)
        Dim events As Integer = 0
        AddHandler tv.BeforeExpand, Sub(n As Node, e As CancelEventArgs) events += 1
        Click(tv, where.X, where.Y)
        Assert.Equal(New Node() {tv.Nodes(2)}, tv.SelectedNodes.Cast(Of Node)())
        Click(tv, box.X, box.Y)
        Assert.Equal(NodeState.Expanded, b.Nodes(0).State)
        ' b-child keeps its Expanded state while hidden, and no BeforeExpand fires.
        Assert.Equal(0, events)
    End Sub

    <Fact>
    Public Sub SortTypeOrdersNodesByIdAndByTextBothWays()
        Dim tv As DralaNor_TreeListView = NewTree()
        ' Joins the top-level texts in display order.
        Dim order As Func(Of String) = Function() String.Join("", tv.Nodes.Cast(Of Node)().Select(Function(n) n.Text))
        Assert.Equal("bca", order())
        tv.SortType = SortType.AscendingText
        Assert.Equal("abc", order())
        tv.SortType = SortType.DescendingText
        Assert.Equal("cba", order())
        ' DescendingID reverses the insertion order b, c, a into a, c, b.
        tv.SortType = SortType.DescendingID
        Assert.Equal("acb", order())
        tv.SortType = SortType.AscendingID
        Assert.Equal("bca", order())
        ' Nodes(0) is b in ID order; sorting by text again places b second and puts a-child ahead
        ' of b-child among its children.
        tv.Nodes(0).Nodes.Add("a-child")
        tv.SortType = SortType.AscendingText
        Assert.Equal("a-child", tv.Nodes(1).Nodes(0).Text)
        ' A node without text sorts first.
        tv.Nodes.Add(New Node(tv, tv.Nodes))
        ' While AscendingText is in force, a node added afterwards is placed by the sort at once.
        Assert.Null(tv.Nodes(0).Text)
    End Sub
End Class

' Draws a tree of nodes as rows on DralaNor_View, with each node's text indented in the first
' column and its items in the following columns. Each paint first moves all bounds off the control
' with Undraw. DrawNodes then walks expanded nodes depth first, numbering rows with ViewableRows
' and storing the bounds of each node and item it draws, and TotalHeight follows from that count.
' Mouse presses go to the root collection's HitTest, and changes to the node and selection
' collections raise the view's events.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class DralaNor_TreeListView
    Inherits DralaNor_View

    ''' <summary>
    ''' Selection lives in two collections apart from the tree. Changes to the tree or the selected
    ''' nodes repaint, while changes to the selected items only raise SelectedItemsChanged.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mNodes = New NodeCollection(Me, Nothing)
        mSelectedNodes = New NodeCollection(Nothing, Nothing)
        mSelectedItems = New ItemCollection(Nothing, Nothing)
        AddHandler mNodes.Changed, AddressOf OnNodesChanged
        AddHandler mSelectedNodes.Changed, AddressOf OnSelectedNodesChanged
        AddHandler mSelectedItems.Changed, AddressOf OnSelectedItemsChanged
        MyBase.OnFontChanged(New EventArgs())
    End Sub

    ''' <summary>
    ''' Pixels per depth level; the setter does not repaint, so a new value shows at the next paint.
    ''' </summary>
    Private mIndent As Integer = 19
    Public Property Indent() As Integer
        Get
            Return mIndent
        End Get
        Set(ByVal value As Integer)
            mIndent = value
        End Set
    End Property

    Private mSortType As SortType
    Public Property SortType() As SortType
        Get
            Return mSortType
        End Get
        Set(ByVal value As SortType)
            mSortType = value
            mNodes.SortType = mSortType
            Invalidate()
        End Set
    End Property

    Dim WithEvents mNodes As NodeCollection
    <Browsable(False)> _
    Public ReadOnly Property Nodes() As NodeCollection
        Get
            Return mNodes
        End Get
    End Property

    Dim WithEvents mSelectedNodes As NodeCollection
    <Browsable(False)> _
    Public ReadOnly Property SelectedNodes() As NodeCollection
        Get
            Return mSelectedNodes
        End Get
    End Property

    Dim WithEvents mSelectedItems As ItemCollection
    <Browsable(False)> _
    Public ReadOnly Property SelectedItems() As ItemCollection
        Get
            Return mSelectedItems
        End Get
    End Property

    ''' <summary>
    ''' Row index that the next drawn node receives during the current paint.
    ''' </summary>
    Private ViewableRows As Integer = 0
    Protected Overrides Sub DrawItems(ByVal g As System.Drawing.Graphics, ByVal r As System.Drawing.Rectangle)
        ' Reset the number of rows that can be viewed
        ViewableRows = 0

        ' Draw all of the nodes from the top down
        Undraw(mNodes)
        ' Every node in expanded branches is laid out, not just those inside r, so the row count
        ' and bounds cover the whole tree. Example: 4 root nodes with one expanded holding 3
        ' children give 7 rows, so TotalHeight is 7 * RowHeight.
        DrawNodes(g, r, mNodes)
        TotalHeight = ViewableRows * RowHeight
    End Sub

    ''' <summary>
    ''' Lays out and draws each visible node: its text in column 0 indented by its depth, its +/-
    ''' box, its items in the following columns, then its children when it is expanded.
    ''' </summary>
    Private Sub DrawNodes(ByVal g As Graphics, ByVal r As Rectangle, ByVal nodes As NodeCollection)
        Dim SelectBrush As New SolidBrush(SelectedColor)
        For i As Integer = 0 To nodes.Count - 1
            Dim n As Node = nodes(i)
            ' Bounds use the count before the increment, so the first node sits in row 0.
            n.mBounds = GetNodeBounds(n, ViewableRows)
            ViewableRows += 1
            If n.Selected Then g.FillRectangle(SelectBrush, n.mBounds)
            g.DrawString(ClipText(n.Text, g, n.mBounds.Width), Font, SystemBrushes.WindowText, n.mBounds.Left, n.mBounds.Top + 1)
            If n.BoxShown Then
                If n.State = NodeState.Expanded Then DrawMinus(n, g) Else DrawPlus(n, g)
            End If
            For j As Integer = 0 To n.Items.Count - 1
                Dim it As Item = n.Items(j)
                Dim b As Rectangle
                Try
                    ' Item j is drawn in column j + 1; items past the last column are not drawn.
                    b = GetColBounds(j + 1)
                Catch ex As Exception
                    Exit For
                End Try
                it.mBounds = New Rectangle(b.Left, n.mBounds.Top, b.Width - 1, n.mBounds.Height)
                If it.Selected Then g.FillRectangle(SelectBrush, it.mBounds)
                g.DrawString(ClipText(it.Text, g, b.Width), Font, SystemBrushes.WindowText, b.Left + 3, n.mBounds.Top + 1)
            Next
            ' Children are drawn after their parent and its items, so rows run depth first.
            ' Collapsed children keep the off-control bounds set by Undraw.
            If n.State = NodeState.Expanded Then DrawNodes(g, r, n.Nodes)
        Next
        SelectBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Moves every node and item above and left of the control, where no click lands; DrawNodes
    ''' then gives back their bounds to those it draws.
    ''' </summary>
    Private Sub Undraw(ByVal nodes As NodeCollection)
        For Each n As Node In nodes
            n.mBounds = New Rectangle(-100, -100, 0, 0)
            For Each it As Item In n.Items
                it.mBounds = n.mBounds
            Next
            Undraw(n.Nodes)
        Next
    End Sub

    ''' <summary>
    ''' The cross uses fixed offsets inside BoxBounds: a vertical stroke at x + 4 from y + 2 to y +
    ''' 6, and a horizontal one at y + 4 from x + 2 to x + 6.
    ''' </summary>
    Private Sub DrawPlus(ByVal n As Node, ByVal g As Graphics)
        g.DrawRectangle(SystemPens.ControlDark, n.BoxBounds)

        g.DrawLine(SystemPens.WindowText, n.BoxBounds.Left + 4, n.BoxBounds.Top + 2, n.BoxBounds.Left + 4, n.BoxBounds.Top + 6)
        g.DrawLine(SystemPens.WindowText, n.BoxBounds.Left + 2, n.BoxBounds.Top + 4, n.BoxBounds.Left + 6, n.BoxBounds.Top + 4)
    End Sub

    ''' <summary>
    ''' Same box and horizontal stroke as DrawPlus, without the vertical one.
    ''' </summary>
    Private Sub DrawMinus(ByVal n As Node, ByVal g As Graphics)
        g.DrawRectangle(SystemPens.ControlDark, n.BoxBounds)

        g.DrawLine(SystemPens.WindowText, n.BoxBounds.Left + 2, n.BoxBounds.Top + 4, n.BoxBounds.Left + 6, n.BoxBounds.Top + 4)
    End Sub

    ''' <summary>
    ''' Example: Indent 19, Depth 2 and HScroll 0 give Left 57 and width Columns(0).Width - 58.
    ''' HeaderHeight 20, RowHeight 18, row 3 and VScroll 0 give Top 76 and Height 16.
    ''' </summary>
    Private Function GetNodeBounds(ByVal n As Node, ByVal LinesDrawn As Integer) As Rectangle
        Return New Rectangle(mIndent * (n.Depth + 1) - HScroll.Value, HeaderHeight + 1 + (LinesDrawn * RowHeight) - VScroll.Value + 1, Columns(0).Width - (mIndent * (n.Depth + 1)) - 1, RowHeight - 2)
    End Function

    Private Sub DrawLines(ByVal n As Node, ByVal g As Graphics)
    End Sub

    ''' <summary>
    ''' The selections are emptied with the tree so they hold nothing that has left it; the
    ''' Invalidate call then repaints.
    ''' </summary>
    Public Sub Clear()
        mSelectedNodes.Clear()
        mSelectedItems.Clear()
        mNodes.Clear()
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)

        mNodes.HitTest(e)
    End Sub

    Event NodesChanged(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnNodesChanged(ByVal sender As Object, ByVal e As EventArgs)
        Invalidate()
        RaiseEvent NodesChanged(sender, e)
    End Sub

    Event SelectedNodesChanged(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnSelectedNodesChanged(ByVal sender As Object, ByVal e As EventArgs)
        Invalidate()
        RaiseEvent SelectedNodesChanged(sender, e)
    End Sub

    Event SelectedItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnSelectedItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent SelectedItemsChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Handlers receive a CancelEventArgs whose Cancel they may set.
    ''' </summary>
    Event BeforeExpand(ByVal n As Node, ByVal e As CancelEventArgs)
    Protected Friend Sub OnBeforeExpand(ByVal n As Node, ByVal e As CancelEventArgs)
        RaiseEvent BeforeExpand(n, e)
    End Sub

    Event AfterExpand(ByVal n As Node, ByVal e As EventArgs)
    Protected Friend Sub OnAfterExpand(ByVal n As Node, ByVal e As EventArgs)
        RaiseEvent AfterExpand(n, e)
    End Sub

End Class

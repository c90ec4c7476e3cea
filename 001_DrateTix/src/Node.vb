Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' One row of the tree. It owns its child nodes and row items and passes their Changed and item
''' MouseDown events up as its own.
''' </summary>
Public Class Node
    Private mView As DralaNor_TreeListView
    Private mOwnerCollection As NodeCollection
    Private mParentNode As Node
    Private mID As Integer
    Private mText As String
    Private mTag As Object
    Private mDepth As Integer
    Private mSelected As Boolean = False
    Private mState As NodeState = NodeState.Collapsed
    ''' <summary>
    ''' These bounds are set by the drawing code and read by the hit tests. The expand box is placed
    ''' relative to them.
    ''' </summary>
    Friend mBounds As Rectangle 'Status related to Figure will use normal variable, daughter nodes can access without property
    'Passing information from the main control
    Sub New(ByVal v As DralaNor_TreeListView, ByVal c As NodeCollection)
        ' c must not be Nothing, because its Count and OwnerNode are read below.
        mView = v
        mOwnerCollection = c

        'Holding the ID and Depth information from the parent and mID, mDepth will specify factual value
        mID = mOwnerCollection.Count
        ' Depth counts levels from the top list. A top node is 0, and a child of a child is 2.
        If c.OwnerNode Is Nothing Then  'When the node is directly passing the treeview control
            mDepth = 0
        Else
            mDepth = c.OwnerNode.Depth + 1 'Depth indicates the position on the tree
            mParentNode = c.OwnerNode
        End If

        'Creating new sub-nodes or items in the current node
        mNodes = New NodeCollection(mView, Me)
        mItems = New ItemCollection(mView, Me)

        'Firing events
        AddHandler mNodes.Changed, AddressOf OnChanged 'Event of OnChanged is implemented in NodeCollection.vb, (Nodeの追加、削除時）
        AddHandler mItems.Changed, AddressOf OnChanged 'Events from Item collection and Node collection hooks to the Node.
        AddHandler mItems.MouseDown, AddressOf OnMouseDown 'Events from Node collection and Item collection hooks to the Node
    End Sub

    'Fiddling with the Read only object, no functionality
    Public ReadOnly Property View() As DralaNor_TreeListView
        Get
            Return mView
        End Get
    End Property
    Public ReadOnly Property OwnerCollection() As NodeCollection
        Get
            Return mOwnerCollection
        End Get
    End Property
    Public ReadOnly Property ParentNode() As Node
        Get
            Return mParentNode
        End Get
    End Property
    ''' <summary>
    ''' ID is the owner collection's count at creation. After a removal, a later node can get the
    ''' same ID as one still in the list.
    ''' </summary>
    Public ReadOnly Property ID() As Integer 
        Get
            Return mID
        End Get
    End Property
    Public Property Text() As String 
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property
    Public Property Tag() As Object 
        Get
            Return mTag
        End Get
        Set(ByVal Value As Object)
            mTag = Value
        End Set
    End Property
    Public ReadOnly Property Depth() As Integer
        Get
            Return mDepth
        End Get
    End Property

    'When a node (and item) is selected or stop selection
    Public Property Selected() As Boolean 
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            ' The guard keeps a node from being added to SelectedNodes twice, or removed when it
            ' is not there. Either branch needs a view.
            If mSelected <> Value Then
                mSelected = Value
                If mSelected Then
                    mView.SelectedNodes.Add(Me) 'Not in use in this program but handled by Item.
                Else
                    mView.SelectedNodes.Remove(Me)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A node without children always reports Collapsed. mState is kept, so the node reports
    ''' Expanded again once it gains children.
    ''' </summary>
    Public ReadOnly Property State() As NodeState 
        Get
            If HasChildren Then
                Return mState
            Else
                Return NodeState.Collapsed
            End If
        End Get
    End Property
    Public ReadOnly Property Bounds() As Rectangle 
        Get
            Return mBounds
        End Get
    End Property
    ''' <summary>
    ''' This is an 8x8 box, 12 px left of the node and 4 px down. Bounds at (40,20) give a box from
    ''' (28,24) to (36,32).
    ''' </summary>
    Public ReadOnly Property BoxBounds() As Rectangle 
        Get
            Return New Rectangle(mBounds.X - 12, mBounds.Y + 4, 8, 8)
        End Get
    End Property
    Public ReadOnly Property BoxShown() As Boolean 
        Get
            Return mNodes.Count > 0
        End Get
    End Property

    Private WithEvents mNodes As NodeCollection
    Public ReadOnly Property Nodes() As NodeCollection 
        Get
            Return mNodes
        End Get
    End Property

    Private WithEvents mItems As ItemCollection
    Public ReadOnly Property Items() As ItemCollection 
        Get
            Return mItems
        End Get
    End Property

    Public ReadOnly Property HasChildren() As Boolean 
        Get
            Return mNodes.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' This only changes the state and repaints. Children show on the next paint.
    ''' </summary>
    Public Sub Expand() 
        mState = NodeState.Expanded
        mView.Invalidate()
    End Sub
    Public Sub Collapse()
        mState = NodeState.Collapsed
        mView.Invalidate()
    End Sub
    ''' <summary>
    ''' Removing through the owner collection also deselects the node and raises Changed.
    ''' </summary>
    Public Sub Remove() 
        mOwnerCollection.Remove(Me)
    End Sub

    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub

    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Protected Friend Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub

    'When Node and item is clicked by the mouse
    Protected Friend Sub HitTest(ByVal e As MouseEventArgs)
        'Calling original hittest, When the Node is clicked, the item in the node will change. 
        'But it will just implicitly change, no action, only registering background information
        mNodes.HitTest(e)

        'When the parents node is not expanded or if the mouse is click outside node area, the node is not selected.
        If Not ((Me.mParentNode IsNot Nothing AndAlso Me.mParentNode.State <> NodeState.Expanded) OrElse _
            (e.X < mBounds.X OrElse e.X > mBounds.X + mBounds.Width) OrElse _
                (e.Y < mBounds.Y OrElse e.Y > mBounds.Y + mBounds.Height)) Then
            'Calling a mouseDown, selected node and items will change
            OnMouseDown(Me, e) 'if Node is clicked then all the item within the node is clicked as well
            ' Edges count as hits. MouseDown is raised before the toggle, so handlers see the old
            ' Selected value.
            Selected = Not Selected 'Means no need to set selected = true for everytime it is clicked
            mView.Invalidate()
        End If

        'Change +/- signs on the node when the node has child nodes.
        If BoxShown Then
            ' The box sits entirely left of mBounds, so a click on it toggles expansion without
            ' also selecting the row.
            If e.X >= BoxBounds.X AndAlso e.X <= BoxBounds.X + BoxBounds.Width AndAlso _
                e.Y >= BoxBounds.Y AndAlso e.Y <= BoxBounds.Y + BoxBounds.Height Then
                Dim ce As New System.ComponentModel.CancelEventArgs()
                mView.OnBeforeExpand(Me, ce)
                If Not ce.Cancel Then
                    If mState = NodeState.Expanded Then
                        Collapse()
                    Else
                        Expand()
                    End If
                    mView.OnAfterExpand(Me, New EventArgs)
                End If
            End If
        End If

        'When node is clicked it will call hittest on all the items in the node
        For i As Integer = 0 To mItems.Count - 1
            ' Items are tested after the node itself. Each item checks its own bounds and its
            ' node's parent state.
            mItems.Item(i).HitTest(e)
        Next

    End Sub
End Class

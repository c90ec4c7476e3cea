' Holds the child nodes of one node, or the top-level nodes when OwnerNode is Nothing, and keeps
' them sorted by the collection's SortType. Adding or inserting hooks each node's Changed and
' MouseDown, so events from any depth bubble up collection by collection. Every change goes
' through OnChanged, which re-sorts before raising Changed. HitTest passes a mouse press to each
' node in list order, and each node in turn recurses into its own Nodes.
Imports System.ComponentModel.Design.ObjectSelectorEditor

Imports System.Windows.Forms

<Serializable()> _
Public Class NodeCollection
    Inherits CollectionBase
    Private mView As DralaNor_TreeListView
    Private mOwnerNode As Node
    Sub New(Optional ByVal v As DralaNor_TreeListView = Nothing, Optional ByVal o As Node = Nothing)

        mView = v 'Store reference to the TreeListView
        mOwnerNode = o 'Store reference to the parent Node

    End Sub

    Public ReadOnly Property View() As DralaNor_TreeListView 
        Get
            Return mView
        End Get
    End Property
    Public ReadOnly Property OwnerNode() As Node
        Get
            Return mOwnerNode
        End Get
    End Property

    'Sort the node in the collection with the same type as the collection
    Private mSortType As SortType = SortType.NoSort
    Default Public Property Item(ByVal index As Integer) As Node 
        Get
            Return CType(List.Item(index), Node)
        End Get
        Set(ByVal Value As Node)
            List.Item(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Sorts this level, then gives every child collection the same type, which sorts its own
    ''' children the same way; setting DescendingText here therefore reorders the whole subtree
    ''' below.
    ''' </summary>
    Public Property SortType() As SortType 
        Get
            Return mSortType
        End Get
        Set(ByVal Value As SortType)
            mSortType = Value
            Sort()
            For i As Integer = 0 To Count - 1
                Me.Item(i).Nodes.SortType = mSortType 'Also sort the child node in a collection with the same type as the collection
            Next
        End Set
    End Property

    Public Function Add(ByVal value As Node) As Integer 
        Dim index As Integer = List.Add(value)
        ' Hooking the node's Changed lets changes in its own children reach this collection, which
        ' re-sorts and passes them further up.
        AddHandler value.Changed, AddressOf OnChanged
        AddHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
        Return index
    End Function
    Public Function Add(ByVal text As String) As Node 
        ' The Node constructor reads this collection's Count as the new ID before the node is
        ' added, so adding "a" then "b" to an empty collection gives IDs 0 and 1; after removing
        ' ID 0, Count is 1 and the next node also gets ID 1.
        Dim node As New Node(mView, Me)
        node.Text = text
        Add(node)
        Return node
    End Function

    Public Function IndexOf(ByVal value As Node) As Integer 
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Node) 
        List.Insert(index, value)
        AddHandler value.Changed, AddressOf OnChanged
        AddHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
    End Sub

    Public Function Contains(ByVal value As Node) As Boolean 
        Return List.Contains(value)
    End Function

    Public Sub Remove(ByVal value As Node) 
        ' Deselecting first takes the node out of the view's SelectedNodes; this step is skipped
        ' when there is no view, because the Selected setter calls into the view.
        If mView IsNot Nothing Then value.Selected = False
        List.Remove(value)
        RemoveHandler value.Changed, AddressOf OnChanged
        RemoveHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
    End Sub

    Public Shadows Sub Clear() 
        For Each value As Node In List
            If mView IsNot Nothing Then value.Selected = False
            RemoveHandler value.Changed, AddressOf OnChanged
            RemoveHandler value.MouseDown, AddressOf OnMouseDown
        Next
        MyBase.Clear()
        OnChanged(Me, New EventArgs)
    End Sub

    'Clicking somewhere on the CollectionList
    Protected Friend Sub HitTest(ByVal e As MouseEventArgs)
        'When any Node or an Item is clicked, all the node will implicitly change
        For i As Integer = 0 To Count - 1
            ' Nodes are visited in their current sorted order.
            Me.Item(i).HitTest(e)
        Next
    End Sub

    'Node Changed
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Sorting before raising means handlers see the new order.
        Sort()
        RaiseEvent Changed(sender, e)
    End Sub

    'Node Clicking
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Protected Friend Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub

    Public Sub Sort()
        ' A fresh comparer carries the current SortType; NoSort still orders by ascending ID,
        ' which is creation order.
        Dim mySortComp As New mySortComp(mSortType)
        Me.InnerList.Sort(mySortComp)
    End Sub

    Private Class mySortComp
        Implements IComparer
        Private mSortType As SortType
        Sub New(ByVal st As SortType)
            mSortType = st
        End Sub
        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' Nothing entries are ordered after all nodes.
            If x Is Nothing AndAlso y Is Nothing Then
                Return 0
            ElseIf x Is Nothing Then
                Return 1
            ElseIf y Is Nothing Then
                Return -1
            End If
            Dim nnx As Node = CType(x, Node)
            Dim nny As Node = CType(y, Node)
            Select Case mSortType
                Case SortType.AscendingID, SortType.NoSort
                    Return nnx.ID.CompareTo(nny.ID)
                Case SortType.DescendingID
                    Return nny.ID.CompareTo(nnx.ID)
                Case SortType.AscendingText
                    ' String.Compare places a Nothing Text before any other text.
                    Return String.Compare(nnx.Text, nny.Text)
                Case SortType.DescendingText
                    Return String.Compare(nny.Text, nnx.Text)
            End Select
            ' A SortType not listed above treats every pair as equal.
            Return 0
        End Function
    End Class
End Class

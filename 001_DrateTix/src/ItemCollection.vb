' Keeps the items of one node in a CollectionBase list and forwards their events upward. Each item
' added, inserted or set through the indexer has its MouseDown wired to this collection's own
' MouseDown, so a click on an item reaches the Node that subscribes to it. Every add, insert,
' replace, remove or clear raises Changed, which the owning Node also relays.
Imports System.Windows.Forms

<Serializable()> _
Public Class ItemCollection
    Inherits CollectionBase 'Very basic way to store collections

    Private mView As DralaNor_TreeListView
    Private mOwner As Node
    'Passing necessary information of the Treelist View and the Parent node.
    Sub New(Optional ByVal v As DralaNor_TreeListView = Nothing, Optional ByVal o As Node = Nothing)
        mView = v
        mOwner = o
    End Sub

    Public ReadOnly Property View() As DralaNor_TreeListView 
        Get
            Return mView
        End Get
    End Property
    Public ReadOnly Property Owner() As Node
        Get
            Return mOwner
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As Item
        Get
            Return CType(List.Item(index), Item)
        End Get
        Set(ByVal Value As Item)
            ' The handler is taken off the outgoing item before it is overwritten, so that item's
            ' clicks no longer reach this collection and only the new item is wired.
            RemoveHandler Item(index).MouseDown, AddressOf OnMouseDown
            List.Item(index) = Value
            AddHandler Value.MouseDown, AddressOf OnMouseDown
            OnChanged(Me, New EventArgs)
        End Set
    End Property

    Public Function Add(ByVal value As Item) As Integer 
        ' List.Add returns the position the item landed at; the handler is attached only after the
        ' item is stored.
        Dim index As Integer = List.Add(value)
        AddHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
        Return index
    End Function
    Public Function Add(ByVal text As String) As Item 
        ' A new item gets this collection's view and owner node, so its Selected setter can reach
        ' the view's SelectedItems.
        Dim item As New Item(mView, mOwner)
        item.Text = text
        Add(item)
        Return item
    End Function

    Public Function IndexOf(ByVal value As Item) As Integer 
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Item) 
        List.Insert(index, value)
        AddHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
    End Sub
    Public Sub Remove(ByVal value As Item) 
        List.Remove(value)
        RemoveHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
    End Sub

    Public Function Contains(ByVal value As Item) As Boolean 
        Return List.Contains(value)
    End Function

    ''' <summary>
    ''' CollectionBase.Clear cannot be overridden, so this version shadows it; it unhooks every item
    ''' while they are still in the list, then empties it and raises Changed once.
    ''' </summary>
    Public Shadows Sub Clear() 
        For Each value As Item In List
            RemoveHandler value.MouseDown, AddressOf OnMouseDown
        Next
        MyBase.Clear()
        OnChanged(Me, New EventArgs)
    End Sub

    'Clicking in the parent node area
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Protected Friend Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub

    'Catching event from controls and raising up to the higher hierarchy
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub
End Class

Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' One cell in a node's row. Its selection is tracked apart from the node's, in the view's
''' SelectedItems.
''' </summary>
Public Class Item
    Private mView As DralaNor_TreeListView
    Private mParentNode As Node
    Private mText As String
    Private mSelected As Boolean = False
    Friend mBounds As Rectangle
    'Sharing necessary information
    Sub New(ByVal v As DralaNor_TreeListView, Optional ByVal o As Node = Nothing)
        mView = v
        mParentNode = o
    End Sub

    Public ReadOnly Property View() As DralaNor_TreeListView
        Get
            Return mView
        End Get
    End Property
    Public ReadOnly Property ParentNode() As Node 
        Get
            Return mParentNode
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

    Public Property Selected() As Boolean 
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            ' The guard keeps an item from being added to SelectedItems twice, or removed when it
            ' is not there.
            If mSelected <> Value Then
                mSelected = Value
                If mSelected Then
                    mView.SelectedItems.Add(Me)
                Else
                    mView.SelectedItems.Remove(Me)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bounds() As Rectangle
        Get
            Return mBounds
        End Get
    End Property

    'When an item is clicked in the control and Item class respond to the action.
    Protected Friend Sub HitTest(ByVal e As MouseEventArgs)
        'If the items is in the collapse node then nothing will happen
        If Me.mParentNode IsNot Nothing AndAlso Me.mParentNode.ParentNode IsNot Nothing Then
            ' Items of a top-level node are always tested. Otherwise they are skipped while the
            ' node's parent is collapsed.
            If Me.mParentNode.ParentNode.State = NodeState.Collapsed Then Exit Sub
        End If

        'When the mouse click is outside the bound of the item, nothing will happen.
        If e.X < mBounds.X OrElse e.X > mBounds.X + mBounds.Width Then Exit Sub
        ' Edges count as hits. X=10 with Width=50 accepts 10 through 60.
        If e.Y < mBounds.Y OrElse e.Y > mBounds.Y + mBounds.Height Then Exit Sub

        'When item is clicked in the node, mousedown event will called and selected and deselected in this control
        OnMouseDown(Me, e)
        ' MouseDown is raised before the toggle, so handlers see the old Selected value.
        Selected = Not Selected
        mView.Invalidate()
    End Sub

 
    'Clicked on the item object
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Protected Friend Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub
End Class

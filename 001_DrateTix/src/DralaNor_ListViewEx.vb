' Implements an owner-drawn list view on DralaNor_View, with its item, subitem and collection
' types and their designer type converters. The view paints each item's text in column 0 and
' subitem j in column j + 1, clipped to the repaint rectangle. Changes travel upward as Changed
' events: from subitem to subitem collection, then to item and item collection. At the view,
' OnItemsChanged recomputes TotalHeight, repaints and raises ItemsChanged. Selection is held
' twice, as each item's Selected flag and as membership in SelectedItems, and OnMouseDown and
' Items.Remove update both together.
Imports System.Collections
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports Microsoft.VisualBasic

Public Class DralaNor_ListViewEx
    Inherits DralaNor_View

    ''' <summary>
    ''' Both collections get this view as owner, but only Items is wired to OnItemsChanged, so
    ''' scroll height and repaint follow Items alone.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mItems = New ListViewExItemCollection(Me)
        mSelectedItems = New ListViewExItemCollection(Me)
        AddHandler mItems.Changed, AddressOf OnItemsChanged
    End Sub

    Dim WithEvents mItems As ListViewExItemCollection
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Items() As ListViewExItemCollection
        Get
            Return mItems
        End Get
    End Property

    Dim WithEvents mSelectedItems As ListViewExItemCollection
    Public ReadOnly Property SelectedItems() As ListViewExItemCollection
        Get
            Return mSelectedItems
        End Get
    End Property

    Event ItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Runs for every Changed that reaches Items, including edits deep inside a subitem, so the
    ''' sender passed on may be the collection, an item, a subitem collection or a subitem. Example:
    ''' 12 items with RowHeight 18 give TotalHeight 216.
    ''' </summary>
    Protected Friend Sub OnItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
        TotalHeight = mItems.Count * RowHeight
        Me.Invalidate()
        RaiseEvent ItemsChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Row item (0-based) starts below the header and moves up by the vertical scroll offset, and
    ''' RowHeight - 2 leaves a gap between rows. Example: RowHeight 18, HeaderHeight 20, scroll 0
    ''' and item 3 give Top 74 and Height 16. With Width 200 and a visible 17-pixel scroll bar the
    ''' width is 178.
    ''' </summary>
    Private Function GetItemBounds(ByVal item As Integer) As Rectangle
        If Me.VScroll.Visible Then
            Return New Rectangle(2, item * RowHeight + HeaderHeight - VScroll.Value, Width - 5 - VScroll.Width, RowHeight - 2)
        Else
            Return New Rectangle(2, item * RowHeight + HeaderHeight - VScroll.Value, Width - 5, RowHeight - 2)
        End If
    End Function

    ''' <summary>
    ''' An item not in Items gets index -1, which yields a rectangle one row above the first.
    ''' </summary>
    Private Function GetItemBounds(ByVal item As ListViewExItem) As Rectangle
        Return GetItemBounds(mItems.IndexOf(item))
    End Function

    ''' <summary>
    ''' Recomputing TotalHeight on every paint also covers changes made through the indexer or
    ''' Clear.
    ''' </summary>
    Protected Overrides Sub DrawItems(ByVal g As Graphics, ByVal r As Rectangle)
        Dim SelectBrush As New SolidBrush(SelectedColor)
        TotalHeight = mItems.Count * RowHeight

        Dim i As Integer
        For i = 0 To mItems.Count - 1
            Dim item As ListViewExItem = mItems(i)
            Dim itembounds As Rectangle = GetItemBounds(i)
            Dim b As Rectangle = GetColBounds(0)
            ' Rows only grow downward, so rows ending above the repaint area are skipped and the
            ' first row starting below it ends the loop.
            If itembounds.Bottom < r.Top Then GoTo Skip
            If itembounds.Top > r.Bottom Then Exit For
            If item.Selected Then
                g.FillRectangle(SelectBrush, itembounds)
                g.DrawRectangle(SystemPens.Highlight, itembounds)
            End If
            ' Text starts 3 pixels inside the column and 2 below the row top, and is passed
            ' through ClipText with the column width.
            g.DrawString(ClipText(item.Text, g, b.Width), Font, SystemBrushes.WindowText, b.Left + 3, itembounds.Top + 2)
            Dim j As Integer
            For j = 0 To item.SubItems.Count - 1
                Dim subitem As ListViewExSubItem = item.SubItems(j)
                ' Subitem j goes in column j + 1. Any exception from GetColBounds ends this row's
                ' subitems, so subitems past the columns it accepts are not drawn.
                Try
                    b = GetColBounds(j + 1)
                Catch ex As Exception
                    Exit For
                End Try
                g.DrawString(ClipText(subitem.Text, g, b.Width), Font, SystemBrushes.WindowText, b.Left + 3, itembounds.Top + 2)
            Next
Skip:
        Next
        SelectBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Only the first row containing the pointer is toggled. Membership in SelectedItems, not the
    ''' Selected flag, decides the direction, and both are changed together. Neither change raises
    ''' ItemsChanged, so Invalidate is called here to repaint the highlight.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        Dim i As Integer
        For i = 0 To mItems.Count - 1
            If MouseInRect(e, GetItemBounds(i)) Then
                If mSelectedItems.Contains(mItems(i)) Then
                    mItems(i).Selected = False
                    mSelectedItems.Remove(mItems(i))
                Else
                    mItems(i).Selected = True
                    mSelectedItems.Add(mItems(i))
                End If
                Invalidate()
                Return
            End If
        Next
    End Sub
End Class

''' <summary>
''' Add, Insert and Remove raise Changed, as does a change to an item added through them. Setting
''' through the indexer and the inherited Clear do not, so the view is not told about those changes.
''' </summary>
<Serializable()> _
Public Class ListViewExItemCollection
    Inherits CollectionBase

    ''' <summary>
    ''' The view is kept so Remove can recognise the view's own Items; it must not be Nothing, since
    ''' Remove reads it on every call.
    ''' </summary>
    Sub New(ByVal view As DralaNor_ListViewEx)
        MyBase.New()
        mListViewEx = view
    End Sub

    Private mListViewEx As DralaNor_ListViewEx
    Public ReadOnly Property ListViewEx() As DralaNor_ListViewEx
        Get
            Return mListViewEx
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As ListViewExItem
        Get
            Return CType(List.Item(index), ListViewExItem)
        End Get
        Set(ByVal Value As ListViewExItem)
            List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The item is stored before its Changed is subscribed, so if List.Add throws, nothing is
    ''' attached and no Changed is raised. After that, each Changed of the item is re-raised here.
    ''' Returns the new index.
    ''' </summary>
    Public Function Add(ByVal value As ListViewExItem) As Integer
        Dim result As Integer = List.Add(value)
        AddHandler value.Changed, AddressOf OnChanged
        OnChanged(Me, New EventArgs())
        Return result
    End Function

    Public Function Add(ByVal text As String) As ListViewExItem
        Dim i As New ListViewExItem()
        i.Text = text
        Add(i)
        Return i
    End Function

    Public Function IndexOf(ByVal value As ListViewExItem) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As ListViewExItem)
        List.Insert(index, value)
        AddHandler value.Changed, AddressOf OnChanged
        OnChanged(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Detaching the handler stops a removed item's edits from reaching the view.
    ''' </summary>
    Public Sub Remove(ByVal value As ListViewExItem)
        List.Remove(value)
        RemoveHandler value.Changed, AddressOf OnChanged
        ' An item that leaves Items leaves the selection too.
        If Me Is mListViewEx.Items AndAlso mListViewEx.SelectedItems.Contains(value) Then
            ' SelectedItems.Remove runs this same method but fails the Me Is check, so the cascade
            ' stops after one step. The selection is updated before this collection's Changed, so
            ' ItemsChanged handlers already see it.
            value.Selected = False
            mListViewEx.SelectedItems.Remove(value)
        End If
        OnChanged(Me, New EventArgs())
    End Sub

    Public Function Contains(ByVal value As ListViewExItem) As Boolean
        Return List.Contains(value)
    End Function

    Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Example chain: setting a subitem's Text raises Changed with the subitem as sender. That
    ''' sender passes unchanged through the subitem collection, the item and this collection to
    ''' OnItemsChanged.
    ''' </summary>
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub

End Class

<Serializable(), TypeConverter(GetType(ListViewExItemTypeConverter))> _
Public Class ListViewExItem
    Private mText As String
    ''' <summary>
    ''' Setting Text raises no Changed; a new text appears at the next repaint.
    ''' </summary>
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property

    Private mTag As Object
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            ' Is compares references, so setting Tag to 5 twice boxes two separate objects and
            ' raises Changed both times.
            If mTag Is value Then Return

            mTag = value
            OnChanged(Me, New EventArgs())
        End Set
    End Property

    Private mSelected As Boolean
    ''' <summary>
    ''' Selected raises no Changed; OnMouseDown repaints the selection itself.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            mSelected = value
        End Set
    End Property

    Dim WithEvents mSubItems As ListViewExSubItemCollection
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SubItems() As ListViewExSubItemCollection
        Get
            Return mSubItems
        End Get
    End Property

    ''' <summary>
    ''' Changes inside SubItems are re-raised through this item's Changed.
    ''' </summary>
    Sub New()
        MyBase.New()
        mSelected = False
        mSubItems = New ListViewExSubItemCollection(Me)
        AddHandler mSubItems.Changed, AddressOf OnChanged
    End Sub

    Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub

End Class

<Serializable()> _
Public Class ListViewExSubItemCollection
    Inherits CollectionBase

    Public Sub New(ByVal item As ListViewExItem)
        MyBase.New()
        mOwnerItem = item
    End Sub

    Private mOwnerItem As ListViewExItem
    Public ReadOnly Property OwnerItem() As ListViewExItem
        Get
            Return mOwnerItem
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As ListViewExSubItem
        Get
            Return CType(List.Item(index), ListViewExSubItem)
        End Get
        Set(ByVal Value As ListViewExSubItem)
            List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Same order as the item collection's Add: store, subscribe, notify, then return the index.
    ''' </summary>
    Public Function Add(ByVal value As ListViewExSubItem) As Integer
        Dim result As Integer = List.Add(value)
        AddHandler value.Changed, AddressOf OnChanged
        OnChanged(Me, New EventArgs())
        Return result
    End Function

    Public Function Add(ByVal text As String) As ListViewExSubItem
        Dim i As New ListViewExSubItem()
        i.Text = text
        Add(i)
        Return i
    End Function

    ''' <summary>
    ''' Adds one at a time, so n subitems raise Changed n times.
    ''' </summary>
    Public Sub AddRange(ByVal values() As ListViewExSubItem)
        Dim i As ListViewExSubItem
        For Each i In values
            Add(i)
        Next
    End Sub

    Public Function IndexOf(ByVal value As ListViewExSubItem) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As ListViewExSubItem)
        List.Insert(index, value)
        OnChanged(Me, New EventArgs())
    End Sub

    Public Sub Remove(ByVal value As ListViewExSubItem)
        List.Remove(value)
        OnChanged(Me, New EventArgs())
    End Sub

    Public Function Contains(ByVal value As ListViewExSubItem) As Boolean
        Return List.Contains(value)
    End Function

    Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub

End Class

<Serializable(), TypeConverter(GetType(ListViewExSubItemTypeConverter))> _
Public Class ListViewExSubItem
    Private mText As String
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            ' Equal text returns early, so setting the same text again raises nothing.
            If mText = value Then Return

            mText = value
            OnChanged(Me, New EventArgs())
        End Set
    End Property

    Private mTag As Object
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            If mTag Is value Then Return

            mTag = value
            OnChanged(Me, New EventArgs())
        End Set
    End Property

    Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub

End Class

Public Class ListViewExItemTypeConverter
    Inherits TypeConverter

    ''' <summary>
    ''' Returning True for InstanceDescriptor lets the designer's code serializer ask ConvertTo how
    ''' to create an item in generated code.
    ''' </summary>
    Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destType As System.Type) As Boolean
        If destType Is GetType(InstanceDescriptor) Then Return True
        Return MyBase.CanConvertTo(context, destType)
    End Function

    ''' <summary>
    ''' Describes the item as a call to the parameterless constructor. False marks the description
    ''' incomplete, so the serializer also writes the remaining serializable properties. Any other
    ''' value or target type goes to the base converter.
    ''' </summary>
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As System.Type) As Object
        If destType Is GetType(InstanceDescriptor) AndAlso TypeOf value Is ListViewExItem Then
            Dim cons As ConstructorInfo = GetType(ListViewExItem).GetConstructor(New Type() {})
            Return New InstanceDescriptor(cons, New Object() {}, False)
        Else
            Return MyBase.ConvertTo(context, culture, value, destType)
        End If
    End Function

End Class

Public Class ListViewExSubItemTypeConverter
    Inherits TypeConverter

    Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destType As System.Type) As Boolean
        If destType Is GetType(InstanceDescriptor) Then Return True
        Return MyBase.CanConvertTo(context, destType)
    End Function

    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As System.Type) As Object
        If destType Is GetType(InstanceDescriptor) AndAlso TypeOf value Is ListViewExSubItem Then
            Dim cons As ConstructorInfo = GetType(ListViewExSubItem).GetConstructor(New Type() {})
            Return New InstanceDescriptor(cons, New Object() {}, False)
        Else
            Return MyBase.ConvertTo(context, culture, value, destType)
        End If
    End Function
End Class

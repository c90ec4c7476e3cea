' Keeps an ordered list of columns, each holding a caption text and a width, and reports every
' change through one Changed event. Adding or inserting a Column subscribes the collection to that
' column's Changed event and then fires the collection's own event. A later Text or Width edit on
' the column is re-raised through the collection with the column as sender. ColumnTypeConverter
' lets a forms designer write columns out as code.
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection

<Serializable()> _
Public Class ColumnCollection
    Inherits CollectionBase

    Public Sub New()
        ' empty
    End Sub
 
    ' The Item property is the Indexer.
    Public Default Property Item(ByVal index As Integer) As Column
        Get
            Return CType(List.Item(index), Column)
        End Get
        Set(ByVal value As Column)
            List.Item(index) = value
        End Set
    End Property

    Public Overloads Function Add(ByVal value As Column) As Integer
        ' The column is stored before its event is hooked, and the returned index is where it
        ' landed, e.g. 2 when two columns already exist.
        Dim c As Integer = List.Add(value)

        AddHandler value.Changed, New Column.ChangedEventHandler(AddressOf OnChanged)
        ' Raised with the collection as sender, so listeners can tell a list change from a column
        ' edit, where the sender is the column.
        OnChanged(Me, New EventArgs)

        Return c
    End Function

    Public Overloads Function Add(ByVal text As String) As Column
        Dim c As Column = New Column
        c.Text = text

        ' Goes through the Column overload so hookup and notification stay in one place, and
        ' returns the new column so callers can keep setting it up.
        Me.Add(c)

        Return c
    End Function

    Public Overloads Function Add(ByVal text As String, ByVal width As Integer) As Column
        Dim c As Column = New Column
        c.Text = text
        c.Width = width

        Me.Add(c)

        Return c
    End Function

    Public Function IndexOf(ByVal value As Column) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Column)
        List.Insert(index, value)
        AddHandler value.Changed, New Column.ChangedEventHandler(AddressOf OnChanged)
        OnChanged(Me, New EventArgs)
    End Sub

    Public Sub Remove(ByVal value As Column)
        List.Remove(value)
        ' Detaching with a fresh delegate still works, because delegates bound to the same method
        ' and target compare equal.
        RemoveHandler value.Changed, New Column.ChangedEventHandler(AddressOf OnChanged)
        OnChanged(Me, New EventArgs)
    End Sub

    Public Function Contains(ByVal value As Column) As Boolean
        ' If value is not of type Column, this will return false.
        Return List.Contains(value)
    End Function

    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Also serves as the handler for each added column's Changed event.
    ''' </summary>
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub
End Class

<Serializable(), TypeConverter(GetType(ColumnTypeConverter))> _
Public Class Column

    Private mText As String = "Column"
    Private mWidth As Integer = 100

    Public Property [Text]() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            ' Assigning the current value returns early, so no event fires; e.g. setting Width to
            ' 100 on a new column is silent.
            If (mText = value) Then
                Return
            End If

            mText = value
            OnChanged(Me, New EventArgs)
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return mWidth
        End Get
        Set(ByVal value As Integer)
            If (mWidth = value) Then
                Return
            End If

            mWidth = value
            OnChanged(Me, New EventArgs)
        End Set
    End Property

    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub
End Class

Public Class ColumnTypeConverter
    Inherits TypeConverter

    Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destType As Type) As Boolean
        If (destType Is GetType(InstanceDescriptor)) Then
            Return True
        End If

        Return MyBase.CanConvertTo(context, destType)
    End Function

    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As Type) As Object
        If (destType Is GetType(InstanceDescriptor)) AndAlso TypeOf value Is Column Then
            Dim ctor As ConstructorInfo = GetType(Column).GetConstructor(New Type() {})

            ' With isComplete False, the serializer writes New Column() and then separate
            ' assignments for properties such as Text and Width.
            Return New InstanceDescriptor(ctor, New Object() {}, False)
        End If

        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function
End Class

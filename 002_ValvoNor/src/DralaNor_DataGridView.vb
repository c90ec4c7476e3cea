''' <summary>
''' Extends DataGridView so that, each time data binding completes, columns fill the grid's width
''' and every bound Decimal column gets the shared MimetiaIntegerFormat format and right alignment.
''' The container constructor runs the normal constructor first, then registers the grid with that
''' container.
''' </summary>
Public Class DralaNor_DataGridView
    Inherits System.Windows.Forms.DataGridView

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub DralaNor_DataGridView_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles Me.DataBindingComplete

        Dim lngColCount As Integer

        ' Set on each binding pass, so it overrides any AutoSizeColumnsMode set in the designer or
        ' before binding.
        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        For lngColCount = 0 To Me.Columns.Count - 1
            If Me.Columns(lngColCount).IsDataBound = True Then
                ' Only bound columns whose ValueType is exactly Decimal are formatted; Double,
                ' Integer and unbound columns keep their styles.
                If Me.Columns(lngColCount).ValueType.Equals(GetType(System.Decimal)) Then
                    Me.Columns(lngColCount).DefaultCellStyle.Format = MimetiaIntegerFormat
                    Me.Columns(lngColCount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            End If
        Next


    End Sub

End Class

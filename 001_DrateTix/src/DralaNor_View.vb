Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Owner-drawn base of DralaNor_ListViewEx and DralaNor_TreeListView: a header strip painted from
''' Columns, rows drawn by the subclass in DrawItems, and scroll bars counted in pixels.
''' </summary>
Public MustInherit Class DralaNor_View
    Inherits Control

    Protected WithEvents VScroll As New VScrollBar
    Protected WithEvents HScroll As New HScrollBar

    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = SystemColors.Window
        VScroll.Visible = False
        HScroll.Visible = False
        Controls.Add(VScroll)
        Controls.Add(HScroll)
    End Sub

    Dim WithEvents mColumns As New ColumnCollection
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Columns() As ColumnCollection
        Get
            Return mColumns
        End Get
    End Property

    ''' <summary>
    ''' Both heights follow the font.
    ''' </summary>
    Public ReadOnly Property HeaderHeight() As Integer
        Get
            Return Font.Height + 6
        End Get
    End Property

    Public ReadOnly Property RowHeight() As Integer
        Get
            Return Font.Height + 4
        End Get
    End Property

    Private mSelectedColor As Color = Color.LightSteelBlue
    Public Property SelectedColor() As Color
        Get
            Return mSelectedColor
        End Get
        Set(ByVal value As Color)
            mSelectedColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Height in pixels of all rows, which sizes the vertical scroll bar.
    ''' </summary>
    Private mTotalHeight As Integer
    Protected Property TotalHeight() As Integer
        Get
            Return mTotalHeight
        End Get
        Set(ByVal value As Integer)
            If mTotalHeight = value Then Return
            mTotalHeight = value
            UpdateScrollBars()
        End Set
    End Property

    Protected MustOverride Sub DrawItems(ByVal g As Graphics, ByVal r As Rectangle)

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        DrawItems(g, e.ClipRectangle)

        ' The header is drawn last, over rows scrolled up beneath it.
        g.FillRectangle(SystemBrushes.Control, 0, 0, Width, HeaderHeight)
        For i As Integer = 0 To mColumns.Count - 1
            Dim b As Rectangle = GetColBounds(i)
            g.DrawRectangle(SystemPens.ControlDark, b.Left, b.Top, b.Width - 1, b.Height - 1)
            g.DrawString(ClipText(mColumns(i).Text, g, b.Width), Font, SystemBrushes.ControlText, b.Left + 3, 3)
        Next
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        MyBase.OnFontChanged(e)
        UpdateScrollBars()
        Invalidate()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        UpdateScrollBars()
    End Sub

    Private Sub mColumns_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mColumns.Changed
        UpdateScrollBars()
        Invalidate()
    End Sub

    Private Sub Scrolled(ByVal sender As Object, ByVal e As EventArgs) Handles VScroll.ValueChanged, HScroll.ValueChanged
        Invalidate()
    End Sub

    ''' <summary>
    ''' Shows a bar only when its content is larger than the room left for it; the maximum value
    ''' of a bar then shows the last pixel of the rows or columns.
    ''' </summary>
    Private Sub UpdateScrollBars()
        Dim totalWidth As Integer = 0
        For Each c As Column In mColumns
            totalWidth += c.Width
        Next
        Dim w As Integer = ClientSize.Width
        Dim h As Integer = ClientSize.Height - HeaderHeight
        Dim showV As Boolean = mTotalHeight > h
        If showV Then w -= VScroll.Width
        Dim showH As Boolean = totalWidth > w
        If showH Then h -= HScroll.Height
        If showH AndAlso Not showV AndAlso mTotalHeight > h Then
            showV = True
            w -= VScroll.Width
        End If
        SetBar(VScroll, showV, mTotalHeight, h)
        SetBar(HScroll, showH, totalWidth, w)
        VScroll.SetBounds(ClientSize.Width - VScroll.Width, 0, VScroll.Width, ClientSize.Height - If(showH, HScroll.Height, 0))
        HScroll.SetBounds(0, ClientSize.Height - HScroll.Height, w, HScroll.Height)
    End Sub

    Private Sub SetBar(ByVal bar As ScrollBar, ByVal show As Boolean, ByVal total As Integer, ByVal page As Integer)
        If show Then
            bar.Maximum = total
            bar.LargeChange = Math.Max(page, 1)
            bar.SmallChange = RowHeight
            bar.Value = Math.Min(bar.Value, total - bar.LargeChange + 1)
        Else
            bar.Value = 0
        End If
        bar.Visible = show
    End Sub

    ''' <summary>
    ''' The header rectangle of a column, shifted by the horizontal scroll. Past the last column
    ''' this throws.
    ''' </summary>
    Protected Function GetColBounds(ByVal index As Integer) As Rectangle
        Dim x As Integer = -HScroll.Value
        For i As Integer = 0 To index - 1
            x += mColumns(i).Width
        Next
        Return New Rectangle(x, 0, mColumns(index).Width, HeaderHeight)
    End Function

    ''' <summary>
    ''' Shortens text with "..." until it fits the width. Nothing gives an empty string.
    ''' </summary>
    Protected Function ClipText(ByVal text As String, ByVal g As Graphics, ByVal width As Integer) As String
        If text Is Nothing Then Return ""
        If g.MeasureString(text, Font).Width <= width Then Return text
        Do While text.Length > 0 AndAlso g.MeasureString(text & "...", Font).Width > width
            text = text.Substring(0, text.Length - 1)
        Loop
        Return text & "..."
    End Function

    Protected Function MouseInRect(ByVal e As MouseEventArgs, ByVal r As Rectangle) As Boolean
        Return r.Contains(e.X, e.Y)
    End Function
End Class

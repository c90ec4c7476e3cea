Imports System.ComponentModel

Namespace UI.Wizard
Partial Public Class Wizard

    ''' <summary>
    ''' The Cancel button raises this before closing anything; a handler that sets e.Cancel keeps
    ''' the wizard open and leaves IsCancel False.
    ''' </summary>
    Public Event CloseFromCancel(ByVal sender As Object, ByVal e As CancelEventArgs)

    Private _pages As PageCollection
    ''' <summary>
    ''' This is the page ShowPage last made visible; it is Nothing until the first page is added.
    ''' </summary>
    Private _current As WizardPage

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _pages = New PageCollection(Me)
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Pages() As PageCollection
        Get
            Return _pages
        End Get
    End Property

    ''' <summary>
    ''' True once the wizard was closed by its Cancel button.
    ''' </summary>
    Public Property IsCancel() As Boolean

    Public Property CancelEnabled() As Boolean
        Get
            Return btnCancel.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnCancel.Enabled = Value
        End Set
    End Property

    Public Property BackEnabled() As Boolean
        Get
            Return btnBack.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnBack.Enabled = Value
        End Set
    End Property

    Private Sub ShowPage(ByVal page As WizardPage)
        _current = page
        For Each p As WizardPage In _pages
            ' Only the given page stays visible.
            p.Visible = p Is page
        Next
        ' Example: with three pages the third one reads Finish, and so does any page marked
        ' IsFinishPage.
        If page.IsFinishPage OrElse _pages.IndexOf(page) = _pages.Count - 1 Then
            btnNext.Text = "&Finish"
        Else
            btnNext.Text = "&Next >"
        End If
    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        ' The button bar docks before the pages, so a page filling the wizard stays above it.
        pnlButtons.SendToBack()
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        If _current Is Nothing Then Exit Sub
        Dim closing As WizardPage = _current
        Dim i As Integer = _pages.IndexOf(closing)
        ' The target is the next page, or Nothing on the last page; the closing page's
        ' OnCloseFromNext may point args at another page.
        Dim args As New PageEventArgs(If(i < _pages.Count - 1, _pages(i + 1), Nothing))
        closing.OnCloseFromNext(args)
        ' The move happens only if the closing page still reports IsValidating and a target
        ' exists, so Finish on the last page only raises the close call and stays put.
        If Not closing.IsValidating OrElse args.Page Is Nothing Then Exit Sub
        ShowPage(args.Page)
        ' The new page is told it was reached by Next only after it is visible.
        args.Page.OnShowFromNext(EventArgs.Empty)
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Dim i As Integer = _pages.IndexOf(_current)
        ' Back raises no page events; on the first page, or with no current page (IndexOf gives
        ' -1), nothing happens.
        If i > 0 Then ShowPage(_pages(i - 1))
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Dim args As New CancelEventArgs()
        RaiseEvent CloseFromCancel(Me, args)
        If args.Cancel Then Exit Sub
        ' IsCancel is set before the form closes, so code reacting to the close can read it.
        IsCancel = True
        ' When the wizard is not on a form, nothing closes, but IsCancel stays True.
        If FindForm() IsNot Nothing Then FindForm().Close()
    End Sub

    ''' <summary>
    ''' The wizard's pages in the order Next walks them; each is also one of the wizard's controls.
    ''' </summary>
    Public Class PageCollection
        Inherits System.Collections.ObjectModel.Collection(Of WizardPage)

        Private _owner As Wizard

        Friend Sub New(ByVal owner As Wizard)
            _owner = owner
        End Sub

        Public Sub AddRange(ByVal pages() As WizardPage)
            For Each p As WizardPage In pages
                Add(p)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As WizardPage)
            MyBase.InsertItem(index, item)
            ' Each page becomes a control of the wizard; the check keeps a page that is already
            ' there from being added twice.
            If Not _owner.Controls.Contains(item) Then _owner.Controls.Add(item)
            ' Every insert shows the first page again, so after AddRange of three pages the first
            ' one is showing.
            _owner.ShowPage(Me(0))
        End Sub
    End Class
End Class
End Namespace

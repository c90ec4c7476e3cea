Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' DralaNor_LookUp against the SQL Server stand-in (stubs/TdsServer on 127.0.0.1,1433) and MariaDB.
''' The popup and message boxes are modal: a timer acts on them from inside their loop.
''' </summary>
Public Class LookUpTests
    Implements IDisposable

    ''' <summary>
    ''' Top-level form the constructor fills with a panel holding the lookup and a second text box,
    ''' so the lookup has a parent window and a sibling control beside it.
    ''' </summary>
    ReadOnly frm As New Form
    ReadOnly lk As New DrateTix.DralaNor_LookUp
    ReadOnly other As New TextBox
    ''' <summary>
    ''' Text of every message box the timer closed, in order, plus "popup" for each popup that
    ''' appeared with no action set and the text of any exception an action threw; tests that expect
    ''' silence assert it stays empty.
    ''' </summary>
    ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' Its ticks run inside the modal loops of message boxes and the popup, which is how a test
    ''' reaches them while the call that opened them has not yet returned.
    ''' </summary>
    ReadOnly tmr As New Timer With {.Interval = 50}
    ''' <summary>
    ''' One-shot action for the next popup opening; the tick clears it before running it.
    ''' </summary>
    Dim onPopup As Action(Of Form)

    ''' <summary>
    ''' Runs once before the first instance is built, rebuilding the Items table and the ItemsFrom
    ''' procedure so each test reads the same seven rows.
    ''' </summary>
    Shared Sub New()
        RunSql("DROP TABLE IF EXISTS Items",
                "CREATE TABLE Items (Code VARCHAR(10), Name VARCHAR(50), Price DECIMAL(10,2), Stock INT, Added DATETIME, Active BOOLEAN, Note VARCHAR(50))",
                "INSERT INTO Items VALUES ('A01','Apple',1.25,10,'2024-01-05',1,'red'),('B02','Banana',0.50,0,'2024-02-10',1,'ripe'),('C03','Cherry',3.10,25,'2024-03-15 08:30:00',0,NULL),('D04','Date',4.00,5,'2024-04-20',1,NULL),('E05','Elderberry',2.75,7,'2024-05-25',1,NULL),('F06','Fig',1.90,12,'2024-06-30',0,NULL),('G07','Grape',2.20,30,'2024-07-04',1,NULL)",
                "DROP PROCEDURE IF EXISTS ItemsFrom",
                "CREATE PROCEDURE ItemsFrom(IN pMinStock INT) SELECT Code, Name, Stock FROM Items WHERE Stock >= pMinStock ORDER BY Code")
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh form, lookup, message
    ''' list and timer; only the connection string and ReturnValue are preset here.
    ''' </summary>
    Public Sub New()
        Dim pnl As New Panel With {.Location = New Point(20, 20), .Size = New Size(300, 80)}
        lk.Location = New Point(10, 10)
        other.Location = New Point(10, 40)
        pnl.Controls.Add(lk)
        pnl.Controls.Add(other)
        frm.Controls.Add(pnl)
        lk.ConnectionString = Conn
        lk.ReturnValue = "Code"
        ' Message boxes are closed and their text kept; the popup gets onPopup, or is hidden.
        AddHandler tmr.Tick, Sub()
                                 ' ToArray takes a snapshot because Close removes a message box
                                 ' from OpenForms while the loop is still running.
                                 For Each f In Application.OpenForms.Cast(Of Form).ToArray()
                                     ' Hidden forms are skipped, so a popup that has already been
                                     ' hidden is not handled again on the next tick.
                                     If Not f.Visible Then Continue For
                                     ' Mono's message box class is matched by its type name, and
                                     ' its text is recorded before Close ends the box's modal
                                     ' loop.
                                     If f.GetType().Name = "MessageBoxForm" Then
                                         messages.Add(MessageText(f))
                                         f.Close()
                                     ElseIf f Is lk.frmLookUpDGV Then
                                         ' The action is taken and cleared before it runs, so it
                                         ' runs at most once per opening; if the popup is still
                                         ' visible on a later tick, it is handled as having no
                                         ' action and hidden with a "popup" entry.
                                         Dim act = onPopup
                                         onPopup = Nothing
                                         Try
                                             If act Is Nothing Then messages.Add("popup") : f.Hide() Else act(f)
                                         Catch ex As Exception
                                             messages.Add(ex.ToString)
                                             f.Hide()
                                         End Try
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        frm.Show()
    End Sub

    ''' <summary>
    ''' Disposing the timer stops it, so no tick runs against the forms being disposed after it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
        lk.frmLookUpDGV.Dispose()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The lookup's inner text box, found by its control name; the cast from Control is implicit.
    ''' </summary>
    Private Function Box() As TextBox
        Return lk.Controls("txtLookUp")
    End Function

    ''' <summary>
    ''' PerformClick returns only after any modal popup or message box it opened has closed, by
    ''' which time the tick has run act or hidden the popup; DoEvents then handles what the closing
    ''' left queued.
    ''' </summary>
    Private Sub OpenPopup(ByVal act As Action(Of Form))
        onPopup = act
        CType(lk.Controls("btnLookUp"), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Searches the popup's whole control tree and takes the first match.
    ''' </summary>
    Private Shared Function Grid(ByVal popup As Form) As DataGridView
        Return popup.Controls.Find("dgvLookUp", True)(0)
    End Function

    ''' <summary>
    ''' One string per grid row from the named column, in display order, so a page's contents can be
    ''' compared with an array.
    ''' </summary>
    Private Shared Function Column(ByVal popup As Form, ByVal name As String) As String()
        Return Grid(popup).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(name).Value)).ToArray()
    End Function

    ''' <summary>
    ''' The current cell is moved to the row before the event is raised, so the grid's current row
    ''' and the row in the event arguments agree.
    ''' </summary>
    Private Shared Sub DoubleClickRow(ByVal popup As Form, ByVal row As Integer)
        Dim g = Grid(popup)
        g.CurrentCell = g.Rows(row).Cells(0)
        Raise(g, GetType(DataGridView), "OnCellDoubleClick", New DataGridViewCellEventArgs(0, row))
    End Sub

    ''' <summary>
    ''' Hands the key to the form's command-key processing, the path Enter and Escape take on a form
    ''' before any control sees them.
    ''' </summary>
    Private Shared Sub PressKey(ByVal popup As Form, ByVal key As Keys)
        GetType(Form).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(popup, {New Message, key})
    End Sub

    <Fact>
    Public Sub TextQueryFillsThePopupAndTheChosenRowLandsInTheBox()
        lk.SetQuerry = "SELECT Code, Name, Stock FROM Items"
        lk.WhereClause = "WHERE Stock > 0"
        lk.OrderBy = "ORDER BY Name DESC"
        Dim names() As String = Nothing
        ' Stock > 0 drops B02, whose stock is 0; sorting by Name descending leaves Grape, Fig,
        ' Elderberry, Date, Cherry, Apple, so row 1 is Fig and the box should get its Code, F06.
        OpenPopup(Sub(p)
                      names = Column(p, "Name")
                      DoubleClickRow(p, 1)
                  End Sub)
        Assert.Equal({"Grape", "Fig", "Elderberry", "Date", "Cherry", "Apple"}, names)
        Assert.Equal("F06", lk.Text)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub StoredProcedureTakesItsParametersOnEveryOpening()
        ' With the procedure type, SetQuerry holds a procedure name; ItemsFrom with pMinStock 12
        ' returns rows with Stock 12 or more in Code order: C03 (25), F06 (12), G07 (30), so row 2
        ' is G07.
        lk.QuerryType = DrateTix.DralaNor_LookUp.intQuerryType.StoredProcedures
        lk.SetQuerry = "ItemsFrom"
        lk.SQLParam(New SqlParameter("@pMinStock", 12))
        Dim codes() As String = Nothing
        OpenPopup(Sub(p)
                      codes = Column(p, "Code")
                      DoubleClickRow(p, 2)
                  End Sub)
        Assert.Equal({"C03", "F06", "G07"}, codes)
        Assert.Equal("G07", lk.Text)
        ' The same parameter goes out again; Escape then leaves the box as it was.
        OpenPopup(Sub(p) PressKey(p, Keys.Escape))
        Assert.Equal("G07", lk.Text)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub TypedTextPreFiltersThePopup()
        lk.SetQuerry = "SELECT Code, Name FROM Items"
        lk.OrderBy = "ORDER BY Code"
        ' Of the names, only Cherry and Elderberry contain rr, so the popup holds C03 and E05;
        ' Enter takes the grid's current row, which is C03 here.
        Box.Text = "rr"
        Dim codes() As String = Nothing
        OpenPopup(Sub(p)
                      codes = Column(p, "Code")
                      PressKey(p, Keys.Enter)
                  End Sub)
        Assert.Equal({"C03", "E05"}, codes)
        Assert.Equal("C03", lk.Text)

        ' A date typed day first, as the culture writes it, lists the rows from that day on.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is set for the whole thread and restored in Finally whatever the popup does,
        ' so later tests do not parse dates day first.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        Try
            lk.SetQuerry = "SELECT Code, Added FROM Items"
            lk.ReturnValue = "Added"
            ' Read day first, 20-4-2024 is 20 April 2024; rows added on or after it are D04, added
            ' that day, then E05, F06 and G07, while C03 from March falls before.
            Box.Text = "20-4-2024"
            OpenPopup(Sub(p)
                          codes = Column(p, "Code")
                          PressKey(p, Keys.Escape)
                      End Sub)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal({"D04", "E05", "F06", "G07"}, codes)
    End Sub

    <Fact>
    Public Sub PagesHoldRowsPerPageRowsInQueryOrder()
        lk.SetQuerry = "SELECT Code, Name FROM Items"
        lk.WhereClause = "WHERE Stock > 0"
        lk.OrderBy = "ORDER BY Code"
        ' Stock > 0 in Code order gives A01, C03, D04, E05, F06, G07; at four rows per page the
        ' first page holds the first four and the second the last two, where Next is off and Back
        ' on, and row 1 is G07.
        lk.RowsPerPage = 4
        Dim pages As New List(Of String())
        Dim enabled As New List(Of Boolean)
        OpenPopup(Sub(p)
                      pages.Add(Column(p, "Code"))
                      CType(p.Controls.Find("btnNext", True)(0), Button).PerformClick()
                      pages.Add(Column(p, "Code"))
                      enabled.Add(p.Controls.Find("btnNext", True)(0).Enabled)
                      enabled.Add(p.Controls.Find("btnBack", True)(0).Enabled)
                      DoubleClickRow(p, 1)
                  End Sub)
        Assert.Equal({"A01", "C03", "D04", "E05"}, pages(0))
        Assert.Equal({"F06", "G07"}, pages(1))
        Assert.Equal({False, True}, enabled)
        Assert.Equal("G07", lk.Text)
    End Sub

    <Fact>
    Public Sub TextFromCodeResolvesTheRow()
        lk.SetQuerry = "SELECT Code, Name, Price, Added, Active, Note FROM Items"
        ' Setting Text from code looks the row up by the ReturnValue column, Code, and fills the
        ' box and the row data without a popup; Text with a column name and Item both read from
        ' that row.
        lk.Text = "C03"
        Assert.Equal("C03", Box.Text)
        Assert.Equal("Cherry", lk.Text("Name"))
        Assert.Equal("Cherry", lk.Item("Name"))
        Dim row = lk.DataRow(0)
        ' The row keeps database types: Price as a decimal 3.10, Added with its 08:30 time, Active
        ' as a Boolean and the NULL Note as DBNull.
        Assert.Equal(3.1D, CDec(row("Price")))
        Assert.Equal(New DateTime(2024, 3, 15, 8, 30, 0), row("Added"))
        Assert.Equal(False, row("Active"))
        Assert.Equal(DBNull.Value, row("Note"))
        ' With IncludeID set, Text still returns the Code alone for this query.
        lk.IncludeID = True
        Assert.Equal("C03", lk.Text)
    End Sub

    ' A name with a quote resolves, and a typed value that several rows hold is taken from those
    ' rows, not from the row held before.
    <Fact>
    Public Sub TextWithAQuoteOrATypedDuplicateResolvesItsOwnRow()
        ' The two extra rows give one name a quote and make Fig occur twice, as F06 and H09.
        lk.SetQuerry = "SELECT Code, Name FROM Items UNION ALL SELECT 'H08', 'Ox''eye' UNION ALL SELECT 'H09', 'Fig'"
        lk.ReturnValue = "Name"
        lk.Text = "Ox'eye"
        Assert.Equal("H08", lk.Text("Code"))
        ' Before validation the held row is H08; validating the typed Fig is expected to take F06,
        ' the first row with that name, rather than keep H08.
        Box.Text = "Fig"
        Raise(Box, GetType(Control), "OnValidating", New System.ComponentModel.CancelEventArgs)
        Assert.Equal("F06", lk.Text("Code"))
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub LeavingTheBoxWithAnUnknownValueGivesItsMessage()
        lk.SetQuerry = "SELECT Code, Name FROM Items"
        ' Z99 matches no Code; validation should show both messages in this order and set Cancel,
        ' which keeps the focus in the box.
        Box.Text = "Z99"
        Dim args As New System.ComponentModel.CancelEventArgs
        Raise(Box, GetType(Control), "OnValidating", args)
        Assert.Equal({"There is no data.", "The data does not exist."}, messages)
        Assert.True(args.Cancel)
    End Sub

    <Fact>
    Public Sub EmptyConnectionStringGivesItsError()
        ' With no connection string the user sees the DataSet's missing-table text; DoEvents lets
        ' the timer close that box before messages is read.
        lk.ConnectionString = ""
        lk.SetQuerry = "SELECT Code, Name FROM Items"
        lk.Text = "A01"
        Application.DoEvents()
        Assert.Equal({"Cannot find table 0."}, messages)
    End Sub

    <Fact>
    Public Sub PopupStaysClosedOnNoRowsOrAMissingReturnColumn()
        lk.SetQuerry = "SELECT Code, Name FROM Items"
        ' No row has Stock above 1000, and with no rows the popup should stay closed; had it been
        ' shown, the tick would have logged "popup", which the expected list does not hold.
        lk.WhereClause = "WHERE Stock > 1000"
        OpenPopup(Nothing)
        lk.WhereClause = ""
        ' A ReturnValue naming no column of the query gives the column message instead, again with
        ' no popup.
        lk.ReturnValue = "Nope"
        OpenPopup(Nothing)
        Assert.Equal({"The data does not exist.", "Check the column name."}, messages)
    End Sub

    <Fact>
    Public Sub DatabaseErrorReachesTheUser()
        ' The MariaDB error text passes through to a message box; lookuptest is the catalog named
        ' in Conn.
        lk.SetQuerry = "SELECT Code FROM NoSuchTable"
        OpenPopup(Nothing)
        Assert.Contains("Table 'lookuptest.NoSuchTable' doesn't exist", messages(0))
    End Sub

    <Fact>
    Public Sub RankingStarsAlsoMarkARowWithoutARanking()
        ' Seven rows plus H08 with a NULL Stock make eight; each of them, the NULL one included,
        ' is expected to show an image in the Ranks column.
        lk.SetQuerry = "SELECT Code, Stock FROM Items UNION ALL SELECT 'H08', NULL"
        lk.StarRankingField = "Stock"
        Dim ranked As Integer = 0
        OpenPopup(Sub(p)
                      ranked = Grid(p).Rows.Cast(Of DataGridViewRow).Count(Function(r) TypeOf r.Cells("Ranks").Value Is Image)
                      PressKey(p, Keys.Escape)
                  End Sub)
        Assert.Equal(8, ranked)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub LookupDataBindingFormatsThePopupGrid()
        lk.SetQuerry = "SELECT Code, Name, Note FROM Items"
        ' The binding text is VB statements on objControl, the popup grid, separated by line feeds
        ' and ending in a Return; it hides Note and renames Name, so the visible headers read Code
        ' and Fruit.
        lk.LookupDataBinding = "objControl.Columns(""Note"").Visible = False" & vbLf & "objControl.Columns(""Name"").HeaderText = ""Fruit""" & vbLf & "Return """"" & vbLf
        Dim shown As New List(Of String)
        OpenPopup(Sub(p)
                      shown.AddRange(Grid(p).Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText))
                      PressKey(p, Keys.Escape)
                  End Sub)
        Assert.Equal({"Code", "Fruit"}, shown)
        Assert.Empty(messages)
    End Sub
End Class

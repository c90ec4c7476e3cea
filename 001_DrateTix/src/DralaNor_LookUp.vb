Imports System.CodeDom.Compiler

<System.ComponentModel.ToolboxItemFilter("ValvoNorV2Components", System.ComponentModel.ToolboxItemFilterType.Custom), System.ComponentModel.ToolboxItem(True)> Partial Public Class DralaNor_LookUp

#Region "Declaration Part"
    ''' <summary>
    ''' Set True by SqlClientQuerry, checkReturnValue, PageNumber and getForm when something failed
    ''' or nothing matched; btnLookUp_Click reads it right after querying, resets it to False and
    ''' returns without showing the grid.
    ''' </summary>
    Public blnStop As Boolean = False
    ''' <summary>
    ''' One grid form per control, reused on every opening, so its dsetQuerry, drWithText, drHidden
    ''' and sExistingDataRowNo carry results and the chosen row from one call to the next.
    ''' </summary>
    Public frmLookUpDGV As New DralaNor_LookUpDGV
#End Region

#Region "var & function from DralaNor_LookUpDGV"
    ''' <summary>
    ''' Width of the grid form captured by CountDGVWidth; it is the pixel budget that the first
    ''' visible columns are stretched to fill.
    ''' </summary>
    Dim intFrmWidth As Integer
    ''' <summary>
    ''' Shows messages looked up by key through gf_ErrorHandler; for Yes/No prompts its result is
    ''' compared with DialogResult.Yes.
    ''' </summary>
    Private gclsError As New clsError
    ''' <summary>
    ''' Appended to the query text as written, after the where clause, so it must carry its own
    ''' ORDER BY keyword.
    ''' </summary>
    Private strOrderBy As String
    ''' <summary>
    ''' Holds an intDataType value; read by KeyPress to restrict keys and by HandleCreated to align
    ''' the text.
    ''' </summary>
    Private intData As Integer
    ''' <summary>
    ''' Holds an intQuerryType value; SqlClientQuerry uses it to choose between gf_ExecuteDataset
    ''' and StoreProcs.
    ''' </summary>
    Private intQuerry As Integer

    ''' <summary>
    ''' String lets any key through and aligns left; Integer accepts digits only; Decimal accepts
    ''' digits and a single point, with DecimalPoint digits after it. Integer and Decimal both align
    ''' right.
    ''' </summary>
    Enum intDataType
        [String] = 0
        [Integer] = 1
        [Decimal] = 2

    End Enum
    ''' <summary>
    ''' Querry runs SetQuerry as SQL text with WhereClause and OrderBy added; StoredProcedures runs
    ''' it by name with the Param array.
    ''' </summary>
    Enum intQuerryType
        Querry = 0
        StoredProcedures = 1
    End Enum

    ''' <summary>
    ''' Set through SQLParam and passed on each stored procedure run until replaced; the inline
    ''' query path ignores it.
    ''' </summary>
    Public Param() As System.Data.SqlClient.SqlParameter
    ''' <summary>
    ''' True makes SqlClientQuerry page or filter the rows through PageNumber; ReturnID sets it
    ''' False so the whole table is bound, and restores True only after a successful match, so after
    ''' a failed match the next query also binds the whole table.
    ''' </summary>
    Public bLoadForm As Boolean = True
    ''' <summary>
    ''' Backs AllowTextValidating. When False, the Text setter and ReturnID skip row lookup,
    ''' Validating skips matching, and the no-data messages are mostly suppressed.
    ''' </summary>
    Dim btextValidating As Boolean = True
    ''' <summary>
    ''' True only while btnLookUp_Click prepares the grid, and copied to the grid form so it knows
    ''' the query comes from a button opening; set back to False before ShowDialog.
    ''' </summary>
    Public blnIsBtnClick As Boolean = False
    Dim BackColour As System.Drawing.Color = Drawing.Color.White
    ''' <summary>
    ''' VB statements compiled by ProcessCommand as the body of a function that receives the grid;
    ''' when empty, DataCompleteBinding is raised instead so the host can format the grid.
    ''' </summary>
    Private strLookupDataBinding As String
    ''' <summary>
    ''' F3 stores the box text here with single quotes doubled and clears the box; F4 resolves it
    ''' again through ReturnID. An F3 on an empty box keeps the earlier stored text.
    ''' </summary>
    Dim sF3CopyText As String = ""
#End Region

#Region "Events"

    Public Event LookUp_Click()
    ''' <summary>
    ''' Raised by CountDGVWidth with the grid form as sender and Nothing as e, so handlers must not
    ''' read e.
    ''' </summary>
    Public Event DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs)
    ''' <summary>
    ''' Raised after the grid closes through its add label while no assemblyName is set, so the host
    ''' can open its own add form.
    ''' </summary>
    Public Event labelAdd_Click()
    ''' <summary>
    ''' Re-raises the inner text box's TextChanged, passing that text box as sender.
    ''' </summary>
    Public Event TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

#End Region
#Region "Properties"
    ' set the format of textbox
    Private strMaxLength As String

    ''' <summary>
    ''' Number of digits allowed after the decimal point when DataType is Decimal; KeyPress refuses
    ''' further digits typed after the point.
    ''' </summary>
    <System.ComponentModel.DefaultValue("String"), System.ComponentModel.Category("DralaNor_Custom")> _
      Public Property DecimalPoint() As Integer

        Get
            DecimalPoint = intDecimalPoint
        End Get

        Set(ByVal Value As Integer)
            intDecimalPoint = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as a string and converted with CInt on each keystroke; KeyPress turns an empty value
    ''' into "0". The check runs before the key is added, so with MaxLength 5 a sixth character is
    ''' still accepted and the seventh refused.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("5")> _
        Public Property MaxLength() As String
        Get
            MaxLength = strMaxLength
        End Get

        Set(ByVal Value As String)
            strMaxLength = Value
        End Set
    End Property

    Dim intLength As Integer
    Dim intDecimalPoint As Integer

    ''' <summary>
    ''' Rows per grid page; 0 means unset and is replaced by 5000 when the grid is opened.
    ''' </summary>
    Dim intRows As Integer

    ''' <summary>
    ''' Text appended to the grid form's add label, at most once, since the label is checked for it
    ''' first.
    ''' </summary>
    Private strLabelText As String
    ''' <summary>
    ''' Assembly holding the add form; empty hides the add label and turns the no-data prompts into
    ''' plain messages.
    ''' </summary>
    Private strAssembly As String
    ''' <summary>
    ''' Class name of the add form inside assemblyName; getForm joins them as assembly &amp; "."
    ''' &amp; name.
    ''' </summary>
    Private strFrmName As String

    ''' <summary>
    ''' SQL text, or the procedure name when QuerryType is StoredProcedures; Nothing makes
    ''' btnLookUp_Click return at once.
    ''' </summary>
    Private strSetQuerry As String
    ''' <summary>
    ''' Appended to the query text as written after one space, so it must include its own WHERE
    ''' keyword.
    ''' </summary>
    Private strWhereClause As String
    Private strConnStr As String
    ''' <summary>
    ''' Name of the column whose value the text box shows and is matched against; SqlClientQuerry
    ''' stops with a CheckColumnName message when the result set lacks it.
    ''' </summary>
    Private strReturnValue As String
    Private bIncludeID As Boolean
    ''' <summary>
    ''' Column of the held row whose value is put in front of the chosen text when IncludeID is on;
    ''' for example "12" and "Apple" give "12Apple".
    ''' </summary>
    Private strIncludeField As String
    ''' <summary>
    ''' When not empty, a Ranks image column is built from this column, and CountDGVWidth widens a
    ''' different column at the end.
    ''' </summary>
    Private strRankingField As String
    'passing the set querry to form_lookup
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
        Public Property SetQuerry() As String
        Get
            SetQuerry = strSetQuerry
        End Get

        Set(ByVal Value As String)
            strSetQuerry = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the trimmed box text, or, with IncludeID on, the held row's ReturnValue
    ''' column, which is Nothing while no row is held or the box is empty.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
    Public Overloads Property Text() As String
        Get


            If Me.bIncludeID = False Then
                'Call function to return the textvalue
                Return Me.txtLookUp.Text.Trim
                'Otherwise
            Else
                'Call inidexer property and pass this variable "Me.strReturnValue"
                Return Me.Text(Me.strReturnValue)
            End If
        End Get
        Set(ByVal Value As String)

            ' The box is written first; the row is then looked up through ReturnID only when
            ' validating is on and no row is held yet, so a row from an earlier choice stays in
            ' drHidden after a new value is set.
            Me.txtLookUp.Text = Value
            If Me.btextValidating = True Then
                If Me.frmLookUpDGV.drHidden Is Nothing Then
                    ReturnID(Value, Me.strReturnValue)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads a column of the first held row. It returns Nothing when no row is held, the array is
    ''' empty, the cell is null or the box is blank, and also when any exception, such as an unknown
    ''' column, is swallowed.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
        Public Overloads ReadOnly Property Text( _
        ByVal strColumnName As String) As String
        Get
            Try
                If Me.frmLookUpDGV.drHidden Is Nothing Then
                    Return Nothing
                Else
                    If Me.frmLookUpDGV.drHidden.Length > 0 Then
                        If Me.frmLookUpDGV.drHidden(0).IsNull(strColumnName) = False Then
                            ' A string compares greater than "" whenever it has a character, so
                            ' the value is returned only while the trimmed box is not empty.
                            If Me.txtLookUp.Text.Trim > "" Then
                                Return CType(Me.frmLookUpDGV.drHidden(0).Item(strColumnName), String)
                            End If
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception

            End Try
        End Get
    End Property
    ''' <summary>
    ''' The held row's value in a column, read through Text(column).
    ''' </summary>
    Public ReadOnly Property Item(ByVal strColumnName As String) As String
        Get
            Return Me.Text(strColumnName)
        End Get
    End Property
    ''' <summary>
    ''' Returns the grid form's drHidden array itself, not a copy; it is Nothing until a row has
    ''' been matched or chosen.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("DataRow")> _
    Public ReadOnly Property DataRow() As DataRow()
        Get
            Return Me.frmLookUpDGV.drHidden
        End Get
    End Property
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
        Public Property WhereClause() As String
        Get
            WhereClause = strWhereClause
        End Get

        Set(ByVal Value As String)
            strWhereClause = Value
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("Boolean")> _
    Public Property IncludeID() As Boolean
        Get
            IncludeID = Me.bIncludeID
        End Get
        Set(ByVal Value As Boolean)
            Me.bIncludeID = Value
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
    Public Property IncludeField() As String
        Get
            Return Me.strIncludeField
        End Get
        Set(ByVal Value As String)
            Me.strIncludeField = Value
        End Set
    End Property
    ''' <summary>
    ''' Nothing stops the grid from opening. An empty string makes gf_ExecuteDataset return a
    ''' DataSet without tables, so reading Tables(0) throws in SqlClientQuerry, which then sets
    ''' blnStop.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
        Public Property ConnectionString() As String
        Get
            ConnectionString = strConnStr
        End Get

        Set(ByVal Value As String)
            strConnStr = Value
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
        Public Property ReturnValue() As String
        Get
            ReturnValue = strReturnValue
        End Get

        Set(ByVal Value As String)
            strReturnValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Name of the numeric column that buildRankingImange turns into star images.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
        Public Property StarRankingField() As String
        Get
            StarRankingField = strRankingField
        End Get
        Set(ByVal Value As String)
            strRankingField = Value
        End Set
    End Property

#End Region
#Region "Functions"
#Region "Public Function"
    ''' <summary>
    ''' Resolves value in the given Column and returns the ReturnValue column of the first match,
    ''' ordered by RowNo. Blank or "0" clears the box and returns "". The query is run again on
    ''' every call, and when validating is off, value is returned unchanged after it.
    ''' </summary>
    Public Overloads Function ReturnID(ByVal value As String, ByVal Column As String) As String
        Dim ReturnValue As String = ""
        'If the text value is blank
        If (value Is System.DBNull.Value) Or value = "" Or value = "0" Then
            'The text value has to equal nothing so the passed property is returned too
            ReturnValue = ""
            'Populate the textbox
            Me.txtLookUp.Text = ReturnValue
            'Return a value which indicates nothing
            Return ReturnValue
        End If
        'Set the form to load
        Me.bLoadForm = False
        'Call procedure to fill dataset
        Me.SqlClientQuerry()
        'If required load form
        If Me.btextValidating = True Then
            With Me.frmLookUpDGV
                'Select the row that has been requested


                Try
                    ' Quotes in the value are doubled for the DataTable filter, so Column "Name"
                    ' and value "O'Neil" give Name = 'O''Neil'.
                    .drWithText = .dsetQuerry.Tables(0).Select("" & Column & " = '" & value.Replace("'", "''") & "'", "RowNo")

                    ' A null return column leaves the result "" and drHidden unchanged. With no
                    ' match at all, indexing row 0 throws and the Catch returns "".
                    If .drWithText(0).Item("" & strReturnValue & "") Is System.DBNull.Value Then
                    Else
                        ReturnValue = .drWithText(0).Item("" & strReturnValue & "")
                        .drHidden = .drWithText
                    End If
                    Me.txtLookUp.Text = ReturnValue
                    Me.bLoadForm = True
                    'Return the value
                    Return ReturnValue
                Catch ex As Exception

                    ' bLoadForm is not restored on this path, so it stays False.
                    ReturnValue = ""

                    Return ReturnValue
                End Try
            End With
        Else
            'Return a value which indicates nothing
            Return value
        End If
    End Function
#End Region

    ''' <summary>
    ''' PageNumber divides the row count by this and rounds up, so 23 rows at 10 per page give 3
    ''' pages.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("10"), System.ComponentModel.Description("Set the display rows per page.")> _
    Public Property RowsPerPage() As Integer
        Get
            RowsPerPage = intRows
        End Get
        Set(ByVal Value As Integer)
            intRows = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("String"), System.ComponentModel.Category("DralaNor_Custom")> _
        Public Property OrderBy() As String


        Get
            OrderBy = strOrderBy

        End Get
        Set(ByVal Value As String)
            strOrderBy = Value


        End Set
    End Property
    ''' <summary>
    ''' Also sets text alignment, but only when the control's handle is created, so a later change
    ''' does not realign the box.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
Public Property DataType() As intDataType


        Get

            Return intData


        End Get
        Set(ByVal Value As intDataType)
            intData = Value
        End Set
    End Property
    ''' <summary>
    ''' Appended to the grid's add label once; later openings find it already there and skip it.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue("String")> _
    Public Property AddFormDescription() As String
        Get

            Return strLabelText

        End Get
        Set(ByVal Value As String)
            strLabelText = Value

        End Set
    End Property
    <System.ComponentModel.DefaultValue("String"), System.ComponentModel.Category("DralaNor_Custom")> _
        Public Property AddFormName() As String
        Get

            Return strFrmName

        End Get
        Set(ByVal Value As String)
            strFrmName = Value

        End Set
    End Property
    ''' <summary>
    ''' Used with AddFormName by getForm; for example assembly "Sales" and form "frmCustomer" create
    ''' the type "Sales.frmCustomer" from assembly "Sales".
    ''' </summary>
    <System.ComponentModel.DefaultValue("String"), System.ComponentModel.Category("DralaNor_Custom")> _
   Public Property assemblyName() As String
        Get

            Return strAssembly

        End Get
        Set(ByVal Value As String)
            strAssembly = Value

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property QuerryType() As intQuerryType


        Get

            Return intQuerry


        End Get
        Set(ByVal Value As intQuerryType)
            intQuerry = Value
        End Set
    End Property
    ''' <summary>
    ''' The color is applied to the inner box at once; in the designer the control is invalidated so
    ''' the change is drawn.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom"), System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "White")> _
   Public Property TextboxBackColor() As System.Drawing.Color
        Get
            Return BackColour
        End Get
        Set(ByVal Value As System.Drawing.Color)
            BackColour = Value
            Me.txtLookUp.BackColor = BackColour
            If Me.DesignMode Then Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Stores the given array as it is; StoreProcs receives it on every later stored procedure run
    ''' until SQLParam is called again.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Sub SQLParam(ByVal ParamArray commandParameters() As System.Data.SqlClient.SqlParameter)
        'Method to set parameters to the control
        Param = commandParameters
    End Sub
    ''' <summary>
    ''' When False, typed text is not checked against the rows, and PageNumber shows the unfiltered
    ''' grid where it would otherwise report NoData.
    ''' </summary>
    <System.ComponentModel.DefaultValue("True"), System.ComponentModel.Category("DralaNor_Custom")> _
  Public Property AllowTextValidating() As Boolean


        Get

            Return btextValidating


        End Get
        Set(ByVal Value As Boolean)
            btextValidating = Value
        End Set
    End Property
    ''' <summary>
    ''' Source text for ProcessCommand; it must end with a line break, because "End Function" is
    ''' appended directly after it.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property LookupDataBinding() As String
        Get
            Return strLookupDataBinding
        End Get
        Set(ByVal Value As String)
            strLookupDataBinding = Value
        End Set
    End Property
#End Region

#Region "Start of the procedure"
    ''' <summary>
    ''' Called from the Load handler, so resources are initialised each time the control loads.
    ''' </summary>
    Private Sub Main()
        clsError.resourcesError.InitializeResources()
    End Sub
#End Region

#Region "DralaNor_LookUp Process"

    ''' <summary>
    ''' Runs the whole opening: guard on connection and query, reset and run the query, place the
    ''' grid near the text box, size its columns, preselect the current value, show it modally, then
    ''' act on how it closed. Any exception is shown in a message box.
    ''' </summary>
    Public Sub btnLookUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLookUp.Click
        Try
            'Chỗ hiện bảng sổ lên
            'If the connection string is blank
            If Me.strConnStr Is Nothing Then
                'Return nothing
                Exit Sub
            End If
            'Ensure the querry holds a value
            If Me.strSetQuerry Is Nothing Then
                'Return nothing
                Exit Sub
            End If
            'Declare the variables

            Dim intPosTopForm As Integer
            Dim intPosTop As Integer
            Dim intWidth As Integer
            ' Below, a RowsPerPage of 0 becomes 5000, and the previous dataset is dropped so a
            ' failed query cannot leave old rows in the grid.
            Dim intPosLeft As Integer

            'initiate the number of rows per page if nothing has been set
            If Me.intRows = 0 Then Me.intRows = 5000


            'set the dataset to nothing
            frmLookUpDGV.dsetQuerry = Nothing


            'Work out which is the highest object the control sits on
            If Not Me.ParentForm Is Nothing Then
                'The highest point of the control has to be found
                intPosTopForm = Me.ParentForm.Height
                intWidth = Me.ParentForm.Width
                ' These starting values come from the parent form; the offsets used for placing
                ' the grid are recomputed below.
                intPosLeft = Me.Parent.Left
            Else
                ' Without a parent form, the control's own size and position are used, with 100
                ' added to its height.
                intPosTopForm = Me.Height + 100
                intWidth = Me.Width
                intPosLeft = Me.Left
            End If
            With frmLookUpDGV

                ' The flag is copied to the grid form before SqlClientQuerry so the query runs as
                ' part of a button opening.
                Me.blnIsBtnClick = True
                .blnIsBtnClick = Me.blnIsBtnClick
                ' Tag is set to "Activate" before showing; after ShowDialog the grid form's Tag
                ' tells how it closed: "CellDoubleClick", "label click", or anything else.
                .Tag = "Activate"
                Me.SqlClientQuerry()

                ' SqlClientQuerry has already shown its message; the flag is cleared so the next
                ' opening starts fresh.
                If blnStop = True Then
                    blnStop = False
                    Exit Sub
                End If

                'Set the Returnvalue property so it can be called by any events
                .strColumnName = Me.strReturnValue
                'To Move the PopUp GridView
                'If the textbox is on the TopMost
                If Me.Location.Y = 0 Then
                    ' A control at Y 0 of its container is placed from the container's position
                    ' instead of its own.
                    intPosTop = Me.Parent.Location.Y - Me.Parent.Height + 1
                Else
                    intPosTop = Me.Location.Y - Me.Height
                End If

                If Me.Location.Y = 0 Then
                    ' Estimates where the grid's top would sit: for Location.Y 50 and a grid 300
                    ' high, 50 - 15 + 300 = 335.
                    intPosTopForm = Me.Parent.Location.Y - 15 + .Height
                Else
                    intPosTopForm = Me.Location.Y - 15 + .Height

                End If
                ' Estimated bottom edge of the grid; with a 20 pixel button, 335 + 20 + 300 - 19 =
                ' 636, which on a 1040 pixel working area is under the 740 limit, so the top
                ' becomes 335 - 300 - 1 = 34 because 335 is at least 200.
                Dim PosButton As Integer = intPosTopForm + Me.btnLookUp.Height + Me.frmLookUpDGV.Height - 19
                If PosButton < Screen.PrimaryScreen.WorkingArea.Height - 300 Then
                    If intPosTopForm >= 200 Then
                        intPosTop = intPosTopForm - Me.frmLookUpDGV.Height - 1
                    Else
                        intPosTop = intPosTopForm + 17
                    End If
                Else
                    ' Near the screen bottom, the grid is set relative to the button or the
                    ' container instead.
                    If Me.Location.Y = 0 Then
                        intPosTop = intPosTopForm - Me.frmLookUpDGV.Height - 1 + 17
                    Else
                        intPosTop = Me.btnLookUp.Location.Y + 17
                    End If
                End If
                ' Decides whether the grid starts at the text box's left edge (offset -2) or ends
                ' at the button's right edge, based on how far right the container sits.
                Dim PosLeft As Integer = Me.Parent.Left + Me.btnLookUp.Width + Me.frmLookUpDGV.Width + 80
                If PosLeft < Screen.PrimaryScreen.WorkingArea.Width - 300 Then
                    If Me.Parent.Left = 0 Then
                        ' Right-aligns the grid: with a grid 500 wide, text box 150 and button 20,
                        ' the offset is -332, so the grid ends at 168, two pixels short of the 170
                        ' covered by box and button.
                        intPosLeft = -2 - Me.frmLookUpDGV.Width + Me.txtLookUp.Width + Me.btnLookUp.Width
                    ElseIf Me.Parent.Left < 10 Then
                        intPosLeft = -2
                    Else
                        intPosLeft = -2
                    End If
                Else
                    intPosLeft = -2 - Me.frmLookUpDGV.Width + Me.txtLookUp.Width + Me.btnLookUp.Width
                End If
                ' Under this name the grid is hung two pixels above the bottom of the button.
                If Me.Name = "DralaNor_LookUp" Then
                    'Position displayed grid view with 2 pixels to the right
                    intPosTop = Me.btnLookUp.Location.Y + Me.btnLookUp.Height - 2
                    ' Location is set once here so the bottom overflow can be tested in screen
                    ' coordinates.
                    .Location = Me.txtLookUp.PointToScreen(New Point(intPosLeft, intPosTop))

                    ' A grid reaching past the working area is moved above the button by its own
                    ' height.
                    If frmLookUpDGV.Location.Y + frmLookUpDGV.Height > Screen.PrimaryScreen.WorkingArea.Height Then
                        intPosTop = Me.btnLookUp.Location.Y - 2 - frmLookUpDGV.Height
                    End If
                Else
                    ' Other names keep the vertical offset worked out above.
                    .Location = Me.txtLookUp.PointToScreen(New Point(intPosLeft, intPosTop))

                    If frmLookUpDGV.Location.Y + frmLookUpDGV.Height > Screen.PrimaryScreen.WorkingArea.Height Then
                        intPosTop = Me.btnLookUp.Location.Y - 2 - frmLookUpDGV.Height
                    End If

                End If
                'Bug Id; 102
                'set horizontal postion 
                Dim intHorizontal As Integer = Windows.Forms.Control.MousePosition.X + 300
                ' When the mouse is within 300 pixels of the screen's right edge and the grid
                ' starts near the text box, it is moved 300 pixels left; with the mouse at 1700 on
                ' a 1920 screen, 2000 exceeds 1920 and an offset of -2 becomes -302.
                If intHorizontal > Screen.PrimaryScreen.WorkingArea.Width Then
                    If intPosLeft < 100 And intPosLeft > -100 Then

                        intPosLeft = intPosLeft - 300

                    End If
                End If
                ' Final placement: the offsets are relative to the text box and converted to
                ' screen coordinates.
                .Location = Me.txtLookUp.PointToScreen(New Point(intPosLeft, intPosTop))

                ' Runs after the query has bound the grid, since CountDGVWidth does nothing while
                ' the grid has no data source.
                Me.CountDGVWidth()

                With .lblAdd

                    If strLabelText <> "" Then
                        If .Text.Contains(strLabelText) = False Then
                            .Text = .Text + strLabelText
                        End If
                    End If

                End With


                'WR ID 1533
                'The purpose is to check the textbox text, 
                'to avoid replacement of record when scroll text box in Myanmar Language.

                .sExistingDataRowNo = ""
                ' Me.Text is the held row's value when IncludeID is on. The full table is searched
                ' for an exact match, and its RowNo is kept as a string so gf_GetExistingDataRow
                ' can highlight it.
                If Me.Text <> "" Then
                    Dim sFindText As String
                    sFindText = Me.txtLookUp.Text.Trim
                    Dim drFindText() As DataRow
                    drFindText = .dsetQuerry.Tables(0).Select("" & Me.strReturnValue & "='" & sFindText.Replace("'", "''") & "'")
                    If drFindText.Length > 0 Then
                        .sExistingDataRowNo = drFindText(0)("RowNo")
                    End If
                End If

                ' Preselects the current value's row before the grid appears.
                gf_GetExistingDataRow()

                ' The add label appears only when an add form assembly is named.
                If Me.strAssembly = "" Then
                    .lblAdd.Visible = False
                Else
                    .lblAdd.Visible = True
                End If

                ' Lets the grid form see key presses before its controls do.
                .KeyPreview = True
                .blnLblClick = False
                Me.blnIsBtnClick = False
                .blnIsBtnClick = Me.blnIsBtnClick

                .StarRankingField = Me.StarRankingField

                ' Modal: the code after this runs only once the grid form has closed and set its
                ' Tag.
                .ShowDialog()
                ' The chosen value is assigned through the Text setter, which resolves it through
                ' ReturnID only when no row is held. With IncludeID and IncludeField set, that
                ' field of the held row is put in front of it.
                If .Tag = "CellDoubleClick" Then
                    If Me.bIncludeID = False Then
                        Me.Text = .strColumnsData
                    Else
                        If Me.strIncludeField > "" Then
                            Me.Text = .drHidden(0).Item(Me.strIncludeField) & .strColumnsData
                        Else
                            Me.Text = .strColumnsData
                        End If

                    End If

                ' The add label was clicked: a named assembly opens the add form through getForm,
                ' otherwise the host handles labelAdd_Click.
                ElseIf .Tag = "label click" Then
                    If Me.strAssembly = "" Then
                        RaiseEvent labelAdd_Click()
                    Else
                        getForm()
                    End If
                Else
                    ' Closed any other way: the current value's row is selected again in the grid.
                    Me.gf_GetExistingDataRow()
                End If
                Me.txtLookUp.Focus()
            End With

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the grid row whose RowNo equals sExistingDataRowNo and makes it current and selected.
    ''' Only rows bound on the current page are searched, and any error is swallowed.
    ''' </summary>
    Private Sub gf_GetExistingDataRow()
        Try

            If Me.Text <> "" Then
                If Me.frmLookUpDGV.dgvLookUp.Rows.Count > 0 Then
                    For cntr As Integer = 0 To Me.frmLookUpDGV.dgvLookUp.Rows.Count - 1
                        ' RowNo is an integer cell and sExistingDataRowNo a string, so VB compares
                        ' them with late binding, converting the string.
                        If Me.frmLookUpDGV.dgvLookUp.Rows(cntr).Cells("RowNo").Value = Me.frmLookUpDGV.sExistingDataRowNo Then
                            'check 1st visible column and setting focus
                            Dim intVisible As Integer = 0
                            Me.frmLookUpDGV.dgvLookUp.ClearSelection()
                            ' CurrentCell must be a visible cell and RowNo is hidden, so the first
                            ' visible column of the row is used.
                            For intC As Integer = 0 To Me.frmLookUpDGV.dgvLookUp.Columns.Count - 1
                                If Me.frmLookUpDGV.dgvLookUp.Columns(intC).Visible = True Then
                                    intVisible = intC
                                    Exit For
                                End If
                            Next
                            Me.frmLookUpDGV.dgvLookUp.CurrentCell = Me.frmLookUpDGV.dgvLookUp.Rows(cntr).Cells(intVisible)
                            Me.frmLookUpDGV.dgvLookUp.Rows(cntr).Selected = True
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "SqlClient Process"

    ''' <summary>
    ''' Rebuilds the grid form's dataset, reports an empty result, checks the return column, adds
    ''' RowNo and optional Ranks columns, then pages or binds. Every failure ends with blnStop True.
    ''' </summary>
    Public Sub SqlClientQuerry()


        Try

            'Declare the dataset for the gridview
            With Me.frmLookUpDGV
                .dsetQuerry = New DataSet("Querry")
                ' The inline query path adds WhereClause and OrderBy; the stored procedure path
                ' runs SetQuerry by name with Param and no clauses.
                If Me.intQuerry = intQuerryType.Querry Then
                    Me.frmLookUpDGV.dsetQuerry = gf_ExecuteDataset(Me.strConnStr, Me.strSetQuerry, Me.strWhereClause, Me.strOrderBy)
                Else
                    'when querry of store procedure is checked,
                    'the querry is set to this querry without any clause
                    Me.frmLookUpDGV.dsetQuerry = StoreProcs(Me.strConnStr, CommandType.StoredProcedure, Me.strSetQuerry, Param)
                End If
                'Set the Stop variable 
                'so control does not open form
                If (Not .dsetQuerry Is Nothing) Then
                    ' Empty result: with an add form assembly the user is asked through
                    ' NoDataSelect and Yes opens the add form; without one, DataNotExits is shown
                    ' when validating is on. Either way the grid is not opened.
                    If .dsetQuerry.Tables(0).Rows.Count = 0 Then
                        If Me.strAssembly <> "" Then
                            If gclsError.gf_ErrorHandler("NoDataSelect", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                                If Me.strAssembly <> "" Then
                                    getForm()
                                Else
                                    RaiseEvent labelAdd_Click()
                                End If
                            End If
                        Else
                            If Me.btextValidating = True Then
                                gclsError.gf_ErrorHandler("DataNotExits", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                        blnStop = True
                        Exit Sub

                    Else
                        ' Rows were returned, so an earlier stop is cleared.
                        blnStop = False
                    End If
                End If

            End With

            ' Stops here when the ReturnValue column is not in the result set.
            Me.checkReturnValue()
            If Me.blnStop = True Then
                Exit Sub
            End If

            With Me.frmLookUpDGV
                If Not .dsetQuerry Is Nothing Then

                    'selecting only those rows from datatable
                    Dim dt As DataTable = .dsetQuerry.Tables(0)
                    Dim drc As DataColumn
                    ' RowNo is the 1-based position in which rows came back, so the third row gets
                    ' 3. It orders Select results and ties grid rows, preselection and drHidden to
                    ' table rows. The dataset is new on each run, so the column is added only once
                    ' per table.
                    drc = New DataColumn("RowNo", GetType(Integer))
                    dt.Columns.Add(drc)
                    For l As Integer = 0 To dt.Rows.Count - 1
                        dt.Rows(l)("RowNo") = l + 1
                    Next
                    ' Only the local reference is dropped; the table stays in the dataset.
                    dt = Nothing

                    ' Ranks is added after RowNo, so in a ranked table RowNo is next to last.
                    If Me.StarRankingField <> "" Then
                        buildRankingImange()
                    End If

                    ' bLoadForm is False during ReturnID, which needs the whole table bound for
                    ' Select; otherwise PageNumber pages or filters by the typed text.
                    If bLoadForm Then
                        PageNumber()
                    Else
                        .dgvLookUp.DataSource = .dsetQuerry.Tables(0)
                    End If

                    ' PageNumber sets blnStop on a bad date or an unmatched filter.
                    If Me.blnStop = True Then
                        Exit Sub
                    End If
                End If
            End With



        Catch ex As Exception

            ' The grid does not open on what an earlier opening left in it.
            Me.blnStop = True
            ' The exception text is shown only while validating is on; otherwise the failure is
            ' silent apart from blnStop.
            If Me.AllowTextValidating = True Then
                'Display a message that no database connection could be made or the querry failed.
                MsgBox(ex.Message)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Builds the text as query, space, where, space, order: "SELECT Code, Name FROM Items", "WHERE
    ''' Active = 1" and "ORDER BY Name" give "SELECT Code, Name FROM Items WHERE Active = 1 ORDER BY
    ''' Name".
    ''' </summary>
    Private Function gf_ExecuteDataset(ByVal strConn As String, ByVal strQuerry As String, Optional ByVal strWhere As String = "", Optional ByVal strOrder As String = "") As DataSet
        Dim daData As SqlClient.SqlDataAdapter
        Dim dsData As New DataSet
        Dim cnData As SqlClient.SqlConnection
        Dim cmdData As SqlClient.SqlCommand

        ' An empty connection string returns a DataSet with no tables.
        If strConn = "" Then
            Return dsData

        End If
        ' The test reads the field while the parameter is appended; SqlClientQuerry passes the
        ' field, so both hold the same text.
        If Not Me.strWhereClause = "" Then
            strQuerry = strQuerry & " " & strWhere
        End If
        If Not strOrder = "" Then
            strQuerry = strQuerry & " " & strOrder
        End If

        'Initiate the Connection 
        cnData = New SqlClient.SqlConnection(strConn)

        'and initiate the command
        cmdData = New SqlClient.SqlCommand(strQuerry, cnData)

        'Declare the dataadapter
        Try
            daData = New SqlClient.SqlDataAdapter(cmdData)
            'Fill the dataset
            daData.Fill(dsData)
        Catch ex As Exception
            ' Fill errors are shown with full detail and the DataSet is returned as it stands,
            ' which can have no tables; SqlClientQuerry then fails on Tables(0) and sets blnStop.
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        Finally
            'Close the Connection
            cnData.Close()
        End Try
        gf_ExecuteDataset = dsData


    End Function
    ''' <summary>
    ''' Passes the connection string, procedure name and parameters to SqlHelper.ExecuteDataset and
    ''' returns its DataSet unchanged.
    ''' </summary>
    Private Function StoreProcs(ByVal strConn As String, ByVal commandType As CommandType, ByVal commandtext As String, ByVal ParamArray commandParameters() As System.Data.SqlClient.SqlParameter) As DataSet
        'Method to execute the store proc
        Return SqlHelper.ExecuteDataset(strConn, commandtext, commandParameters)

    End Function


#End Region
#Region "Procedure Page Number"
    ''' <summary>
    ''' With an empty box all rows are shown, paged by RowsPerPage. With text, rows are filtered
    ''' according to the type of the ReturnValue column, and the page count and buttons are set from
    ''' the matches.
    ''' </summary>
    Private Sub PageNumber()
        Dim sFindText As String
        If Me.txtLookUp.Text.Trim = "" Then
            With Me.frmLookUpDGV
                .intRowNumber = .dsetQuerry.Tables(0).Rows.Count

                'Check if more than one page
                If Not Me.intRows = 0 Then
                    ' Rounds up, so 23 rows at 10 per page give 3 pages, and 10 rows give 1.
                    .intPageNumber = Math.Ceiling(.intRowNumber / Me.intRows)
                    .lblShow.Visible = False
                End If
                'If more than one page enable the Next and Last buttons
                If .intPageNumber > 1 Then

                    ' More than one page: start on page 1 with only Next and Last enabled, and let
                    ' the grid form show the first page.
                    .btnNext.Enabled = True
                    .btnLast.Enabled = True
                    .btnBack.Enabled = False
                    .btnFirst.Enabled = False
                    .blnText = False
                    .intCurrentPage = 1
                    .intRowPerPage = Me.intRows
                    'set datatable filter 
                    .refreshDg()
                    'refresh datatable with  filter

                Else
                    'WR ID 1433 : If no data matched but that is not the last row
                    'disable next and last buttons
                    .btnNext.Enabled = False
                    .btnBack.Enabled = False
                    .btnFirst.Enabled = False
                    .btnLast.Enabled = False
                    'WR ID 1533
                    .dgvLookUp.DataSource = .dsetQuerry.Tables(0)
                    .dgvLookUp.Columns("RowNo").Visible = False

                End If
            End With
        Else

            With Me.frmLookUpDGV

                ' Text columns use a contains match: quotes are doubled and % is wrapped in
                ' brackets so it matches itself, so "50%" gives Like '%50[%]%'.
                If .dsetQuerry.Tables(0).Columns(strReturnValue).DataType.Equals(GetType(System.String)) Then
                    sFindText = Me.txtLookUp.Text.Trim
                    If sFindText.Contains("'") Then
                        sFindText = sFindText.Replace("'", "''")
                    End If
                    If sFindText.Contains("%") Then
                        sFindText = sFindText.Replace("%", "[%]")
                    End If
                    .drWithText = .dsetQuerry.Tables(0).Select("" & Me.strReturnValue & " Like '%" & sFindText & "%'", "RowNo")
                    If .drWithText.Length = 0 Then
                        Try
                            ' With no hit in the return column, each column from index 1 to the
                            ' next to last is tried, skipping the first and the last; the first
                            ' column with a hit wins. Non-text columns are compared with >= and
                            ' the raw text.
                            For i As Integer = 1 To .dsetQuerry.Tables(0).Columns.Count - 2
                                If .dsetQuerry.Tables(0).Columns(i).DataType.Equals(GetType(System.String)) Then
                                    .drWithText = .dsetQuerry.Tables(0).Select("" & .dsetQuerry.Tables(0).Columns(i).ColumnName & "" & " Like '%" & sFindText & "%'", "RowNo")
                                Else
                                    ' Text that is not a number makes Select throw here; the Catch
                                    ' ends the scan with drWithText still empty from the earlier
                                    ' failed Select.
                                    .drWithText = .dsetQuerry.Tables(0).Select("" & .dsetQuerry.Tables(0).Columns(i).ColumnName & "" & " >= " & sFindText & "", "RowNo")
                                End If
                                If .drWithText.Length > 0 Then
                                    Exit Try
                                End If
                            Next
                        Catch ex As Exception

                        End Try
                    End If

                ElseIf .dsetQuerry.Tables(0).Columns(strReturnValue).DataType.Equals(GetType(System.DateTime)) Then
                    Try
                        ' The typed text is parsed by CDate under the current culture and written
                        ' in invariant form between # marks; text that does not parse shows
                        ' DateFormat and stops the opening.
                        .drWithText = .dsetQuerry.Tables(0).Select("" & Me.strReturnValue & " >= #" & CDate(Me.txtLookUp.Text.Trim).ToString(Globalization.CultureInfo.InvariantCulture) & "#", "RowNo")
                    Catch ex As Exception
                        gclsError.gf_ErrorHandler("DateFormat", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Me.txtLookUp.Focus()
                        Me.blnStop = True
                        Exit Sub
                    End Try
                Else
                    ' Other types compare with >= and the raw text, so "100" on an Amount column
                    ' gives Amount >= 100; text that is not a number throws to SqlClientQuerry's
                    ' Catch.
                    .drWithText = .dsetQuerry.Tables(0).Select("" & Me.strReturnValue & " >= " & Me.txtLookUp.Text.Trim, "RowNo")
                End If

                'Get the maxiumum amount of pages
                .intRowNumber = .drWithText.Length
                If Not Me.intRows = 0 Then
                    .intPageNumber = Math.Ceiling(.intRowNumber / Me.intRows)
                    ' lblShow is shown only for filtered results.
                    .lblShow.Visible = True

                End If
                'Check that there is at least one row
                If .intRowNumber > 0 Then

                    ' Several pages of matches: a fresh dtblFilter is built from the matches and
                    ' page 1 is shown; a single page is bound directly through bindDG.
                    If .intPageNumber > 1 Then

                        .btnNext.Enabled = True
                        .btnLast.Enabled = True
                        .btnBack.Enabled = False
                        .btnFirst.Enabled = False
                        .blnText = True
                        .intCurrentPage = 1
                        .intRowPerPage = Me.intRows
                        .dtblFilter = Nothing
                        .dtblFilter = New DataTable
                        'set datatable filter 
                        .madeDataTable()
                        'refresh datatable with  filter
                        .refreshDGWithText()
                    Else
                        'WR ID 1433 : If no data matched but that is not the last row
                        'disable next and last buttons
                        .btnNext.Enabled = False
                        .btnBack.Enabled = False
                        .btnFirst.Enabled = False
                        .btnLast.Enabled = False
                        .bindDG()
                        'WR ID 1533

                    End If
                Else

                    ' No match: with validating off the unfiltered grid is refreshed; with it on,
                    ' NoData is shown and the opening stops.
                    If Me.AllowTextValidating = False Then
                        .refreshDg()
                    End If
                    If Me.AllowTextValidating = True Then
                        gclsError.gf_ErrorHandler("NoData", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Me.txtLookUp.Focus()
                        Me.blnStop = True
                        Exit Sub
                    End If
                End If
            End With
        End If
        ' RowNo is hidden after every path that reaches here; stop paths return before it.
        Me.frmLookUpDGV.dgvLookUp.Columns("RowNo").Visible = False
    End Sub
#End Region
#Region "Procedure Ranking"
    ''' <summary>
    ''' Maps the ranking value to a star image: 0 or null none, 1 to 40 one, 41 to 80 two, 81 to
    ''' 120 three, 121 to 160 four, 161 and above five. Example: 95 shows three stars. Values
    ''' outside these bands, such as negatives or 40.5, leave Ranks empty.
    ''' </summary>
    Private Sub buildRankingImange()

        ' Six bitmaps are made per call and each row's Ranks cell refers to one of them, so rows
        ' in the same band share one image.
        Dim bmpRankGreat As New System.Drawing.Bitmap(My.Resources.star_dims_five)
        Dim bmpRankHigh As New System.Drawing.Bitmap(My.Resources.star_dims_four)
        Dim bmpRankAvg As New System.Drawing.Bitmap(My.Resources.star_dims_three)
        Dim bmpRankLow As New System.Drawing.Bitmap(My.Resources.star_dims_two)
        Dim bmpRankBad As New System.Drawing.Bitmap(My.Resources.star_dims_one)
        Dim bmpRankNone As New System.Drawing.Bitmap(My.Resources.star_dims_none)

        With Me.frmLookUpDGV.dsetQuerry.Tables(0)
            Dim drc As DataColumn
            drc = New DataColumn("Ranks", GetType(Drawing.Image))
            .Columns.Add(drc)
            For l As Integer = 0 To .Rows.Count - 1
                ' Cells are Object, so the comparisons are late bound and require a numeric
                ' ranking column; a null cell is caught by IsDBNull before any comparison.
                If IsDBNull(.Rows(l)("" & Me.StarRankingField & "")) OrElse .Rows(l)("" & Me.StarRankingField & "") = 0 Then
                    .Rows(l)("Ranks") = bmpRankNone
                ElseIf ((.Rows(l)("" & Me.StarRankingField & "") >= 1) And (.Rows(l)("" & Me.StarRankingField & "") <= 40)) Then
                    .Rows(l)("Ranks") = bmpRankBad
                ElseIf ((.Rows(l)("" & Me.StarRankingField & "") >= 41) And (.Rows(l)("" & Me.StarRankingField & "") <= 80)) Then
                    .Rows(l)("Ranks") = bmpRankLow
                ElseIf ((.Rows(l)("" & Me.StarRankingField & "") >= 81) And (.Rows(l)("" & Me.StarRankingField & "") <= 120)) Then
                    .Rows(l)("Ranks") = bmpRankAvg
                ElseIf ((.Rows(l)("" & Me.StarRankingField & "") >= 121) And (.Rows(l)("" & Me.StarRankingField & "") <= 160)) Then
                    .Rows(l)("Ranks") = bmpRankHigh
                ElseIf (.Rows(l)("" & Me.StarRankingField & "") >= 161) Then
                    .Rows(l)("Ranks") = bmpRankGreat
                End If
            Next
        End With
    End Sub
#End Region
#Region "Validating Process"
    ''' <summary>
    ''' Looks for a column named exactly as ReturnValue and returns at the first match; when none
    ''' matches it shows CheckColumnName and sets blnStop. A Nothing ReturnValue matches no column.
    ''' </summary>
    Private Sub checkReturnValue()
        'checks whether a return column exists and if not disables the forms
        Dim intCnt As Integer
        intCnt = 0
        With Me.frmLookUpDGV
            If Not .dsetQuerry Is Nothing Then

                For j As Integer = 0 To .dsetQuerry.Tables(0).Columns.Count - 1
                    If Me.strReturnValue = .dsetQuerry.Tables(0).Columns(j).ColumnName Then
                        intCnt = intCnt + 1
                        Exit Sub
                    End If
                Next

                If intCnt = 0 Then
                    gclsError.gf_ErrorHandler("CheckColumnName", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.blnStop = True
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Enter sends Tab so focus moves on and Validating runs. F2 and Ctrl+Down open the grid with
    ''' Nothing arguments. F3 stores and clears the text; F4 resolves the stored text when a
    ''' ReturnValue column is set.
    ''' </summary>
    Private Sub txtLookUp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLookUp.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        ElseIf e.KeyCode = Keys.F2 Then
            e.Handled = True
            Call btnLookUp_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Down And e.Control Then
            e.Handled = True
            Call btnLookUp_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.F3 Then
            e.Handled = True
            If Me.txtLookUp.Text.Trim <> "" Then
                sF3CopyText = Me.txtLookUp.Text
                sF3CopyText = sF3CopyText.Replace("'", "''")
            End If
            Me.txtLookUp.Text = ""
        ElseIf e.KeyCode = Keys.F4 Then
            e.Handled = True
            If sF3CopyText <> "" Then
                If Me.strReturnValue <> "" Then
                    Me.ReturnID(sF3CopyText, Me.strReturnValue)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Backspace always passes. Other keys are checked against MaxLength, then against DataType:
    ''' Decimal allows digits and one point, Integer allows digits only, and String allows anything.
    ''' </summary>
    Private Sub txtLookUp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLookUp.KeyPress

        If Not e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then

            If Not strMaxLength Is Nothing Then
                If strMaxLength = "" Then
                    strMaxLength = 0
                End If
                If Me.txtLookUp.Text.Length > CInt(Me.strMaxLength) Then
                    e.Handled = True
                    Exit Sub
                End If
            End If

            ' A minus sign or any other non-digit is refused in Decimal mode.
            If intData = intDataType.Decimal Then

                'To allow one times Decimal point

                If e.KeyChar = "." AndAlso Me.txtLookUp.Text.IndexOf(".") >= 0 Then
                    e.Handled = True
                    Exit Sub
                End If


                If Char.IsDigit(e.KeyChar) = True OrElse e.KeyChar = "." Then
                    ' A point typed into an empty box becomes "0." with the caret after the point,
                    ' and the key itself is consumed.
                    If e.KeyChar = "." AndAlso Me.txtLookUp.Text = "" Then
                        e.Handled = True
                        Me.txtLookUp.Text = "0."
                        Me.txtLookUp.SelectionStart = 2
                    End If
                    ' Digits after the point are capped only while the caret is behind it; with
                    ' DecimalPoint 2, text "3.14" and the caret at the end, 4 - (1 + 1) = 2 is at
                    ' the limit, so the key is refused, while digits typed before the point still
                    ' pass.
                    If Me.txtLookUp.Text.IndexOf(".") >= 0 Then
                        'If the cursor is not located after the point
                        If Me.txtLookUp.SelectionStart >= Me.txtLookUp.Text.IndexOf(".") + 1 Then
                            'Check if the number of decimals is allowed
                            'Get the position of the first dot
                            'Find out the number of decimals
                            'If the point is there check number of decimals
                            If Me.txtLookUp.TextLength - (Me.txtLookUp.Text.IndexOf(".") + 1) >= intDecimalPoint Then
                                'If the number of decimals is the maximum do not allow more
                                e.Handled = True

                            End If
                        End If
                    End If
                Else
                    e.Handled = True

                End If


            ElseIf intData = intDataType.Integer Then
                ' Only digits pass; signs, points and spaces are refused.
                If Char.IsDigit(e.KeyChar) = False Then
                    e.Handled = True

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets every column to 100 pixels, lets the host or LookupDataBinding format the grid, then
    ''' stretches one of the first visible columns so they fill the grid form's width.
    ''' </summary>
    Private Sub CountDGVWidth()
        Dim cnter As Integer
        Dim cnt As Integer = 0
        Dim k As Integer = 0
        Dim d As Integer = 0
        ' Holds up to three visible column indexes as strings; they are turned back into integers
        ' with CInt where used.
        Dim arrColumns(2) As String
        intFrmWidth = Me.frmLookUpDGV.Width
        With Me.frmLookUpDGV
            With .dgvLookUp

                If Not .DataSource Is Nothing Then

                    'Set each column to a width of 100 to initialise the width size
                    For cnter = 0 To .Columns.Count - 1
                        .Columns(cnter).Width = 100
                    Next

                    'Apply the image or the custom grid formatting
                    If Me.strLookupDataBinding = "" Then
                        ' Raised before the width pass so the host can hide or resize columns
                        ' first; the pass below works on the widths it leaves.
                        RaiseEvent DataCompleteBinding(Me.frmLookUpDGV, Nothing)
                    Else
                        ' A compile error here throws, which btnLookUp_Click's Catch shows as a
                        ' message.
                        Me.ProcessCommand(Me.strLookupDataBinding, Me.frmLookUpDGV.dgvLookUp)
                    End If

                    'Do a check to see that 2 whole columns will fit on the dgv grid
                    For j As Integer = 0 To .Columns.Count - 1
                        ' Collects the first three visible columns, then stops.
                        If cnt > 2 Then
                            Exit For
                        Else
                            If .Columns(j).Visible = True Then
                                arrColumns(cnt) = j
                                cnt = cnt + 1
                            End If
                        End If
                    Next

                    'Check that in the first 2 columns will fit into the gridview
                    For i As Integer = 0 To cnt - 1

                        ' Adds columns until the width is used up. With a 250 pixel form and
                        ' columns of 100 and 200, the first column sees the next would reach 300
                        ' and grows by 150 to 250, pushing the second out of view.
                        If d >= intFrmWidth Then
                            'Leave the code
                            Exit For
                        End If

                        'Add the next column width to see if it fits
                        d = d + .Columns(CInt(arrColumns(i))).Width

                        ' When a column overflows, the one before it is widened to end exactly at
                        ' the form's edge.
                        If d > intFrmWidth Then
                            'initialise the size of the last column
                            If i <> 0 Then
                                d = d - .Columns(CInt(arrColumns(i - 1))).Width

                                'Enlarge the size of the last column to fit the grid
                                k = intFrmWidth - d
                                .Columns(CInt(arrColumns(i - 1))).Width = _
                                    .Columns(CInt(arrColumns(i - 1))).Width + k
                            End If
                        Else
                            'If last column
                            If i = cnt - 1 Then
                                'Set the bool value to adjust the width of the column
                                k = intFrmWidth - d
                                'If image enable resize image column not other column.
                                If Not Me.strRankingField = "" Then
                                    If i > 0 Then
                                        .Columns(CInt(arrColumns(i - 1))).Width = _
                                            .Columns(CInt(arrColumns(i - 1))).Width + k
                                    End If
                                Else
                                    .Columns(CInt(arrColumns(i))).Width = _
                                    .Columns(CInt(arrColumns(i))).Width + k
                                End If
                            Else
                                Try
                                    ' Peeks at the column right after position i; if it would
                                    ' overflow, column i is widened to the edge, otherwise the
                                    ' running total is put back.
                                    d = d + .Columns(i + 1).Width

                                    If d > intFrmWidth Then
                                        d = d - .Columns(i + 1).Width
                                        'initialise the size of the last column
                                        k = intFrmWidth - d
                                        'Enlarge the size of the last column to fit the grid
                                        .Columns(i).Width = .Columns(i).Width + k
                                    Else
                                        'Otherwise take one off and keep going
                                        d = d - .Columns(i + 1).Width
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Next
                End If
            End With
        End With

    End Sub
    ''' <summary>
    ''' Creates AddFormName from assemblyName in the current application domain, fixes its size,
    ''' centers it and shows it modally. Any failure shows Noform and sets blnStop.
    ''' </summary>
    Private Sub getForm()
        Try
            'Create the instance of the new forms class
            Dim frmGrid As Form
            frmGrid = CType(System.AppDomain.CurrentDomain.CreateInstanceAndUnwrap(Me.strAssembly, Me.strAssembly & "." & Me.strFrmName), Form)

            'Initialise the startposition of the form
            frmGrid.StartPosition = FormStartPosition.CenterScreen

            'Begin the size of the form
            With frmGrid
                ' Equal minimum and maximum sizes keep the form at its designed size.
                .MaximumSize = New Size(.Width, .Height)
                .MinimumSize = New Size(.Width, .Height)

                'Initialise not to allow the form to maximise or minimise
                .MaximizeBox = False

                .BringToFront()
                'Open the form with the correct details passed to it
                .ShowDialog()
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler("Noform", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.blnStop = True
        End Try
    End Sub

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Dynamic Process"
    ''' <summary>
    ''' Wraps command as the body of a Shared function taking the grid ByRef, compiles it in memory
    ''' with System, Windows Forms and VisualBasic references, and calls it with objControl. The
    ''' source is compiled again on every call, and any compile error raises
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Function ProcessCommand(ByVal command As String, ByVal objControl As Object) As String
        Dim loProvider As New VBCodeProvider
        Dim loParameters As New CompilerParameters()
        'The parameters for compiling the code
        loParameters.GenerateExecutable = False
        loParameters.GenerateInMemory = True
        'Make our compiler which needs to be able to compile
        'both Windows forms (System.dll) and label specific
        'functions (Microsoft.VisualBasic.dll)
        loParameters.ReferencedAssemblies.Add("System.dll")
        loParameters.ReferencedAssemblies.Add("System.Windows.Forms.dll")
        loParameters.ReferencedAssemblies.Add("Microsoft.VisualBasic.dll")
        'compile a code in Visual Basic (Control command).
        Dim lsSource = "Imports System" & Environment.NewLine & _
        "Namespace DralanorLookupDynamic " & Environment.NewLine & _
        "Public Class clsLookupDynamic" & _
        Environment.NewLine & "Public Shared Function gf_objFormatgrid(byref objControl as System.Windows.Forms.DataGridView ) as string " & _
      Environment.NewLine & "" & command & _
        "End Function" & Environment.NewLine & _
        "End Class" & Environment.NewLine & _
        "End Namespace"
        'compiling the code into memory and returning the data
        Dim loResults = loProvider.CompileAssemblyFromSource(loParameters, lsSource)
        If loResults.Errors.Count > 0 Then
            Throw New ArgumentOutOfRangeException("Invalid Expression - please use something VB could evaluate")
        End If
        'function to be called 
        Dim loMethod = loResults.CompiledAssembly.GetType("DralanorLookupDynamic.clsLookupDynamic").GetMethod("gf_objFormatgrid")
        Dim parms(0) As Object
        parms(0) = objControl
        ' The function's String result is returned; formatting is done through its side effects on
        ' the grid.
        Return loMethod.Invoke(Nothing, parms)
    End Function
#End Region

#Region "Controls Behaviour Process"

    ''' <summary>
    ''' Alignment is chosen once, when the handle is created: left for String, right for Integer and
    ''' Decimal.
    ''' </summary>
    Private Sub DralaNor_LookUp_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        '   Referecing from windows.forms.control

        With Me.txtLookUp
            If Me.intData = intDataType.String Then
                .TextAlign = HorizontalAlignment.Left
            Else
                .TextAlign = HorizontalAlignment.Right
            End If
        End With
    End Sub
    Private Sub DralaNor_LookUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Main()
    End Sub
    ''' <summary>
    ''' Selects existing text on focus so typing replaces it.
    ''' </summary>
    Private Sub DralaNor_LookUp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

        'Bug_Id:217
        With Me.txtLookUp
            If Len(.Text) > 0 Then
                .SelectAll()
            End If
        End With

    End Sub
    ''' <summary>
    ''' Opens the grid the same way as the button.
    ''' </summary>
    Private Sub txtLookUp_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtLookUp.MouseDoubleClick
        Call Me.btnLookUp_Click(sender, e)
    End Sub
    Private Sub txtLookUp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLookUp.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Resolves typed text when focus leaves: loads the rows if needed, then finds exact matches in
    ''' the ReturnValue column and keeps them in drHidden. Any exception is swallowed and focus
    ''' leaves normally.
    ''' </summary>
    Private Sub txtLookUp_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLookUp.Validating


        Try

            Dim drFilter() As DataRow
            Dim dtbl As DataTable
            Dim intOptions As Long
            If Not Me.txtLookUp.Text.Trim = "" Then
                'When dataset in lookup form has not data,
                'this procedure will be called automatically.
                If Me.frmLookUpDGV.dsetQuerry Is Nothing Then
                    ' Never loaded: the query runs, and blnStop is forced False afterwards so this
                    ' load's outcome does not block the next opening.
                    Me.blnStop = True
                    Me.SqlClientQuerry()
                    Me.blnStop = False
                    'This procedure will be called when text validating value change.
                ElseIf Me.frmLookUpDGV.dsetQuerry.Tables.Count > 0 Then
                    ' A previous empty result is queried again.
                    If Me.frmLookUpDGV.dsetQuerry.Tables(0).Rows.Count <= 0 Then
                        Me.SqlClientQuerry()
                        Me.blnStop = False
                    End If
                End If

                'This event will handle when text value entered completely.
                If Me.btextValidating = True Then
                    If Not Me.frmLookUpDGV.dsetQuerry Is Nothing Then
                        'Select the RowNo from DataTable to focus the Row.
                        dtbl = Me.frmLookUpDGV.dsetQuerry.Tables(0)
                        Dim strVar As String = Me.txtLookUp.Text.Trim
                        'the replace will add another set of 's for every ' that already
                        'exists and also wrapping in ''s
                        strVar = strVar.Replace("'", "''")
                        ' Exact match with doubled quotes, so O'Neil is searched as 'O''Neil'.
                        drFilter = Me.frmLookUpDGV.dsetQuerry.Tables(0).Select("" & Me.strReturnValue & "='" & strVar & "'")
                        If drFilter.Length = 0 Then
                            ' With an add form assembly a Yes/No prompt is shown; without one,
                            ' DataNotExits is shown and the text stays selected. Each path cancels
                            ' validation so focus stays in the box.
                            If Me.strAssembly <> "" Then
                                If Me.btextValidating = True Then
                                    intOptions = gclsError.gf_ErrorHandler("DataNoExist", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                                    ' Both answers clear the box, and Yes also opens the add form.
                                    If intOptions = DialogResult.Yes Then
                                        Me.txtLookUp.Text = ""
                                        Me.txtLookUp.Focus()
                                        getForm()
                                    Else
                                        Me.txtLookUp.Text = ""
                                        Me.txtLookUp.Focus()
                                    End If
                                    e.Cancel = True
                                End If
                            Else
                                gclsError.gf_ErrorHandler("DataNotExits", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Me.txtLookUp.SelectAll()
                                e.Cancel = True
                            End If
                            Exit Sub
                        ElseIf drFilter.Length > 1 Then

                            'This block enables the result grid.
                            If Not Me.frmLookUpDGV.drHidden2 Is Nothing Then
                                ' With duplicate matches, the row the grid form kept in drHidden2
                                ' is used if present. Otherwise the row with the same RowNo as the
                                ' current drHidden is reselected. If drHidden is Nothing, that
                                ' lookup throws and is swallowed. A row that does not hold the
                                ' typed value gives way to the first match.
                                Me.frmLookUpDGV.drHidden = Me.frmLookUpDGV.drHidden2
                            Else
                                Me.frmLookUpDGV.drHidden = Me.frmLookUpDGV.dsetQuerry.Tables(0).Select("RowNo='" & Me.frmLookUpDGV.drHidden(0).Item("RowNo") & "'")
                            End If
                            If Array.IndexOf(drFilter, Me.frmLookUpDGV.drHidden(0)) < 0 Then Me.frmLookUpDGV.drHidden = drFilter

                        Else
                            ' A single match becomes the held row.
                            Me.frmLookUpDGV.drHidden = Me.frmLookUpDGV.dsetQuerry.Tables(0).Select("" & Me.strReturnValue & "='" & strVar & "'")


                        End If
                        ' A match lets focus leave.
                        e.Cancel = False
                        dtbl = Nothing
                    End If


                End If

            Else
                ' If text box empty then do not focus
                e.Cancel = False

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enter pressed on the control itself sends two Tab keys.
    ''' </summary>
    Private Sub DralaNor_LookUp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class

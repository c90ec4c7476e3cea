''' <summary>
''' The popup grid of DralaNor_LookUp. It is created once and reused, so it hides rather than
''' closes. Tag tells the look-up what happened: "CellDoubleClick" when a row is chosen (double-click
''' or Enter), "label click" when lblAdd is clicked; Escape leaves it unchanged.
''' </summary>
Public Class DralaNor_LookUpDGV
    Public dsetQuerry As DataSet
    Public drHidden() As DataRow
    Public drHidden2() As DataRow
    Public drWithText() As DataRow
    Public dtblFilter As DataTable
    Public strColumnName As String
    Public strColumnsData As String
    Public sExistingDataRowNo As String = ""
    Public blnIsBtnClick As Boolean = False
    Public blnLblClick As Boolean = False
    Public StarRankingField As String
    Public intRowNumber As Integer
    Public intPageNumber As Integer
    Public intCurrentPage As Integer
    Public intRowPerPage As Integer
    ' True while the pages come from dtblFilter, the rows that match the typed text.
    Public blnText As Boolean

#Region "Paging"
    ''' <summary>
    ''' Shows page intCurrentPage of the whole table.
    ''' </summary>
    Public Sub refreshDg()
        showPage(Me.dsetQuerry.Tables(0))
    End Sub

    ''' <summary>
    ''' Copies the rows in drWithText into dtblFilter.
    ''' </summary>
    Public Sub madeDataTable()
        Me.dtblFilter = Me.dsetQuerry.Tables(0).Clone()
        For Each dr As DataRow In Me.drWithText
            Me.dtblFilter.ImportRow(dr)
        Next
    End Sub

    ''' <summary>
    ''' Shows page intCurrentPage of dtblFilter.
    ''' </summary>
    Public Sub refreshDGWithText()
        showPage(Me.dtblFilter)
    End Sub

    ''' <summary>
    ''' Shows all the rows in drWithText on one page.
    ''' </summary>
    Public Sub bindDG()
        madeDataTable()
        Me.dgvLookUp.DataSource = Me.dtblFilter
    End Sub

    ''' <summary>
    ''' Binds the rows of dtbl that fall on page intCurrentPage in RowNo order, intRowPerPage to a
    ''' page. Example: page 2 of 10 rows a page shows the 11th to 20th row. A view on the same table
    ''' only changes its filter, so the grid keeps its columns' formatting.
    ''' </summary>
    Private Sub showPage(ByVal dtbl As DataTable)
        Dim drRows() As DataRow = dtbl.Select("", "RowNo")
        Dim intFirst As Integer = (Me.intCurrentPage - 1) * Me.intRowPerPage
        Dim intLast As Integer = Math.Min(Me.intCurrentPage * Me.intRowPerPage, drRows.Length) - 1
        Dim strFilter As String = "RowNo < 0"
        If intFirst <= intLast Then
            strFilter = "RowNo >= " & drRows(intFirst)("RowNo") & " AND RowNo <= " & drRows(intLast)("RowNo")
        End If
        Dim dvPage As DataView = TryCast(Me.dgvLookUp.DataSource, DataView)
        If dvPage IsNot Nothing AndAlso dvPage.Table Is dtbl Then
            dvPage.RowFilter = strFilter
        Else
            Me.dgvLookUp.DataSource = New DataView(dtbl, strFilter, "RowNo", DataViewRowState.CurrentRows)
        End If
        Me.btnFirst.Enabled = Me.intCurrentPage > 1
        Me.btnBack.Enabled = Me.intCurrentPage > 1
        Me.btnNext.Enabled = Me.intCurrentPage < Me.intPageNumber
        Me.btnLast.Enabled = Me.intCurrentPage < Me.intPageNumber
    End Sub

    Private Sub btnPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnBack.Click, btnNext.Click, btnLast.Click
        If sender Is Me.btnFirst Then
            Me.intCurrentPage = 1
        ElseIf sender Is Me.btnBack Then
            Me.intCurrentPage = Me.intCurrentPage - 1
        ElseIf sender Is Me.btnNext Then
            Me.intCurrentPage = Me.intCurrentPage + 1
        Else
            Me.intCurrentPage = Me.intPageNumber
        End If
        If Me.blnText Then
            refreshDGWithText()
        Else
            refreshDg()
        End If
        Me.dgvLookUp.Focus()
    End Sub
#End Region

#Region "Answers"
    ''' <summary>
    ''' Holds the current row in drHidden and drHidden2 and its strColumnName value in
    ''' strColumnsData.
    ''' </summary>
    Private Sub chooseRow()
        If Me.dgvLookUp.CurrentRow Is Nothing Then Exit Sub
        Me.drHidden = Me.dsetQuerry.Tables(0).Select("RowNo = " & Me.dgvLookUp.CurrentRow.Cells("RowNo").Value)
        Me.drHidden2 = Me.drHidden
        Me.strColumnsData = Me.drHidden(0).Item(Me.strColumnName).ToString
        Me.Tag = "CellDoubleClick"
        Me.Hide()
    End Sub

    Private Sub dgvLookUp_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLookUp.CellDoubleClick
        If e.RowIndex >= 0 Then chooseRow()
    End Sub

    ' Enter and Escape are taken before the grid moves its current row.
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            chooseRow()
            Return True
        ElseIf keyData = Keys.Escape Then
            Me.Hide()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub lblAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAdd.Click
        Me.blnLblClick = True
        Me.Tag = "label click"
        Me.Hide()
    End Sub

    Private Sub DralaNor_LookUpDGV_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
#End Region

#Region "Showing"
    ' Under Mono, showing the dialog makes its window anew and the grid binds again with new
    ' columns, which would lose what the look-up set on them and the preselected row. Both are
    ' kept while the form is shown and put back when that binding completes.
    Private colsKept As Dictionary(Of String, DataGridViewColumn)
    Private intRowKept As Integer

    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        If value Then
            colsKept = New Dictionary(Of String, DataGridViewColumn)
            For Each col As DataGridViewColumn In Me.dgvLookUp.Columns
                colsKept(col.Name) = CType(col.Clone(), DataGridViewColumn)
            Next
            intRowKept = If(Me.dgvLookUp.CurrentRow Is Nothing, -1, Me.dgvLookUp.CurrentRow.Index)
        End If
        MyBase.SetVisibleCore(value)
        colsKept = Nothing
    End Sub

    Private Sub dgvLookUp_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvLookUp.DataBindingComplete
        If colsKept Is Nothing Then Exit Sub
        Dim kept As DataGridViewColumn = Nothing
        For Each col As DataGridViewColumn In Me.dgvLookUp.Columns
            If colsKept.TryGetValue(col.Name, kept) Then
                col.Visible = kept.Visible
                col.Width = kept.Width
                col.HeaderText = kept.HeaderText
                col.DefaultCellStyle = kept.DefaultCellStyle
            End If
        Next
        If intRowKept < 0 OrElse intRowKept >= Me.dgvLookUp.Rows.Count Then Exit Sub
        For Each col As DataGridViewColumn In Me.dgvLookUp.Columns
            If col.Visible Then
                Me.dgvLookUp.CurrentCell = Me.dgvLookUp.Rows(intRowKept).Cells(col.Index)
                Exit For
            End If
        Next
    End Sub
#End Region
End Class

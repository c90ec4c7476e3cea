''' <summary>
''' Dialog that builds a row filter for a DataGridView bound to a DataTable. On load it walks the
''' grid's visible, titled, non-Boolean columns and adds a header label, an operator combo box and
''' an input control for each one to TableLayoutPanel. The process button joins each filled text box
''' with its operator into one RowFilter on the table's DefaultView. It then closes, or, if no rows
''' match, clears the filter and shows a message. The caller must set FilterData and FilterOption
''' before showing the form, and the checkbox shows whether a filter is in effect.
''' </summary>
Public Class DralaNor_DatagridViewFilter

    '##ModelId=491BB9BC02EA
    Private dgvData As DataGridView
    '##ModelId=491BB9E302B7
    Private ctrlCheckbox As CheckBox
    '##ModelId=4927497B0252
    Private pclsError As New clsError
    '##ModelId=493E220902EA
    Private dtTable As DataTable

    '##ModelId=491BB9AC0109
    Public Property FilterData() As System.Windows.Forms.DataGridView
        Get
            Return dgvData
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridView)
            dgvData = value
        End Set
    End Property

    '##ModelId=491BB9BE0075
    Public Property FilterOption() As System.Windows.Forms.CheckBox
        Get
            Return ctrlCheckbox
        End Get
        Set(ByVal value As System.Windows.Forms.CheckBox)
            ctrlCheckbox = value
        End Set
    End Property

    '##ModelId=493E2205015F
    Private Sub DralaNor_DatagridViewFilter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing with no filter left on the view clears the caller's checkbox, so it cannot show
        ' a filter that is not there.
        If dtTable.DefaultView.RowFilter = "" Then
            ctrlCheckbox.Checked = False
        End If
    End Sub

    '##ModelId=4927478703B9
    Private Sub DralaNor_DatagridViewFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The no-data message comes from the shared resources.
        clsError.resourcesError.InitializeResources()
        pf_InitializeForm()
    End Sub

    '##ModelId=4927478703C8
    Private Sub pf_InitializeForm()
        Dim cnt As Integer = 1
        Dim icolLoop As Integer

        ' The grid must be bound directly to a DataTable, because the filter is applied to that
        ' table's DefaultView.
        dtTable = dgvData.DataSource

        If dgvData.ColumnCount > 0 Then
            For icolLoop = 0 To dgvData.ColumnCount - 1
                ' Grid column positions index straight into dtTable.Columns, so the grid's columns
                ' must line up one-to-one with the table's columns.
                If dgvData.Columns(icolLoop).Visible = True And dgvData.Columns(icolLoop).HeaderText > "" Then
                    ' Boolean columns get no row, and cnt is not advanced for them.
                    If Not dtTable.Columns(icolLoop).DataType.Equals(GetType(Boolean)) Then
                        Dim lblHeader As New Label
                        Dim dropControl As New ComboBox
                        Dim txtBox As New DralaNor_TextBox
                        Dim txtDate As New DateTimePicker
                        Dim ctrlfilter As Control = Nothing

                        lblHeader.TextAlign = ContentAlignment.MiddleLeft
                        lblHeader.Text = dgvData.Columns(icolLoop).HeaderText
                        lblHeader.Width = TableLayoutPanel.Width - 100

                        If dtTable.Columns(icolLoop).DataType.Equals(GetType(String)) Or dtTable.Columns(icolLoop).DataType.Equals(GetType(Decimal)) Then
                            ' The column name becomes the control's Name, which the process
                            ' handler wraps in brackets as the field in the filter expression.
                            txtBox.Name = dtTable.Columns(icolLoop).ToString
                            txtBox.Tag = dtTable.Columns(icolLoop).ColumnName
                            txtBox.Width = TableLayoutPanel.Width - 100
                            txtBox.TabIndex = cnt
                            ' The operator box takes the tab stop after its input control.
                            dropControl.TabIndex = cnt + 1
                            pf_FilterDropControl(dropControl)
                            ctrlfilter = txtBox

                        End If

                        ' LIKE cannot match a number, so Decimal columns lose that operator and
                        ' default to "=".
                        If dtTable.Columns(icolLoop).DataType.Equals(GetType(Decimal)) Then
                            dropControl.Items.Remove(" LIKE ")
                            dropControl.Text = "="
                        End If

                        If dtTable.Columns(icolLoop).DataType.Equals(GetType(Date)) Then
                            txtDate.Name = dtTable.Columns(icolLoop).ToString
                            txtDate.Tag = dtTable.Columns(icolLoop).ColumnName
                            txtDate.Width = TableLayoutPanel.Width - 100
                            txtDate.TabIndex = cnt
                            dropControl.TabIndex = cnt + 1
                            pf_FilterDropControl(dropControl)
                            ctrlfilter = txtDate

                        End If

                        ' Adding in the order label, operator, input lets the process handler find
                        ' each text box's operator at the index just before it.
                        TableLayoutPanel.Controls.Add(lblHeader)
                        TableLayoutPanel.Controls.Add(dropControl)
                        TableLayoutPanel.Controls.Add(ctrlfilter)

                        cnt += 1
                    End If
                End If
            Next
        End If
    End Sub

    '##ModelId=4927478703C4
    Private Sub pf_FilterDropControl(ByRef ctrl As ComboBox)
        ctrl.Items.Add("=")
        ctrl.Items.Add(">=")
        ctrl.Items.Add("<=")
        ctrl.Items.Add("<>")
        ctrl.Items.Add(" LIKE ")
        ' The starting text lacks the spaces of the " LIKE " item. The process handler trims
        ' before comparing, so both forms choose the LIKE branch.
        ctrl.Text = "LIKE"
    End Sub
    '##ModelId=49574FEF034B
    Private Sub ToolbarOption_ToolBarbtnClose_Click() Handles ToolbarOption.ToolBarbtnClose_Click
        ' Cancelling clears the caller's checkbox, even if a filter from an earlier run is still
        ' on the view.
        ctrlCheckbox.Checked = False
        Me.Close()
    End Sub
    '##ModelId=492749F302B6
    Private Sub ToolbarOption_ToolBarbtnProcess_Click() Handles ToolbarOption.ToolBarbtnProcess_Click
        Dim strfilter As String = ""
        Dim ctrlType As ComboBox
        Dim ctrlFTextBox As DralaNor_TextBox
        Dim icnt As Integer

        dtTable = dgvData.DataSource
        ' The checkbox is cleared first and then set again inside the loop once any row adds text
        ' to the filter.
        ctrlCheckbox.Checked = False

        For icnt = 0 To TableLayoutPanel.Controls.Count - 1
            ' The match is on the exact type name, so only DralaNor_TextBox inputs take part.
            ' Other input controls are skipped.
            If TableLayoutPanel.Controls.Item(icnt).GetType.Name = "DralaNor_TextBox" Then
                ctrlFTextBox = CType(TableLayoutPanel.Controls.Item(icnt), DralaNor_TextBox)
                ctrlFTextBox.TabIndex = icnt
                'get type of filter
                ctrlType = CType(TableLayoutPanel.Controls.Item(icnt - 1), ComboBox)
                ' Each text box and its operator get the same tab index, taken from the box's
                ' position in the panel.
                ctrlType.TabIndex = icnt

                Try
                    ' The comparison with an empty string is true for any non-empty text, so blank
                    ' boxes add nothing to the filter.
                    If ctrlFTextBox.Text > "" Then
                        'create filter for datatable

                        If Trim(ctrlType.Text) = "LIKE" Then
                            ' Single quotes are doubled to stay inside the literal. For example,
                            ' "ab" typed into Name gives [Name] LIKE '%ab%'. Each later row is
                            ' appended with " AND ".
                            strfilter = strfilter & IIf(strfilter = "", "", " AND ") & "[" & ctrlFTextBox.Name & "] " & ctrlType.Text & " '%" & ctrlFTextBox.Text.Replace("'", "''") & "%'"
                        Else
                            ' For example, "=" with 5 in Price gives [Price] = '5'. The quoted
                            ' value is converted to the column's type when the filter is applied.
                            strfilter = strfilter & IIf(strfilter = "", "", " AND ") & "[" & ctrlFTextBox.Name & "] " & ctrlType.Text & " '" & ctrlFTextBox.Text.Replace("'", "''") & "'"

                        End If
                    End If

                Catch ex As Exception
                End Try
                ctrlCheckbox.Checked = strfilter <> ""
            End If
        Next
        ' When every box is empty, the view keeps whatever RowFilter it already had. A value the
        ' column cannot take, such as letters for a number, is reported and the dialog stays open.
        If strfilter <> "" Then
            Try
                dtTable.DefaultView.RowFilter = strfilter
            Catch ex As Exception
                dtTable.DefaultView.RowFilter = ""
                ctrlCheckbox.Checked = False
                MsgBox(ex.Message)
                Exit Sub
            End Try

        End If

        ' With at least one matching row, the grid is rebound to the filtered table and the dialog
        ' closes.
        If dtTable.DefaultView.Count > 0 Then
            dgvData.DataSource = dtTable
            Me.Close()

        Else
            ' No row matched, so the filter is dropped, the grid shows the full table and a
            ' message is shown from the "NoDataFilter" resource.
            dtTable.DefaultView.RowFilter = ""
            ctrlCheckbox.Checked = False
            dgvData.DataSource = dtTable

            pclsError.gf_ErrorHandler("NoDataFilter", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()

        End If

    End Sub
End Class

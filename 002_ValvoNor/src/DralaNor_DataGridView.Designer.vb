Partial Class DralaNor_DataGridView
    Inherits System.Windows.Forms.DataGridView

    'DralaNor_DataGridView overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()

        '
        'DralaNor_DataGridView
        '


        Me.AlternatingRowsDefaultCellStyle.BackColor = MimetiaAlternateColor
        Me.AllowUserToResizeRows = False
        Me.AllowUserToResizeColumns = False
        Me.AllowUserToAddRows = False
        Me.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Me.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells


    End Sub

End Class

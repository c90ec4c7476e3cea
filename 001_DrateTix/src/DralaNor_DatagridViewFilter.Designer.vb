<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DralaNor_DatagridViewFilter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.BlendBg = New VbPowerPack.BlendPanel
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblJournalLine = New System.Windows.Forms.Label
        Me.lblJournal = New System.Windows.Forms.Label
        Me.ToolbarOption = New DrateTix.DralaNor_Toolbar
        Me.BlendBg.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BlendBg
        '
        Me.BlendBg.Blend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Vertical, System.Drawing.SystemColors.InactiveCaption, System.Drawing.SystemColors.Window)
        Me.BlendBg.Controls.Add(Me.TableLayoutPanel)
        Me.BlendBg.Controls.Add(Me.Panel1)
        Me.BlendBg.Controls.Add(Me.ToolbarOption)
        Me.BlendBg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlendBg.Location = New System.Drawing.Point(0, 0)
        Me.BlendBg.Name = "BlendBg"
        Me.BlendBg.Size = New System.Drawing.Size(434, 319)
        Me.BlendBg.TabIndex = 0
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel.ColumnCount = 3
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 62.87879!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 37.12121!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 201.0!))
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 60)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 1
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.Size = New System.Drawing.Size(434, 259)
        Me.TableLayoutPanel.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblJournalLine)
        Me.Panel1.Controls.Add(Me.lblJournal)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(434, 32)
        Me.Panel1.TabIndex = 68
        '
        'lblJournalLine
        '
        Me.lblJournalLine.AutoSize = True
        Me.lblJournalLine.BackColor = System.Drawing.Color.Transparent
        Me.lblJournalLine.ForeColor = System.Drawing.Color.Silver
        Me.lblJournalLine.Location = New System.Drawing.Point(49, 11)
        Me.lblJournalLine.Name = "lblJournalLine"
        Me.lblJournalLine.Size = New System.Drawing.Size(379, 13)
        Me.lblJournalLine.TabIndex = 68
        Me.lblJournalLine.Text = "______________________________________________________________"
        '
        'lblJournal
        '
        Me.lblJournal.AutoSize = True
        Me.lblJournal.BackColor = System.Drawing.Color.Transparent
        Me.lblJournal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJournal.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblJournal.Location = New System.Drawing.Point(3, 9)
        Me.lblJournal.Name = "lblJournal"
        Me.lblJournal.Size = New System.Drawing.Size(40, 15)
        Me.lblJournal.TabIndex = 67
        Me.lblJournal.Text = "Filter"
        '
        'ToolbarOption
        '
        Me.ToolbarOption.BackColor = System.Drawing.Color.Transparent
        Me.ToolbarOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarOption.EnabledCloseButton = True
        Me.ToolbarOption.EnabledCopyButton = True
        Me.ToolbarOption.EnabledDeleteButton = True
        Me.ToolbarOption.EnabledDownButton = True
        Me.ToolbarOption.EnabledExportButton = True
        Me.ToolbarOption.EnabledGenerateButton = True
        Me.ToolbarOption.EnabledImportButton = True
        Me.ToolbarOption.EnabledPrintButton = True
        Me.ToolbarOption.EnabledProcessButton = True
        Me.ToolbarOption.EnabledRecurringButton = True
        Me.ToolbarOption.EnabledSaveNCloseButton = True
        Me.ToolbarOption.EnabledSaveNNewButton = True
        Me.ToolbarOption.EnabledUpButton = True
        Me.ToolbarOption.Location = New System.Drawing.Point(0, 0)
        Me.ToolbarOption.Name = "ToolbarOption"
        Me.ToolbarOption.ShowCloseButton = True
        Me.ToolbarOption.ShowCopyButton = False
        Me.ToolbarOption.ShowDeleteButton = False
        Me.ToolbarOption.ShowDownButton = False
        Me.ToolbarOption.ShowExportButton = False
        Me.ToolbarOption.ShowGenerateButton = False
        Me.ToolbarOption.ShowImportButton = False
        Me.ToolbarOption.ShowPrintButton = False
        Me.ToolbarOption.ShowProcessButton = True
        Me.ToolbarOption.ShowRecurringMenu = False
        Me.ToolbarOption.ShowSaveNCloseButton = False
        Me.ToolbarOption.ShowSaveNNewButton = False
        Me.ToolbarOption.ShowUpButton = False
        Me.ToolbarOption.Size = New System.Drawing.Size(434, 28)
        Me.ToolbarOption.TabIndex = 100
        '
        'DralaNor_DatagridViewFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(434, 319)
        Me.Controls.Add(Me.BlendBg)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DralaNor_DatagridViewFilter"
        Me.Opacity = 0.9
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Option"
        Me.TransparencyKey = System.Drawing.Color.LightSteelBlue
        Me.BlendBg.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BlendBg As VbPowerPack.BlendPanel
    Friend WithEvents ToolbarOption As DrateTix.DralaNor_Toolbar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblJournalLine As System.Windows.Forms.Label
    Friend WithEvents lblJournal As System.Windows.Forms.Label
End Class

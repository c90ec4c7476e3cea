<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DralaNor_NumberBoxExt
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.ExtDralaNor_Panel = New DralaNor_Panel
        Me.ExtDralaNor_NumberBox = New Dralanor_TextBox
        Me.ExtDralaNor_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExtDralaNor_Panel
        '
        Me.ExtDralaNor_Panel.BackColor = System.Drawing.Color.White
        Me.ExtDralaNor_Panel.BorderColor = System.Drawing.Color.RoyalBlue
        Me.ExtDralaNor_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExtDralaNor_Panel.Controls.Add(Me.ExtDralaNor_NumberBox)
        Me.ExtDralaNor_Panel.Curvature = 50
        Me.ExtDralaNor_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtDralaNor_Panel.Location = New System.Drawing.Point(0, 0)
        Me.ExtDralaNor_Panel.Name = "ExtDralaNor_Panel"
        Me.ExtDralaNor_Panel.Size = New System.Drawing.Size(204, 21)
        Me.ExtDralaNor_Panel.TabIndex = 0
        '
        'ExtDralaNor_NumberBox
        '
        Me.ExtDralaNor_NumberBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ExtDralaNor_NumberBox.DataType = "decimal"
        Me.ExtDralaNor_NumberBox.DecimalPoint = CType(2, Short)
        Me.ExtDralaNor_NumberBox.Location = New System.Drawing.Point(8, 4)
        Me.ExtDralaNor_NumberBox.Name = "ExtDralaNor_NumberBox"
        Me.ExtDralaNor_NumberBox.Size = New System.Drawing.Size(188, 13)
        Me.ExtDralaNor_NumberBox.TabIndex = 2
        Me.ExtDralaNor_NumberBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DralaNor_NumberBoxExt
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ExtDralaNor_Panel)
        Me.Name = "DralaNor_NumberBoxExt"
        Me.Size = New System.Drawing.Size(204, 21)
        Me.ExtDralaNor_Panel.ResumeLayout(False)
        Me.ExtDralaNor_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ExtDralaNor_Panel As DralaNor_Panel
    Friend WithEvents ExtDralaNor_NumberBox As Dralanor_TextBox
End Class

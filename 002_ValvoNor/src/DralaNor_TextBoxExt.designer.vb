<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DralaNor_TextBoxExt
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
        Me.ExtDralanor_TextBox = New Dralanor_TextBox
        Me.ExtDralaNor_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExtDralaNor_Panel
        '
        Me.ExtDralaNor_Panel.BorderColor = System.Drawing.Color.RoyalBlue
        Me.ExtDralaNor_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExtDralaNor_Panel.Controls.Add(Me.ExtDralanor_TextBox)
        Me.ExtDralaNor_Panel.Curvature = 50
        Me.ExtDralaNor_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtDralaNor_Panel.Location = New System.Drawing.Point(0, 0)
        Me.ExtDralaNor_Panel.Name = "ExtDralaNor_Panel"
        Me.ExtDralaNor_Panel.Size = New System.Drawing.Size(204, 21)
        Me.ExtDralaNor_Panel.TabIndex = 0
        '
        'ExtDralanor_TextBox
        '
        Me.ExtDralanor_TextBox.BackColor = System.Drawing.SystemColors.Window
        Me.ExtDralanor_TextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ExtDralanor_TextBox.DataType = Nothing
        Me.ExtDralanor_TextBox.DecimalPoint = CType(0, Short)
        Me.ExtDralanor_TextBox.Location = New System.Drawing.Point(8, 4)
        Me.ExtDralanor_TextBox.Name = "ExtDralanor_TextBox"
        Me.ExtDralanor_TextBox.Size = New System.Drawing.Size(187, 13)
        Me.ExtDralanor_TextBox.TabIndex = 2
        '
        'DralaNor_TextboxExt
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ExtDralaNor_Panel)
        Me.Name = "DralaNor_TextboxExt"
        Me.Size = New System.Drawing.Size(204, 21)
        Me.ExtDralaNor_Panel.ResumeLayout(False)
        Me.ExtDralaNor_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ExtDralaNor_Panel As DralaNor_Panel
    Friend WithEvents ExtDralanor_TextBox As Dralanor_TextBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DralaNor_ComboBoxExt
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
        Me.ExtDralanor_ComboBox = New DralaNor_ComboBox
        Me.ExtDralaNor_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExtDralaNor_Panel
        '
        Me.ExtDralaNor_Panel.BackColor = System.Drawing.Color.Empty
        Me.ExtDralaNor_Panel.BackColor2 = System.Drawing.Color.Empty
        Me.ExtDralaNor_Panel.BorderColor = System.Drawing.Color.RoyalBlue
        Me.ExtDralaNor_Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExtDralaNor_Panel.Controls.Add(Me.ExtDralanor_ComboBox)
        Me.ExtDralaNor_Panel.Curvature = 50
        Me.ExtDralaNor_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtDralaNor_Panel.Location = New System.Drawing.Point(0, 0)
        Me.ExtDralaNor_Panel.Name = "ExtDralaNor_Panel"
        Me.ExtDralaNor_Panel.Size = New System.Drawing.Size(204, 26)
        Me.ExtDralaNor_Panel.TabIndex = 0
        '
        'ExtDralanor_ComboBox
        '
        Me.ExtDralanor_ComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ExtDralanor_ComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExtDralanor_ComboBox.Location = New System.Drawing.Point(16, 2)
        Me.ExtDralanor_ComboBox.Name = "ExtDralanor_ComboBox"
        Me.ExtDralanor_ComboBox.Size = New System.Drawing.Size(173, 21)
        Me.ExtDralanor_ComboBox.TabIndex = 2
        '
        'DralaNor_ComboBoxExt
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ExtDralaNor_Panel)
        Me.Name = "DralaNor_ComboBoxExt"
        Me.Size = New System.Drawing.Size(204, 26)
        Me.ExtDralaNor_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ExtDralaNor_Panel As DralaNor_Panel
    Friend WithEvents ExtDralanor_ComboBox As DralaNor_ComboBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DralaNor_CheckBoxThm
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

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
        Me.ThmDralaNor_Panel = New DralaNor_Panel
        Me.ThmDralaNor_Checkbox = New DralaNor_CheckBox
        Me.ThmDralaNor_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ThmDralaNor_Panel
        '
        Me.ThmDralaNor_Panel.BackColor = System.Drawing.SystemColors.Control
        Me.ThmDralaNor_Panel.BackColor2 = System.Drawing.Color.Empty
        Me.ThmDralaNor_Panel.Controls.Add(Me.ThmDralaNor_Checkbox)
        Me.ThmDralaNor_Panel.Curvature = 20
        Me.ThmDralaNor_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThmDralaNor_Panel.Location = New System.Drawing.Point(0, 0)
        Me.ThmDralaNor_Panel.Name = "ThmDralaNor_Panel"
        Me.ThmDralaNor_Panel.Size = New System.Drawing.Size(164, 27)
        Me.ThmDralaNor_Panel.TabIndex = 1
        '
        'ThmDralaNor_Checkbox
        '
        Me.ThmDralaNor_Checkbox.AutoSize = True
        Me.ThmDralaNor_Checkbox.BackColor = System.Drawing.Color.Transparent
        Me.ThmDralaNor_Checkbox.FlatAppearance.BorderSize = 0
        Me.ThmDralaNor_Checkbox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ThmDralaNor_Checkbox.Location = New System.Drawing.Point(12, 5)
        Me.ThmDralaNor_Checkbox.Name = "ThmDralaNor_Checkbox"
        Me.ThmDralaNor_Checkbox.Size = New System.Drawing.Size(137, 17)
        Me.ThmDralaNor_Checkbox.TabIndex = 3
        Me.ThmDralaNor_Checkbox.Text = "[Check Box Description]"
        Me.ThmDralaNor_Checkbox.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ThmDralaNor_Checkbox.UseVisualStyleBackColor = False
        '
        'DralaNor_CheckBoxThm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ThmDralaNor_Panel)
        Me.Name = "DralaNor_CheckBoxThm"
        Me.Size = New System.Drawing.Size(164, 27)
        Me.ThmDralaNor_Panel.ResumeLayout(False)
        Me.ThmDralaNor_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ThmDralaNor_Panel As DralaNor_Panel
    Friend WithEvents ThmDralaNor_Checkbox As DralaNor_CheckBox
End Class

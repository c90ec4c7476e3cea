<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dralanor_DropDown
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDropDown = New System.Windows.Forms.TextBox()
        Me.btnDropDown = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnDropDown
        '
        Me.btnDropDown.BackColor = System.Drawing.Color.Transparent
        Me.btnDropDown.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDropDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDropDown.Image = My.Resources.Resources.lookup
        Me.btnDropDown.Location = New System.Drawing.Point(128, 0)
        Me.btnDropDown.Name = "btnDropDown"
        Me.btnDropDown.Size = New System.Drawing.Size(27, 21)
        Me.btnDropDown.TabIndex = 1
        Me.btnDropDown.TabStop = False
        Me.btnDropDown.UseVisualStyleBackColor = False
        '
        'txtDropDown
        '
        Me.txtDropDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDropDown.Location = New System.Drawing.Point(0, 0)
        Me.txtDropDown.Name = "txtDropDown"
        Me.txtDropDown.Size = New System.Drawing.Size(128, 21)
        Me.txtDropDown.TabIndex = 2
        '
        'Dralanor_DropDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btnDropDown)
        Me.Controls.Add(Me.txtDropDown)
        Me.Name = "Dralanor_DropDown"
        Me.Size = New System.Drawing.Size(155, 21)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDropDown As System.Windows.Forms.Button
    Friend WithEvents txtDropDown As System.Windows.Forms.TextBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DralaNor_NumberBoxThm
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
        Me.ThmDralaNor_Panel = New DralaNor_Panel
        Me.ThmlblDesc = New System.Windows.Forms.Label
        Me.ThmDralaNor_NumberBoxExt = New DralaNor_NumberBoxExt
        Me.ThmDralaNor_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ThmDralaNor_Panel
        '
        Me.ThmDralaNor_Panel.BackColor = System.Drawing.Color.Empty
        Me.ThmDralaNor_Panel.BackColor2 = System.Drawing.Color.Empty
        Me.ThmDralaNor_Panel.Controls.Add(Me.ThmDralaNor_NumberBoxExt)
        Me.ThmDralaNor_Panel.Controls.Add(Me.ThmlblDesc)
        Me.ThmDralaNor_Panel.Curvature = 20
        Me.ThmDralaNor_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThmDralaNor_Panel.Location = New System.Drawing.Point(0, 0)
        Me.ThmDralaNor_Panel.Name = "ThmDralaNor_Panel"
        Me.ThmDralaNor_Panel.Size = New System.Drawing.Size(306, 27)
        Me.ThmDralaNor_Panel.TabIndex = 0
        '
        'ThmlblDesc
        '
        Me.ThmlblDesc.AutoSize = True
        Me.ThmlblDesc.Location = New System.Drawing.Point(3, 3)
        Me.ThmlblDesc.Name = "ThmlblDesc"
        Me.ThmlblDesc.Size = New System.Drawing.Size(106, 13)
        Me.ThmlblDesc.TabIndex = 0
        Me.ThmlblDesc.Text = "[Owner Description..]"
        '
        'ThmDralaNor_NumberBoxExt
        '
        Me.ThmDralaNor_NumberBoxExt.BackColor = System.Drawing.Color.Transparent
        Me.ThmDralaNor_NumberBoxExt.Borderstyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ThmDralaNor_NumberBoxExt.Location = New System.Drawing.Point(119, 3)
        Me.ThmDralaNor_NumberBoxExt.MaxLength = 32767
        Me.ThmDralaNor_NumberBoxExt.Multiline = False
        Me.ThmDralaNor_NumberBoxExt.Name = "ThmDralaNor_NumberBoxExt"
        Me.ThmDralaNor_NumberBoxExt.Size = New System.Drawing.Size(187, 21)
        Me.ThmDralaNor_NumberBoxExt.TabIndex = 1
        '
        'DralaNor_NumberBoxThm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ThmDralaNor_Panel)
        Me.Name = "DralaNor_NumberBoxThm"
        Me.Size = New System.Drawing.Size(306, 27)
        Me.ThmDralaNor_Panel.ResumeLayout(False)
        Me.ThmDralaNor_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ThmDralaNor_Panel As DralaNor_Panel
    Friend WithEvents ThmlblDesc As System.Windows.Forms.Label
    Friend WithEvents ThmDralaNor_NumberBoxExt As DralaNor_NumberBoxExt
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DralaNor_ComboBoxThm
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
        Me.ThmDralaNor_Panel = New DralaNor_Panel()
        Me.ThmDralaNor_ComboBox = New DralaNor_ComboBoxExt()
        Me.ThmlblDesc = New System.Windows.Forms.Label()
        Me.ThmDralaNor_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ThmDralaNor_Panel
        '
        Me.ThmDralaNor_Panel.BackColor = System.Drawing.Color.Empty
        Me.ThmDralaNor_Panel.BackColor2 = System.Drawing.Color.Silver
        Me.ThmDralaNor_Panel.Controls.Add(Me.ThmDralaNor_ComboBox)
        Me.ThmDralaNor_Panel.Controls.Add(Me.ThmlblDesc)
        Me.ThmDralaNor_Panel.Curvature = 20
        Me.ThmDralaNor_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThmDralaNor_Panel.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.ThmDralaNor_Panel.Location = New System.Drawing.Point(0, 0)
        Me.ThmDralaNor_Panel.Name = "ThmDralaNor_Panel"
        Me.ThmDralaNor_Panel.Size = New System.Drawing.Size(268, 33)
        Me.ThmDralaNor_Panel.TabIndex = 1
        '
        'ThmDralaNor_ComboBox
        '
        Me.ThmDralaNor_ComboBox.BackColor = System.Drawing.Color.Empty
        Me.ThmDralaNor_ComboBox.BackColor2 = System.Drawing.Color.Empty
        Me.ThmDralaNor_ComboBox.Borderstyle = System.Windows.Forms.BorderStyle.None
        Me.ThmDralaNor_ComboBox.DataSource = Nothing
        Me.ThmDralaNor_ComboBox.DisplayMember = ""
        Me.ThmDralaNor_ComboBox.DropDownStyle = ValvoNor.DralaNor_ComboBoxExt.DropDwonStyle.DropDown
        Me.ThmDralaNor_ComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ThmDralaNor_ComboBox.FormattingEnabled = True
        Me.ThmDralaNor_ComboBox.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.ThmDralaNor_ComboBox.Location = New System.Drawing.Point(115, 4)
        Me.ThmDralaNor_ComboBox.Name = "ThmDralaNor_ComboBox"
        Me.ThmDralaNor_ComboBox.SelectedText = ""
        Me.ThmDralaNor_ComboBox.SelectedValue = Nothing
        Me.ThmDralaNor_ComboBox.Size = New System.Drawing.Size(152, 27)
        Me.ThmDralaNor_ComboBox.TabIndex = 4
        Me.ThmDralaNor_ComboBox.ValueMember = ""
        '
        'ThmlblDesc
        '
        Me.ThmlblDesc.AutoSize = True
        Me.ThmlblDesc.Location = New System.Drawing.Point(3, 8)
        Me.ThmlblDesc.Name = "ThmlblDesc"
        Me.ThmlblDesc.Size = New System.Drawing.Size(106, 13)
        Me.ThmlblDesc.TabIndex = 2
        Me.ThmlblDesc.Text = "[Owner Description..]"
        '
        'DralaNor_ComboBoxThm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ThmDralaNor_Panel)
        Me.Name = "DralaNor_ComboBoxThm"
        Me.Size = New System.Drawing.Size(268, 33)
        Me.ThmDralaNor_Panel.ResumeLayout(False)
        Me.ThmDralaNor_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ThmDralaNor_Panel As DralaNor_Panel
    Friend WithEvents ThmlblDesc As System.Windows.Forms.Label
    Friend WithEvents ThmDralaNor_ComboBox As DralaNor_ComboBoxExt

End Class

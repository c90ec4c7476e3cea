<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Animated
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblDescription As System.Windows.Forms.Label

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
        Me.components = New System.ComponentModel.Container
        Me.lblDescription = New System.Windows.Forms.Label
        Me.LoadingCircle1 = New Microsoft.Tools.LoadingCircle.LoadingCircle
        Me.TimerAnimated = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDescription.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.Black
        Me.lblDescription.Location = New System.Drawing.Point(0, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(234, 52)
        Me.lblDescription.TabIndex = 9
        Me.lblDescription.Text = "System in Progress......"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LoadingCircle1
        '
        Me.LoadingCircle1.Active = False
        Me.LoadingCircle1.Color = System.Drawing.Color.LightSteelBlue
        Me.LoadingCircle1.InnerCircleRadius = 5
        Me.LoadingCircle1.Location = New System.Drawing.Point(205, 2)
        Me.LoadingCircle1.Name = "LoadingCircle1"
        Me.LoadingCircle1.NumberSpoke = 12
        Me.LoadingCircle1.OuterCircleRadius = 11
        Me.LoadingCircle1.RotationSpeed = 100
        Me.LoadingCircle1.Size = New System.Drawing.Size(75, 50)
        Me.LoadingCircle1.SpokeThickness = 2
        Me.LoadingCircle1.StylePreset = Microsoft.Tools.LoadingCircle.LoadingCircle.StylePresets.MacOSX
        Me.LoadingCircle1.TabIndex = 10
        Me.LoadingCircle1.Text = "LoadingCircle1"
        '
        'TimerAnimated
        '
        Me.TimerAnimated.Enabled = True
        Me.TimerAnimated.Interval = 10
        '
        'Animated
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(284, 52)
        Me.ControlBox = False
        Me.Controls.Add(Me.LoadingCircle1)
        Me.Controls.Add(Me.lblDescription)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Animated"
        Me.Opacity = 0.8
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Animated"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.WhiteSmoke
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LoadingCircle1 As Microsoft.Tools.LoadingCircle.LoadingCircle
    Friend WithEvents TimerAnimated As System.Windows.Forms.Timer
End Class

Namespace UI.Wizard
Partial Public Class Header
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents pnlTop As VbPowerPack.BlendPanel
    Private WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Private pnl3dDark As System.Windows.Forms.Panel
    Private pnl3dBright As System.Windows.Forms.Panel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container = Nothing

    'Overrides dispose so it can clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.pnl3dDark = New System.Windows.Forms.Panel
        Me.pnl3dBright = New System.Windows.Forms.Panel
        Me.pnlTop = New VbPowerPack.BlendPanel
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl3dDark
        '
        Me.pnl3dDark.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnl3dDark.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl3dDark.Location = New System.Drawing.Point(0, 137)
        Me.pnl3dDark.Name = "pnl3dDark"
        Me.pnl3dDark.Size = New System.Drawing.Size(461, 1)
        Me.pnl3dDark.TabIndex = 7
        '
        'pnl3dBright
        '
        Me.pnl3dBright.BackColor = System.Drawing.Color.White
        Me.pnl3dBright.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl3dBright.Location = New System.Drawing.Point(0, 138)
        Me.pnl3dBright.Name = "pnl3dBright"
        Me.pnl3dBright.Size = New System.Drawing.Size(461, 1)
        Me.pnl3dBright.TabIndex = 8
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblDescription)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(461, 137)
        Me.pnlTop.TabIndex = 9
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDescription.Location = New System.Drawing.Point(12, 35)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(446, 38)
        Me.lblDescription.TabIndex = 6
        Me.lblDescription.Text = "Description"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(446, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title"
        '
        'Header
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CausesValidation = False
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnl3dDark)
        Me.Controls.Add(Me.pnl3dBright)
        Me.DoubleBuffered = True
        Me.Name = "Header"
        Me.Size = New System.Drawing.Size(461, 139)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace

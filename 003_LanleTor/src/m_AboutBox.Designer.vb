<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class m_AboutBox
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lblWeb = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCompany
        '
        Me.lblCompany.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblCompany.Location = New System.Drawing.Point(20, 20)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(300, 22)
        '
        'lblWeb
        '
        Me.lblWeb.Location = New System.Drawing.Point(20, 50)
        Me.lblWeb.Name = "lblWeb"
        Me.lblWeb.Size = New System.Drawing.Size(300, 18)
        '
        'lblEmail
        '
        Me.lblEmail.Location = New System.Drawing.Point(20, 72)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(300, 18)
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(20, 94)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(300, 18)
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(245, 125)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        '
        'm_AboutBox
        '
        Me.ClientSize = New System.Drawing.Size(340, 165)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.lblWeb)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "m_AboutBox"
        Me.Text = "About"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents lblWeb As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class

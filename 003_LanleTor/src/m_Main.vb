Imports System.IO

Public Class m_Main
    Private mySecurity As New clsSecurity

    Private Sub m_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both files next to the program are opened with FileMode.Open, so a missing one throws
        ' here and gf_LoadSecurity is never reached. Both streams stay open in the shared cInfo
        ' and fs fields.
        cInfo = New FileStream(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CompanyProfile.xml"), FileMode.Open)
        ExportPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "License.xml")
        fs = New FileStream(ExportPath, FileMode.Open)
        mySecurity.gf_LoadSecurity(Me)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        mySecurity.pf_LoadAbout(Me)
    End Sub
End Class

''' <summary>
''' On load, fills its labels from myApplicationProfile and joins DetVer and patchVer into the
''' version, as in "Version 3.1.7"; OK only closes the form.
''' </summary>
Public Class m_AboutBox

    Private Sub m_AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblCompany.Text = myApplicationProfile.CompanyName
        lblWeb.Text = myApplicationProfile.CompanyWeb
        lblEmail.Text = myApplicationProfile.CompanyEmail
        lblVersion.Text = "Version " & DetVer & "." & patchVer
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class

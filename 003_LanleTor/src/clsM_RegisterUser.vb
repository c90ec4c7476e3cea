Imports System.Windows.Forms
Imports LanleTor.FinmergeWebServices

Public Class clsM_RegisterUser
    Public Function gf_RetrieveInternetKey(ByRef inForm As Object) As String
        Try
            ' A form of any other type makes CType throw, and the Catch turns that into a returned
            ' message.
            Dim frm As m_RegisterApplication = CType(inForm, m_RegisterApplication)
            Dim sUniquePlusCompany As String = myApplicationProfile.ApplicationCode & frm.txtUniqueKey.Text
            sUniquePlusCompany = ""

            Dim strKey As String = gf_LoadWebService(frm)
            ' A rejected licence comes back as Nothing, whose Len is 0, so the boxes are left
            ' unchanged. A 32-character key fills boxes 1–4 with characters 1–8, 9–16, 17–24 and
            ' 25–32.
            If Len(strKey) > 0 Then
                frm.txtKey1.Text = Mid(strKey, 1, 8)
                frm.txtKey2.Text = Mid(strKey, 9, 8)
                frm.txtKey3.Text = Mid(strKey, 17, 8)
                frm.txtKey4.Text = Mid(strKey, 25, 8)
            End If
            If sUniquePlusCompany <> "" Then
                sUniquePlusCompany = ""
            End If
            Return strKey
        Catch ex As Exception
            Dim sMessage As String = ex.Message
            ' On failure the exception text is returned in place of a key.
            Return sMessage

        End Try
    End Function

    Private Function gf_LoadWebService(ByRef inForm As Object) As String

        Dim fws As New finWebService
        Try
            Dim frm As m_RegisterApplication = CType(inForm, m_RegisterApplication)
            fws.Url = myApplicationProfile.WebService
            ' The second argument joins the typed unique key with the entity-allow text. The third
            ' argument is the machine key held in sUniqueKey.
            Dim sKey As String = fws.gf_OnlineLicense(myApplicationProfile.ApplicationCode, _
                                                         (frm.txtUniqueKey.Text & frm.txtEntityAllow.Text), sUniqueKey, 0)
            ' A response containing "INVALID:" anywhere is shown to the user and reported as
            ' Nothing. A thrown exception is shown and reported as an empty string.
            If InStr(sKey, "INVALID:") > 0 Then
                MessageBox.Show(sKey)
                Return Nothing
            Else
                Return sKey
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return ""
        End Try
    End Function

    Public Function gf_RetrieveServerKey(ByRef strLicenseKey As String, ByRef strUniqueKey As String, _
                                         ByRef intUser As Integer, ByRef sURL As String) As String
        Dim fws As New finWebService
        fws.Url = sURL
        ' Product code is fixed at "CON". There is no Try here, so service errors reach the
        ' caller.
        Dim strReturn As String = fws.gf_OnlineLicense("CON", strLicenseKey, strUniqueKey, intUser)
        If InStr(strReturn, "INVALID:") > 0 Then
            MessageBox.Show(strReturn)
            Return Nothing
        Else
            Return strReturn
        End If
    End Function
End Class

Option Explicit On
Imports System
Imports System.IO
Imports DrateTix.UI.Wizard
Imports LanleTor.clsEncryption
Imports LanleTor.globalModule

''' <summary>
''' Form whose wizard pages collect company details and an activation key, offer online, demo or
''' manual activation, check a four-part license key, and save the registration to drSecurity and
''' the file at ExportPath.
''' </summary>
Public Class m_RegisterApplication
    ''' <summary>
    ''' Closing the form by any means ends the whole application rather than returning to another
    ''' form.
    ''' </summary>
    Private Sub m_RegisterApplication_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub

    Private Sub m_RegisterApplication_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Me.DoubleBuffered = True

        ' setMaxlength reads column limits from drSecurity's table, so drSecurity must already
        ' hold the security table when this form loads.
        setMaxlength()

        txtUniqueKey.Text = sActivationKey
        InitializeResources()

    End Sub

    Private Sub WizardCompany_CloseFromNext(ByVal sender As System.Object, ByVal e As DrateTix.UI.Wizard.PageEventArgs) Handles WizardCompany.CloseFromNext
        ErrorProvider.Clear()
        ' Across this form, IsValidating is set False whenever input is rejected and True when it
        ' is accepted.
        If txtCompanyName.Text = "" Then
            ErrorProvider.SetError(txtCompanyName, GetString("CompanyName"))
            WizardCompany.IsValidating = False
            Exit Sub
        Else
            WizardCompany.IsValidating = True
        End If

    End Sub

    Private Sub WizardCompany_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardCompany.ShowFromNext

        Try
            txtCompanyName.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub WizardActivation_CloseFromNext(ByVal sender As System.Object, ByVal e As DrateTix.UI.Wizard.PageEventArgs) Handles WizardActivation.CloseFromNext
        Try
            ' An empty activation key sets IsValidating False and points e.Page back at
            ' WizardCompany, so the check below skips every activation branch.
            If txtUniqueKey.Text = "" Then
                ErrorProvider.SetError(txtUniqueKey, GetString("LicenseProduct"))
                WizardActivation.IsValidating = False
                e.Page = WizardCompany
            End If
            If WizardActivation.IsValidating = True Then
                If chkOnline.Checked = True Then
                    ' An empty result from gf_RetrieveInternetKey keeps the wizard on this page;
                    ' otherwise the read-only product key shows both keys joined, e.g. "ABC" and
                    ' "XYZ" give "ABC - XYZ".
                    If Len(gclsRegsiterUser.gf_RetrieveInternetKey(Me)) = 0 Then
                        'did not activate online, failed
                        e.Page = WizardActivation
                    Else
                        txtProductKey.Text = txtUniqueKey.Text + " - " + sUniqueKey

                        txtProductKey.Enabled = False
                    End If

                ElseIf chkDemo.Checked = True Then
                    ' The demo path saves a trial record at once and jumps straight to
                    ' WizardFinalize, skipping WizardConfirm.
                    pf_SaveRecord()
                    e.Page = WizardFinalize
                    lblDemo.Visible = True
                Else
                    ' The manual path empties the four key boxes so WizardConfirm starts blank.
                    txtKey1.Text = ""
                    txtKey2.Text = ""
                    txtKey3.Text = ""
                    txtKey4.Text = ""

                    txtProductKey.Text = txtUniqueKey.Text + " - " + sUniqueKey
                    txtProductKey.Enabled = False
                    lblFinish.Visible = True
                End If
            End If
            ' IsValidating is reset to True on every pass, so a rejection from the empty-key check
            ' does not carry over to the next attempt.
            WizardActivation.IsValidating = True
        Catch ex As Exception

        End Try

    End Sub

    Private Sub WizardConfirm_CloseFromNext(ByVal sender As System.Object, ByVal e As DrateTix.UI.Wizard.PageEventArgs) Handles WizardConfirm.CloseFromNext
        Try
            ErrorProvider.Clear()

            ' The boxes are checked in order; only the first empty one gets an error before the
            ' handler stops.
            If txtKey1.Text = "" Then
                ErrorProvider.SetError(txtKey1, GetString("LicenseKey"))
                WizardConfirm.IsValidating = False
                Exit Sub
            End If
            If txtKey2.Text = "" Then
                ErrorProvider.SetError(txtKey2, GetString("LicenseKey"))
                WizardConfirm.IsValidating = False
                Exit Sub
            End If
            If txtKey3.Text = "" Then
                ErrorProvider.SetError(txtKey3, GetString("LicenseKey"))
                WizardConfirm.IsValidating = False
                Exit Sub
            End If
            If txtKey4.Text = "" Then
                ErrorProvider.SetError(txtKey4, GetString("LicenseKey"))
                WizardConfirm.IsValidating = False
                Exit Sub
            End If

            ' A verified key is saved with blnComplete True, which forces TrialVersion False.
            If pf_VerifyLicenseKey() = True Then
                pf_SaveRecord(True)

                lblFinish.Visible = True

            Else
                ErrorProvider.SetError(txtKey4, GetString("LicenseError"))
                WizardConfirm.IsValidating = False
                Exit Sub
            End If
            WizardConfirm.IsValidating = True

        Catch ex As Exception

        End Try


    End Sub

    Private Sub WizardFinalize_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardFinalize.ShowFromNext
        ' Once the final page shows, Cancel and Back are disabled, so the saved registration
        ' cannot be backed out of through the wizard.
        WizardStep0.CancelEnabled = False
        WizardStep0.BackEnabled = False
    End Sub

    Private Sub WizardStep0_CloseFromCancel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardStep0.CloseFromCancel
        Application.Exit()
    End Sub

    Private Sub WizardFinalize_CloseFromNext(ByVal sender As System.Object, ByVal e As DrateTix.UI.Wizard.PageEventArgs) Handles WizardFinalize.CloseFromNext
        Application.Restart()
    End Sub



    Private Sub setMaxlength()
        With drSecurity.DataSet.Tables(0)

            txtCompanyName.MaxLength = .Columns("CompanyName").MaxLength
            txtCompanyRegister.MaxLength = .Columns("CompanyRegister").MaxLength
            txtUserName.MaxLength = .Columns("RegisterUser").MaxLength
            txtUserEmail.MaxLength = .Columns("RegisterEmail").MaxLength
            txtUniqueKey.MaxLength = .Columns("RegisterUnique").MaxLength
            ' The four key boxes take at most eight characters each, so the joined license key is
            ' at most 32 characters.
            txtKey1.MaxLength = 8
            txtKey2.MaxLength = 8
            txtKey3.MaxLength = 8
            txtKey4.MaxLength = 8


        End With
    End Sub
    ''' <summary>
    ''' Replaces the registration row for sUniqueKey: only the first row whose fifth column equals
    ''' sUniqueKey is deleted, then a new row is built from the form and written out.
    ''' </summary>
    Private Sub pf_SaveRecord(Optional ByVal blnComplete As Boolean = False)
        Try
            Dim drNew As DataRow
            drNew = drSecurity.DataSet.Tables(0).NewRow()


            Dim I As Integer
            For I = 0 To drSecurity.DataSet.Tables(0).Rows.Count - 1
                If drSecurity.DataSet.Tables(0).Rows(I).Item(4).ToString = sUniqueKey Then
                    drSecurity.DataSet.Tables(0).Rows(I).Delete()
                    Exit For
                End If
            Next

            With drNew
                .Item("CompanyName") = txtCompanyName.Text
                .Item("CompanyRegister") = txtCompanyRegister.Text
                .Item("RegisterUser") = txtUserName.Text
                .Item("RegisterEmail") = txtUserEmail.Text
                .Item("RegisterUnique") = sUniqueKey
                .Item("ActivationKey") = txtUniqueKey.Text
                .Item("RegisterKey") = ""
                .Item("ProductID") = txtKey1.Text + txtKey2.Text + txtKey3.Text + txtKey4.Text
                ' Non-numeric entity text makes this conversion throw; the empty Catch then ends
                ' the save before the row is added or the file written.
                .Item("EntityAllow") = CType(txtEntityAllow.Text, Integer)
                If blnComplete = True Then
                    .Item("TrialVersion") = False
                Else
                    .Item("TrialVersion") = chkDemo.Checked
                End If
                ' In demo mode, the current time as a string replaces the activation key.
                If chkDemo.Checked = True Then
                    .Item("ActivationKey") = CType(Now, String)
                End If
            End With


            drSecurity.DataSet.Tables(0).Rows.Add(drNew)
            ' The table is written with its schema first, because CreateVersionTable reads this
            ' file back.
            drSecurity.WriteXml(ExportPath, XmlWriteMode.WriteSchema)

            CreateVersionTable()

        Catch ex As Exception

        End Try
    End Sub

    Private Function pf_VerifyLicenseKey() As Boolean
        Try

            Dim strKey As String = ""
            ' The expected key source joins the application code, activation key, sUniqueKey and
            ' entity allowance in that order; changing any of them changes the hash that the four
            ' boxes must match.
            strKey = myApplicationProfile.ApplicationCode + txtUniqueKey.Text + sUniqueKey + txtEntityAllow.Text
            If SimpleHash.VerifyHash(strKey, "MD5", txtKey1.Text + txtKey2.Text + txtKey3.Text + txtKey4.Text) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Reads ExportPath back into a fresh DataSet, adds a one-row M_Version table holding DetVer
    ''' and patchVer, and rewrites the file; after this, the global drSecurity refers to the version
    ''' table instead of the security table.
    ''' </summary>
    Private Sub CreateVersionTable()
        Try
            Dim RegFile As FileStream
            Dim XMLds As New DataSet
            RegFile = New FileStream(ExportPath, FileMode.Open)
            XMLds.ReadXml(RegFile)
            RegFile.Close()


            drSecurity = New DataTable("M_Version")
            Const Version As String = "Version"
            drSecurity.Columns.Add(New DataColumn(Version, GetType(String)))

            Const PatchVersion As String = "PatchVersion"
            drSecurity.Columns.Add(New DataColumn(PatchVersion, GetType(String)))

            Dim RowVersion As DataRow
            RowVersion = drSecurity.NewRow()
            RowVersion.Item(Version) = DetVer
            RowVersion.Item(PatchVersion) = patchVer
            drSecurity.Rows.Add(RowVersion)

            ' If the file already contains an M_Version table, this Add fails on the duplicate
            ' name and the empty Catch skips the rewrite.
            XMLds.Tables.Add(drSecurity)
            XMLds.WriteXml(ExportPath, XmlWriteMode.WriteSchema)


        Catch ex As Exception

        End Try
    End Sub
End Class
